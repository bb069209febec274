' Renders a correction note through a FastReport layout loaded from an embedded resource, either
' into the on-screen preview control or straight to a printer. The constructor stores the database
' handle, the Glo object and the note id, refreshes the Firma data and loads the layout. Podglad
' and Drukuj apply the same page setup, then create a fresh dataSet, call oblicz to fill its
' single-row "dok" table, register it and prepare the report. oblicz must run after dataSet is
' created, because it adds its table to that field.
Imports FastReport.Preview
Imports System.IO
Imports System.Drawing.Printing

Public Class wydrukWNota
    Inherits wydrukPodglad

    Friend dataSet As DataSet
    ''' <summary>
    ''' Note id from the constructor; oblicz uses it to load cNota.
    ''' </summary>
    Private ID As Long

    Public Sub New(ByVal baza As cBaza, ByVal gl As Object, ByVal Id_przelew As Long)

        ' Ten wywołanie jest wymagane przez Projektanta.
        InitializeComponent()

        ' Dodaj wszelkie inicjowanie po wywołaniu InitializeComponent().
        mBaza = baza
        ID = Id_przelew
        Glo = gl
        Firma = New cFirma(mBaza)
        Firma.Odswierz()
        ' The resource bytes are wrapped in a stream so the inherited ReadAll can turn them into
        ' the string that LoadFromString expects.
        Dim stream As New MemoryStream(My.Resources.wydrukNota)
        Report1.LoadFromString(Me.ReadAll(stream))

    End Sub

    Public Sub Podglad(ByVal mar As Drawing.Printing.Margins, ByVal PrinterName As String, ByVal Landscape As Boolean, ByVal papier As PaperSize)
        Glo.Cursor = Cursors.WaitCursor
        Report1.PrintSettings.Printer = PrinterName
        Dim pg As FastReport.ReportPage = CType(Report1.FindObject("Page1"), FastReport.ReportPage)
        pg.Landscape = Landscape
        ' PaperSize values are in hundredths of an inch, and dividing by mi gives millimetres for
        ' FastReport, e.g. an A4 width of 827 gives 210.
        Dim mi As Decimal = 3.93700787D

        ' Margins also arrive in hundredths of an inch, and dividing by 3.9 makes them roughly
        ' millimetres, e.g. 100 becomes about 25.64.
        pg.LeftMargin = mar.Left / 3.9
        pg.RightMargin = mar.Right / 3.9
        pg.TopMargin = mar.Top / 3.9
        pg.BottomMargin = mar.Bottom / 3.9
        If Landscape Then

            ' In landscape the paper sides are swapped, so A4 gives PaperWidth 297 and PaperHeight
            ' 210.
            pg.PaperHeight = Decimal.Round(papier.Width / mi)
            pg.PaperWidth = Decimal.Round(papier.Height / mi)
            ' Printable width in millimetres times 3.78 (about 96 dpi pixels per mm) goes to the
            ' layout's sSzerokoscStrony parameter, e.g. 210 - 25.64 - 25.64 = 158.72, times 3.78
            ' gives about 600.
            Dim szerokoscStrony As Integer = Math.Round((pg.PaperWidth - pg.LeftMargin - pg.RightMargin) * 3.78)
            Report1.SetParameterValue("sSzerokoscStrony", szerokoscStrony)

        Else

            pg.PaperWidth = Decimal.Round(papier.Width / mi)
            pg.PaperHeight = Decimal.Round(papier.Height / mi)
            Dim szerokoscStrony As Integer = Math.Round((pg.PaperWidth - pg.LeftMargin - pg.RightMargin) * 3.78)
            Report1.SetParameterValue("sSzerokoscStrony", szerokoscStrony)

        End If

        Report1.Preview = PreviewControl1
        ' A new DataSet each call keeps oblicz's Tables.Add("dok") from failing with a duplicate
        ' table name on a second preview or print.
        dataSet = New System.Data.DataSet

        Me.oblicz()

        ' Registration comes after oblicz, so the template finds the filled "dok" table when
        ' Prepare runs.
        Report1.RegisterData(dataSet)
        Report1.Prepare()
        Report1.ShowPrepared()


        Glo.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Same setup as Podglad, but the prepared report is sent to PrintSettings.Printer instead of
    ''' being shown.
    ''' </summary>
    Public Sub Drukuj(ByVal mar As Drawing.Printing.Margins, ByVal PrinterName As String, ByVal Landscape As Boolean, ByVal papier As PaperSize)
        Glo.Cursor = Cursors.WaitCursor
        Report1.PrintSettings.Printer = PrinterName
        Dim pg As FastReport.ReportPage = CType(Report1.FindObject("Page1"), FastReport.ReportPage)
        pg.Landscape = Landscape
        Dim mi As Decimal = 3.93700787D

        pg.LeftMargin = mar.Left / 3.9
        pg.RightMargin = mar.Right / 3.9
        pg.TopMargin = mar.Top / 3.9
        pg.BottomMargin = mar.Bottom / 3.9
        If Landscape Then

            pg.PaperHeight = Decimal.Round(papier.Width / mi)
            pg.PaperWidth = Decimal.Round(papier.Height / mi)
            Dim szerokoscStrony As Integer = Math.Round((pg.PaperWidth - pg.LeftMargin - pg.RightMargin) * 3.78)
            Report1.SetParameterValue("sSzerokoscStrony", szerokoscStrony)

        Else

            pg.PaperWidth = Decimal.Round(papier.Width / mi)
            pg.PaperHeight = Decimal.Round(papier.Height / mi)
            Dim szerokoscStrony As Integer = Math.Round((pg.PaperWidth - pg.LeftMargin - pg.RightMargin) * 3.78)
            Report1.SetParameterValue("sSzerokoscStrony", szerokoscStrony)

        End If

        Report1.Preview = PreviewControl1
        dataSet = New System.Data.DataSet

        Me.oblicz()

        Report1.RegisterData(dataSet)
        Report1.Prepare()
        Report1.Print()

        Glo.Cursor = Cursors.Default

    End Sub

    Public Sub oblicz()

        ' Later code writes cells by index, so this column order matters: 2 nazwa, 3 wyst, 4
        ' wystawca, 5 odbiorca, 6 firma, 7 numer, 8 zdnia, 9 tresc_k, 10 tresc_p.
        Dim dok As New DataTable("dok")
        dataSet.Tables.Add(dok)
        dok.Columns.Add("oryginal")
        dok.Columns.Add("oryginal2")
        dok.Columns.Add("nazwa")
        dok.Columns.Add("wyst")
        dok.Columns.Add("wystawca")
        dok.Columns.Add("odbiorca")
        dok.Columns.Add("firma")
        dok.Columns.Add("numer")
        dok.Columns.Add("zdnia")
        dok.Columns.Add("tresc_k")
        dok.Columns.Add("tresc_p")

        Dim nota As New cNota(mBaza)
        nota.Id = ID
        ' The result of CzyJest is not checked, so the row is built from whatever the nota
        ' properties hold afterwards.
        nota.CzyJest(ID)

        Dim typ As New cTypDok(mBaza)
        typ.CzyJest("NOT")

        Dim dr As DataRow = dok.NewRow()

        ' When BezOryginal is True both labels stay DBNull.
        If mDanePodstawowe.BezOryginal = False Then
            dr("oryginal") = "ORYGINAŁ"
            dr("oryginal2") = "KOPIA"
        End If

        ' An empty type name falls back to the fixed title, e.g. note name "12" gives "Nota
        ' korygująca Nr 12".
        dr.Item(2) = IIf(typ.Nazwa = "", "Nota korygująca", typ.Nazwa) & " Nr " & nota.Nazwa
        dr.Item(3) = nota.Data & " " & nota.Miejsce & ControlChars.Lf & "Data i miejsce wystawienia dokumentu"

        Dim ulica As String
        ' NIP, Regon and Krs lines are appended to the Firma address only when they are non-empty.
        Dim miejsce1 As String = Firma.Ulica & ControlChars.Lf & Firma.KodPoczt & " " & Firma.Miejscowosc


        If Firma.Nip <> "" Then
            miejsce1 = miejsce1 & ControlChars.Lf & "NIP: " & Firma.Nip

        End If

        If Firma.Regon <> "" Then
            miejsce1 = miejsce1 & ControlChars.Lf & "Regon: " & Firma.Regon

        End If
        If Firma.Krs <> "" Then
            miejsce1 = miejsce1 & ControlChars.Lf & "Krs: " & Firma.Krs
        End If
        dr.Item(6) = Firma.Nazwa & ControlChars.Lf & miejsce1

        ' With AutomatycznieUL on, "ul. " is prefixed unless the first three characters, compared
        ' case-insensitively, are ul., os., pl. or al. So "Długa 5" becomes "ul. Długa 5", while
        ' "Al. Róż" stays as it is.
        If mDanePodstawowe.AutomatycznieUL = False Then
            ulica = nota.UlicaS
        Else
            Dim ob As String = LCase(Mid(nota.UlicaS, 1, 3))
            If ob = "ul." Then
                ulica = nota.UlicaS
            ElseIf ob = "os." Then
                ulica = nota.UlicaS
            ElseIf ob = "pl." Then
                ulica = nota.UlicaS
            ElseIf ob = "al." Then
                ulica = nota.UlicaS
            Else
                ulica = "ul. " & nota.UlicaS
            End If
        End If
        ' The seller block always ends with a "NIP: " line, even when NipS is empty.
        dr.Item(4) = nota.Sprzedawca & ControlChars.Lf & ulica & ControlChars.Lf & nota.KodS & " " & nota.MiastoS & ControlChars.Lf & "NIP: " & nota.NipS

        ' The same street rule is applied to the buyer address.
        If mDanePodstawowe.AutomatycznieUL = False Then
            ulica = nota.Ulica
        Else
            Dim ob As String = LCase(Mid(nota.Ulica, 1, 3))
            If ob = "ul." Then
                ulica = nota.Ulica
            ElseIf ob = "os." Then
                ulica = nota.Ulica
            ElseIf ob = "pl." Then
                ulica = nota.Ulica
            ElseIf ob = "al." Then
                ulica = nota.Ulica
            Else
                ulica = "ul. " & nota.Ulica
            End If
        End If
        dr.Item(5) = nota.Nabywca & ControlChars.Lf & ulica & ControlChars.Lf & nota.Kod & " " & nota.Miasto & ControlChars.Lf & "NIP: " & nota.Nip

        dr.Item(7) = "Numer faktury/faktury korygującej " & nota.Numer
        dr.Item(8) = "Data wystawienia faktury: " & nota.Wystawienie & ControlChars.Lf & "Data dostawy/wykonania usługi " & nota.Sprzedaz

        dr.Item(9) = nota.Tresc_k
        dr.Item(10) = nota.Tresc_p
        dok.Rows.Add(dr)

        ' Spaces, backslashes and slashes become underscores, so note "12/A" gives
        ' "nota_korygujaca_nr_12_A".
        NazwaPliku(("nota korygujaca nr " & nota.Nazwa).ToString.Replace(" ", "_").Replace("\", "_").Replace("/", "_"))

    End Sub

#Region "klawiatura"


    Private Sub btnPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        ' Prints the report already prepared in the preview control, so it relies on Podglad
        ' having run.
        PreviewControl1.Print()
    End Sub

    Private Sub wydrukDokument_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.F12
                PreviewControl1.Print()
            Case Keys.F9
                Me.zapiszPDF()
        End Select
        ' Modifiers must equal Control exactly, so Ctrl+Shift+P does not print.
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then

            PreviewControl1.Print()

        End If
    End Sub

#End Region

End Class
