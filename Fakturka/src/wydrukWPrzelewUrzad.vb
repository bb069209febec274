Imports FastReport
Imports FastReport.Export.Pdf
Imports System.IO
Imports System.Drawing.Printing
Imports PoleTekstowe.pdfWriter

Public Class wydrukWPrzelewUrzad
    Inherits wydrukPodglad

    Friend dataSet As DataSet
    Dim ID As Long
    Public Sub New(ByVal baza As cBaza, ByVal gl As Object, ByVal Id_przelew As Long)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        mBaza = baza
        ID = Id_przelew
        Glo = gl

        'Firma
        Firma = New cFirma(mBaza)
        Firma.Odswierz()

        ' The report layout comes from the embedded resource, not the designer's
        ' ReportResourceString.
        Dim ms As New MemoryStream(My.Resources.wydrukPrzelewUrzad)
        Report1.LoadFromString(ReadAll(ms))

    End Sub

    Public Sub Podglad(ByVal mar As Printing.Margins, ByVal PrinterName As String, ByVal Landscape As Boolean, ByVal papier As Printing.PaperSize)

        Glo.Cursor = Cursors.WaitCursor
        ' PaperSize is in hundredths of an inch, and 1 mm is 3.937 of those. FastReport pages are
        ' in mm, so A4 at 827 x 1169 becomes 210 x 297.
        Dim jednostki As Decimal = 3.93700787D
        Report1.PrintSettings.Printer = PrinterName
        Dim Page As ReportPage = Report1.FindObject("Page1")
        Page.Landscape = Landscape
        ' Margins are also in hundredths of an inch, divided here by a rounded 3.9. For example,
        ' 100 gives about 25.6 mm.
        Page.LeftMargin = mar.Left / 3.9
        Page.RightMargin = mar.Right / 3.9
        Page.TopMargin = mar.Top / 3.9
        Page.BottomMargin = mar.Bottom / 3.9
        ' In landscape the printer's width and height are swapped onto the page.
        If Landscape Then
            Page.PaperHeight = Math.Round(papier.Width / jednostki)
            Page.PaperWidth = Math.Round(papier.Height / jednostki)

            ' Converts mm to pixels at 96 dpi (96 / 25.4 ≈ 3.78). For example, 210 - 25.6 - 25.6 =
            ' 158.8 mm gives 600. The template reads this value as sSzerokoscStrony.
            Dim SzerokoscStrony As Integer = Math.Round((Page.PaperWidth - Page.LeftMargin - Page.RightMargin) * 3.78)
            Me.Report1.SetParameterValue("sSzerokoscStrony", SzerokoscStrony)
        Else
            Page.PaperWidth = Math.Round(papier.Width / jednostki)
            Page.PaperHeight = Math.Round(papier.Height / jednostki)

            Dim SzerokoscStrony As Integer = Math.Round((Page.PaperWidth - Page.LeftMargin - Page.RightMargin) * 3.78)
            Me.Report1.SetParameterValue("sSzerokoscStrony", SzerokoscStrony)
        End If

        ' Prepared pages are shown in this form's own preview control.
        Report1.Preview = PreviewControl1

        ' A fresh DataSet each call stops oblicz from adding a second "wyniki" table to an
        ' existing set, which would fail on the duplicate name.
        dataSet = New DataSet
        oblicz()

        Report1.RegisterData(dataSet)

        Report1.Prepare()

        Report1.ShowPrepared()
        Glo.Cursor = Cursors.Default


    End Sub

    ''' <summary>
    ''' Page setup here repeats Podglad step for step, so the two must be changed together to keep
    ''' preview and print identical.
    ''' </summary>
    Public Sub Drukuj(ByVal mar As Printing.Margins, ByVal PrinterName As String, ByVal Landscape As Boolean, ByVal papier As Printing.PaperSize)

        Glo.Cursor = Cursors.WaitCursor
        Dim jednostki As Decimal = 3.93700787D
        Report1.PrintSettings.Printer = PrinterName
        Dim Page As ReportPage = Report1.FindObject("Page1")
        Page.Landscape = Landscape
        Page.LeftMargin = mar.Left / 3.9
        Page.RightMargin = mar.Right / 3.9
        Page.TopMargin = mar.Top / 3.9
        Page.BottomMargin = mar.Bottom / 3.9
        If Landscape Then
            Page.PaperHeight = Math.Round(papier.Width / jednostki)
            Page.PaperWidth = Math.Round(papier.Height / jednostki)

            Dim SzerokoscStrony As Integer = Math.Round((Page.PaperWidth - Page.LeftMargin - Page.RightMargin) * 3.78)
            Me.Report1.SetParameterValue("sSzerokoscStrony", SzerokoscStrony)
        Else
            Page.PaperWidth = Math.Round(papier.Width / jednostki)
            Page.PaperHeight = Math.Round(papier.Height / jednostki)

            Dim SzerokoscStrony As Integer = Math.Round((Page.PaperWidth - Page.LeftMargin - Page.RightMargin) * 3.78)
            Me.Report1.SetParameterValue("sSzerokoscStrony", SzerokoscStrony)
        End If

        Report1.Preview = PreviewControl1

        dataSet = New DataSet
        oblicz()

        Report1.RegisterData(dataSet)

        Report1.Prepare()

        Report1.Print()
        Glo.Cursor = Cursors.Default


    End Sub

    Public Sub oblicz()

        ' The report template binds to this table name and these column names, so renaming any of
        ' them breaks the layout.
        Dim tabela As New DataTable("wyniki")
        dataSet.Tables.Add(tabela)
        tabela.Columns.Add("odbiorca")
        tabela.Columns.Add("nrodbiorca")
        tabela.Columns.Add("nrzleceniodawcy")
        tabela.Columns.Add("zleceniodawca")
        tabela.Columns.Add("waluta")
        tabela.Columns.Add("wplata")
        tabela.Columns.Add("nip")
        tabela.Columns.Add("typ")
        tabela.Columns.Add("data")
        tabela.Columns.Add("okres")
        tabela.Columns.Add("symbol")
        tabela.Columns.Add("opis")
        tabela.Columns.Add("kwota", System.Type.GetType("System.Decimal"))

        Dim przelew As New cPrzelew(mBaza, 1)
        przelew.Id = ID
        przelew.CzyJest(ID)

        Dim rekord As DataRow

        rekord = tabela.NewRow
        ' The short date follows the current culture, and the same text is used in the file name
        ' below.
        rekord("data") = przelew.Data.ToShortDateString
        rekord("odbiorca") = przelew.Nazwa
        rekord("kwota") = przelew.Kwota

        rekord("nrodbiorca") = przelew.Rachunek
        rekord("zleceniodawca") = przelew.Zleceniodawca
        ' The same field carries either the payer's account or, when Przelew is nonzero, the
        ' amount in words.
        If przelew.Przelew = 0 Then
            rekord("nrzleceniodawcy") = przelew.RachunekZleceniodawcy
        Else
            rekord("nrzleceniodawcy") = Slownie(przelew.Kwota)
        End If
        rekord("nip") = przelew.Nip
        rekord("opis") = przelew.Tytulem
        rekord("typ") = przelew.Identyfikator
        rekord("symbol") = przelew.Symbol
        rekord("okres") = przelew.Okres
        rekord("waluta") = "PLN"
        ' The flag is True exactly when the payer-account field holds the amount in words instead.
        rekord("wplata") = IIf(przelew.Przelew = 0, False, True)

        tabela.Rows.Add(rekord)

        NazwaPliku("przelew US " & przelew.Data.ToShortDateString)

    End Sub

    Private Function Slownie(ByVal r As Decimal) As String
        ' Deklaracje zmiennych

        Dim bufor(10) As String
        Dim naGrosze(10) As String
        Dim naScianeZA(10) As String
        Dim naOsoby(10) As String
        Dim naScianeTR(10) As String
        Dim naScianePO(10) As String
        Dim naScianeBISR(10) As String
        Dim naScianeGA(10) As String
        Dim naScianeMA(10) As String

        Dim przedprzecinkiem As Decimal
        Dim slowoD As Object

        Dim jednosciGroszy As Long
        Dim dziesiatkiGroszy As Long
        Dim jednosci As Long
        Dim dziesiatki As Long
        Dim setki As Long
        Dim jednosciTysiecy As Long
        Dim dziesiatkiTysiecy As Long
        Dim setkiTysiecy As Long
        Dim jednosciMilionow As Long
        Dim dziesiatkiMilionow As Long

        Dim i As Int64
        Dim Ujemna As Boolean

        Ujemna = False

        ' przetworzenie liczby argumentu na liczbe o zaokr¹gleniu
        ' do dwu miejsc po przecinku.
        r = Format(r, "0.00")

        If r < 0 Then
            Ujemna = True
            ' wartoœc bezwzgledna z r
            r = -(r)
        End If

        For i = 1 To 10
            bufor(i) = ""
        Next i

        'przygotowanie tekstow stalych dla kazdej pozycji

        naGrosze(0) = ""
        naGrosze(1) = "jeden grosz"
        naGrosze(2) = "dwa grosze"
        naGrosze(3) = "trzy grosze"
        naGrosze(4) = "cztery grosze"
        naGrosze(5) = "pięć groszy"
        naGrosze(6) = "sześć groszy"
        naGrosze(7) = "siedem groszy"
        naGrosze(8) = "osiem groszy"
        naGrosze(9) = "dziewięć groszy"

        'nastki
        naScianeZA(0) = "dziesięć groszy"
        naScianeZA(1) = "jedenaście groszy"
        naScianeZA(2) = "dwanaście groszy"
        naScianeZA(3) = "trzynaście groszy"
        naScianeZA(4) = "czternaście groszy"
        naScianeZA(5) = "piętnaście groszy"
        naScianeZA(6) = "szesnaście groszy"
        naScianeZA(7) = "siedemnaście groszy"
        naScianeZA(8) = "osiemnaście groszy"
        naScianeZA(9) = "dziewiętnaście groszy"

        naOsoby(0) = ""
        naOsoby(1) = "jeden złoty "
        naOsoby(2) = "dwa złote "
        naOsoby(3) = "trzy złote "
        naOsoby(4) = "cztery złote "
        naOsoby(5) = "pięć złotych "
        naOsoby(6) = "sześć złotych "
        naOsoby(7) = "siedem złotych "
        naOsoby(8) = "osiem złotych "
        naOsoby(9) = "dziewięć złotych "

        'dziesiatki
        naScianeTR(0) = ""
        naScianeTR(1) = ""
        naScianeTR(2) = "dwadzieścia "
        naScianeTR(3) = "trzydzieści "
        naScianeTR(4) = "czterdzieści "
        naScianeTR(5) = "pięćdziesiąt "
        naScianeTR(6) = "sześćdziesiąt "
        naScianeTR(7) = "siedemdziesiąt "
        naScianeTR(8) = "osiemdziesiąt "
        naScianeTR(9) = "dziewięćdziesiąt "

        'nastki
        naScianePO(0) = "dziesięć "
        naScianePO(1) = "jedenaście "
        naScianePO(2) = "dwanaście "
        naScianePO(3) = "trzynaście "
        naScianePO(4) = "czternaście "
        naScianePO(5) = "piętnaście "
        naScianePO(6) = "szesnaście "
        naScianePO(7) = "siedemnaście "
        naScianePO(8) = "osiemnaście "
        naScianePO(9) = "dziewiętnaście "

        'setki
        naScianeBISR(0) = ""
        naScianeBISR(1) = "sto "
        naScianeBISR(2) = "dwieście "
        naScianeBISR(3) = "trzysta "
        naScianeBISR(4) = "czterysta "
        naScianeBISR(5) = "pięćset "
        naScianeBISR(6) = "sześćset "
        naScianeBISR(7) = "siedemset "
        naScianeBISR(8) = "osiemset "
        naScianeBISR(9) = "dziewięćset "

        'tysiace
        naScianeGA(0) = ""
        naScianeGA(1) = "jeden tysiąc "
        naScianeGA(2) = "dwa tysiące "
        naScianeGA(3) = "trzy tysiące "
        naScianeGA(4) = "cztery tysiące "
        naScianeGA(5) = "pięć tysięcy "
        naScianeGA(6) = "sześć tysięcy "
        naScianeGA(7) = "siedem tysięcy "
        naScianeGA(8) = "osiem tysięcy "
        naScianeGA(9) = "dziewięć tysięcy "

        'miliony
        naScianeMA(0) = ""
        naScianeMA(1) = "jeden milion "
        naScianeMA(2) = "dwa miliony "
        naScianeMA(3) = "trzy miliony "
        naScianeMA(4) = "cztery miliony "
        naScianeMA(5) = "pięć milionów "
        naScianeMA(6) = "sześć milionów "
        naScianeMA(7) = "siedem milionów "
        naScianeMA(8) = "osiem milionów "
        naScianeMA(9) = "dziewięć milionów "


        ' Adding 100000000.0001 gives a fixed-width string of nine integer digits, so each digit
        ' sits at a known position. Str always uses a period and adds a leading space for positive
        ' values. For example, 1234.56 gives " 100001234.5601", and Left 13 keeps " 100001234.56".
        ' Position 3 holds tens of millions, 10 holds units and 12-13 hold the grosze. This layout
        ' only holds integer parts up to 99,999,999.
        slowoD = Str(CDbl(r) + 100000000.0001)
        slowoD = Strings.Left(slowoD, 13)
        przedprzecinkiem = Val(slowoD) \ 1 - 100000000

        Dim d As Object

        ' d is the digit count of the integer part plus 4, because Str adds a leading space. For
        ' example, 1234 gives " 1234", so d = 8. Each nested "d <> n" test below stops once the
        ' highest digit present has been handled.
        d = (Len(Str(przedprzecinkiem))) + 3

        'ustalanie pojedynczych cyfr liczby

        jednosciGroszy = Mid(slowoD, 13, 1)
        dziesiatkiGroszy = Mid(slowoD, 12, 1)
        jednosci = Mid(slowoD, 10, 1)
        dziesiatki = Mid(slowoD, 9, 1)
        setki = Mid(slowoD, 8, 1)
        jednosciTysiecy = Mid(slowoD, 7, 1)
        dziesiatkiTysiecy = Mid(slowoD, 6, 1)
        setkiTysiecy = Mid(slowoD, 5, 1)
        jednosciMilionow = Mid(slowoD, 4, 1)
        dziesiatkiMilionow = Mid(slowoD, 3, 1)

        'grosze
        jednosciGroszy = Val(jednosciGroszy)

        'uzyskiwanie slow z tablic stalych 
        bufor(1) = naGrosze(jednosciGroszy)

        dziesiatkiGroszy = Val(dziesiatkiGroszy)
        If dziesiatkiGroszy = 1 Then
            ' Grosze teens overwrite the units word, and bufor(2) stays empty.
            bufor(1) = naScianeZA(jednosciGroszy)
        Else
            If jednosciGroszy = 0 Then
                If dziesiatkiGroszy = 0 Then
                    bufor(2) = "zero groszy"
                Else
                    bufor(2) = naScianeTR(dziesiatkiGroszy)
                End If
            Else
                If dziesiatkiGroszy <> 0 Then
                    bufor(2) = naScianeTR(dziesiatkiGroszy)
                End If


            End If
        End If

        ' With zero units, the tens word itself must carry the unit, e.g. 0.30 reads "trzydzieści
        ' groszy".
        If jednosciGroszy = 0 AndAlso dziesiatkiGroszy > 1 Then
            bufor(2) = naScianeTR(dziesiatkiGroszy) & "groszy"
        End If
        ' "jeden grosz" takes "y" after tens of 2 to 9, so 0.21 reads "dwadzieścia jeden groszy".
        If jednosciGroszy = 1 And dziesiatkiGroszy > 1 Then bufor(1) = bufor(1) & "y"

        'jednosci
        jednosci = Val(jednosci)
        bufor(3) = naOsoby(jednosci)

        If jednosci = 1 And Int(r) > 1 Then
            ' Drops "złoty " (6 characters) from "jeden złoty " and adds "złotych " when the whole
            ' amount is above 1, so 21 reads "dwadzieścia jeden złotych".
            bufor(3) = Strings.Left(bufor(3), Len(bufor(3)) - 6) & "złotych "
        End If


        If d <> 5 Then
            'dziesiatki
            dziesiatki = Val(dziesiatki)
            If dziesiatki = 1 Then
                ' Teens replace the units word in bufor(3) instead of combining with it, so 15
                ' reads "piętnaście złotych" rather than "piętnaście pięć złotych".
                bufor(3) = naScianePO(jednosci) & "złotych "
            Else
                bufor(4) = naScianeTR(dziesiatki)
            End If

            If jednosci = 0 AndAlso dziesiatki > 1 Then
                bufor(4) = naScianeTR(dziesiatki) & "złotych "
            End If

            If d <> 6 Then
                'setki
                setki = Val(setki)
                If jednosci = 0 And dziesiatki = 0 Then
                    ' For round hundreds the unit word goes into bufor(4), so 300 reads "trzysta
                    ' złotych".
                    bufor(4) = "złotych "
                End If
                bufor(5) = naScianeBISR(setki)

                If d <> 7 Then
                    'jednosci tysiecy
                    jednosciTysiecy = Val(jednosciTysiecy)
                    bufor(6) = naScianeGA(jednosciTysiecy)

                    If jednosciTysiecy = 1 And Val(setkiTysiecy & dziesiatkiTysiecy) > 0 Then
                        ' Drops "tysiąc " (7 characters) when a tens or hundreds of thousands
                        ' digit is present, so 21000 reads "dwadzieścia jeden tysięcy".
                        bufor(6) = Strings.Left(bufor(6), Len(bufor(6)) - 7) & "tysięcy "
                    End If

                    If d <> 8 Then
                        'dziesiatki tysiecy
                        dziesiatkiTysiecy = Val(dziesiatkiTysiecy)
                        If dziesiatkiTysiecy = 1 Then
                            bufor(6) = naScianePO(jednosciTysiecy) & "tysięcy "
                        Else
                            bufor(7) = naScianeTR(dziesiatkiTysiecy)
                        End If
                        If jednosciTysiecy = 0 AndAlso dziesiatkiTysiecy > 1 Then
                            bufor(7) = naScianeTR(dziesiatkiTysiecy) & "tysięcy "
                        End If

                        If d <> 9 Then
                            'setki tysiecy
                            setkiTysiecy = Val(setkiTysiecy)
                            If dziesiatkiTysiecy = 0 And jednosciTysiecy = 0 And Not setkiTysiecy = 0 Then
                                bufor(7) = "tysięcy "
                            End If
                            bufor(8) = naScianeBISR(setkiTysiecy)

                            If d <> 10 Then
                                'jednosci milionow
                                jednosciMilionow = Val(jednosciMilionow)
                                bufor(9) = naScianeMA(jednosciMilionow)

                                If d <> 11 Then
                                    'dziesiatki milionow
                                    dziesiatkiMilionow = Val(dziesiatkiMilionow)
                                    If dziesiatkiMilionow = 1 Then
                                        bufor(9) = naScianePO(jednosciMilionow) & "milionów "
                                    Else
                                        bufor(10) = naScianeTR(dziesiatkiMilionow)
                                    End If
                                    If jednosciMilionow = 0 Then
                                        bufor(10) = naScianeTR(dziesiatkiMilionow) & "milionów "
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If

        ' Buffers are joined from millions down to grosze. Empty buffers add nothing.
        Slownie = bufor(10) & bufor(9) & bufor(8) & bufor(7) & bufor(6) & bufor(5) & bufor(4) & bufor(3) & bufor(2) & bufor(1)

    End Function

    Private Sub btnPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        PreviewControl1.Print()
    End Sub

    ''' <summary>
    ''' KeyPreview is set in the designer, so these keys reach the form even when the preview
    ''' control has focus.
    ''' </summary>
    Private Sub wydrukDokument_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode

            Case Keys.F12

                PreviewControl1.Print()

            Case Keys.F9

                zapiszPDF()

        End Select

        ' Control must be the only modifier, because Ctrl+Shift+P does not match.
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            PreviewControl1.Print()
        End If

    End Sub


End Class
