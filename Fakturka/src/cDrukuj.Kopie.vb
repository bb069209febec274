' Prints the document in one of three modes, and the three public methods differ only in the value
' they store in _Oryginal before printing. Each call first releases the previous PrintDocument and
' dialogs. It then builds a fresh PrintDocument from the printer, orientation, paper kind and
' margins saved through mDanePodstawowe.mParametry. When WyborDrukarki is set it shows a
' PrintDialog, and it always shows a PageSetupDialog. Cancelling either dialog leaves without
' saving or printing; confirming saves the chosen settings back and calls Print, while any
' exception shows a message and clears the saved printer name.
Imports System.Drawing.Printing
Imports System.Math

Partial Public Class cDrukuj

    ''' <summary>
    ''' Declared WithEvents so handlers attached with Handles clauses follow whatever instance the
    ''' field holds; each print method assigns a new PrintDocument here, and those handlers move to
    ''' it.
    ''' </summary>
    Private WithEvents _PDoc As PrintDocument
    ''' <summary>
    ''' Each print method here releases this dialog before building a new document.
    ''' </summary>
    Private WithEvents previewDialog As PrintPreviewDialog
  
    ''' <summary>
    ''' Stores 2 in _Oryginal before printing; every other step matches the two methods below, so a
    ''' change to the setup sequence has to be made in all three.
    ''' </summary>
    Public Sub DrukujKopie()

        Try
            ' Each disposal has its own empty Try so that a field that is still Nothing, as on the
            ' first call, does not stop the other disposals or reach the outer Catch.
            Try
                _PDoc.Dispose()
            Catch ex As Exception
            End Try
            Try
                previewDialog.Dispose()
            Catch ex As Exception
            End Try
            Try
                pd.Dispose()
            Catch ex As Exception
            End Try

            ' A new document is built on every call, so settings from an earlier print do not
            ' carry over; the saved printer name is applied only when it is non-empty, and
            ' otherwise the document keeps the system default printer.
            _PDoc = New PrintDocument
            If mDanePodstawowe.mParametry.CzyJest("drukdok", 0) <> "" Then
                _PDoc.PrinterSettings.PrinterName = mDanePodstawowe.mParametry.CzyJest("drukdok", 0)
            End If
            ' The saved value is assigned straight to the Boolean property and relies on implicit
            ' conversion of what CzyJest returns.
            _PDoc.DefaultPageSettings.Landscape = mDanePodstawowe.mParametry.CzyJest("drukdoklandscape", 0)
            ' A saved kind of 0 skips the search. Otherwise the first PaperSize the printer lists
            ' with the same Kind is chosen, e.g. a saved 9 (PaperKind.A4) picks the printer's A4
            ' entry; if no entry matches, the printer's default paper stays.
            If mDanePodstawowe.mParametry.CzyJest("drukdokPaperSize", 0) <> 0 Then
                For Each ps As PaperSize In _
                    _PDoc.PrinterSettings.PaperSizes
                    If ps.Kind = mDanePodstawowe.mParametry.CzyJest("drukdokPaperSize", 0) Then
                        _PDoc.DefaultPageSettings.PaperSize = ps
                        Exit For
                    End If
                Next
            End If

            ' The dialog is bound before the margins are set, and it edits
            ' _PDoc.DefaultPageSettings directly, which is where the margins are read back after
            ' it closes.
            pageSetup = New PageSetupDialog
            pageSetup.Document = _PDoc

            Dim margines As New Margins
            Dim zapisanyMargines As String

            ' Each margin falls back to 100 when nothing is saved or when the saved text cannot be
            ' converted, because the conversion error is caught by the Try around it.
            zapisanyMargines = mDanePodstawowe.mParametry.CzyJest("lewymargind", 0)
            Try
                If zapisanyMargines <> "" Then margines.Left = zapisanyMargines Else margines.Left = 100
            Catch
                margines.Left = 100
            End Try
            zapisanyMargines = mDanePodstawowe.mParametry.CzyJest("prawymargind", 0)
            Try
                If zapisanyMargines <> "" Then margines.Right = zapisanyMargines Else margines.Right = 100
            Catch
                margines.Right = 100
            End Try
            zapisanyMargines = mDanePodstawowe.mParametry.CzyJest("goramargind", 0)
            Try
                If zapisanyMargines <> "" Then margines.Top = zapisanyMargines Else margines.Top = 100
            Catch
                margines.Top = 100
            End Try
            zapisanyMargines = mDanePodstawowe.mParametry.CzyJest("dolmargind", 0)
            Try
                If zapisanyMargines <> "" Then margines.Bottom = zapisanyMargines Else margines.Bottom = 100
            Catch
                margines.Bottom = 100
            End Try

            _PDoc.DefaultPageSettings.Margins = margines

            ' When the user may choose a printer, the PrintDialog comes first and Cancel leaves
            ' without saving; the page setup then hides its Printer button because the printer is
            ' already chosen.
            If WyborDrukarki = True Then
                pd = New PrintDialog
                pd.Document = _PDoc
                pd.AllowPrintToFile = False
                Dim res As DialogResult
                res = pd.ShowDialog()
                If res = DialogResult.Cancel Then Exit Sub
                pageSetup.AllowPrinter = False
            End If


            Dim result As DialogResult
            ' Cancel ends the method before anything is saved, so only confirmed settings are
            ' stored.
            result = pageSetup.ShowDialog()
            If result = DialogResult.Cancel Then Exit Sub

            ' Each margin is divided by 3.94, rounded with Math.Round (halves go to even) and
            ' multiplied by 10. For example, 100 gives 25.38, which rounds to 25 and is saved as
            ' 250, and 118 gives 29.95, which rounds to 30 and is saved as 300.
            margines = _PDoc.DefaultPageSettings.Margins
            mDanePodstawowe.mParametry.Zapisz("lewymargind", CLng(Round(margines.Left / 3.94)) * 10, 0)
            mDanePodstawowe.mParametry.Zapisz("prawymargind", CLng(Round(margines.Right / 3.94)) * 10, 0)
            mDanePodstawowe.mParametry.Zapisz("goramargind", CLng(Round(margines.Top / 3.94)) * 10, 0)
            mDanePodstawowe.mParametry.Zapisz("dolmargind", CLng(Round(margines.Bottom / 3.94)) * 10, 0)

            ' Printer, orientation and paper kind are saved as confirmed, so the next call of any
            ' of the three methods starts from them.
            mDanePodstawowe.mParametry.Zapisz("drukdok", _PDoc.PrinterSettings.PrinterName, 0)

            mDanePodstawowe.mParametry.Zapisz("drukdoklandscape", _PDoc.DefaultPageSettings.Landscape, 0)

            mDanePodstawowe.mParametry.Zapisz("drukdokPaperSize", _PDoc.DefaultPageSettings.PaperSize.Kind, 0)

            ' These fields are set only after both dialogs, so a cancelled call leaves them
            ' unchanged; _iloscKopii is reset to 0 and _podglad to False.
            _Oryginal = 2
            _iloscKopii = 0
            _podglad = False

            ' Cancel has already returned, so Print runs only on OK; any other result ends without
            ' printing, although the settings are already saved.
            If result = DialogResult.OK Then
                _PDoc.Print()

            End If
        Catch
            ' Any failure above, including one raised during Print, lands here. It clears the
            ' saved printer name, so the next call skips the name assignment and uses the default
            ' printer.
            MsgBox("Nie można wydrukować. Kłopoty z drukarką")
            mDanePodstawowe.mParametry.Zapisz("drukdok", "", 0)
        End Try


    End Sub

    ''' <summary>
    ''' Same sequence as DrukujKopie, except that it stores 4 in _Oryginal.
    ''' </summary>
    Public Sub DrukujDuplikat()
        Try
            ' The disposals are guarded separately because the fields may still be Nothing.
            Try
                _PDoc.Dispose()
            Catch ex As Exception
            End Try
            Try
                previewDialog.Dispose()
            Catch ex As Exception
            End Try
            Try
                pd.Dispose()
            Catch ex As Exception
            End Try

            _PDoc = New PrintDocument
            If mDanePodstawowe.mParametry.CzyJest("drukdok", 0) <> "" Then
                _PDoc.PrinterSettings.PrinterName = mDanePodstawowe.mParametry.CzyJest("drukdok", 0)
            End If
            _PDoc.DefaultPageSettings.Landscape = mDanePodstawowe.mParametry.CzyJest("drukdoklandscape", 0)
            ' Same lookup as in DrukujKopie: kind 0 skips it, and a kind the printer does not list
            ' keeps the printer default.
            If mDanePodstawowe.mParametry.CzyJest("drukdokPaperSize", 0) <> 0 Then
                For Each ps As PaperSize In _
                    _PDoc.PrinterSettings.PaperSizes
                    If ps.Kind = mDanePodstawowe.mParametry.CzyJest("drukdokPaperSize", 0) Then
                        _PDoc.DefaultPageSettings.PaperSize = ps
                        Exit For
                    End If
                Next
            End If
            pageSetup = New PageSetupDialog
            pageSetup.Document = _PDoc


            Dim margines As New Margins
            Dim zapisanyMargines As String

            ' Each margin falls back to 100 when empty or not convertible.
            zapisanyMargines = mDanePodstawowe.mParametry.CzyJest("lewymargind", 0)
            Try
                If zapisanyMargines <> "" Then margines.Left = zapisanyMargines Else margines.Left = 100
            Catch
                margines.Left = 100
            End Try
            zapisanyMargines = mDanePodstawowe.mParametry.CzyJest("prawymargind", 0)
            Try
                If zapisanyMargines <> "" Then margines.Right = zapisanyMargines Else margines.Right = 100
            Catch
                margines.Right = 100
            End Try
            zapisanyMargines = mDanePodstawowe.mParametry.CzyJest("goramargind", 0)
            Try
                If zapisanyMargines <> "" Then margines.Top = zapisanyMargines Else margines.Top = 100
            Catch
                margines.Top = 100
            End Try
            zapisanyMargines = mDanePodstawowe.mParametry.CzyJest("dolmargind", 0)
            Try
                If zapisanyMargines <> "" Then margines.Bottom = zapisanyMargines Else margines.Bottom = 100
            Catch
                margines.Bottom = 100
            End Try
            _PDoc.DefaultPageSettings.Margins = margines

            ' An optional printer choice comes first; Cancel exits, and page setup then hides its
            ' printer choice.
            If WyborDrukarki = True Then
                pd = New PrintDialog
                pd.Document = _PDoc
                pd.AllowPrintToFile = False
                Dim res As DialogResult
                res = pd.ShowDialog()
                If res = DialogResult.Cancel Then Exit Sub
                pageSetup.AllowPrinter = False
            End If


            Dim result As DialogResult
            result = pageSetup.ShowDialog()


            ' Cancel returns before saving, so the stored settings stay as they were.
            If result = DialogResult.Cancel Then Exit Sub
            margines = _PDoc.DefaultPageSettings.Margins
            ' Same conversion as in DrukujKopie: a Top of 50 gives 12.69, which rounds to 13 and
            ' is saved as 130.
            mDanePodstawowe.mParametry.Zapisz("lewymargind", CLng(Round(margines.Left / 3.94)) * 10, 0)
            mDanePodstawowe.mParametry.Zapisz("prawymargind", CLng(Round(margines.Right / 3.94)) * 10, 0)
            mDanePodstawowe.mParametry.Zapisz("goramargind", CLng(Round(margines.Top / 3.94)) * 10, 0)
            mDanePodstawowe.mParametry.Zapisz("dolmargind", CLng(Round(margines.Bottom / 3.94)) * 10, 0)

            mDanePodstawowe.mParametry.Zapisz("drukdok", _PDoc.PrinterSettings.PrinterName, 0)

            mDanePodstawowe.mParametry.Zapisz("drukdoklandscape", _PDoc.DefaultPageSettings.Landscape, 0)

            mDanePodstawowe.mParametry.Zapisz("drukdokPaperSize", _PDoc.DefaultPageSettings.PaperSize.Kind, 0)

            ' Set only after both dialogs are confirmed, with the value 4 for this method.
            _Oryginal = 4
            _iloscKopii = 0
            _podglad = False

            If result = DialogResult.OK Then
                _PDoc.Print()


            End If
        Catch
            ' Clearing the saved printer makes the next call use the default printer.
            MsgBox("Nie można wydrukować. Kłopoty z drukarką")
            mDanePodstawowe.mParametry.Zapisz("drukdok", "", 0)
        End Try

    End Sub

    ''' <summary>
    ''' Same sequence as DrukujKopie, except that it stores 3 in _Oryginal.
    ''' </summary>
    Public Sub DrukujOryginalKopie()
        Try
            ' Guarded individually so that a field that is still Nothing does not abort the setup.
            Try
                _PDoc.Dispose()
            Catch ex As Exception
            End Try
            Try
                previewDialog.Dispose()
            Catch ex As Exception
            End Try
            Try
                pd.Dispose()
            Catch ex As Exception
            End Try

            _PDoc = New PrintDocument
            If mDanePodstawowe.mParametry.CzyJest("drukdok", 0) <> "" Then
                _PDoc.PrinterSettings.PrinterName = mDanePodstawowe.mParametry.CzyJest("drukdok", 0)
            End If
            _PDoc.DefaultPageSettings.Landscape = mDanePodstawowe.mParametry.CzyJest("drukdoklandscape", 0)
            ' Kind 0 skips the search; otherwise the first printer entry with the saved Kind is
            ' used.
            If mDanePodstawowe.mParametry.CzyJest("drukdokPaperSize", 0) <> 0 Then
                For Each ps As PaperSize In _
                    _PDoc.PrinterSettings.PaperSizes
                    If ps.Kind = mDanePodstawowe.mParametry.CzyJest("drukdokPaperSize", 0) Then
                        _PDoc.DefaultPageSettings.PaperSize = ps
                        Exit For
                    End If
                Next
            End If

            pageSetup = New PageSetupDialog

            pageSetup.Document = _PDoc
            Dim margines As New Margins
            Dim zapisanyMargines As String

            ' Missing or unconvertible margins default to 100.
            zapisanyMargines = mDanePodstawowe.mParametry.CzyJest("lewymargind", 0)
            Try
                If zapisanyMargines <> "" Then margines.Left = zapisanyMargines Else margines.Left = 100
            Catch
                margines.Left = 100
            End Try
            zapisanyMargines = mDanePodstawowe.mParametry.CzyJest("prawymargind", 0)
            Try
                If zapisanyMargines <> "" Then margines.Right = zapisanyMargines Else margines.Right = 100
            Catch
                margines.Right = 100
            End Try
            zapisanyMargines = mDanePodstawowe.mParametry.CzyJest("goramargind", 0)
            Try
                If zapisanyMargines <> "" Then margines.Top = zapisanyMargines Else margines.Top = 100
            Catch
                margines.Top = 100
            End Try
            zapisanyMargines = mDanePodstawowe.mParametry.CzyJest("dolmargind", 0)
            Try
                If zapisanyMargines <> "" Then margines.Bottom = zapisanyMargines Else margines.Bottom = 100
            Catch
                margines.Bottom = 100
            End Try
            _PDoc.DefaultPageSettings.Margins = margines

            ' The printer dialog comes first when enabled, and it hides the page setup's printer
            ' choice.
            If WyborDrukarki = True Then
                pd = New PrintDialog
                pd.Document = _PDoc
                pd.AllowPrintToFile = False
                Dim res As DialogResult
                res = pd.ShowDialog()
                If res = DialogResult.Cancel Then Exit Sub
                pageSetup.AllowPrinter = False
            End If


            Dim result As DialogResult
            result = pageSetup.ShowDialog()
            ' Cancel here exits before any setting is saved.
            If result = DialogResult.Cancel Then Exit Sub

            margines = _PDoc.DefaultPageSettings.Margins

            ' For example, a Left of 197 gives 50, which is saved as 500.
            mDanePodstawowe.mParametry.Zapisz("lewymargind", CLng(Round(margines.Left / 3.94)) * 10, 0)
            mDanePodstawowe.mParametry.Zapisz("prawymargind", CLng(Round(margines.Right / 3.94)) * 10, 0)
            mDanePodstawowe.mParametry.Zapisz("goramargind", CLng(Round(margines.Top / 3.94)) * 10, 0)
            mDanePodstawowe.mParametry.Zapisz("dolmargind", CLng(Round(margines.Bottom / 3.94)) * 10, 0)


            mDanePodstawowe.mParametry.Zapisz("drukdok", _PDoc.PrinterSettings.PrinterName, 0)

            mDanePodstawowe.mParametry.Zapisz("drukdoklandscape", _PDoc.DefaultPageSettings.Landscape, 0)

            mDanePodstawowe.mParametry.Zapisz("drukdokPaperSize", _PDoc.DefaultPageSettings.PaperSize.Kind, 0)

            ' Set after both dialogs, with 3 as this method's value.
            _Oryginal = 3
            _iloscKopii = 0
            _podglad = False

            If result = DialogResult.OK Then
                _PDoc.Print()

            End If
        Catch
            ' Reset so that a failing saved printer is not tried again on the next call.
            MsgBox("Nie można wydrukować. Kłopoty z drukarką")
            mDanePodstawowe.mParametry.Zapisz("drukdok", "", 0)
        End Try
    End Sub


End Class
