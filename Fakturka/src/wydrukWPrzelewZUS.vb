' Shows or prints a one-page transfer form built with FastReport for a single transfer record. The
' constructor stores the database and transfer key and loads the report template from an embedded
' resource. Podglad and Drukuj each convert the page settings to the report page, create a fresh
' DataSet, fill it through oblicz, then register the data and prepare the report before showing it
' or printing it. oblicz reads the record through cPrzelew into one row, and Slownie writes an
' amount out in Polish words. The preview can then be printed from a button or the keyboard.
Imports System.Drawing.Printing
Imports System.Data.OleDb
Imports System.Management
Imports FastReport
Imports System.IO
Imports FastReport.Data

Public Class wydrukWPrzelewZUS
    Inherits wydrukPodglad
    ''' <summary>
    ''' Recreated by each Podglad or Drukuj call before oblicz adds its "wyniki" table, so a table
    ''' with the same name is never added twice.
    ''' </summary>
    Friend dataSet As DataSet

    ''' <summary>
    ''' Key of the transfer to print, set once in the constructor and read by oblicz.
    ''' </summary>
    Dim ID As Long

    ''' <summary>
    ''' The template is read from the resource bytes through ReadAll and loaded as report text, so
    ''' each form instance starts from the same layout.
    ''' </summary>
    Public Sub New(ByVal baza As cBaza, ByVal gl As Object, ByVal Id_przelew As Long)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        mBaza = baza
        ID = Id_przelew
        Glo = gl
        Firma = New cFirma(mBaza)
        Firma.Odswierz()
        Dim myStream As New MemoryStream(My.Resources.wydrukPrzelewZUS)
        Report1.LoadFromString(ReadAll(myStream))


    End Sub

    Public Sub Podglad(ByVal mar As Margins, ByVal PrinterName As String, ByVal Landscape As Boolean, ByVal papier As PaperSize)

        Glo.Cursor = Cursors.WaitCursor
        Report1.PrintSettings.Printer = PrinterName

        ' The template must contain a page named "Page1", because the cast result is used below
        ' without a check.
        Dim strona = CType(Report1.FindObject("Page1"), ReportPage)

        strona.Landscape = Landscape


        ' Margins and PaperSize from System.Drawing.Printing are in hundredths of an inch and are
        ' divided down to the report's millimetres. With 100 per side, each margin becomes 100/3.9
        ' ≈ 25.64.
        Dim St As Decimal = 3.93700787D
        strona.LeftMargin = CType(mar.Left / 3.9, Single)
        strona.RightMargin = CType(mar.Right / 3.9, Single)
        strona.TopMargin = CType(mar.Top / 3.9, Single)
        strona.BottomMargin = CType(mar.Bottom / 3.9, Single)

        ' PaperSize gives portrait dimensions, so landscape swaps them. A4 as 827×1169 becomes
        ' width 1169/3.937 ≈ 297 and height ≈ 210.
        If Landscape = True Then
            strona.PaperHeight = Math.Round(papier.Width / St, 0)
            strona.PaperWidth = Math.Round(papier.Height / St, 0)

            ' Printable width is scaled into the template parameter. For portrait A4 with 25.64
            ' margins, (210 − 51.28) × 3.78 ≈ 600.
            Dim w As Integer = Math.Round(((strona.PaperWidth - strona.LeftMargin - strona.RightMargin) * 3.78), 0)
            Report1.SetParameterValue("sSzerokoscStrony", w)
        Else
            strona.PaperWidth = Math.Round(papier.Width / St, 0)
            strona.PaperHeight = Math.Round(papier.Height / St, 0)
            Dim w As Integer = Math.Round(((strona.PaperWidth - strona.LeftMargin - strona.RightMargin) * 3.78), 0)
            Report1.SetParameterValue("sSzerokoscStrony", w)
        End If

        Report1.Preview = PreviewControl1
        ' A new DataSet is required before oblicz, which adds its table to this field.
        dataSet = New DataSet

        oblicz()
        ' Data must be registered before Prepare so the template's data bands can bind to
        ' "wyniki".
        Report1.RegisterData(dataSet)
        Report1.Prepare()

        Report1.ShowPrepared()


        Glo.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Same page setup and data steps as Podglad, but it ends with printing instead of showing the
    ''' prepared report.
    ''' </summary>
    Public Sub Drukuj(ByVal mar As Margins, ByVal PrinterName As String, ByVal Landscape As Boolean, ByVal papier As PaperSize)

        Glo.Cursor = Cursors.WaitCursor
        Report1.PrintSettings.Printer = PrinterName

        Dim strona = CType(Report1.FindObject("Page1"), ReportPage)

        strona.Landscape = Landscape

        Dim St As Decimal = 3.93700787D
        strona.LeftMargin = CType(mar.Left / 3.9, Single)
        strona.RightMargin = CType(mar.Right / 3.9, Single)
        strona.TopMargin = CType(mar.Top / 3.9, Single)
        strona.BottomMargin = CType(mar.Bottom / 3.9, Single)


        If Landscape = True Then
            strona.PaperHeight = Math.Round(papier.Width / St, 0)
            strona.PaperWidth = Math.Round(papier.Height / St, 0)

            Dim w As Integer = Math.Round(((strona.PaperWidth - strona.LeftMargin - strona.RightMargin) * 3.78), 0)
            Report1.SetParameterValue("sSzerokoscStrony", w)
        Else
            strona.PaperWidth = Math.Round(papier.Width / St, 0)
            strona.PaperHeight = Math.Round(papier.Height / St, 0)
            Dim w As Integer = Math.Round(((strona.PaperWidth - strona.LeftMargin - strona.RightMargin) * 3.78), 0)
            Report1.SetParameterValue("sSzerokoscStrony", w)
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
    ''' Builds the single-row "wyniki" table that the template reads. Only "kwota" is typed as
    ''' Decimal, so the other columns take whatever values are assigned to them.
    ''' </summary>
    Public Sub oblicz()

        Dim dt As New DataTable("wyniki")
        dataSet.Tables.Add(dt)

        dt.Columns.Add("nrodbiorca")
        dt.Columns.Add("nrzleceniodawcy")
        dt.Columns.Add("zleceniodawca")

        dt.Columns.Add("waluta")
        dt.Columns.Add("wplata")
        dt.Columns.Add("nip")
        dt.Columns.Add("typ")
        dt.Columns.Add("typident")
        dt.Columns.Add("okres")
        dt.Columns.Add("miesiac")
        dt.Columns.Add("rok")
        dt.Columns.Add("data")
        dt.Columns.Add("zobowiazanie")
        dt.Columns.Add("identyfikator")

        dt.Columns.Add("kwota", Type.GetType("System.Decimal"))

        Dim Przelew1 As New cPrzelew(mBaza, 1)
        Przelew1.Id = ID

        ' The Przelew1 properties read below are used after this call with ID.
        Przelew1.CzyJest(ID)

        Dim wie As DataRow = dt.NewRow
        wie.Item("kwota") = Przelew1.Kwota
        wie.Item("nrodbiorca") = Przelew1.Rachunek
        wie.Item("zleceniodawca") = Przelew1.Zleceniodawca


        ' When Przelew is 0, the field holds the ordering account. Otherwise it holds the amount
        ' in words, and "wplata" below becomes True.
        If Przelew1.Przelew = 0 Then
            wie.Item("nrzleceniodawcy") = Przelew1.RachunekZleceniodawcy
        Else
            wie.Item("nrzleceniodawcy") = Slownie(Przelew1.Kwota)
        End If

        wie.Item("nip") = Przelew1.Nip
        wie.Item("zobowiazanie") = Przelew1.Uzupelnienie
        wie.Item("typ") = Przelew1.Symbol
        wie.Item("typident") = Przelew1.Identyfikator
        wie.Item("identyfikator") = Przelew1.Tytulem


        ' The symbol decides which period fields are printed. S and M fill all three, T drops
        ' "okres", U keeps only "rok", and any other symbol blanks them all.
        Select Case Przelew1.Symbol
            Case "S"
                ' Okres is shifted by one and padded, so Okres 0 gives "01". Val turns a
                ' non-numeric Nr into 0, which gives "00".
                wie.Item("miesiac") = Format(Przelew1.Okres + 1, "00")
                wie.Item("rok") = Przelew1.Rok
                wie.Item("okres") = Format(Val(Przelew1.Nr), "00")
            Case "M"
                wie.Item("miesiac") = Format(Przelew1.Okres + 1, "00")
                wie.Item("rok") = Przelew1.Rok
                wie.Item("okres") = Format(Val(Przelew1.Nr), "00")
            Case "T"
                wie.Item("miesiac") = Format(Przelew1.Okres + 1, "00")
                wie.Item("rok") = Przelew1.Rok
                wie.Item("okres") = ""
            Case "U"
                wie.Item("miesiac") = Format(Przelew1.Okres + 1, "00")
                wie.Item("rok") = Przelew1.Rok
                ' Overwrites the month set two lines above, leaving only the year for this symbol.
                wie.Item("miesiac") = ""
                wie.Item("okres") = ""
            Case Else
                wie.Item("rok") = ""
                wie.Item("miesiac") = ""
                wie.Item("okres") = ""
        End Select

        wie.Item("waluta") = "PLN"


        wie.Item("wplata") = IIf(Przelew1.Przelew = 0, False, True)

        dt.Rows.Add(wie)

        NazwaPliku("przelew ZUS " & Przelew1.Data.ToShortDateString)

    End Sub

    ''' <summary>
    ''' Spells a Decimal amount in Polish by splitting it into fixed digit positions. Each table
    ''' maps a digit to its word with the grammatical form for that position. The parts are
    ''' collected in wynik and joined from the highest position down.
    ''' </summary>
    Private Function Slownie(ByVal r As Decimal) As String
        Dim wynik(10) As String
        Dim TabdziesGr(10) As String
        Dim TabZl(10) As String
        Dim Tabgr(10) As String
        Dim TabdziesZl(10) As String
        Dim TabSto(10) As String
        Dim TabTys(10) As String
        Dim TabDzies(10) As String
        Dim TabMil(10) As String
        Dim i As Long
        Dim prX As Object
        Dim dziel As Decimal
        Dim pr As String
        Dim l As Object
        Dim v1 As Long ' gr   ' 2 ostatnie
        Dim v2 As Long ' zl   ' 3,4 miejsce
        Dim v3 As Long ' dzies zl ' 5,6 miejsce
        Dim v4 As Long ' Setki zlotych ' 7 mejsce
        Dim v5 As Long ' tys  '8 miejsce
        Dim v6 As Long ' dzies tys ' 9  miejsce
        Dim v7 As Long ' setki tys ' 10 miejsce
        Dim v8 As Long ' mil ' 11 miejsce
        Dim v9 As Long ' dziesiatki mil ' 12 miejsce
        Dim v10 As Long ' setki miliony ' 13 miejsce

        Dim minus As Boolean = False

        ' Rounds to two decimals before the digits are split. The sign is then removed, so only
        ' the magnitude is spelled.
        r = Format(r, "0.00")
        If r < 0 Then
            minus = True
            r = -r
        End If

        For i = 1 To 10
            wynik(i) = ""
        Next i

        '-groszy----

        Tabgr(0) = ""
        Tabgr(1) = "jeden grosz"
        Tabgr(2) = "dwa grosze"
        Tabgr(3) = "trzy grosze"
        Tabgr(4) = "cztery grosze"
        Tabgr(5) = "pięć groszy"
        Tabgr(6) = "sześć groszy"
        Tabgr(7) = "siedem groszy"
        Tabgr(8) = "osiem groszy"
        Tabgr(9) = "dziewięć groszy"

        TabdziesGr(0) = "dziesięć groszy"
        TabdziesGr(1) = "jedenaście groszy"
        TabdziesGr(2) = "dwanaście groszy"
        TabdziesGr(3) = "trzynaście groszy"
        TabdziesGr(4) = "czternaście groszy"
        TabdziesGr(5) = "piętnaście groszy"
        TabdziesGr(6) = "szesnaście groszy"
        TabdziesGr(7) = "siedemnaście groszy"
        TabdziesGr(8) = "osiemnaście groszy"
        TabdziesGr(9) = "dziewiętnaście groszy"

        '-złotówki---------

        TabZl(0) = ""
        TabZl(1) = "jeden złoty "
        TabZl(2) = "dwa złote "
        TabZl(3) = "trzy złote "
        TabZl(4) = "cztery złote "
        TabZl(5) = "pięć złotych "
        TabZl(6) = "sześć złotych "
        TabZl(7) = "siedem złotych "
        TabZl(8) = "osiem złotych "
        TabZl(9) = "dziewięć złotych "

        TabdziesZl(0) = ""
        TabdziesZl(1) = ""
        TabdziesZl(2) = "dwadzieścia "
        TabdziesZl(3) = "trzydzieści "
        TabdziesZl(4) = "czterdzieści "
        TabdziesZl(5) = "pięćdziesiąt "
        TabdziesZl(6) = "sześćdziesiąt "
        TabdziesZl(7) = "siedemdziesiąt "
        TabdziesZl(8) = "osiemdziesiąt "
        TabdziesZl(9) = "dziewięćdziesiąt "


        TabSto(0) = ""
        TabSto(1) = "sto "
        TabSto(2) = "dwieście "
        TabSto(3) = "trzysta "
        TabSto(4) = "czterysta "
        TabSto(5) = "pięćset "
        TabSto(6) = "sześćset "
        TabSto(7) = "siedemset "
        TabSto(8) = "osiemset "
        TabSto(9) = "dziewięćset "

        TabTys(0) = ""
        TabTys(1) = "jeden tysiąc "
        TabTys(2) = "dwa tysiące "
        TabTys(3) = "trzy tysiące "
        TabTys(4) = "cztery tysiące "
        TabTys(5) = "pięć tysięcy "
        TabTys(6) = "sześć tysięcy "
        TabTys(7) = "siedem tysięcy "
        TabTys(8) = "osiem tysięcy "
        TabTys(9) = "dziewięć tysięcy "

        TabDzies(0) = "dziesięć "
        TabDzies(1) = "jedenaście "
        TabDzies(2) = "dwanaście "
        TabDzies(3) = "trzynaście "
        TabDzies(4) = "czternaście "
        TabDzies(5) = "piętnaście "
        TabDzies(6) = "szesnaście "
        TabDzies(7) = "siedemnaście "
        TabDzies(8) = "osiemnaście "
        TabDzies(9) = "dziewiętnaście "

        TabMil(0) = ""
        TabMil(1) = "jeden milion "
        TabMil(2) = "dwa miliony "
        TabMil(3) = "trzy miliony "
        TabMil(4) = "cztery miliony "
        TabMil(5) = "pięć milionów "
        TabMil(6) = "sześć milionów "
        TabMil(7) = "siedem milionów "
        TabMil(8) = "osiem milionów "
        TabMil(9) = "dziewięć milionów "

        ' The offset gives a fixed width with a leading space, so every digit sits at a known
        ' position. The extra 0.0001 keeps the fraction in the text even for whole amounts: 123.45
        ' becomes " 100000123.4501", cut to " 100000123.45".
        prX = Str(r + 100000000.0001)
        prX = Strings.Left(prX, 13)
        ' Whole złoty without the offset, used only to count digits. For 123 the Str text is "
        ' 123", so l = 7, which is always the digit count plus four, and 0 gives l = 5.
        dziel = Val(prX) \ 1 - 100000000
        l = Len(Str(dziel)) + 3

        ' Positions 13 and 12 hold the units and tens of grosze. Positions 10 down to 3 hold the
        ' złoty digits from units to tens of millions.
        v1 = Mid(prX, 13, 1)
        v2 = Mid(prX, 12, 1)
        v3 = Mid(prX, 10, 1)
        v4 = Mid(prX, 9, 1)
        v5 = Mid(prX, 8, 1)
        v6 = Mid(prX, 7, 1)
        v7 = Mid(prX, 6, 1)
        v8 = Mid(prX, 5, 1)
        v9 = Mid(prX, 4, 1)
        v10 = Mid(prX, 3, 1)

        v1 = Val(v1)
        wynik(1) = Tabgr(v1)
        v2 = Val(v2)

        ' A tens digit of 1 selects the teen form, so 0.15 gives "piętnaście groszy".
        If v2 = 1 Then
            wynik(1) = TabdziesGr(v1)
        Else
            ' Two zero grosze digits produce "zero groszy". Otherwise the tens word stands before
            ' the unit word in wynik(1), so 0.25 gives "dwadzieścia pięć groszy".
            If v1 = 0 Then ' 2 ostatnie zera
                If v2 = 0 Then
                    wynik(2) = "zero groszy"
                Else
                    wynik(2) = TabdziesZl(v2)
                End If
            Else
                If v2 <> 0 Then
                    wynik(2) = TabdziesZl(v2)
                End If
            End If
        End If


        ' With no unit digit, the tens word must carry "groszy" itself, so 0.30 gives "trzydzieści
        ' groszy".
        If v1 = 0 Then
            If v2 > 1 Then
                wynik(2) = TabdziesZl(v2) & "groszy"
            End If
        End If
        ' "jeden grosz" takes "y" after tens of 2 to 9, so 0.21 gives "dwadzieścia jeden groszy".
        If v1 = 1 And v2 > 1 Then wynik(1) = wynik(1) & "y"
        v3 = Val(v3)
        wynik(3) = TabZl(v3)

        ' Drops the six characters "złoty " and appends "złotych " in a whole amount above 1, so 21
        ' gives "dwadzieścia jeden złotych".
        If v3 = 1 And Int(r) > 1 Then
            wynik(3) = Strings.Left(wynik(3), Len(wynik(3)) - 6) & "złotych "
        End If

        ' Each GoTo stops once the last present złoty digit is handled, which keeps higher
        ' positions empty. l = 5 means a single digit.
        If l = 5 Then GoTo koniec
        v4 = Val(v4)
        ' A tens digit of 1 replaces the unit word with a teen form, so 15 gives "piętnaście
        ' złotych".
        If v4 = 1 Then
            wynik(3) = TabDzies(v3) & "złotych "
        Else
            wynik(4) = TabdziesZl(v4) ' p1=0 i  p2=1 dziesiatki zlotych
        End If

        ' A round ten has an empty unit word, so the tens word carries "złotych". For example, 40
        ' gives "czterdzieści złotych".
        If v3 = 0 Then
            If v4 > 1 Then
                wynik(4) = TabdziesZl(v4) & "złotych "
            End If
        End If
        If l = 6 Then GoTo koniec

        v5 = Val(v5)
        ' Keeps the currency word when units and tens are both zero: 300.00 gives "trzysta złotych
        ' zero groszy".
        If v3 = 0 And v4 = 0 Then
            wynik(4) = "złotych "
        End If
        wynik(5) = TabSto(v5) ' p3 = 0 rozrzad setek zlotych

        If l = 7 Then GoTo koniec
        v6 = Val(v6)
        wynik(6) = TabTys(v6)

        ' "tysiąc " is seven characters. It becomes "tysięcy " when a tens- or
        ' hundreds-of-thousands digit is present.
        If v6 = 1 And Val(v8 & v7) > 0 Then
            wynik(6) = Strings.Left(wynik(6), Len(wynik(6)) - 7) & "tysięcy "
        End If

        If l = 8 Then GoTo koniec
        v7 = Val(v7)

        ' Thousands follow the złoty pattern, with a teen form for a tens digit of 1 (12000 gives
        ' "dwanaście tysięcy") and "tysięcy" on a round ten.
        If v7 = 1 Then
            wynik(6) = TabDzies(v6) & "tysięcy "
        Else
            wynik(7) = TabdziesZl(v7) ' p5 = 1 dziesiatki tys p4 = 0 - tys
        End If
        If v6 = 0 Then
            If v7 > 1 Then
                wynik(7) = TabdziesZl(v7) & "tysięcy "
            End If
        End If




        If l = 9 Then GoTo koniec
        v8 = Val(v8)

        ' When only the hundreds of thousands are non-zero, the word "tysięcy" is still needed, so
        ' 300000 gives "trzysta tysięcy".
        If v7 = 0 And v6 = 0 And v8 <> 0 Then
            wynik(7) = "tysięcy "
        End If
        wynik(8) = TabSto(v8) ' p7 = 1 setki tys
        If l = 10 Then GoTo koniec
        v9 = Val(v9)
        wynik(9) = TabMil(v9) ' p10 = 1 milio
        If l = 11 Then GoTo koniec
        v10 = Val(v10)

        ' Millions follow the same pattern, with "milionów" on teen forms and on round tens such
        ' as 20000000.
        If v10 = 1 Then
            wynik(9) = TabDzies(v9) & "milionów "
        Else
            wynik(10) = TabdziesZl(v10)
            ' p9 = 1 dziesia miliuny p8 = 0
        End If

        If v9 = 0 Then
            wynik(10) = TabdziesZl(v10) & "milionów "
        End If

koniec:
        ' Joined from the highest position to the lowest, because wynik(1) holds the last words,
        ' the grosze.
        Return wynik(10) & wynik(9) & wynik(8) & wynik(7) & wynik(6) & wynik(5) & wynik(4) & wynik(3) & wynik(2) & wynik(1)

    End Function

    ''' <summary>
    ''' Prints the report already prepared in the preview control, without rebuilding the data.
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrint.Click


        PreviewControl1.Print()

    End Sub

    Private Sub wydrukDokument_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Select Case e.KeyCode
            Case Windows.Forms.Keys.F12
                PreviewControl1.Print()
            Case Windows.Forms.Keys.F9
                zapiszPDF()
        End Select

        ' Ctrl+P prints only when Control is the sole modifier, because Modifiers must equal
        ' Keys.Control exactly.
        If e.KeyCode = Windows.Forms.Keys.P And e.Modifiers = Windows.Forms.Keys.Control Then PreviewControl1.Print()

    End Sub

End Class
