' Fills the form's document grid from the dok table according to the node picked in the category
' tree, and prints data for the rows selected in that grid. The tree handler builds one SQL query
' per node text, opens it as an ADO recordset on Glo.conect and copies it through an OleDb adapter
' into a fresh DataSet table "Customers", which is bound to Tabelka. Both print handlers gather
' the column-0 ids of the selected grid rows into one semicolon-joined string. One passes that
' string to cDrukuj. The other splits it again, loads each document and prints its recipient
' address on a PrintDocument whose printer, orientation, paper size and margins are read from and
' saved back to per-user parameters.
Imports Fakturka.mDanePodstawowe
Imports System.Drawing.Printing
Partial Public Class frmListaZamowien
    Inherits System.Windows.Forms.Form

#Region "zmienne"
#End Region
#Region "Właściwości obsługujące móweł"
#End Region

    ''' <summary>
    ''' Each call replaces the grid's contents. The query depends only on the selected node's exact
    ''' text, and any text not listed falls to Case Else.
    ''' </summary>
    Private Sub trDrzewoKategorii_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles trDrzewoKategorii.AfterSelect
        Dim trRs As New ADODB.Recordset
        Dim trDa As New System.Data.OleDb.OleDbDataAdapter
        Dim poprId As Long
        ' The per-type nodes filter on the single type id found for a short code. The remaining
        ' nodes take every type whose rodzaj is 0.
        Select Case trDrzewoKategorii.SelectedNode.Text
            Case Is = "Faktury VAT"
                Dim typdok As New cTypDok(mBaza)
                typdok.Skrot = "FV"
                ' CzyJest looks up the type by the Skrot set just above, and its Id is then put
                ' into the SQL as a number.
                typdok.CzyJest()
                poprId = typdok.Id
                ' The rozl column shows 'Tak' only when zaplacony equals 1, and 'Nie' for null or
                ' any other value. Rows are sorted newest wyst first, with ties broken by nr
                ' descending.
                trRs.Open("select id,nazwa,wyst as data,termin,nazwak as kontrahent, nip,brutto,IIf(IsNull([zaplacony])," & _
                " 'Nie',IIf(([zaplacony]=1)," & _
                    " 'Tak','Nie' ) ) as rozl,korekta,skorygowany " & _
                "from dok " & _
                " where typ in (" & poprId & ") order by wyst desc, nr desc ", Glo.conect)
            Case Is = "Proformy"
                Dim typdok As New cTypDok(mBaza)
                typdok.Skrot = "FPV"
                typdok.CzyJest()
                poprId = typdok.Id
                trRs.Open("select id,nazwa,wyst as data,termin,nazwak as kontrahent, nip,brutto,IIf(IsNull([zaplacony])," & _
                " 'Nie',IIf(([zaplacony]=1)," & _
                    " 'Tak','Nie' ) ) as rozl,korekta,skorygowany " & _
                "from dok " & _
                " where typ in (" & poprId & ") order by wyst desc, nr desc", Glo.conect)
            Case Is = "Korekty"
                Dim typdok As New cTypDok(mBaza)
                typdok.Skrot = "KFV"
                typdok.CzyJest()
                poprId = typdok.Id
                trRs.Open("select id,nazwa,wyst as data,termin,nazwak as kontrahent, nip,brutto,IIf(IsNull([zaplacony])," & _
                " 'Nie',IIf(([zaplacony]=1)," & _
                    " 'Tak','Nie' ) ) as rozl,korekta,skorygowany " & _
                "from dok " & _
                " where typ in (" & poprId & ") order by wyst desc, nr desc   ", Glo.conect)
            Case Is = "Faktury VAT MP"
                Dim typdok As New cTypDok(mBaza)
                typdok.Skrot = "FVMP"
                typdok.CzyJest()
                poprId = typdok.Id
                trRs.Open("select id,nazwa,wyst as data,termin,nazwak as kontrahent, nip,brutto,IIf(IsNull([zaplacony])," & _
                " 'Nie',IIf(([zaplacony]=1)," & _
                    " 'Tak','Nie' ) ) as rozl,korekta,skorygowany " & _
                "from dok " & _
                " where typ in (" & poprId & ") order by wyst desc, nr desc   ", Glo.conect)
            Case Is = "Paragony"
                Dim typdok As New cTypDok(mBaza)
                typdok.Skrot = "PAR"
                typdok.CzyJest()
                poprId = typdok.Id
                trRs.Open("select id,nazwa,wyst as data,termin,nazwak as kontrahent, nip,brutto,IIf(IsNull([zaplacony])," & _
                " 'Nie',IIf(([zaplacony]=1)," & _
                    " 'Tak','Nie' ) ) as rozl,korekta,skorygowany " & _
                "from dok " & _
                " where typ in (" & poprId & ") order by wyst desc, nr desc  ", Glo.conect)
            Case Is = "Wewnątrzwspólnotowe"
                Dim typdok As New cTypDok(mBaza)
                typdok.Skrot = "WDT"
                typdok.CzyJest()
                poprId = typdok.Id
                trRs.Open("select id,nazwa,wyst as data,termin,nazwak as kontrahent, nip,brutto,IIf(IsNull([zaplacony])," & _
                 " 'Nie',IIf(([zaplacony]=1)," & _
                     " 'Tak','Nie' ) ) as rozl,korekta,skorygowany " & _
                 "from dok " & _
                 " where typ in (" & poprId & ") order by wyst desc, nr desc  ", Glo.conect)
            Case Is = "Nierozliczone"
                ' The test also takes rows where zaplacony is null, which the
                ' grid shows as 'Nie'.
                trRs.Open("select id,nazwa,wyst as data,termin,nazwak as kontrahent, nip,brutto,IIf(IsNull([zaplacony])," & _
               " 'Nie',IIf(([zaplacony]=1)," & _
                   " 'Tak','Nie' ) ) as rozl,korekta,skorygowany " & _
               "from dok " & _
               " where typ in (select id from typdok where rodzaj=0) and (zaplacony=0 or zaplacony is null) order by wyst desc, nr desc  ", Glo.conect)
            Case Is = "Dzisiaj"
                Dim dzien As Date = Now.Date
                trRs.Open("select id,nazwa,wyst as data,termin,nazwak as kontrahent,nip,brutto,IIf(IsNull([zaplacony])," & _
                " 'Nie',IIf(([zaplacony]=1)," & _
                    " 'Tak','Nie' ) ) as rozl,korekta,skorygowany " & _
                "from dok where typ in (select id from typdok where rodzaj=0) and wyst=#" & dzien & "# order by wyst desc, nr desc  ", Glo.conect)
            Case Is = "Wczoraj"
                Dim dzien As Date = Now.Date
                Dim dzien_ As Date = dzien.AddDays(-1)
                trRs.Open("select id,nazwa,wyst as data,termin,nazwak as kontrahent,nip,brutto,IIf(IsNull([zaplacony])," & _
                " 'Nie',IIf(([zaplacony]=1)," & _
                    " 'Tak','Nie' ) ) as rozl,korekta,skorygowany " & _
                "from dok where typ in (select id from typdok where rodzaj=0) and wyst=#" & dzien_ & "# order by wyst desc, nr desc  ", Glo.conect)
            Case Is = "Bieżący miesiąc"
                Dim data2 As Date = Now.Date
                ' This is the first day of the current month. For example, on 17 May, 17 days back
                ' plus one gives 1 May, so the range is 1 May to 17 May inclusive.
                Dim data1 As Date = data2.AddDays(-data2.Day + 1)
                trRs.Open("select id,nazwa,wyst as data,termin,nazwak as kontrahent,nip,brutto,IIf(IsNull([zaplacony])," & _
                " 'Nie',IIf(([zaplacony]=1)," & _
                    " 'Tak','Nie' ) ) as rozl,korekta,skorygowany " & _
                "from dok where typ in (select id from typdok where rodzaj=0) and ((wyst>=#" & data1 & "#) and (wyst<=#" & data2 & "#)) order by wyst desc, nr desc  ", Glo.conect)
            Case Is = "Poprzedni miesiąc"
                Dim data_ As Date = Now.Date
                ' On 17 May, going back 17 days gives 30 April, the last day of the previous
                ' month. The start is then 1 May moved back one month, which is 1 April.
                Dim data2 As Date = data_.AddDays(-data_.Day)
                Dim data1 As Date = data_.AddDays(-data_.Day + 1).AddMonths(-1)
                trRs.Open("select id,nazwa,wyst as data,termin,nazwak as kontrahent,nip,brutto,IIf(IsNull([zaplacony])," & _
                " 'Nie',IIf(([zaplacony]=1)," & _
                    " 'Tak','Nie' ) ) as rozl,korekta,skorygowany " & _
                "from dok where typ in (select id from typdok where rodzaj=0) and ((wyst>=#" & data1 & "#) and (wyst<=#" & data2 & "#)) order by wyst desc, nr desc  ", Glo.conect)
            Case Is = "Bieżący kwartał"
                Dim data2 As Date = Now.Date
                Dim data1 As Date = data2.AddDays(-data2.Day + 1)
                ' Unary minus binds before Mod, and VB's Mod keeps the dividend's sign. For May,
                ' -(5-1) Mod 3 = -1, so 1 May becomes 1 April, the start of the quarter. For
                ' January the offset is 0.
                data1 = data1.AddMonths(-(data1.Month - 1) Mod 3)
                trRs.Open("select id,nazwa,wyst as data,termin,nazwak as kontrahent,nip,brutto,IIf(IsNull([zaplacony])," & _
                " 'Nie',IIf(([zaplacony]=1)," & _
                    " 'Tak','Nie' ) ) as rozl,korekta,skorygowany " & _
                "from dok where typ in (select id from typdok where rodzaj=0) and ((wyst>=#" & data1 & "#) and (wyst<=#" & data2 & "#)) order by wyst desc, nr desc  ", Glo.conect)
            Case Is = "Poprzedni kwartał"
                Dim data2_ As Date = Now.Date
                Dim data1 As Date = data2_.AddDays(-data2_.Day + 1)
                data1 = data1.AddMonths(-(data1.Month - 1) Mod 3)
                ' With the current quarter starting on 1 April, the range ends on 31 March and,
                ' three months earlier, starts on 1 January.
                Dim data2 As Date = data1.AddDays(-1)
                Dim data1_ As Date = data1.AddMonths(-3)
                trRs.Open("select id,nazwa,wyst as data,termin,nazwak as kontrahent,nip,brutto,IIf(IsNull([zaplacony])," & _
                " 'Nie',IIf(([zaplacony]=1)," & _
                    " 'Tak','Nie' ) ) as rozl,korekta,skorygowany " & _
                "from dok where typ in (select id from typdok where rodzaj=0) and ((wyst>=#" & data1_ & "#) and (wyst<=#" & data2 & "#)) order by wyst desc, nr desc  ", Glo.conect)
            Case Is = "Bieżący rok"
                Dim data2 As Date = Now.Date
                Dim data1 As Date = data2.AddDays(-data2.Day + 1)
                ' Moving back Month-1 months from the first of the month gives 1 January, so the
                ' range runs from 1 January to today.
                data1 = data1.AddMonths(-data1.Month + 1)
                trRs.Open("select id,nazwa,wyst as data,termin,nazwak as kontrahent,nip,brutto,IIf(IsNull([zaplacony])," & _
                " 'Nie',IIf(([zaplacony]=1)," & _
                    " 'Tak','Nie' ) ) as rozl,korekta,skorygowany " & _
                "from dok where typ in (select id from typdok where rodzaj=0) and ((wyst>=#" & data1 & "#) and (wyst<=#" & data2 & "#)) order by wyst desc, nr desc  ", Glo.conect)
            Case Is = "Poprzedni rok"
                Dim data_ As Date = Now.Date
                Dim data1 As Date = data_.AddDays(-data_.Day + 1)
                data1 = data1.AddMonths(-data1.Month + 1)
                ' On any day of the current year, this gives 1 January of the previous year to 31
                ' December of the previous year.
                Dim data1_ As Date = data1.AddYears(-1)
                Dim data2 As Date = data1.AddDays(-1)
                trRs.Open("select id,nazwa,wyst as data,termin,nazwak as kontrahent,nip,brutto,IIf(IsNull([zaplacony])," & _
                " 'Nie',IIf(([zaplacony]=1)," & _
                    " 'Tak','Nie' ) ) as rozl,korekta,skorygowany " & _
                "from dok where typ in (select id from typdok where rodzaj=0) and ((wyst>=#" & data1_ & "#) and (wyst<=#" & data2 & "#)) order by wyst desc, nr desc  ", Glo.conect)
            ' Covers any other node text, such as a parent node. It lists every document whose
            ' type has rodzaj 0, with no further filter.
            Case Else
                trRs.Open("select id,nazwa,wyst as data,termin,nazwak as kontrahent,nip,brutto,IIf(IsNull([zaplacony])," & _
                " 'Nie',IIf(([zaplacony]=1)," & _
                    " 'Tak','Nie' ) ) as rozl,korekta,skorygowany " & _
                "from dok where typ in (select id from typdok where rodzaj=0) order by wyst desc, nr desc  ", Glo.conect)
        End Select
        Try
            ' A new DataSet is made each time so that rows from the previous selection are not
            ' added to the same "Customers" table.
            myDataSet = New DataSet
        Catch
        End Try
        ' This Fill overload reads the open ADO Recordset and copies its rows into the "Customers"
        ' table.
        trDa.Fill(myDataSet, trRs, "Customers")
        Tabelka.SetDataBinding(myDataSet, "Customers")
    End Sub
    ''' <summary>
    ''' Builds a list of selected document ids and hands it, with mBaza and Glo, to cDrukuj for
    ''' printing.
    ''' </summary>
    Private Sub mnuDrukSer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim lNumer As String, jakaDruk As cDrukuj, l As Long
        Try
            ' The loop has no exit condition. It ends only when IsSelected or the cell read
            ' throws, and the empty Catch swallows that exception.
            Do While 1 = 1
                ' lNumer starts as Nothing, so the string begins with a separator. For example,
                ' selected rows holding ids 12 and 15 give ";12;15".
                If Tabelka.IsSelected(l) = True Then lNumer = lNumer & ";" & Val(Tabelka(l, 0))
                l = l + 1
            Loop
        Catch
        End Try

        jakaDruk = New cDrukuj(mBaza, lNumer, Glo)
        jakaDruk.DrukujS()

    End Sub
    ''' <summary>
    ''' Prints one page per selected document, carrying that document's recipient address.
    ''' Cancelling either dialog leaves without printing and without saving settings. Any other
    ''' error is shown to the user and clears the saved printer name.
    ''' </summary>
    Private Sub mnuKopertySer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim lNumer As String, l As Long
        Try
            Do While 1 = 1
                If Tabelka.IsSelected(l) = True Then lNumer = lNumer & ";" & Val(Tabelka(l, 0))
                l = l + 1
            Loop
        Catch
        End Try

        Try
            ' Each object from a previous call is disposed in its own Try, so a failure on one
            ' does not stop the others from being disposed.
            Try
                _PDoc.Dispose()
            Catch
            End Try
            Try
                pd.Dispose()
            Catch
            End Try
            Try
                pageSetup.Dispose()
            Catch
            End Try
            _PDoc = New System.Drawing.Printing.PrintDocument()

            ' An empty saved name leaves the new PrintDocument on its default printer.
            If mParametry.CzyJest("drukkop", idUzytkownik) <> "" Then _PDoc.PrinterSettings.PrinterName = mParametry.CzyJest("drukkop", idUzytkownik)
            _PDoc.DefaultPageSettings.Landscape = mParametry.CzyJest("drukkopertalandscape", idUzytkownik)
            ' A saved kind of 0 skips the lookup. Otherwise the first paper size of that kind
            ' offered by the printer is used, and no match keeps the default size.
            If mParametry.CzyJest("drukkopertaPaperSize", idUzytkownik) <> 0 Then
                For Each papierki As PaperSize In _PDoc.PrinterSettings.PaperSizes
                    If papierki.Kind = mParametry.CzyJest("drukkopertaPaperSize", idUzytkownik) Then
                        _PDoc.DefaultPageSettings.PaperSize = papierki
                        Exit For
                    End If
                Next
            End If


            pageSetup = New PageSetupDialog
            pageSetup.Document = _PDoc

            ' Each margin comes from its saved value. When the value is empty or cannot be
            ' converted, the margin falls back to 100, which Margins measures in hundredths of an
            ' inch.
            Dim ml As Margins = New Margins()
            Dim cos As String
            cos = mParametry.CzyJest("lewymarkop", idUzytkownik)
            Try
                If cos <> "" Then
                    ml.Left = cos
                Else
                    ml.Left = 100
                End If
            Catch
                ml.Left = 100
            End Try
            cos = mParametry.CzyJest("prawymarkop", idUzytkownik)
            Try
                If cos <> "" Then
                    ml.Right = cos
                Else
                    ml.Right = 100
                End If
            Catch
                ml.Right = 100
            End Try
            cos = mParametry.CzyJest("goramarkop", idUzytkownik)
            Try
                If cos <> "" Then
                    ml.Top = cos
                Else
                    ml.Top = 100
                End If
            Catch
                ml.Top = 100
            End Try
            cos = mParametry.CzyJest("dolmarkop", idUzytkownik)
            Try
                If cos <> "" Then
                    ml.Bottom = cos
                Else
                    ml.Bottom = 100
                End If
            Catch
                ml.Bottom = 100
            End Try
            _PDoc.DefaultPageSettings.Margins = ml


            ' When this flag is set, the printer is picked first. The page setup dialog then hides
            ' its own printer button so the printer cannot be changed a second time.
            If WyborDrukarki Then
                Dim pdWybor As PrintDialog = New PrintDialog
                pdWybor.Document = _PDoc
                pdWybor.AllowPrintToFile = False
                Dim WEwyborDrukarki As DialogResult = pdWybor.ShowDialog()
                If WEwyborDrukarki = Windows.Forms.DialogResult.Cancel Then Exit Sub
                pageSetup.AllowPrinter = False
            End If

            Dim wybor As DialogResult = pageSetup.ShowDialog()
            If wybor = Windows.Forms.DialogResult.Cancel Then Exit Sub

            ' Reads back whatever the page setup dialog left on the document.
            ml = _PDoc.DefaultPageSettings.Margins

            ' The value is divided by 3.94, rounded to a whole number by CLng, and multiplied by
            ' ten. For example, 100 becomes 25 and then 250. That stored number is what the next
            ' call assigns back to the margin.
            mParametry.Zapisz("lewymarkop", CLng(ml.Left / 3.94) * 10, idUzytkownik)
            mParametry.Zapisz("prawymarkop", CLng(ml.Right / 3.94) * 10, idUzytkownik)
            mParametry.Zapisz("goramarkop", CLng(ml.Top / 3.94) * 10, idUzytkownik)
            mParametry.Zapisz("dolmarkop", CLng(ml.Bottom / 3.94) * 10, idUzytkownik)
            ' The printer, orientation and paper kind are saved only after both dialogs are
            ' confirmed, so they are reused on the next run.
            mParametry.Zapisz("drukkop", _PDoc.PrinterSettings.PrinterName, idUzytkownik)
            mParametry.Zapisz("drukkopertalandscape", _PDoc.DefaultPageSettings.Landscape, idUzytkownik)
            mParametry.Zapisz("drukkopertaPaperSize", _PDoc.DefaultPageSettings.PaperSize.Kind, idUzytkownik)

            Dim lDok As New cDok(mBaza)
            Dim lNumery() As String
            ' The leading separator makes element 0 empty, which is why the loop starts at 1. For
            ' example, ";12;15" splits into "", "12" and "15".
            lNumery = Split(lNumer, ";")
            Dim lId As Long
            For l = 1 To lNumery.Length - 1
                lId = Val(lNumery(l))
                lDok.CzyJest(lId)
                ' When the document has a separate Odbiorca, its address is used. Otherwise the
                ' contractor's name and address are used, and the second name line is left blank.
                If lDok.Odbiorca <> "" Then
                    Odbiorca1 = lDok.Odbiorca
                    Odbiorca2 = lDok.Odbiorca2
                    Ulica = lDok.UlicaOd
                    Kod = lDok.KodPocztowyOd
                    Miasto = lDok.MiejscowoscOd
                Else
                    Odbiorca1 = lDok.NazwaK
                    Odbiorca2 = ""
                    Ulica = lDok.Ulica
                    Kod = lDok.KodPoczt
                    Miasto = lDok.Miasto
                End If
                ' The form-level address fields are set just before each Print call, so each
                ' document gets its own print job.
                If wybor = DialogResult.OK Then _PDoc.Print()
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
            ' After any failure, the saved printer name is cleared so the next call falls back to
            ' the default printer.
            mParametry.Zapisz("drukkop", "", idUzytkownik)
        End Try
    End Sub
End Class
