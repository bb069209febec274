' Builds a single-transfer FastReport form for one stored payment record, then shows or prints it.
' The constructor stores the database, the owning window and the record ID, and loads the report
' layout from an embedded resource. Podglad and Drukuj size the page from the chosen printer
' settings and rebuild the data set through oblicz. Podglad then renders the report into the
' preview control and Drukuj sends it to the printer. oblicz fills one row of the "wyniki" table;
' when the Przelew flag is nonzero, that row carries the amount in Polish words, built by Slownie.
' The print button and the keyboard shortcuts act on whatever the preview currently holds.
Imports FastReport
Imports FastReport.Export.Pdf
Imports System.IO
Imports System.Drawing.Printing
Imports PoleTekstowe.pdfWriter

Public Class wydrukWPrzelewUrzad
    Inherits wydrukPodglad

    ''' <summary>
    ''' Replaced by a new, empty DataSet on every Podglad or Drukuj call, because oblicz adds a
    ''' table named "wyniki" and a DataSet rejects a second table with the same name.
    ''' </summary>
    Friend dataSet As DataSet
    ''' <summary>
    ''' Identifier of the transfer record given to the constructor; oblicz loads the record by this
    ''' value each time it runs.
    ''' </summary>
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

        ' Report1 must hold this layout before Podglad or Drukuj look up "Page1" in it.
        Dim ms As New MemoryStream(My.Resources.wydrukPrzelewUrzad)
        Report1.LoadFromString(ReadAll(ms))

    End Sub

    ''' <summary>
    ''' Sets up the page, fills the data and shows the prepared report in PreviewControl1; every
    ''' step matches Drukuj except the final call.
    ''' </summary>
    Public Sub Podglad(ByVal mar As Printing.Margins, ByVal PrinterName As String, ByVal Landscape As Boolean, ByVal papier As Printing.PaperSize)

        Glo.Cursor = Cursors.WaitCursor
        ' Hundredths of an inch per millimetre (100 / 25.4). PaperSize reports its size in
        ' hundredths of an inch, while FastReport page sizes are in millimetres. For A4, width 827
        ' / 3.937 ≈ 210.06 rounds to 210, and height 1169 gives 297.
        Dim jednostki As Decimal = 3.93700787D
        Report1.PrintSettings.Printer = PrinterName
        Dim Page As ReportPage = Report1.FindObject("Page1")
        Page.Landscape = Landscape
        ' Margins also arrive in hundredths of an inch; dividing by 3.9 gives millimetres, so a
        ' margin of 100 becomes about 25.64 mm.
        Page.LeftMargin = mar.Left / 3.9
        Page.RightMargin = mar.Right / 3.9
        Page.TopMargin = mar.Top / 3.9
        Page.BottomMargin = mar.Bottom / 3.9
        ' In landscape the paper's width and height are swapped, so an A4 sheet becomes a page 297
        ' mm wide.
        If Landscape Then
            Page.PaperHeight = Math.Round(papier.Width / jednostki)
            Page.PaperWidth = Math.Round(papier.Height / jednostki)

            ' Printable width in pixels at FastReport's 3.78 pixels per millimetre, passed to the
            ' report as sSzerokoscStrony. Example: a 210 mm portrait page with two 25.64 mm
            ' margins gives (210 − 51.28) × 3.78 ≈ 600.
            Dim SzerokoscStrony As Integer = Math.Round((Page.PaperWidth - Page.LeftMargin - Page.RightMargin) * 3.78)
            Me.Report1.SetParameterValue("sSzerokoscStrony", SzerokoscStrony)
        Else
            Page.PaperWidth = Math.Round(papier.Width / jednostki)
            Page.PaperHeight = Math.Round(papier.Height / jednostki)

            Dim SzerokoscStrony As Integer = Math.Round((Page.PaperWidth - Page.LeftMargin - Page.RightMargin) * 3.78)
            Me.Report1.SetParameterValue("sSzerokoscStrony", SzerokoscStrony)
        End If

        ' With Preview set, ShowPrepared draws into this form's control rather than opening its
        ' own window.
        Report1.Preview = PreviewControl1

        ' A fresh set each time. oblicz must run after this line and before RegisterData, so that
        ' the report sees the "wyniki" table just built.
        dataSet = New DataSet
        oblicz()

        Report1.RegisterData(dataSet)

        ' Prepare builds the pages from the registered data; ShowPrepared and Print only output
        ' what Prepare produced.
        Report1.Prepare()

        Report1.ShowPrepared()
        Glo.Cursor = Cursors.Default


    End Sub

    ''' <summary>
    ''' Same page setup and data path as Podglad, but ends with Report1.Print, which sends the
    ''' prepared pages to the printer named in PrintSettings.Printer.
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

    ''' <summary>
    ''' Creates a one-row table named "wyniki" whose column names are the fields the report layout
    ''' binds to. Every column is String except kwota, which is Decimal. dataSet must already exist,
    ''' which is why both callers create it first.
    ''' </summary>
    Public Sub oblicz()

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

        ' The record is looked up by ID through CzyJest before any of its properties are read; 1
        ' is passed as the second constructor argument.
        Dim przelew As New cPrzelew(mBaza, 1)
        przelew.Id = ID
        przelew.CzyJest(ID)

        Dim rekord As DataRow

        rekord = tabela.NewRow
        rekord("data") = przelew.Data.ToShortDateString
        rekord("odbiorca") = przelew.Nazwa
        rekord("kwota") = przelew.Kwota

        rekord("nrodbiorca") = przelew.Rachunek
        rekord("zleceniodawca") = przelew.Zleceniodawca
        ' Przelew = 0 puts the ordering party's account number in nrzleceniodawcy. Any other value
        ' puts the amount in words there instead and sets wplata to True. Example: Kwota 21.37
        ' with Przelew 1 gives "dwadzieścia jeden złotych trzydzieści siedem groszy".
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
        ' The currency is fixed text, matching Slownie, which only produces złoty and grosze
        ' wording.
        rekord("waluta") = "PLN"
        ' Same as Przelew <> 0; the Boolean is stored in a String column.
        rekord("wplata") = IIf(przelew.Przelew = 0, False, True)

        tabela.Rows.Add(rekord)

        ' Called only after the row is added, with the label text followed by the transfer date.
        NazwaPliku("przelew US " & przelew.Data.ToShortDateString)

    End Sub

    ''' <summary>
    ''' Returns r in Polish words as złoty and grosze. It splits the rounded amount into single
    ''' digits and fills the bufor slots: 1–2 grosze, 3–4 złoty units and tens, 5 hundreds, 6–7
    ''' thousands, 8 hundreds of thousands, 9–10 millions. The slots are then joined from highest to
    ''' lowest. The fixed digit positions allow a whole part of at most eight digits.
    ''' </summary>
    Private Function Slownie(ByVal r As Decimal) As String
        ' Deklaracje zmiennych

        Dim bufor(10) As String
        Dim naGrosze(10) As String
        Dim naGroszeNastki(10) As String
        Dim naZlote(10) As String
        Dim naDziesiatki(10) As String
        Dim naNastki(10) As String
        Dim naSetki(10) As String
        Dim naTysiace(10) As String
        Dim naMiliony(10) As String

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

        ' The sign is dropped and the wording is built from the absolute value.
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
        naGroszeNastki(0) = "dziesięć groszy"
        naGroszeNastki(1) = "jedenaście groszy"
        naGroszeNastki(2) = "dwanaście groszy"
        naGroszeNastki(3) = "trzynaście groszy"
        naGroszeNastki(4) = "czternaście groszy"
        naGroszeNastki(5) = "piętnaście groszy"
        naGroszeNastki(6) = "szesnaście groszy"
        naGroszeNastki(7) = "siedemnaście groszy"
        naGroszeNastki(8) = "osiemnaście groszy"
        naGroszeNastki(9) = "dziewiętnaście groszy"

        naZlote(0) = ""
        naZlote(1) = "jeden złoty "
        naZlote(2) = "dwa złote "
        naZlote(3) = "trzy złote "
        naZlote(4) = "cztery złote "
        naZlote(5) = "pięć złotych "
        naZlote(6) = "sześć złotych "
        naZlote(7) = "siedem złotych "
        naZlote(8) = "osiem złotych "
        naZlote(9) = "dziewięć złotych "

        'dziesiatki
        naDziesiatki(0) = ""
        naDziesiatki(1) = ""
        naDziesiatki(2) = "dwadzieścia "
        naDziesiatki(3) = "trzydzieści "
        naDziesiatki(4) = "czterdzieści "
        naDziesiatki(5) = "pięćdziesiąt "
        naDziesiatki(6) = "sześćdziesiąt "
        naDziesiatki(7) = "siedemdziesiąt "
        naDziesiatki(8) = "osiemdziesiąt "
        naDziesiatki(9) = "dziewięćdziesiąt "

        'nastki
        naNastki(0) = "dziesięć "
        naNastki(1) = "jedenaście "
        naNastki(2) = "dwanaście "
        naNastki(3) = "trzynaście "
        naNastki(4) = "czternaście "
        naNastki(5) = "piętnaście "
        naNastki(6) = "szesnaście "
        naNastki(7) = "siedemnaście "
        naNastki(8) = "osiemnaście "
        naNastki(9) = "dziewiętnaście "

        'setki
        naSetki(0) = ""
        naSetki(1) = "sto "
        naSetki(2) = "dwieście "
        naSetki(3) = "trzysta "
        naSetki(4) = "czterysta "
        naSetki(5) = "pięćset "
        naSetki(6) = "sześćset "
        naSetki(7) = "siedemset "
        naSetki(8) = "osiemset "
        naSetki(9) = "dziewięćset "

        'tysiace
        naTysiace(0) = ""
        naTysiace(1) = "jeden tysiąc "
        naTysiace(2) = "dwa tysiące "
        naTysiace(3) = "trzy tysiące "
        naTysiace(4) = "cztery tysiące "
        naTysiace(5) = "pięć tysięcy "
        naTysiace(6) = "sześć tysięcy "
        naTysiace(7) = "siedem tysięcy "
        naTysiace(8) = "osiem tysięcy "
        naTysiace(9) = "dziewięć tysięcy "

        'miliony
        naMiliony(0) = ""
        naMiliony(1) = "jeden milion "
        naMiliony(2) = "dwa miliony "
        naMiliony(3) = "trzy miliony "
        naMiliony(4) = "cztery miliony "
        naMiliony(5) = "pięć milionów "
        naMiliony(6) = "sześć milionów "
        naMiliony(7) = "siedem milionów "
        naMiliony(8) = "osiem milionów "
        naMiliony(9) = "dziewięć milionów "


        ' Adding 100000000 gives every amount the same width, and adding 0.0001 keeps a decimal
        ' part in the string even for whole amounts. Example: 21.37 gives " 100000021.3701", cut
        ' to " 100000021.37". Position 3 is tens of millions, 10 is units, 11 is the point and
        ' 12–13 are the grosze.
        slowoD = Str(CDbl(r) + 100000000.0001)
        slowoD = Strings.Left(slowoD, 13)
        ' Whole part, recovered by subtracting the added 100000000; for 21.37 it is 21.
        przedprzecinkiem = Val(slowoD) \ 1 - 100000000

        Dim d As Object

        ' Str adds a leading space, so d is the number of whole-part digits plus 4; 21 gives "
        ' 21", length 3, so d = 6. Each nested test d <> 5, 6, 7 and so on enters one more digit
        ' level only when the amount has that many digits.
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
        ' A tens digit of 1 means 10–19 grosze, whose word replaces the units word entirely; 0.14
        ' gives "czternaście groszy".
        If dziesiatkiGroszy = 1 Then
            bufor(1) = naGroszeNastki(jednosciGroszy)
        Else
            If jednosciGroszy = 0 Then
                If dziesiatkiGroszy = 0 Then
                    ' Both grosze digits zero yields "zero groszy", so 21.00 ends in "dwadzieścia
                    ' jeden złotych zero groszy".
                    bufor(2) = "zero groszy"
                Else
                    bufor(2) = naDziesiatki(dziesiatkiGroszy)
                End If
            Else
                If dziesiatkiGroszy <> 0 Then
                    bufor(2) = naDziesiatki(dziesiatkiGroszy)
                End If


            End If
        End If

        ' A round number of tens of grosze needs "groszy" added here, because the units slot is
        ' empty; 0.30 gives "trzydzieści groszy".
        If jednosciGroszy = 0 AndAlso dziesiatkiGroszy > 1 Then
            bufor(2) = naDziesiatki(dziesiatkiGroszy) & "groszy"
        End If
        ' "jeden grosz" takes "y" after tens of 2 to 9, so 0.21 reads "dwadzieścia jeden groszy".
        If jednosciGroszy = 1 And dziesiatkiGroszy > 1 Then bufor(1) = bufor(1) & "y"

        'jednosci
        jednosci = Val(jednosci)
        ' For a whole part of 0 this slot stays empty, so 0.50 reads only "pięćdziesiąt groszy".
        bufor(3) = naZlote(jednosci)

        If jednosci = 1 And Int(r) > 1 Then
            ' Drops "złoty " (6 characters) from "jeden złoty " and adds "złotych " when the whole
            ' amount is above 1, so 21 reads "dwadzieścia jeden złotych".
            bufor(3) = Strings.Left(bufor(3), Len(bufor(3)) - 6) & "złotych "
        End If


        If d <> 5 Then
            'dziesiatki
            dziesiatki = Val(dziesiatki)
            ' For 10–19 złoty the units slot is overwritten with the teen word plus "złotych "; 15
            ' gives "piętnaście złotych".
            If dziesiatki = 1 Then
                bufor(3) = naNastki(jednosci) & "złotych "
            Else
                bufor(4) = naDziesiatki(dziesiatki)
            End If

            ' Round tens carry the unit word themselves; 40 gives "czterdzieści złotych".
            If jednosci = 0 AndAlso dziesiatki > 1 Then
                bufor(4) = naDziesiatki(dziesiatki) & "złotych "
            End If

            If d <> 6 Then
                'setki
                setki = Val(setki)
                ' When units and tens are both zero, no lower slot holds "złotych ", so it goes
                ' into bufor(4); 300 gives "trzysta złotych".
                If jednosci = 0 And dziesiatki = 0 Then
                    bufor(4) = "złotych "
                End If
                bufor(5) = naSetki(setki)

                If d <> 7 Then
                    'jednosci tysiecy
                    jednosciTysiecy = Val(jednosciTysiecy)
                    ' Thousands follow the złoty pattern: units in bufor(6), tens in bufor(7), and
                    ' a teen form overwriting bufor(6).
                    bufor(6) = naTysiace(jednosciTysiecy)

                    If jednosciTysiecy = 1 And Val(setkiTysiecy & dziesiatkiTysiecy) > 0 Then
                        ' Drops "tysiąc " (7 characters) when a tens or hundreds of thousands
                        ' digit is present, so 21000 reads "dwadzieścia jeden tysięcy".
                        bufor(6) = Strings.Left(bufor(6), Len(bufor(6)) - 7) & "tysięcy "
                    End If

                    If d <> 8 Then
                        'dziesiatki tysiecy
                        dziesiatkiTysiecy = Val(dziesiatkiTysiecy)
                        If dziesiatkiTysiecy = 1 Then
                            bufor(6) = naNastki(jednosciTysiecy) & "tysięcy "
                        Else
                            bufor(7) = naDziesiatki(dziesiatkiTysiecy)
                        End If
                        If jednosciTysiecy = 0 AndAlso dziesiatkiTysiecy > 1 Then
                            bufor(7) = naDziesiatki(dziesiatkiTysiecy) & "tysięcy "
                        End If

                        If d <> 9 Then
                            'setki tysiecy
                            setkiTysiecy = Val(setkiTysiecy)
                            ' A round hundred of thousands such as 300000 leaves bufor(6) and
                            ' bufor(7) empty, so "tysięcy " is put in bufor(7); the result reads
                            ' "trzysta tysięcy złotych zero groszy".
                            If dziesiatkiTysiecy = 0 And jednosciTysiecy = 0 And Not setkiTysiecy = 0 Then
                                bufor(7) = "tysięcy "
                            End If
                            bufor(8) = naSetki(setkiTysiecy)

                            If d <> 10 Then
                                'jednosci milionow
                                jednosciMilionow = Val(jednosciMilionow)
                                bufor(9) = naMiliony(jednosciMilionow)

                                If d <> 11 Then
                                    'dziesiatki milionow
                                    dziesiatkiMilionow = Val(dziesiatkiMilionow)
                                    ' Millions repeat the pattern: a teen puts its full word with
                                    ' "milionów " into bufor(9), otherwise the tens word goes into
                                    ' bufor(10).
                                    If dziesiatkiMilionow = 1 Then
                                        bufor(9) = naNastki(jednosciMilionow) & "milionów "
                                    Else
                                        bufor(10) = naDziesiatki(dziesiatkiMilionow)
                                    End If
                                    If jednosciMilionow = 0 Then
                                        bufor(10) = naDziesiatki(dziesiatkiMilionow) & "milionów "
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If

        ' Joined from the highest to the lowest slot; for 21.37 this is bufor(4) "dwadzieścia ",
        ' bufor(3) "jeden złotych ", bufor(2) "trzydzieści " and bufor(1) "siedem groszy".
        Slownie = bufor(10) & bufor(9) & bufor(8) & bufor(7) & bufor(6) & bufor(5) & bufor(4) & bufor(3) & bufor(2) & bufor(1)

    End Function

    ''' <summary>
    ''' Prints through the preview control's own print path, using whatever report it currently
    ''' displays.
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        PreviewControl1.Print()
    End Sub

    ''' <summary>
    ''' F12 and Ctrl+P print from the preview, and F9 calls zapiszPDF. The Ctrl+P test requires
    ''' Control as the only modifier, so Ctrl+Shift+P does nothing.
    ''' </summary>
    Private Sub wydrukDokument_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode

            Case Keys.F12

                PreviewControl1.Print()

            Case Keys.F9

                zapiszPDF()

        End Select

        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            PreviewControl1.Print()
        End If

    End Sub


End Class
