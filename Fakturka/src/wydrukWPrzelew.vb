' Prints or previews a single transfer form with FastReport. The constructor loads the report
' template from an embedded resource. Podglad and Drukuj then size the page from the chosen
' printer settings, rebuild dataSet through oblicz, register it and prepare the report. oblicz
' loads the record whose id was given to the constructor and writes it as one row of a table named
' wyniki, which the template reads. When the record's Przelew value is nonzero, Slownie spells the
' amount out in Polish words in place of the ordering account.
Imports FastReport
Imports System.Data.OleDb
Public Class wydrukWPrzelew
    Inherits wydrukPodglad
    ''' <summary>
    ''' Replaced by a new DataSet at each Podglad or Drukuj before oblicz adds its table to it, so
    ''' it must be assigned before oblicz runs.
    ''' </summary>
    Friend dataSet As Data.DataSet
    ''' <summary>
    ''' Id of the record that oblicz loads; only the constructor sets it.
    ''' </summary>
    Dim ID As Long

    Public Sub New(ByVal baza As cBaza, ByVal gl As Object, ByVal Id_przelew As Long)
        Me.InitializeComponent()
        mBaza = baza
        ID = Id_przelew
        Glo = gl
        Firma = New cFirma(mBaza)
        Firma.Odswierz()
        ' The template is read from the resource bytes as text; Page1 and the sSzerokoscStrony
        ' parameter used below come from it.
        Dim FileStream As New IO.MemoryStream(My.Resources.wydrukPrzelew)
        Report1.LoadFromString(ReadAll(FileStream))
    End Sub

    Public Sub Podglad(ByVal mar As System.Drawing.Printing.Margins, ByVal PrinterName As String, ByVal Landscape As Boolean, ByVal papier As System.Drawing.Printing.PaperSize)
        Glo.Cursor = Cursors.WaitCursor

        Report1.PrintSettings.Printer = PrinterName
        Dim currentPage As ReportPage
        currentPage = CType(Report1.FindObject("Page1"), ReportPage)
        currentPage.Landscape = Landscape
        ' PaperSize reports hundredths of an inch, so dividing by this gives millimetres, e.g. A4
        ' 827 x 1169 becomes 210 x 297.
        Dim milimetr As Decimal = 3.93700787D

        ' Margins are also in hundredths of an inch, and dividing by 3.9 gives about millimetres,
        ' e.g. 100 becomes about 25.6.
        currentPage.LeftMargin = mar.Left / 3.9
        currentPage.RightMargin = mar.Right / 3.9
        currentPage.TopMargin = mar.Top / 3.9
        currentPage.BottomMargin = mar.Bottom / 3.9

        ' Landscape swaps the paper's width and height before the page is sized.
        If Landscape = True Then
            currentPage.PaperHeight = Math.Round(CDec(papier.Width) / milimetr)
            currentPage.PaperWidth = Math.Round(CDec(papier.Height) / milimetr)

            ' Printable width in millimetres times 3.78, about 96 pixels per inch, gives pixels;
            ' for A4 with 100 margins, 210 - 25.64 - 25.64 = 158.72, which gives 600.
            Dim szer As Integer = Math.Round((currentPage.PaperWidth - currentPage.LeftMargin - currentPage.RightMargin) * 3.78)
            Report1.SetParameterValue("sSzerokoscStrony", szer)
        Else
            currentPage.PaperWidth = Math.Round(CDec(papier.Width) / milimetr)
            currentPage.PaperHeight = Math.Round(CDec(papier.Height) / milimetr)

            Dim szer As Integer = Math.Round((currentPage.PaperWidth - currentPage.LeftMargin - currentPage.RightMargin) * 3.78)
            Report1.SetParameterValue("sSzerokoscStrony", szer)
        End If

        Me.Report1.Preview = PreviewControl1
        ' A fresh DataSet avoids adding a second table named wyniki, which DataSet rejects as a
        ' duplicate name.
        dataSet = New Data.DataSet()
        oblicz()
        ' The data must be registered after oblicz has filled it and before Prepare builds the
        ' pages.
        Report1.RegisterData(dataSet)
        Report1.Prepare()
        Report1.ShowPrepared()
        Glo.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Same page setup as Podglad, but the prepared report goes straight to the printer instead of
    ''' the preview.
    ''' </summary>
    Public Sub Drukuj(ByVal mar As System.Drawing.Printing.Margins, ByVal PrinterName As String, ByVal Landscape As Boolean, ByVal papier As System.Drawing.Printing.PaperSize)
        Glo.Cursor = Cursors.WaitCursor

        Report1.PrintSettings.Printer = PrinterName
        Dim currentPage As ReportPage
        currentPage = CType(Report1.FindObject("Page1"), ReportPage)
        currentPage.Landscape = Landscape
        Dim milimetr As Decimal = 3.93700787D

        currentPage.LeftMargin = mar.Left / 3.9
        currentPage.RightMargin = mar.Right / 3.9
        currentPage.TopMargin = mar.Top / 3.9
        currentPage.BottomMargin = mar.Bottom / 3.9

        If Landscape = True Then
            currentPage.PaperHeight = Math.Round(CDec(papier.Width) / milimetr)
            currentPage.PaperWidth = Math.Round(CDec(papier.Height) / milimetr)

            Dim szer As Integer = Math.Round((currentPage.PaperWidth - currentPage.LeftMargin - currentPage.RightMargin) * 3.78)
            Report1.SetParameterValue("sSzerokoscStrony", szer)
        Else
            currentPage.PaperWidth = Math.Round(CDec(papier.Width) / milimetr)
            currentPage.PaperHeight = Math.Round(CDec(papier.Height) / milimetr)

            Dim szer As Integer = Math.Round((currentPage.PaperWidth - currentPage.LeftMargin - currentPage.RightMargin) * 3.78)
            Report1.SetParameterValue("sSzerokoscStrony", szer)
        End If

        Me.Report1.Preview = PreviewControl1
        dataSet = New Data.DataSet()
        oblicz()
        Report1.RegisterData(dataSet)
        Report1.Prepare()
        Report1.Print()
        Glo.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Builds the single row the template prints; it needs dataSet already assigned.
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
        tabela.Columns.Add("tytulem")
        tabela.Columns.Add("fakura")
        tabela.Columns.Add("data")
        tabela.Columns.Add("termin")
        ' Only kwota is typed as Decimal; the other columns take strings, so wplata holds the text
        ' of a Boolean.
        tabela.Columns.Add("kwota", Type.GetType("System.Decimal"))


        Dim przelew As cPrzelew = New cPrzelew(mBaza, 1)
        przelew.Id = ID

        przelew.CzyJest(ID)

        Dim wiersz As DataRow
        wiersz = tabela.NewRow()

        wiersz.Item("data") = przelew.Data.ToShortDateString
        wiersz.Item("odbiorca") = przelew.Nazwa
        wiersz.Item("kwota") = przelew.Kwota
        wiersz.Item("nrodbiorca") = przelew.Rachunek
        wiersz.Item("zleceniodawca") = przelew.Zleceniodawca
        ' A zero Przelew prints the ordering account number; any other value puts the amount in
        ' words in that column.
        If (przelew.Przelew = 0) Then
            wiersz.Item("nrzleceniodawcy") = przelew.RachunekZleceniodawcy
        Else
            wiersz.Item("nrzleceniodawcy") = Slownie(przelew.Kwota)
        End If

        wiersz.Item("tytulem") = przelew.Tytulem
        wiersz.Item("waluta") = "PLN"
        wiersz.Item("wplata") = IIf(przelew.Przelew = 0, False, True)


        tabela.Rows.Add(wiersz)
        ' The output file name is built from the record's date.
        NazwaPliku("przelew " + przelew.Data.ToShortDateString)
    End Sub
    ''' <summary>
    ''' Spells a money amount in Polish words, złote then grosze, by reading each digit from a
    ''' fixed-width string and joining the words in czesci.
    ''' </summary>
    Private Function Slownie(ByVal r As Decimal) As String
        Dim czesci(10) As String
        Dim Grosze(10) As String
        Dim Grosze2(10) As String
        Dim BezGroszy(10) As String
        Dim BezGroszy2(10) As String
        Dim i As Long
        Dim minus As Boolean = False
        ' Rounds to two decimals through a string, so only grosze remain after the point.
        r = Format(r, "0.00")
        ' The sign is dropped, so the words describe the absolute value.
        If r < 0 Then minus = True : r = -r
        ' Places 1 to 10 start empty, so skipped places add nothing when joined at Koniec.
        For i = 1 To 10
            czesci(i) = ""
        Next
        Grosze(0) = ""
        Grosze(1) = "jeden grosz"
        Grosze(2) = "dwa grosze"
        Grosze(3) = "trzy grosze"
        Grosze(4) = "cztery grosze"
        Grosze(5) = "pięć groszy"
        Grosze(6) = "sześć groszy"
        Grosze(7) = "siedem groszy"
        Grosze(8) = "osiem groszy"
        Grosze(9) = "dziewięć groszy"
        Grosze2(0) = "dziesięć groszy"
        Grosze2(1) = "jedenaście groszy"
        Grosze2(2) = "dwanaście groszy"
        Grosze2(3) = "trzynaście groszy"
        Grosze2(4) = "czternaście groszy"
        Grosze2(5) = "piętnaście groszy"
        Grosze2(6) = "szesnaście groszy"
        Grosze2(7) = "siedemnaście groszy"
        Grosze2(8) = "osiemnaście groszy"
        Grosze2(9) = "dziewiętnaście groszy"
        ' Index 1 of the tens table is empty because ten to nineteen come from the teens tables.
        BezGroszy(0) = ""
        BezGroszy(1) = "jeden złoty "
        BezGroszy(2) = "dwa złote "
        BezGroszy(3) = "trzy złote "
        BezGroszy(4) = "cztery złote "
        BezGroszy(5) = "pięć złotych "
        BezGroszy(6) = "sześć złotych "
        BezGroszy(7) = "siedem złotych "
        BezGroszy(8) = "osiem złotych "
        BezGroszy(9) = "dziewięć złotych "
        BezGroszy2(0) = ""
        BezGroszy2(1) = ""
        BezGroszy2(2) = "dwadzieścia "
        BezGroszy2(3) = "trzydzieści "
        BezGroszy2(4) = "czterdzieści "
        BezGroszy2(5) = "pięćdziesiąt "
        BezGroszy2(6) = "sześćdziesiąt "
        BezGroszy2(7) = "siedemdziesiąt "
        BezGroszy2(8) = "osiemdziesiąt "
        BezGroszy2(9) = "dziewięćdziesiąt "

        ' Teens without a noun, hundreds, thousands with their noun and millions with their noun.
        Dim BezGroszy3(10) As String
        Dim BezGroszy4(10) As String
        Dim TysTys(10) As String
        Dim Mil(10) As String
        BezGroszy3(0) = "dziesięć "
        BezGroszy3(1) = "jedenaście "
        BezGroszy3(2) = "dwanaście "
        BezGroszy3(3) = "trzynaście "
        BezGroszy3(4) = "czternaście "
        BezGroszy3(5) = "piętnaście "
        BezGroszy3(6) = "szesnaście "
        BezGroszy3(7) = "siedemnaście "
        BezGroszy3(8) = "osiemnaście "
        BezGroszy3(9) = "dziewiętnaście "

        BezGroszy4(0) = ""
        BezGroszy4(1) = "sto "
        BezGroszy4(2) = "dwieście "
        BezGroszy4(3) = "trzysta "
        BezGroszy4(4) = "czterysta "
        BezGroszy4(5) = "pięćset "
        BezGroszy4(6) = "sześćset "
        BezGroszy4(7) = "siedemset "
        BezGroszy4(8) = "osiemset "
        BezGroszy4(9) = "dziewięćset "

        TysTys(0) = ""
        TysTys(1) = "jeden tysiąc "
        TysTys(2) = "dwa tysiące "
        TysTys(3) = "trzy tysiące "
        TysTys(4) = "cztery tysiące "
        TysTys(5) = "pięć tysięcy "
        TysTys(6) = "sześć tysięcy "
        TysTys(7) = "siedem tysięcy "
        TysTys(8) = "osiem tysięcy "
        TysTys(9) = "dziewięć tysięcy "

        Mil(0) = ""
        Mil(1) = "jeden milion "
        Mil(2) = "dwa miliony "
        Mil(3) = "trzy miliony "
        Mil(4) = "cztery miliony "
        Mil(5) = "pięć milionów "
        Mil(6) = "sześć milionów "
        Mil(7) = "siedem milionów "
        Mil(8) = "osiem milionów "
        Mil(9) = "dziewięć milionów "

        Dim temp As Object
        ' Adding 100000000.0001 fixes the width and keeps two decimals even for whole amounts,
        ' e.g. 5 gives " 100000005.0001", which is cut to " 100000005.00".
        temp = Str(CDbl(r) + 100000000.0001)
        temp = Strings.Left(temp, 13)
        ' zlote feeds only dlugosc, the digit count used for the early exits.
        Dim zlote As Decimal = (Val(temp) \ 1) - 100000000
        ' Str adds a leading space, so dlugosc is the number of złoty digits plus 4, e.g. 1234
        ' gives 8.
        Dim dlugosc As Object = Len(Str(zlote)) + 3
        ' Positions 3 to 10 hold tens of millions down to units and 12 to 13 the grosze, so no
        ' digit above tens of millions is spelled out.
        Dim jednosciGroszy As Long = Mid(temp, 13, 1)
        Dim dziesiatkiGroszy As Long = Mid(temp, 12, 1)
        Dim jednosci As Long = Mid(temp, 10, 1)
        Dim dziesiatki As Long = Mid(temp, 9, 1)
        Dim setki As Long = Mid(temp, 8, 1)
        Dim jednosciTysiecy As Long = Mid(temp, 7, 1)
        Dim dziesiatkiTysiecy As Long = Mid(temp, 6, 1)
        Dim setkiTysiecy As Long = Mid(temp, 5, 1)
        Dim jednosciMilionow As Long = Mid(temp, 4, 1)
        Dim dziesiatkiMilionow As Long = Mid(temp, 3, 1)

        jednosciGroszy = Val(jednosciGroszy)
        czesci(1) = Grosze(jednosciGroszy)
        dziesiatkiGroszy = Val(dziesiatkiGroszy)
        ' Teen grosze replace the units word; zero grosze give "zero groszy"; otherwise the tens
        ' word goes in czesci(2).
        If (dziesiatkiGroszy = 1) Then
            czesci(1) = Grosze2(jednosciGroszy)
        ElseIf (jednosciGroszy = 0) Then
            If dziesiatkiGroszy = 0 Then
                czesci(2) = "zero groszy"
            Else
                czesci(2) = BezGroszy2(dziesiatkiGroszy)
            End If
        ElseIf (dziesiatkiGroszy <> 0) Then
            czesci(2) = BezGroszy2(dziesiatkiGroszy)
        End If
        ' A round tens value carries the noun itself, e.g. .50 gives "pięćdziesiąt groszy".
        If jednosciGroszy = 0 AndAlso dziesiatkiGroszy > 1 Then czesci(2) = BezGroszy2(dziesiatkiGroszy) + "groszy"
        ' "jeden grosz" takes "y" after tens of 2 to 9, so .21 gives "dwadzieścia jeden groszy".
        If jednosciGroszy = 1 And dziesiatkiGroszy > 1 Then czesci(1) = czesci(1) + "y"
        jednosci = Val(jednosci)
        czesci(3) = BezGroszy(jednosci)
        ' Cuts "złoty " (6 characters) when the whole amount is above 1, so that, for example, 21
        ' gives "dwadzieścia jeden złotych".
        If jednosci = 1 And Int(r) > 1 Then czesci(3) = Strings.Left(czesci(3), Len(czesci(3)) - 6) + "złotych "

        ' Each exit stops once every digit of zlote has been read, leaving the higher places
        ' empty.
        If dlugosc = 5 Then GoTo Koniec
        dziesiatki = Val(dziesiatki)
        ' A teen replaces the units word and always takes "złotych", e.g. 15 gives "piętnaście
        ' złotych".
        If dziesiatki = 1 Then
            czesci(3) = (BezGroszy3(jednosci)) + "złotych "

        Else
            czesci(4) = (BezGroszy2(dziesiatki))
        End If

        ' With no units word, the tens word takes the noun, e.g. 40 gives "czterdzieści złotych".
        If jednosci = 0 AndAlso dziesiatki > 1 Then czesci(4) = (BezGroszy2(dziesiatki)) + "złotych "
        If dlugosc = 6 Then GoTo Koniec
        setki = Val(setki)
        ' Round hundreds still need the noun, e.g. 300 gives "trzysta złotych".
        If jednosci = 0 And dziesiatki = 0 Then czesci(4) = "złotych "
        czesci(5) = (BezGroszy4(setki))
        If dlugosc = 7 Then GoTo Koniec

        jednosciTysiecy = Val(jednosciTysiecy)
        czesci(6) = TysTys(jednosciTysiecy)
        ' Cuts "tysiąc " (7 characters) when a tens or hundreds of thousands digit is present, for
        ' example 21000 gives "dwadzieścia jeden tysięcy".
        If jednosciTysiecy = 1 And Val(setkiTysiecy & dziesiatkiTysiecy) > 0 Then czesci(6) = Strings.Left(czesci(6), Len(czesci(6)) - 7) + "tysięcy "
        If dlugosc = 8 Then GoTo Koniec
        dziesiatkiTysiecy = Val(dziesiatkiTysiecy)
        ' Teen thousands replace the units-of-thousands word, e.g. 12000 gives "dwanaście
        ' tysięcy".
        If dziesiatkiTysiecy = 1 Then
            czesci(6) = (BezGroszy3(jednosciTysiecy)) + "tysięcy "

        Else
            czesci(7) = (BezGroszy2(dziesiatkiTysiecy))
        End If
        If jednosciTysiecy = 0 AndAlso dziesiatkiTysiecy > 1 Then czesci(7) = (BezGroszy2(dziesiatkiTysiecy)) + "tysięcy "
        If dlugosc = 9 Then GoTo Koniec
        setkiTysiecy = Val(setkiTysiecy)
        ' Round hundreds of thousands need the noun, e.g. 300000 gives "trzysta tysięcy".
        If dziesiatkiTysiecy = 0 And jednosciTysiecy = 0 And Not setkiTysiecy = 0 Then czesci(7) = "tysięcy "
        czesci(8) = (BezGroszy4(setkiTysiecy))
        If dlugosc = 10 Then GoTo Koniec
        jednosciMilionow = Val(jednosciMilionow)
        czesci(9) = (Mil(jednosciMilionow))
        If dlugosc = 11 Then GoTo Koniec
        dziesiatkiMilionow = Val(dziesiatkiMilionow)
        ' Teen millions replace the units-of-millions word and take "milionów".
        If dziesiatkiMilionow = 1 Then
            czesci(9) = (BezGroszy3(jednosciMilionow)) + "milionów "

        Else
            czesci(10) = (BezGroszy2(dziesiatkiMilionow))
        End If
        If jednosciMilionow = 0 Then czesci(10) = (BezGroszy2(dziesiatkiMilionow)) & "milionów "
Koniec:
        ' Joins the places from highest to lowest, e.g. 1234.56 gives "jeden tysiąc dwieście
        ' trzydzieści cztery złote pięćdziesiąt sześć groszy".
        Slownie = czesci(10) & czesci(9) & czesci(8) & czesci(7) & czesci(6) & czesci(5) & czesci(4) & czesci(3) & czesci(2) & czesci(1)

    End Function

    ''' <summary>
    ''' Prints the pages already prepared in the preview control.
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Me.PreviewControl1.Print()
    End Sub

    ''' <summary>
    ''' F12 and Ctrl+P print the prepared preview, and F9 calls zapiszPDF.
    ''' </summary>
    Private Sub wydrukDokument_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F12
                Me.PreviewControl1.Print()
            Case Keys.F9
                zapiszPDF()

        End Select

        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            Me.PreviewControl1.Print()

        End If
    End Sub

End Class
