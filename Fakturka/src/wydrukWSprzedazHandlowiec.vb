' Builds a FastReport listing of per-document commissions, each computed as (wartosc - koszt) *
' procent / 100, for the dokhand records of one idhand, or of all of them when the id is empty,
' within an optional date range. The constructor stores the database, the caller, the id and the
' date bounds, then loads the layout from an embedded resource. Podglad and Drukuj apply printer
' and page settings, create a fresh DataSet, fill the header parameters through Naglowek and the
' rows through oblicz, then register the data and prepare the report. The data goes into a
' "wyniki" table whose columns the layout reads. Key presses on the form can print from the
' preview.
Imports System.Drawing.Printing
Imports Microsoft.Win32

Public Class wydrukWSprzedazHandlowiec
    Inherits wydrukPodglad
    ''' <summary>
    ''' Date bounds as entered by the caller; an empty string means that side of the range is open,
    ''' both in the SQL filter and in the "przedzial" header text.
    ''' </summary>
    Friend oddnia, dodnia As String

    ''' <summary>
    ''' Replaced on every Podglad or Drukuj call, so oblicz can add its "wyniki" table without
    ''' clashing with a table of the same name from an earlier run.
    ''' </summary>
    Friend dataSet As DataSet
    ''' <summary>
    ''' Empty means no idhand filter; otherwise it must convert with CLng, because oblicz builds the
    ''' filter with that conversion.
    ''' </summary>
    Dim m_id As String
    Public Sub New(ByVal baza As cBaza, ByVal gl As Object, ByVal ID As String, ByVal DataOd As String, ByVal DataDo As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.mBaza = baza
        m_id = ID
        Me.Glo = gl
        dodnia = DataDo
        oddnia = DataOd

        Firma = New cFirma(mBaza)
        Firma.Odswierz()

        ' The report layout comes from the embedded resource, not from a file, so layout changes
        ' go into the resource.
        Dim memstream As New System.IO.MemoryStream(My.Resources.wydrukWSprzedazHandlowiec)

        Report1.LoadFromString(ReadAll(memstream))

        ' Both size parameters are taken from mDanePodstawowe and divided by the same constant
        ' before the layout uses them.
        Report1.SetParameterValue("sWartosc", mDanePodstawowe.szWartosc / 0.85978835978836D)
        Report1.SetParameterValue("sLp", mDanePodstawowe.szLp / 0.85978835978836D)

    End Sub

    Private Sub Naglowek()



        Dim c As String
        ' Licencja equal to 1 selects the short footer; any other value gets the longer footer
        ' text.
        If mDanePodstawowe.Licencja = 1 Then
            Report1.SetParameterValue("stopka", "DRUK: Mega Fakturka")
        Else
            Report1.SetParameterValue("stopka", "DRUK: Mega Fakturka - program do wystawiania faktur  www.invoice-app.example")
        End If

        c = Me.Firma.Nazwa & Chr(10)
        c = c & Me.Firma.Ulica & vbLf
        c = c & Me.Firma.KodPoczt & " " & Me.Firma.Miejscowosc & vbLf
        Dim s As String
        s = ""

        ' A non-empty Nip2 is placed before Nip on the same line with a space between them, so the
        ' line reads "NIP: " followed by Nip2, a space and Nip.
        If Me.Firma.Nip2 <> "" Then
            s = Me.Firma.Nip2 & " "
        End If

        c = c & "NIP: " & s & Me.Firma.Nip & vbLf


        Report1.SetParameterValue("firma", c)

        Dim hand As New cHandlowiec(mBaza)
        ' Id must be set and CzyJest called before Nazwa is read for the title.
        hand.Id = m_id
        hand.CzyJest()

        c = "Prowizje handlowca " & hand.Nazwa


        ' The same title text is passed to NazwaPliku and also set as the "zestawienie" parameter.
        NazwaPliku(c)
        Report1.SetParameterValue("zestawienie", c)

        ' "przedzial" is set only when at least one bound exists. With both bounds empty, the
        ' parameter keeps whatever value the layout already has.
        If oddnia <> "" Or dodnia <> "" Then
            If oddnia <> "" And dodnia = "" Then
                c = "Od dnia " & oddnia
            ElseIf oddnia = "" And dodnia <> "" Then
                c = "Do dnia " & dodnia
            Else
                c = "Od dnia " & oddnia & " do " & dodnia
            End If

            Report1.SetParameterValue("przedzial", c)
        End If

    End Sub

    Sub Podglad(ByVal mar As Margins, ByVal PrinterName As String, ByVal Landscape As Boolean, ByVal papier As PaperSize)
        Glo.Cursor = Cursors.WaitCursor
        Report1.PrintSettings.Printer = PrinterName

        Dim strona As FastReport.ReportPage
        strona = Report1.FindObject("Page1")
        strona.Landscape = Landscape

        ' Paper sizes are divided by this value and rounded. For example, a width of 827 gives 827
        ' / 3.93700787 ≈ 210.05, which rounds to 210.
        Dim mm As Decimal = 3.93700787D

        ' Each margin is divided by 3.9. For example, a margin of 100 becomes about 25.64.
        strona.LeftMargin = mar.Left / 3.9
        strona.RightMargin = mar.Right / 3.9
        strona.TopMargin = mar.Top / 3.9
        strona.BottomMargin = mar.Bottom / 3.9

        ' In landscape the paper's width and height are swapped onto the page, so the printable
        ' width is computed from the longer side.
        If Landscape = True Then
            strona.PaperHeight = Math.Round(papier.Width / mm)
            strona.PaperWidth = Math.Round(papier.Height / mm)

            ' Page width minus both margins, scaled by 3.78. With 210 and two 25.64 margins, (210
            ' - 51.28) * 3.78 ≈ 600.
            Dim w As Integer = Math.Round((strona.PaperWidth - strona.LeftMargin - strona.RightMargin) * 3.78)
            Report1.SetParameterValue("sSzerokoscStrony", w)
        Else
            strona.PaperWidth = Math.Round(papier.Width / mm)
            strona.PaperHeight = Math.Round(papier.Height / mm)

            Dim w As Integer = Math.Round((strona.PaperWidth - strona.LeftMargin - strona.RightMargin) * 3.78)
            Report1.SetParameterValue("sSzerokoscStrony", w)
        End If

        Report1.Preview = PreviewControl1


        ' Must come before Naglowek and oblicz, since oblicz adds its table to this DataSet.
        ' RegisterData has to follow the filling so the report sees the rows.
        dataSet = New DataSet()


        Naglowek()

        oblicz()

        Report1.RegisterData(dataSet)
        ' Prepare builds the pages from the registered data. ShowPrepared then shows them in
        ' PreviewControl1 without preparing again.
        Report1.Prepare()
        Report1.ShowPrepared()

        Glo.Cursor = Cursors.Default


    End Sub

    ''' <summary>
    ''' Same setup as Podglad, but it ends with Print instead of showing the preview. A change to
    ''' the page setup in one method has to be made in the other as well.
    ''' </summary>
    Sub Drukuj(ByVal mar As Margins, ByVal PrinterName As String, ByVal Landscape As Boolean, ByVal papier As PaperSize)
        Glo.Cursor = Cursors.WaitCursor
        Report1.PrintSettings.Printer = PrinterName

        Dim strona As FastReport.ReportPage
        strona = Report1.FindObject("Page1")
        strona.Landscape = Landscape

        Dim mm As Decimal = 3.93700787D

        strona.LeftMargin = mar.Left / 3.9
        strona.RightMargin = mar.Right / 3.9
        strona.TopMargin = mar.Top / 3.9
        strona.BottomMargin = mar.Bottom / 3.9

        If Landscape = True Then
            strona.PaperHeight = Math.Round(papier.Width / mm)
            strona.PaperWidth = Math.Round(papier.Height / mm)

            Dim w As Integer = Math.Round((strona.PaperWidth - strona.LeftMargin - strona.RightMargin) * 3.78)
            Report1.SetParameterValue("sSzerokoscStrony", w)
        Else
            strona.PaperWidth = Math.Round(papier.Width / mm)
            strona.PaperHeight = Math.Round(papier.Height / mm)

            Dim w As Integer = Math.Round((strona.PaperWidth - strona.LeftMargin - strona.RightMargin) * 3.78)
            Report1.SetParameterValue("sSzerokoscStrony", w)
        End If

        Report1.Preview = PreviewControl1


        dataSet = New DataSet()


        Naglowek()

        oblicz()

        Report1.RegisterData(dataSet)
        Report1.Prepare()
        Report1.Print()

        Glo.Cursor = Cursors.Default


    End Sub

    Sub oblicz()

        Dim strSQL As String
        Dim od As String
        Dim do2 As String

        Dim RS As New cRekord(mBaza)

        Dim s As String
        s = ""
        If m_id <> "" Then
            ' The id goes straight into the SQL text as a number. A non-numeric id makes CLng
            ' throw before any query runs.
            s = " and dokhand.idhand=" & CLng(m_id) & "   "
        End If
        If oddnia <> "" Then

            Dim a As Date = CDate(oddnia)
            ' The date is rebuilt as year-month-day without zero padding and later wrapped in #
            ' delimiters as a date literal in the SQL.
            od = a.Year & "-" & a.Month & "-" & a.Day

        End If

        If dodnia <> "" Then

            Dim a As Date = CDate(dodnia)
            do2 = a.Year & "-" & a.Month & "-" & a.Day

        End If

        If oddnia <> "" And dodnia <> "" Then
            ' Equal bounds produce an exact-date match instead of a range. Every branch selects
            ' the same columns and sorts by dok.nazwa.
            If oddnia = dodnia Then
                ' prowizja is computed in SQL. For example, wartosc 1000, koszt 600 and procent 5
                ' give (1000 - 600) * 5 / 100 = 20.
                strSQL = " Select dokHand.* , (dokhand.wartosc-dokhand.koszt)*dokhand.procent/100 as prowizja , dok.nazwa, dok.nazwak from  dokhand LEFT JOIN dok ON dokhand.iddok = dok.id where dokhand.datasp =#" & od & "# " & s & "  order by dok.nazwa"
            Else
                strSQL = " Select dokHand.* , (dokhand.wartosc-dokhand.koszt)*dokhand.procent/100 as prowizja , dok.nazwa , dok.nazwak from  dokhand LEFT JOIN dok ON dokhand.iddok = dok.id where ((dokhand.datasp>=#" & od & "#) and (dokhand.datasp<=#" & do2 & "#)) " & s & "  order by dok.nazwa"
            End If

        ElseIf oddnia <> "" And dodnia = "" Then

            strSQL = " Select dokHand.* , (dokhand.wartosc-dokhand.koszt)*dokhand.procent/100 as prowizja , dok.nazwa, dok.nazwak from  dokhand LEFT JOIN dok ON dokhand.iddok = dok.id where ((dokhand.datasp>=#" & od & "#) ) " & s & "  order by dok.nazwa"

        ElseIf oddnia = "" And dodnia <> "" Then

            strSQL = " Select dokHand.* , (dokhand.wartosc-dokhand.koszt)*dokhand.procent/100 as prowizja , dok.nazwa, dok.nazwak from  dokhand LEFT JOIN dok ON dokhand.iddok = dok.id where ((dokhand.datasp<=#" & do2 & "#)) " & s & "  order by dok.nazwa"
        Else
            ' With no date bounds, a non-empty id gets its own WHERE clause, because s starts with
            ' "and" and cannot stand alone.
            If s <> "" Then

                strSQL = " Select dokHand.* , (dokhand.wartosc-dokhand.koszt)*dokhand.procent/100 as prowizja , dok.nazwa, dok.nazwak from  dokhand LEFT JOIN dok ON dokhand.iddok = dok.id where  dokhand.idhand=" & CLng(m_id) & "  order by dok.nazwa"
            Else
                strSQL = " Select dokHand.* , (dokhand.wartosc-dokhand.koszt)*dokhand.procent/100 as prowizja , dok.nazwa, dok.nazwak from  dokhand LEFT JOIN dok ON dokhand.iddok = dok.id   order by dok.nazwa"
            End If

        End If

        RS.otworzRs(strSQL)
        RS.Poczatek()

        Dim Wyniki_Table As DataTable = New DataTable("wyniki")

        dataSet.Tables.Add(Wyniki_Table)
        Wyniki_Table.Columns.Add("nazwa")
        Wyniki_Table.Columns.Add("wyst")
        Wyniki_Table.Columns.Add("dok")
        Wyniki_Table.Columns.Add("zap")
        Wyniki_Table.Columns.Add("roz")

        ' Only Netto and prowizja are typed as Decimal; the text columns hold dates already
        ' formatted as short date strings.
        Wyniki_Table.Columns.Add("Netto", Type.GetType("System.Decimal"))
        Wyniki_Table.Columns.Add("prowizja", Type.GetType("System.Decimal"))
        ' An empty result still leaves the table with its columns in the DataSet, so the report
        ' can bind to it and show no rows.
        If RS.czyKoniec = True Then
            Exit Sub
        End If
        Dim Wyniki_Row As DataRow
        Wyniki_Row = Wyniki_Table.NewRow
        Wyniki_Row.Item("nazwa") = RS.Wartosc("nazwak")
        Wyniki_Row.Item("dok") = RS.Wartosc("nazwa")
        Wyniki_Row.Item("wyst") = RS.WartoscD("datasp").ToShortDateString
        ' A value whose text equals "00:00:00" leaves the column unset, so the report shows an
        ' empty cell instead of a date.
        If RS.Wartosc("datazp") <> "00:00:00" Then
            Wyniki_Row.Item("zap") = RS.WartoscD("datazp").ToShortDateString
        End If
        If RS.Wartosc("dataroz") <> "00:00:00" Then
            Wyniki_Row.Item("roz") = RS.WartoscD("dataroz").ToShortDateString
        End If

        Wyniki_Row.Item("netto") = RS.WartoscS("wartosc")
        Wyniki_Row.Item("prowizja") = RS.WartoscS("prowizja")

        Wyniki_Table.Rows.Add(Wyniki_Row)
        ' The first row is filled before the loop, and the loop repeats the same mapping for each
        ' remaining record until czyKoniec is true.
        RS.Nastepny()
        While RS.czyKoniec = False
            Dim Wyniki_Row2 As DataRow
            Wyniki_Row2 = Wyniki_Table.NewRow
            Wyniki_Row2.Item("nazwa") = RS.Wartosc("nazwak")
            Wyniki_Row2.Item("dok") = RS.Wartosc("nazwa")
            Wyniki_Row2.Item("wyst") = RS.WartoscD("datasp").ToShortDateString
            If RS.Wartosc("datazp") <> "00:00:00" Then
                Wyniki_Row2.Item("zap") = RS.WartoscD("datazp").ToShortDateString
            End If
            If RS.Wartosc("dataroz") <> "00:00:00" Then
                Wyniki_Row2.Item("roz") = RS.WartoscD("dataroz").ToShortDateString
            End If
            Wyniki_Row2.Item("netto") = RS.WartoscS("wartosc")
            Wyniki_Row2.Item("prowizja") = RS.WartoscS("prowizja")
            Wyniki_Table.Rows.Add(Wyniki_Row2)
            RS.Nastepny()
        End While

    End Sub

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Me.PreviewControl1.Print()
    End Sub


    Private Sub wydrukDokument_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F12

                Me.PreviewControl1.Print()
            Case Keys.F9


                zapiszPDF()
        End Select

        ' Ctrl+P prints only when Control is the sole modifier, because Modifiers is compared for
        ' equality.
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            Me.PreviewControl1.Print()
        End If

    End Sub



End Class
