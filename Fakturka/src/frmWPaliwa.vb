' Lets the user choose a vehicle and fill in txtOd and txtDo, then sets up printer, paper size and
' margins before passing them to wydrukWPaliwa for preview or printing. The constructor fills
' cbSam from cSamochod records, and Load restores the form position from per-user values read
' through mParametry.CzyJest. Drukuj rebuilds the print objects on every call and seeds them from
' saved values. It then runs the optional printer dialog and the page setup dialog, writes the
' chosen settings back with mParametry.Zapisz, and opens the print form. The Closed handlers save
' the window positions of this form and of previewDialog.
Imports PoleTekstowe.TextArray
Public Class frmWPaliwa
    Inherits cWydruk
    Private Firma As cFirma
    Friend WithEvents previewDialog As System.Windows.Forms.PrintPreviewDialog
    Dim pageSetup As System.Windows.Forms.PageSetupDialog
    Dim j As Long = 0
    Public Sub New(ByVal baza As cBaza, ByVal gl As Object, ByVal Szukana As String)
        MyBase.New()
        mBaza = baza
        Glo = gl
        'wywołanie metody InitializeComponent() było „InitializeComponent()”.
        InitializeComponent()

        Dim r As Long
        Dim rsam As New cSamochod(mBaza)
        Dim ar As ArrayList = New ArrayList
        ' Any failure while reading vehicles is reported and leaves the list as it was, with printing disabled.
        Try
            ' Odswierz loads the records, and Poczatek moves to the first one. The loop then walks
            ' them with CzyKoniec and Nastepny, so Poczatek must run before the loop.
            rsam.Odswierz()
            rsam.Poczatek()
            r = 1
            ar = New ArrayList
            While Not rsam.CzyKoniec
                ' Each vehicle becomes a ListValues holding NrRej and the Id as text. Drukuj later
                ' turns the selected value back into a number with CLng.
                ar.Add(New ListValues(rsam.NrRej, CStr(rsam.Id)))
                r += 1
                rsam.Nastepny()
            End While
            ' The list is bound only once the loop finishes. If the read fails, the combo box
            ' stays unbound and the print buttons are disabled.
            cbSam.DataSource = ar
            cbSam.DisplayMember = "LongName"
            cbSam.ValueMember = "ShortName"
        Catch ex As Exception
            MsgBox(ex.Message)
            btDrukuj.Enabled = False
            btPodglad.Enabled = False
        End Try
    End Sub
    Private Property mSzukana() As String

    ''' <summary>
    ''' The saved left and top values come back from CzyJest and are converted implicitly when
    ''' assigned to the form.
    ''' </summary>
    Private Sub frmWSprzedazTowarow_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With Me
            .Left = mDanePodstawowe.mParametry.CzyJest("leftWPA", mDanePodstawowe.idUzytkownik)
            .Top = mDanePodstawowe.mParametry.CzyJest("topWPA", mDanePodstawowe.idUzytkownik)
        End With
        Firma = New cFirma(mBaza)
        Firma.Odswierz()
    End Sub

    Private Sub btOkres_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOkres.Click
        Dim pPoint As New System.Drawing.Point(-20, 20)
        ' The menu opens at an offset from the button's own top-left corner: 20 pixels to the left
        ' and 20 pixels down.
        ContextMenu1.Show(CType(sender, System.Windows.Forms.Control), pPoint)
    End Sub

    Private Sub btDrukuj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDrukuj.Click
        Drukuj(1)
    End Sub
    Private Sub btPodglad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPodglad.Click
        Drukuj(0)
    End Sub
    ''' <summary>
    ''' typ 0 opens a preview; any other value prints directly.
    ''' </summary>
    Private Sub Drukuj(ByVal typ As Integer)
        Try
            ' Each object from the previous run is disposed first. The empty Catch blocks absorb
            ' the NullReferenceException raised on the first call, when the fields are still
            ' Nothing.
            Try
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
            _PDoc = New System.Drawing.Printing.PrintDocument
            ' An empty saved printer name keeps the system default printer.
            If mDanePodstawowe.mParametry.CzyJest("drukpaliwo", mDanePodstawowe.idUzytkownik) <> "" Then
                _PDoc.PrinterSettings.PrinterName = mDanePodstawowe.mParametry.CzyJest("drukpaliwo", mDanePodstawowe.idUzytkownik)
            End If
            _PDoc.DefaultPageSettings.Landscape = mDanePodstawowe.mParametry.CzyJest("drukpaliwolandscape", mDanePodstawowe.idUzytkownik)
            ' A saved Kind of 0 skips the search. Otherwise the saved Kind is matched against the
            ' sizes this printer offers, and the default size stays if none matches.
            If mDanePodstawowe.mParametry.CzyJest("drukpaliwoPaperSize", mDanePodstawowe.idUzytkownik) <> 0 Then
                Dim ps As System.Drawing.Printing.PaperSize
                For Each ps In _PDoc.PrinterSettings.PaperSizes
                    If ps.Kind = mDanePodstawowe.mParametry.CzyJest("drukpaliwoPaperSize", mDanePodstawowe.idUzytkownik) Then
                        _PDoc.DefaultPageSettings.PaperSize = ps
                        Exit For
                    End If
                Next
            End If
            previewDialog = New System.Windows.Forms.PrintPreviewDialog
            pageSetup = New System.Windows.Forms.PageSetupDialog
            ' Lp comes from cWydruk and is reset before each run.
            Lp = 0
            pageSetup.Document = _PDoc
            Dim Margines As System.Drawing.Printing.Margins = New System.Drawing.Printing.Margins
            ' Each of the four margins works the same way. An empty or unconvertible saved value
            ' falls back to 100, which is one inch, since Margins uses hundredths of an inch.
            Dim temp As String = mDanePodstawowe.mParametry.CzyJest("lewymargin", mDanePodstawowe.idUzytkownik)
            Try
                If temp <> "" Then
                    Margines.Left = temp
                Else
                    Margines.Left = 100
                End If

            Catch
                Margines.Left = 100
            End Try

            temp = mDanePodstawowe.mParametry.CzyJest("prawymargin", mDanePodstawowe.idUzytkownik)
            Try
                If temp <> "" Then
                    Margines.Right = temp
                Else
                    Margines.Right = 100
                End If

            Catch
                Margines.Right = 100
            End Try
            temp = mDanePodstawowe.mParametry.CzyJest("goramargin", mDanePodstawowe.idUzytkownik)
            Try
                If temp <> "" Then
                    Margines.Top = temp
                Else
                    Margines.Top = 100
                End If

            Catch
                Margines.Top = 100
            End Try
            temp = mDanePodstawowe.mParametry.CzyJest("dolmargin", mDanePodstawowe.idUzytkownik)
            Try
                If temp <> "" Then
                    Margines.Bottom = temp
                Else
                    Margines.Bottom = 100
                End If

            Catch
                Margines.Bottom = 100
            End Try
            _PDoc.DefaultPageSettings.Margins = Margines

            ' When WyborDrukarki is set, the printer dialog runs first. Cancelling it leaves
            ' without saving anything, and the page setup dialog then hides its Printer button.
            If mDanePodstawowe.WyborDrukarki Then
                Dim dialogPrinter As New System.Windows.Forms.PrintDialog
                dialogPrinter.Document = _PDoc
                dialogPrinter.AllowPrintToFile = False
                Dim Result As System.Windows.Forms.DialogResult
                Result = dialogPrinter.ShowDialog

                If Result = System.Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                End If
                pageSetup.AllowPrinter = False
            End If
            Dim resultPS As System.Windows.Forms.DialogResult
            ' Cancelling page setup also exits before any setting is saved.
            resultPS = pageSetup.ShowDialog
            If resultPS = System.Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
            ' Margins are read back after the dialog may have changed them. For example, Left =
            ' 100 gives 100 / 3.94 ≈ 25.4, which CLng rounds to 25, and 250 is stored. The next
            ' call loads that 250 into Margines.Left.
            Margines = _PDoc.DefaultPageSettings.Margins
            mDanePodstawowe.mParametry.Zapisz("lewymargin", CLng(Margines.Left / 3.94) * 10, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("prawymargin", CLng(Margines.Right / 3.94) * 10, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("goramargin", CLng(Margines.Top / 3.94) * 10, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("dolmargin", CLng(Margines.Bottom / 3.94) * 10, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("drukpaliwo", _PDoc.PrinterSettings.PrinterName, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("drukpaliwolandscape", _PDoc.DefaultPageSettings.Landscape, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("drukpaliwoPaperSize", CInt(_PDoc.DefaultPageSettings.PaperSize.Kind), mDanePodstawowe.idUzytkownik)

            ' The report receives the selected vehicle Id and the unparsed text of both text
            ' boxes. It opens as an MDI child of Glo.
            Dim wydruk As New wydrukWPaliwa(mBaza, Glo, CLng(cbSam.SelectedValue), txtOd.Text, txtDo.Text)
            wydruk.MdiParent = Glo

            If typ = 0 Then
                ' For a preview, the report is built with the chosen settings and its form is
                ' shown. For printing, it goes straight to wydruk.Drukuj without showing the form.
                wydruk.Podglad(Margines, _PDoc.PrinterSettings.PrinterName, _PDoc.DefaultPageSettings.Landscape, _PDoc.DefaultPageSettings.PaperSize)
                wydruk.Show()
            Else
                wydruk.Drukuj(Margines, _PDoc.PrinterSettings.PrinterName, _PDoc.DefaultPageSettings.Landscape, _PDoc.DefaultPageSettings.PaperSize)
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
            ' After any error the saved printer name is cleared, so the next call starts with the
            ' default printer.
            mDanePodstawowe.mParametry.Zapisz("drukpaliwo", "", mDanePodstawowe.idUzytkownik)
        End Try
    End Sub

    Private Sub frmWSprzedazKontrahentom_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' Position is saved only in the Normal state, so coordinates of a minimized or maximized
        ' window never overwrite the stored ones.
        If WindowState <> FormWindowState.Normal Then
            Exit Sub
        End If
        With Me
            mDanePodstawowe.mParametry.Zapisz("leftWPA", .Left, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("topWPA", .Top, mDanePodstawowe.idUzytkownik)
        End With
    End Sub

    Private Sub previewDialog_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles previewDialog.Closed
        ' Size and position of the preview dialog are saved under their own keys, and again only
        ' when the dialog is in the Normal state.
        If previewDialog.WindowState = FormWindowState.Normal Then
            With previewDialog
                mDanePodstawowe.mParametry.Zapisz("heightdruk", .Height, mDanePodstawowe.idUzytkownik)
                mDanePodstawowe.mParametry.Zapisz("widthdruk", .Width, mDanePodstawowe.idUzytkownik)
                mDanePodstawowe.mParametry.Zapisz("leftdruk", .Left, mDanePodstawowe.idUzytkownik)
                mDanePodstawowe.mParametry.Zapisz("topdruk", .Top, mDanePodstawowe.idUzytkownik)
            End With
        End If
    End Sub

    Private Sub previewDialog_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles previewDialog.KeyPress
        ' Esc closes the preview. Enter calls Drukuj(1), which rebuilds every print object and
        ' runs the dialogs again before printing.
        If e.KeyChar = Chr(27) Then
            previewDialog.Close()
        End If
        If e.KeyChar = Chr(13) Then
            Drukuj(1)
        End If
    End Sub
End Class
