' Lets the user pick a date range and print or preview a register of sales or purchase documents.
' The constructor keeps the database and global object and sets the title from the kind value, and
' loading restores the saved window position. Drukuj builds a print document from the user's saved
' printer, orientation, paper size and margins. It shows the printer and page setup dialogs, saves
' the chosen settings back, then passes them to a wydrukRejestrSprzedazy form for preview or
' printing. Closing the form saves its position.
Partial Public Class frmRejestSprzedazy
    Inherits cWydruk

    Dim Firma As cFirma
    Friend WithEvents previewDialog As System.Windows.Forms.PrintPreviewDialog
    Private pageSetup As PageSetupDialog
    ''' <summary>
    ''' Kind of register: 0 gives the sales title and any other value the purchase title; it is
    ''' passed unchanged to the report form.
    ''' </summary>
    Private Rodz As Int64
    Public Sub New(ByVal baza As cBaza, ByVal gl As Object, ByVal rodzaj As Long)
        MyBase.New()

        mBaza = baza
        Glo = gl
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Rodz = rodzaj
        If Rodz = 0 Then
            Me.Text = "Rejestr dokumentów sprzedaży"
        Else
            Me.Text = "Rejestr dokumentów zakupu"
        End If
    End Sub

    Private Sub frmWSprzedazTowarow_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With Me
            ' Restores the position that the Closed handler saves under "leftrs" and "toprs" for
            ' this user.
            .Left = CInt(mParametry.CzyJest("leftrs", idUzytkownik))
            .Top = CInt(mParametry.CzyJest("toprs", idUzytkownik))
        End With
        Firma = New cFirma(mBaza)
        Firma.Odswierz()

    End Sub

    Private Sub btOkres_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btOkres.Click
        ' Opens the period menu at offset (-20, 20) from the button's top-left corner.
        Dim p As New Drawing.Point(-20, 20)
        ContextMenu1.Show(CType(sender, Control), p)
    End Sub

    Private Sub btDrukuj_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btDrukuj.Click
        Drukuj(1)
    End Sub

    Private Sub btPodglad_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btPodglad.Click
        Drukuj(0)
    End Sub
    ''' <summary>
    ''' A typ of 0 opens a preview and any other value prints directly. Any exception is shown in a
    ''' message box, and the saved printer name is cleared so the next run starts from the default
    ''' printer.
    ''' </summary>
    Private Sub Drukuj(ByVal typ As Int32)
        Try
            Try
                ' The empty Catch blocks let this run on the first call, when these fields are
                ' still Nothing.
                _PDoc.Dispose()
            Catch
            End Try
            Try
                previewDialog.Dispose()
            Catch
            End Try
            Try
                pageSetup.Dispose()
            Catch
            End Try
            _PDoc = New Printing.PrintDocument
            ' An empty saved name leaves the document on the system default printer.
            If mParametry.CzyJest("drukrejest", idUzytkownik) <> "" Then _PDoc.PrinterSettings.PrinterName = CStr(mParametry.CzyJest("drukrejest", idUzytkownik))
            _PDoc.DefaultPageSettings.Landscape = CBool(mParametry.CzyJest("drukrejestlandscape", idUzytkownik))
            ' A saved kind of 0 skips the search. Otherwise the first installed paper size with
            ' the same kind is used, and if none matches the printer's default size stays.
            If mParametry.CzyJest("drukrejestPaperSize", idUzytkownik) <> 0 Then
                For Each pSize As Printing.PaperSize In _PDoc.PrinterSettings.PaperSizes

                    If pSize.Kind = mParametry.CzyJest("drukrejestPaperSize", idUzytkownik) Then
                        _PDoc.DefaultPageSettings.PaperSize = pSize
                        Exit For
                    End If
                Next
            End If

            previewDialog = New PrintPreviewDialog
            pageSetup = New PageSetupDialog()
            Lp = 0
            ' When no orientation was saved, the page setup dialog opens in landscape, and
            ' landscape is what gets saved unless the user changes it.
            If CStr(mParametry.CzyJest("drukrejestlandscape", idUzytkownik)) = "" Then _PDoc.DefaultPageSettings.Landscape = True
            pageSetup.Document = _PDoc

            Dim pm As Printing.Margins
            pm = New Printing.Margins
            Dim s As String
            ' Each margin is in hundredths of an inch. An empty or unparsable saved value falls
            ' back to 100, which is one inch.
            s = CType(mParametry.CzyJest("lewymarginr", idUzytkownik), String)
            Try
                If s <> "" Then
                    pm.Left = CInt(s)
                Else
                    pm.Left = 100
                End If
            Catch
                pm.Left = 100
            End Try
            s = CType(mParametry.CzyJest("prawymarginr", idUzytkownik), String)
            Try
                If s <> "" Then
                    pm.Right = CInt(s)
                Else
                    pm.Right = 100
                End If
            Catch
                pm.Right = 100
            End Try
            s = CType(mParametry.CzyJest("goramarginr", idUzytkownik), String)
            Try
                If s <> "" Then
                    pm.Top = CInt(s)
                Else
                    pm.Top = 100
                End If
            Catch
                pm.Top = 100
            End Try
            s = CType(mParametry.CzyJest("dolmarginr", idUzytkownik), String)
            Try
                If s <> "" Then
                    pm.Bottom = CInt(s)
                Else
                    pm.Bottom = 100
                End If
            Catch
                pm.Bottom = 100
            End Try

            _PDoc.DefaultPageSettings.Margins = pm
            ' When printer choice is on, the print dialog comes first and Cancel aborts. The page
            ' setup dialog then hides its Printer button, because the printer is already chosen.
            If WyborDrukarki Then

                Dim pd As New PrintDialog
                pd.Document = _PDoc
                pd.AllowPrintToFile = False

                Dim result As DialogResult = pd.ShowDialog()
                If result = DialogResult.Cancel Then Exit Sub
                pageSetup.AllowPrinter = False

            End If


            ' Cancelling here leaves every saved setting unchanged, because nothing has been
            ' written yet.
            Dim result2 As DialogResult = pageSetup.ShowDialog()
            If result2 = DialogResult.Cancel Then Exit Sub

            pm = _PDoc.DefaultPageSettings.Margins

            ' Margins are divided by 3.94, rounded by CLng and multiplied by 10. For example, 100
            ' gives 25.38, which rounds to 25 and is saved as 250.
            mParametry.Zapisz("lewymarginr", CStr(CLng(pm.Left / 3.94) * 10), idUzytkownik)
            mParametry.Zapisz("prawymarginr", CStr(CLng(pm.Right / 3.94) * 10), idUzytkownik)
            mParametry.Zapisz("goramarginr", CStr(CLng(pm.Top / 3.94) * 10), idUzytkownik)
            mParametry.Zapisz("dolmarginr", CStr(CLng(pm.Bottom / 3.94) * 10), idUzytkownik)
            mParametry.Zapisz("drukrejest", _PDoc.PrinterSettings.PrinterName, idUzytkownik)
            mParametry.Zapisz("drukrejestlandscape", CStr(_PDoc.DefaultPageSettings.Landscape), idUzytkownik)
            ' The paper kind is saved so the loop above can match it against the installed sizes
            ' next time.
            mParametry.Zapisz("drukrejestPaperSize", CStr(_PDoc.DefaultPageSettings.PaperSize.Kind), idUzytkownik)

            ' The report gets the register kind and the raw text of both date boxes. Glo must be a
            ' Form, because the report becomes its MDI child.
            Dim wydruk As New wydrukRejestrSprzedazy(mBaza, Glo, Rodz, txtOd.Text, txtDo.Text)
            wydruk.MdiParent = CType(Glo, Form)
            If typ = 0 Then
                wydruk.Podglad(pm, _PDoc.PrinterSettings.PrinterName, _PDoc.DefaultPageSettings.Landscape, _PDoc.DefaultPageSettings.PaperSize)
                wydruk.Show()
            Else
                wydruk.Drukuj(pm, _PDoc.PrinterSettings.PrinterName, _PDoc.DefaultPageSettings.Landscape, _PDoc.DefaultPageSettings.PaperSize)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            mParametry.Zapisz("drukrejest", "", idUzytkownik)

        End Try

    End Sub

    Private Sub frmRejestSprzedazy_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' Only a normal window saves its position, so minimized or maximized coordinates never
        ' replace the stored ones.
        If Me.WindowState <> FormWindowState.Normal Then Exit Sub
        With Me
            mParametry.Zapisz("leftrs", CStr(.Left), idUzytkownik)
            mParametry.Zapisz("toprs", CStr(.Top), idUzytkownik)
        End With
    End Sub

    Private Sub previewDialog_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles previewDialog.Closed
        ' As with the main form, the preview dialog's size and position are saved only from the
        ' normal window state.
        If previewDialog.WindowState <> FormWindowState.Normal Then Exit Sub
        With previewDialog
            mParametry.Zapisz("heightdruk", CStr(.Height), idUzytkownik)
            mParametry.Zapisz("widthdruk", CStr(.Width), idUzytkownik)
            mParametry.Zapisz("leftdruk", CStr(.Left), idUzytkownik)
            mParametry.Zapisz("topdruk", CStr(.Top), idUzytkownik)
        End With
    End Sub

    Private Sub previewDialog_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles previewDialog.KeyPress
        If e.KeyChar = ChrW(Keys.Escape) Then previewDialog.Close()
        ' Enter runs the same direct-print path as the print button.
        If e.KeyChar = ChrW(Keys.Enter) Then Drukuj(1)
    End Sub

    Private Sub btPodglad_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles btPodglad.Click

    End Sub
End Class
