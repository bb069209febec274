' Fills a one-page parcel form from a DaneMultiPaczka and either shows it in a preview control or
' sends it to a named printer. The constructor loads the report layout from an embedded resource
' and keeps the data object. Podglad and Drukuj then set paper size and margins, build a fresh
' DataSet, call oblicz to add the one-row table "wyniki", register it and prepare the report. When
' an amount is given, oblicz uses Slownie to spell it out in Polish words. The print button and
' the keyboard shortcuts work on what the preview already holds.
Imports System.Data.OleDb
Imports FastReport
Imports System.IO
Imports System.Drawing.Printing
Public Class wydrukMultiPaczka
    Inherits Fakturka.wydrukPodglad
    ''' <summary>
    ''' This is replaced by a new DataSet on every Podglad or Drukuj call before oblicz runs,
    ''' because oblicz adds a table named "wyniki" and a DataSet rejects a second table with the
    ''' same name.
    ''' </summary>
    Friend dataSet As DataSet
    ''' <summary>
    ''' This is kept as a reference, so any value changed on the caller's object after construction
    ''' is what oblicz prints.
    ''' </summary>
    Dim _dane As DaneMultiPaczka

    Sub New(ByVal baza As cBaza, ByVal gl As Object, ByVal Dane As DaneMultiPaczka)
        InitializeComponent()
        mBaza = baza
        _dane = Dane
        ' Glo is typed Object, so the Cursor assignments in Podglad and Drukuj are late bound and
        ' depend on the passed object having a Cursor property.
        Glo = gl
        ' InitializeComponent has already run, so Report1 exists when the layout is read from the
        ' resource bytes and loaded.
        Dim sm As MemoryStream = New MemoryStream(My.Resources.wydrukMultiPaczka)
        Report1.LoadFromString(ReadAll(sm))
    End Sub
    ''' <summary>
    ''' Builds the report and shows it in PreviewControl1. The printer name is stored and the print
    ''' dialog is switched off, exactly as in Drukuj.
    ''' </summary>
    Sub Podglad(ByVal mar As Margins, ByVal PrinterName As String, ByVal Landscape As Boolean, ByVal papier As PaperSize)

        ' The default cursor is set back only on the last line, so an exception in between leaves
        ' the wait cursor showing.
        Glo.Cursor = Cursors.WaitCursor
        Report1.PrintSettings.Printer = PrinterName
        Report1.PrintSettings.ShowDialog = False
        Dim page1 As ReportPage = Report1.FindObject("Page1")
        page1.Landscape = Landscape
        ' PaperSize values are in hundredths of an inch, and dividing by mnoznik gives
        ' millimetres: an A4 width of 827 gives 827 / 3.937 = 210.06, rounded to 210.
        Dim mnoznik As Decimal = 3.93700787D

        ' Margins also arrive in hundredths of an inch but are divided by 3.9, so a margin of 39
        ' becomes 10.
        page1.LeftMargin = mar.Left / 3.9
        page1.RightMargin = mar.Right / 3.9
        page1.TopMargin = mar.Top / 3.9
        page1.BottomMargin = mar.Bottom / 3.9
        ' Landscape swaps the paper's sides, so an 827 by 1169 sheet becomes a page 297 wide and
        ' 210 high.
        If Landscape = True Then
            page1.PaperHeight = System.Math.Round(papier.Width / mnoznik)
            page1.PaperWidth = System.Math.Round(papier.Height / mnoznik)
            ' This is the width between the margins times 3.78, passed to the report as a
            ' parameter: 297 wide with two margins of 10 gives (297 - 20) * 3.78 = 1047.06, stored
            ' as 1047.
            Dim sSzerokoscStrony As Integer = Math.Round((page1.PaperWidth - page1.LeftMargin - page1.RightMargin) * 3.78)
            Report1.SetParameterValue("sSzerokoscStrony", sSzerokoscStrony)
        Else
            page1.PaperWidth = System.Math.Round(papier.Width / mnoznik)
            page1.PaperHeight = System.Math.Round(papier.Height / mnoznik)
            Dim sSzerokoscStrony As Integer = Math.Round((page1.PaperWidth - page1.LeftMargin - page1.RightMargin) * 3.78)

            Report1.SetParameterValue("sSzerokoscStrony", sSzerokoscStrony)
        End If
        Report1.Preview = PreviewControl1
        ' Order matters: the DataSet must be new and filled by oblicz before RegisterData, and
        ' Prepare follows so the report is built from the new row.
        dataSet = New DataSet
        oblicz()
        Report1.RegisterData(dataSet)
        Report1.Prepare()
        Report1.ShowPrepared()

        Glo.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Runs the same page setup and data steps as Podglad, but ends by printing to PrinterName with
    ''' no dialog instead of showing the preview.
    ''' </summary>
    Sub Drukuj(ByVal mar As Margins, ByVal PrinterName As String, ByVal Landscape As Boolean, ByVal papier As PaperSize)

        Glo.Cursor = Cursors.WaitCursor
        Report1.PrintSettings.Printer = PrinterName
        Report1.PrintSettings.ShowDialog = False
        Dim page1 As ReportPage = Report1.FindObject("Page1")
        page1.Landscape = Landscape
        Dim mnoznik As Decimal = 3.93700787D
        page1.LeftMargin = mar.Left / 3.9
        page1.RightMargin = mar.Right / 3.9
        page1.TopMargin = mar.Top / 3.9
        page1.BottomMargin = mar.Bottom / 3.9
        If Landscape = True Then
            page1.PaperHeight = System.Math.Round(papier.Width / mnoznik)
            page1.PaperWidth = System.Math.Round(papier.Height / mnoznik)
            Dim sSzerokoscStrony As Integer = Math.Round((page1.PaperWidth - page1.LeftMargin - page1.RightMargin) * 3.78)

            Report1.SetParameterValue("sSzerokoscStrony", sSzerokoscStrony)
        Else
            page1.PaperWidth = System.Math.Round(papier.Width / mnoznik)
            page1.PaperHeight = System.Math.Round(papier.Height / mnoznik)
            Dim sSzerokoscStrony As Integer = Math.Round((page1.PaperWidth - page1.LeftMargin - page1.RightMargin) * 3.78)

            Report1.SetParameterValue("sSzerokoscStrony", sSzerokoscStrony)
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
    ''' Builds the single row the report reads. It needs dataSet to be a fresh DataSet set just
    ''' before by Podglad or Drukuj, because it adds its table without looking for an existing one.
    ''' </summary>
    Sub oblicz()

        Dim tabWyniki As DataTable
        Dim wierszWyniki As DataRow
        tabWyniki = New DataTable("wyniki")
        dataSet.Tables.Add(tabWyniki)
        tabWyniki.Columns.Add("telefon")
        tabWyniki.Columns.Add("nadawca")
        tabWyniki.Columns.Add("nadawca_ulica")
        tabWyniki.Columns.Add("nadawca_kod")
        tabWyniki.Columns.Add("nadawca_miasto")

        tabWyniki.Columns.Add("pobranie")
        tabWyniki.Columns.Add("slownie")
        tabWyniki.Columns.Add("rachunek")
        tabWyniki.Columns.Add("tytulem")
        tabWyniki.Columns.Add("adresat")
        tabWyniki.Columns.Add("adresat_tel")

        tabWyniki.Columns.Add("kod")
        tabWyniki.Columns.Add("miasto")
        ' The x_ columns hold "x" as a tick mark; x_priorytet takes X_Piorytet exactly as given.
        tabWyniki.Columns.Add("x_priorytet")
        tabWyniki.Columns.Add("x_pobranie")
        tabWyniki.Columns.Add("x_rachunek")
        tabWyniki.Columns.Add("x_adres")
        tabWyniki.Columns.Add("x_odbor")

        wierszWyniki = tabWyniki.NewRow()

        wierszWyniki("telefon") = _dane.Tel
        wierszWyniki("nadawca") = _dane.Nadawca
        wierszWyniki("nadawca_ulica") = _dane.Nadawca_ulica
        wierszWyniki("nadawca_kod") = _dane.Nadawca_kod
        wierszWyniki("nadawca_miasto") = _dane.Nadawca_Miasto
        ' Cash on delivery fields are filled only when Razem is set. CDec reads it in the current
        ' culture, so "12,50" is read as 12.50.
        If _dane.Razem <> "" Then
            ' A Razem that CDec cannot read, such as "abc", throws here, before the row is added
            ' to the table.
            wierszWyniki("slownie") = Slownie(CDec(_dane.Razem))
            ' pobranie keeps the text as typed, while slownie is built from the parsed value.
            wierszWyniki("pobranie") = _dane.Razem
            wierszWyniki("x_pobranie") = "x"
            ' With an empty Razem, the payment columns stay DBNull. x_rachunek is ticked only when
            ' both an amount and an account are given.
            wierszWyniki("rachunek") = _dane.Konto
            wierszWyniki("tytulem") = _dane.Tytulem
            If _dane.Konto <> "" Then wierszWyniki("x_rachunek") = "x"
        End If
        ' The three parts are joined with line feeds, so an empty Adresat2 still leaves a blank
        ' middle line.
        wierszWyniki("adresat") = _dane.Adresat & Chr(10) & _dane.Adresat2 & Chr(10) & _dane.Adres
        wierszWyniki("adresat_tel") = _dane.Tel_Adresat
        wierszWyniki("kod") = _dane.Kod
        wierszWyniki("miasto") = _dane.Miasto
        wierszWyniki("x_priorytet") = _dane.X_Piorytet
        tabWyniki.Rows.Add(wierszWyniki)
        NazwaPliku("multiPaczka")
    End Sub

#Region "Procedury do przekształcania ilości pieniędzy na słownie"

    ''' <summary>
    ''' Spells a złoty amount in Polish words, largest place first and grosze last. It reads single
    ''' digits by their position in a padded text form of the amount, fills slots of Czesci from 1
    ''' (grosz units) up to 10 (tens of millions), and joins the slots from 10 down to 1. For
    ''' example, 1234.56 gives "jeden tysiąc dwieście trzydzieści cztery złote pięćdziesiąt sześć
    ''' groszy".
    ''' </summary>
    Private Function Slownie(ByVal r As Decimal) As String
        Dim CyfraGR(0 To 10) As String, CyfraGR0(0 To 10) As String
        Dim Czesci(0 To 10) As String, ZK20(0 To 10) As String, ZK10(0 To 10) As String
        Dim KZ2(0 To 10) As String, KZ1(0 To 10) As String
        Dim KZ3(0 To 10) As String
        Dim nK(0 To 10) As String, p As Object, u As Decimal, k As Object
        Dim licznik, t, i, j, r1, m, o, s, w, x, y As Long
        Dim Minus As Boolean = False

        ' Rounds to two decimals before any digit is read. For a negative amount, only its
        ' magnitude is spelled out.
        r = Format(r, "0.00")
        If r < 0 Then Minus = True : r = -r

        ' Every slot starts empty, so the early exits below leave the higher places out of the
        ' result.
        For licznik = 1 To 10
            Czesci(licznik) = "" 'wstepny format
        Next licznik

        CyfraGR0(0) = "" 'Ciągi znaków do główniej procedury
        CyfraGR0(1) = "jeden grosz"
        CyfraGR0(2) = "dwa grosze"
        CyfraGR0(3) = "trzy grosze"
        CyfraGR0(4) = "cztery grosze"
        CyfraGR0(5) = "pięć groszy"
        CyfraGR0(6) = "sześć groszy"
        CyfraGR0(7) = "siedem groszy"
        CyfraGR0(8) = "osiem groszy"
        CyfraGR0(9) = "dziewięć groszy"

        ZK10(0) = "dziesięć groszy"
        ZK10(1) = "jedenaście groszy"
        ZK10(2) = "dwanaście groszy"
        ZK10(3) = "trzynaście groszy"
        ZK10(4) = "czternaście groszy"
        ZK10(5) = "piętnaście groszy"
        ZK10(6) = "szesnaście groszy"
        ZK10(7) = "siedemnaście groszy"
        ZK10(8) = "osiemnaście groszy"
        ZK10(9) = "dziewiętnaście groszy"

        KZ1(0) = ""
        KZ1(1) = "jeden złoty "
        KZ1(2) = "dwa złote "
        KZ1(3) = "trzy złote "
        KZ1(4) = "cztery złote "
        KZ1(5) = "pięć złotych "
        KZ1(6) = "sześć złotych "
        KZ1(7) = "siedem złotych "
        KZ1(8) = "osiem złotych "
        KZ1(9) = "dziewięć złotych "

        ' CyfraGR(1) is empty because a tens digit of 1 goes through the teen tables ZK10 and
        ' ZK20.
        CyfraGR(0) = ""
        CyfraGR(1) = ""
        CyfraGR(2) = "dwadzieścia "
        CyfraGR(3) = "trzydzieści "
        CyfraGR(4) = "czterdzieści "
        CyfraGR(5) = "pięćdziesiąt "
        CyfraGR(6) = "sześćdziesiąt "
        CyfraGR(7) = "siedemdziesiąt "
        CyfraGR(8) = "osiemdziesiąt "
        CyfraGR(9) = "dziewięćdziesiąt "

        ZK20(0) = "dziesięć "
        ZK20(1) = "jedenaście "
        ZK20(2) = "dwanaście "
        ZK20(3) = "trzynaście "
        ZK20(4) = "czternaście "
        ZK20(5) = "piętnaście "
        ZK20(6) = "szesnaście "
        ZK20(7) = "siedemnaście "
        ZK20(8) = "osiemnaście "
        ZK20(9) = "dziewiętnaście "

        KZ2(0) = ""
        KZ2(1) = "sto "
        KZ2(2) = "dwieście "
        KZ2(3) = "trzysta "
        KZ2(4) = "czterysta "
        KZ2(5) = "pięćset "
        KZ2(6) = "sześćset "
        KZ2(7) = "siedemset "
        KZ2(8) = "osiemset "
        KZ2(9) = "dziewięćset "

        KZ3(0) = ""
        KZ3(1) = "jeden tysiąc "
        KZ3(2) = "dwa tysiące "
        KZ3(3) = "trzy tysiące "
        KZ3(4) = "cztery tysiące "
        KZ3(5) = "pięć tysięcy "
        KZ3(6) = "sześć tysięcy "
        KZ3(7) = "siedem tysięcy "
        KZ3(8) = "osiem tysięcy "
        KZ3(9) = "dziewięć tysięcy "

        nK(0) = ""
        nK(1) = "jeden milion "
        nK(2) = "dwa miliony "
        nK(3) = "trzy miliony "
        nK(4) = "cztery miliony "
        nK(5) = "pięć milionów "
        nK(6) = "sześć milionów "
        nK(7) = "siedem milionów "
        nK(8) = "osiem milionów "
        nK(9) = "dziewięć milionów "

        ' Adding 100000000.0001 fixes the layout and forces a fraction. For example, 12.50 becomes
        ' " 100000012.5001" and is cut to " 100000012.50". Position 13 then holds grosz units, 12
        ' grosz tens and 11 the point, while 10 down to 3 hold the złoty digits from units up to
        ' tens of millions.
        p = Str(r + 100000000.0001)
        p = Strings.Left(p, 13) 'kwota maksymalna z groszami do 999 999 999,99 złotych
        ' u is the whole złoty part (12 in that example), and k is its digit count plus 4: Str(12)
        ' is " 12", so k = 6, and 0 gives k = 5.
        u = (Val(p) \ 1 - 100000000) 'wyznaczam kwotę
        k = Len(Str(u)) + 3
        t = Mid(p, 13, 1)
        j = Mid(p, 12, 1)
        i = Mid(p, 10, 1)
        r1 = Mid(p, 9, 1)
        m = Mid(p, 8, 1)
        o = Mid(p, 7, 1)
        s = Mid(p, 6, 1)
        w = Mid(p, 5, 1)
        x = Mid(p, 4, 1)
        y = Mid(p, 3, 1)

        t = CLng(Val(t)) 'konwersje
        Czesci(1) = CyfraGR0(t)
        j = CLng(Val(j))
        ' A grosz tens digit of 1 takes the teen form, 0.00 gives "zero groszy", and a tens digit
        ' of 2 to 9 goes in slot 2 beside the unit word in slot 1.
        If (j = 1) Then
            Czesci(1) = ZK10(t)
        ElseIf (t = 0) Then
            If (j = 0) Then
                Czesci(2) = "zero groszy"
            Else
                Czesci(2) = CyfraGR(j)
            End If
        ElseIf (j <> 0) Then
            Czesci(2) = CyfraGR(j)
        End If

        ' For example, 0.30 gives "trzydzieści groszy".
        If (t = 0 AndAlso j > 1) Then Czesci(2) = CyfraGR(j) & "groszy"   'poprawka dwudziestek
        ' "jeden grosz" takes "y" after tens of 2 to 9, so 0.21 gives "dwadzieścia jeden groszy".
        If (t = 1 And j > 1) Then Czesci(1) = Czesci(1) & "y"
        i = CLng(Val(i))
        ' KZ1(0) is empty, so 0.50 gives just "pięćdziesiąt groszy", with no złoty word.
        Czesci(3) = KZ1(i)
        ' Drops the 6 characters "złoty " when the whole amount is above 1. For example, 21 gives
        ' "dwadzieścia jeden złotych".
        If (i = 1 And Int(r) > 1) Then Czesci(3) = Strings.Left(Czesci(3), Len(Czesci(3)) - 6) & "złotych " 'JEDEN ZŁOTY
        ' Each GoTo leaves once every digit of u has been used, so 7 stops at the units.
        If (5 = k) Then GoTo Koniec 'dla 0 i złotych

        r1 = CLng(Val(r1))
        If (r1 = 1) Then
            ' For example, 15 gives "piętnaście złotych".
            Czesci(3) = ZK20(i) & "złotych "
        Else
            Czesci(4) = CyfraGR(r1)
        End If
        ' Round tens need their own złoty word because KZ1(0) is empty, so 40 gives "czterdzieści
        ' złotych".
        If (i = 0 AndAlso r1 > 1) Then Czesci(4) = CyfraGR(r1) & "złotych " 'poprawka dwudziestek
        If (6 = k) Then GoTo Koniec

        m = CLng(Val(m))
        ' When both units and tens are zero, "złotych" must still appear: 300 gives "trzysta
        ' złotych zero groszy".
        If ((i = 0) And (r1 = 0)) Then Czesci(4) = "złotych "

        Czesci(5) = KZ2(m) 'załatwia setki złotych
        If (7 = k) Then GoTo Koniec

        o = CLng(Val(o))
        Czesci(6) = KZ3(o)
        ' Drops the 7 characters "tysiąc " when the tens or hundreds of thousands digit is
        ' non-zero. For example, 21000 gives "dwadzieścia jeden tysięcy".
        If ((o = 1) And (Val(w & s) > 0)) Then Czesci(6) = Strings.Left(Czesci(6), Len(Czesci(6)) - 7) & "tysięcy " 'poprawa JEDEN TYS... załatwia tysiące
        If (8 = k) Then GoTo Koniec

        s = CLng(Val(s))
        If (s = 1) Then
            ' A tens-of-thousands digit of 1 takes a teen: 12000 gives "dwanaście tysięcy".
            Czesci(6) = ZK20(o) & "tysięcy "
        Else
            Czesci(7) = CyfraGR(s)
        End If
        If (o = 0 AndAlso s > 1) Then Czesci(7) = CyfraGR(s) & "tysięcy " 'poprawka dwudziestek tysięcy
        If (9 = k) Then GoTo Koniec

        w = CLng(Val(w))
        ' Here only the hundreds of thousands are non-zero: 200000 gives "dwieście tysięcy złotych
        ' zero groszy".
        If ((s = 0) And (o = 0) And (w <> 0)) Then Czesci(7) = "tysięcy " 'tysiące
        Czesci(8) = KZ2(w)

        If (10 = k) Then GoTo Koniec

        x = CLng(Val(x))
        ' The millions digit picks the form: 2000000 gives "dwa miliony". Its k of 11 then ends
        ' the walk.
        Czesci(9) = nK(x)
        If (11 = k) Then GoTo Koniec

        y = CLng(Val(y))
        If (y = 1) Then
            ' For example, 15000000 gives "piętnaście milionów".
            Czesci(9) = ZK20(x) & "milionów " 'załatwia jeden miliony
        Else
            Czesci(10) = CyfraGR(y)
        End If
        If (x = 0) Then Czesci(10) = CyfraGR(y) & "milionów "
Koniec:
        ' Each word carries its own trailing space, so the parts join with single spaces and no
        ' separator is added.
        Slownie = Czesci(10) & Czesci(9) & Czesci(8) & Czesci(7) & Czesci(6) & Czesci(5) & Czesci(4) & Czesci(3) & Czesci(2) & Czesci(1)
    End Function

#End Region

    ''' <summary>
    ''' Prints from the preview control without running oblicz again.
    ''' </summary>
    Private Sub btnPrint_Click(sender As System.Object, e As System.EventArgs) Handles btnPrint.Click
        PreviewControl1.Print()
    End Sub
    ''' <summary>
    ''' F12 and Ctrl+P print and F9 calls zapiszPDF. Modifiers is compared for equality, so
    ''' Ctrl+Shift+P does nothing.
    ''' </summary>
    Private Sub wydrukDokument_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        Select Case e.KeyCode
            Case Keys.F12
                Call PreviewControl1.Print()
            Case Keys.F9
                zapiszPDF()
        End Select
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            Call PreviewControl1.Print()
        End If
    End Sub
End Class
