''' <summary>
''' A form that collects the options for a goods sales or purchases report over a period and sends
''' the report to preview or to the printer. The constructor chooses the mode and layout, and Load
''' restores the form's position and creates a cFirma on which it calls Odswierz. Both buttons lead
''' to Drukuj. Drukuj builds a PrintDocument from per-user saved settings, shows page setup (and a
''' printer dialog when WyborDrukarki is set), and saves the chosen settings back. It then passes
''' margins, printer, orientation and paper size to a wydrukWSprzedazTowarow form. The closing
''' handlers store window geometry only when the window is in normal state.
''' </summary>
Public Class frmWSprzedazTowarow
    Inherits cWydruk
    Dim Firma As cFirma
    Friend WithEvents previewDialog As PrintPreviewDialog
    Dim pageSetup As PageSetupDialog
    Dim mSzukana As String

    ''' <summary>
    ''' Set once in the constructor and later passed to the report form: 0 means sales mode, and any
    ''' other value means purchases mode.
    ''' </summary>
    Dim Rodz As Long

    Public Sub New(ByVal baza As cBaza, ByVal gl As Object, ByVal Szukana As String, ByVal rodzaj As Long)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        mBaza = baza
        Rodz = rodzaj
        ' Sales mode shows the goods and services checkboxes, so the form is 215 high. Purchases
        ' mode hides them and shrinks the form to 184.
        If Rodz = 0 Then
            Me.Text = "Sprzedaż za okres"
            cbTowary.Visible = True
            cbUslugi.Visible = True
            Me.Height = 215
        Else
            Me.Text = "Zakupy towarów za okres"
            cbTowary.Visible = False
            cbUslugi.Visible = False
            Me.Height = 184
        End If
        mSzukana = Szukana

        Glo = gl
    End Sub


    Private Sub frmWSprzedazTowarow_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With Me
            ' Reads the per-user keys that the Closed handler writes, so the form reopens where it
            ' was last left.
            .Left = mParametry.CzyJest("leftWST", mDanePodstawowe.idUzytkownik)
            .Top = mParametry.CzyJest("topWST", mDanePodstawowe.idUzytkownik)
        End With

        Firma = New cFirma(mBaza)
        Firma.Odswierz()

    End Sub
    Private Sub btOkres_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btOkres.Click

        ' Opens the period menu at an offset of 20 left and 20 down from the top-left corner of
        ' the clicked button.
        Dim mPoint As Point = New Point(-20, 20)
        Me.ContextMenu1.Show(CType(sender, Control), mPoint)

    End Sub

    Private Sub btDrukuj_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btDrukuj.Click
        Drukuj(1)

    End Sub
    Private Sub btPodglad_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btPodglad.Click
        Drukuj(0)

    End Sub


    ''' <summary>
    ''' A typ of 0 opens a preview; any other value prints directly. Any exception is caught at the
    ''' end, where its message is shown and the saved printer name is cleared.
    ''' </summary>
    Private Sub Drukuj(ByVal typ As Integer)
        Try
            ' Disposes the objects from an earlier call. The empty catches let the first call
            ' pass, when these fields may not hold objects yet.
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

            _podglad = True
            _PDoc = New Drawing.Printing.PrintDocument
            ' An empty saved name leaves the system default printer in place.
            If mParametry.CzyJest("drukspt", idUzytkownik) <> "" Then
                _PDoc.PrinterSettings.PrinterName = mParametry.CzyJest("drukspt", idUzytkownik)
            End If
            _PDoc.DefaultPageSettings.Landscape = mParametry.CzyJest("druksptlandscape", idUzytkownik)

            ' A saved kind of 0 means no paper size was stored. Otherwise the loop takes the first
            ' printer paper size of that Kind, and if none matches, the default stays.
            If mParametry.CzyJest("druksptPaperSize", idUzytkownik) <> 0 Then
                For Each pSize As Drawing.Printing.PaperSize In _PDoc.PrinterSettings.PaperSizes
                    If pSize.Kind = mParametry.CzyJest("druksptPaperSize", idUzytkownik) Then
                        _PDoc.DefaultPageSettings.PaperSize = pSize
                        Exit For
                    End If
                Next
            End If

            previewDialog = New PrintPreviewDialog
            pageSetup = New PageSetupDialog
            Lp = 0
            pageSetup.Document = _PDoc

            ' Each margin is read from a per-user value in hundredths of an inch. An empty value,
            ' or one that cannot convert, falls back to 100, which is one inch.
            Dim pageMargines = New Drawing.Printing.Margins
            Dim podzialmargin As String = mParametry.CzyJest("lewymargin", idUzytkownik)
            Try
                If podzialmargin <> "" Then
                    pageMargines.Left = podzialmargin
                Else
                    pageMargines.Left = 100
                End If
            Catch
                pageMargines.Left = 100
            End Try
            podzialmargin = mParametry.CzyJest("prawymargin", idUzytkownik)
            Try
                If podzialmargin <> "" Then
                    pageMargines.Right = podzialmargin
                Else
                    pageMargines.Right = 100
                End If
            Catch
                pageMargines.Right = 100
            End Try

            podzialmargin = mParametry.CzyJest("goramargin", idUzytkownik)
            Try
                If podzialmargin <> "" Then
                    pageMargines.Top = podzialmargin
                Else
                    pageMargines.Top = 100
                End If
            Catch
                pageMargines.Top = 100
            End Try

            podzialmargin = mParametry.CzyJest("dolmargin", idUzytkownik)
            Try
                If podzialmargin <> "" Then
                    pageMargines.Bottom = podzialmargin
                Else
                    pageMargines.Bottom = 100
                End If
            Catch
                pageMargines.Bottom = 100
            End Try

            _PDoc.DefaultPageSettings.Margins = pageMargines

            ' When a printer is picked here, cancelling stops the whole print. Page setup then
            ' hides its own printer button so the choice isn't made twice.
            If WyborDrukarki Then
                Dim PrintDialog As New PrintDialog
                PrintDialog.Document = _PDoc
                PrintDialog.AllowPrintToFile = False
                Dim res = PrintDialog.ShowDialog()
                If res = Windows.Forms.DialogResult.Cancel Then Return
                pageSetup.AllowPrinter = False
            End If

            Dim result = pageSetup.ShowDialog()
            If result = Windows.Forms.DialogResult.Cancel Then
                Return
            End If
            ' Reads the margins back because the page setup dialog edits the document's
            ' DefaultPageSettings in place.
            pageMargines = _PDoc.DefaultPageSettings.Margins
            ' Stored as CLng(margin / 3.94) * 10. For example, 100 gives 25.38, which rounds to 25
            ' and is stored as 250.
            mParametry.Zapisz("lewymargin", CLng(pageMargines.Left / 3.94) * 10, idUzytkownik)
            mParametry.Zapisz("prawymargin", CLng(pageMargines.Right / 3.94) * 10, idUzytkownik)
            mParametry.Zapisz("goramargin", CLng(pageMargines.Top / 3.94) * 10, idUzytkownik)
            mParametry.Zapisz("dolmargin", CLng(pageMargines.Bottom / 3.94) * 10, idUzytkownik)

            mParametry.Zapisz("drukspt", _PDoc.PrinterSettings.PrinterName, idUzytkownik)
            mParametry.Zapisz("druksptlandscape", _PDoc.DefaultPageSettings.Landscape, idUzytkownik)
            mParametry.Zapisz("druksptPaperSize", _PDoc.DefaultPageSettings.PaperSize.Kind, idUzytkownik)

            ' Uses the current checkbox states, the period text boxes and the search string passed
            ' to the constructor. The report becomes an MDI child of Glo.
            Dim d As wydrukWSprzedazTowarow = New wydrukWSprzedazTowarow(mBaza, Glo, Rodz, cbTowary.Checked, cbUslugi.Checked, txtOd.Text, txtDo.Text, mSzukana)
            d.MdiParent = Glo
            If typ = 0 Then
                d.Podglad(pageMargines, _PDoc.PrinterSettings.PrinterName, _PDoc.DefaultPageSettings.Landscape, _PDoc.DefaultPageSettings.PaperSize)
                d.Show()
            Else
                d.Drukuj(pageMargines, _PDoc.PrinterSettings.PrinterName, _PDoc.DefaultPageSettings.Landscape, _PDoc.DefaultPageSettings.PaperSize)
            End If

        Catch ex As Exception
            ' Clearing the saved printer means the next attempt starts from the default printer.
            MsgBox(ex.Message)
            mParametry.Zapisz("drukspt", "", idUzytkownik)
            Exit Sub
        End Try

    End Sub

    Private Sub frmWSprzedazTowarow_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' Skips saving when minimized or maximized, since Left and Top would not then give the
        ' normal position.
        If Me.WindowState <> FormWindowState.Normal Then Return

        With Me
            mParametry.Zapisz("leftWST", .Left, idUzytkownik)
            mParametry.Zapisz("topWST", .Top, idUzytkownik)
        End With
    End Sub

    Private Sub previewDialog_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles previewDialog.Closed
        ' Uses the same rule for the preview dialog's size and position.
        If previewDialog.WindowState <> FormWindowState.Normal Then Return
        With previewDialog
            mParametry.Zapisz("heightdruk", .Height, idUzytkownik)
            mParametry.Zapisz("widthdruk", .Width, idUzytkownik)
            mParametry.Zapisz("leftdruk", .Left, idUzytkownik)
            mParametry.Zapisz("topdruk", .Top, idUzytkownik)
        End With

    End Sub

    Private Sub previewDialog_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles previewDialog.KeyPress

        ' Esc closes the preview.
        If e.KeyChar = ChrW(27) Then
            previewDialog.Close()
        End If

        ' Enter prints by calling Drukuj(1), which builds a new document and shows the dialogs
        ' again.
        If e.KeyChar = ChrW(13) Then
            Drukuj(1)
        End If

    End Sub

End Class
