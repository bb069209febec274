' Collects a date and a report type, then prints or previews the report through a separate report
' window. Load restores the form's saved position and fills the date with today. Both buttons go
' through Drukuj, which rebuilds the print document and dialogs and restores the saved printer,
' orientation, paper size and margins from per-user parameters. After the dialogs it writes the
' chosen settings back and passes them to wydrukWRaportKasowy. Closing the form stores its
' position, but only when the window is in normal state.
Imports PoleTekstowe
Imports System.Drawing.Bitmap
Imports ADODB

Public Class frmWRaportKasowy
    Inherits cWydruk

    Private Firma As cFirma
    Friend WithEvents previewDialog As System.Windows.Forms.PrintPreviewDialog
    Private pageSetup As System.Windows.Forms.PageSetupDialog
    Dim j As Long = 0

    ''' <summary>
    ''' Stores the database and the global object before the designer code runs; Drukuj later uses
    ''' Glo as the MdiParent of the report window.
    ''' </summary>
    Public Sub New(ByVal baza As cBaza, ByVal gl As Object)
        MyBase.New()
        mBaza = baza
        Glo = gl
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.Text = "Raport kasowy / bankowy na dzień"
        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub

    ''' <summary>
    ''' Left and Top come from per-user parameters. The date box gets today's date without a time
    ''' part, converted implicitly to text.
    ''' </summary>
    Private Sub frmWSprzedazTowarow_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With Me
            .Left = mDanePodstawowe.mParametry.CzyJest("leftplatnosci", mDanePodstawowe.idUzytkownik)
            .Top = mDanePodstawowe.mParametry.CzyJest("topplatnosci", mDanePodstawowe.idUzytkownik)
        End With
        Firma = New cFirma(mBaza)
        Firma.Odswierz()
        Dim dat As Date

        dat = Now.Date
        txtData.Text = dat
    End Sub

    Private Sub btOkres_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOkres.Click
        ' The menu opens at an offset of (-20, 20) relative to the clicked button.
        Dim point As New Point(-20, 20)
        ContextMenu1.Show(sender, point)
    End Sub

    Private Sub btDrukuj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDrukuj.Click
        Drukuj(1)
    End Sub

    Private Sub btPodglad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPodglad.Click
        Drukuj(0)
    End Sub

    ''' <summary>
    ''' A typ of 0 previews; any other value prints directly.
    ''' </summary>
    Private Sub Drukuj(ByVal typ As Integer)
        Try


            ' Objects left from a previous run are disposed first. On the first run they are
            ' Nothing, and the empty Catch blocks absorb the resulting error.
            Try
                _PDoc.Dispose()
            Catch ex As Exception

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

            ' A printer is named only when one was saved; otherwise the document keeps the system
            ' default printer.
            If mDanePodstawowe.mParametry.CzyJest("drukplatnosci", mDanePodstawowe.idUzytkownik) <> "" Then
                _PDoc.PrinterSettings.PrinterName = mDanePodstawowe.mParametry.CzyJest("drukplatnosci", mDanePodstawowe.idUzytkownik)
            End If

            _PDoc.DefaultPageSettings.Landscape = mDanePodstawowe.mParametry.CzyJest("drukplatnoscilandscape", idUzytkownik)
            ' A saved paper kind of 0 skips the search. If no paper size of the printer matches
            ' the saved kind, the printer's default size stays.
            If mDanePodstawowe.mParametry.CzyJest("drukplatnosciPaperSize", mDanePodstawowe.idUzytkownik) <> 0 Then

                For Each paperSizeObject As Printing.PaperSize In _PDoc.PrinterSettings.PaperSizes
                    If paperSizeObject.Kind = mDanePodstawowe.mParametry.CzyJest("drukplatnosciPaperSize", mDanePodstawowe.idUzytkownik) Then
                        _PDoc.DefaultPageSettings.PaperSize = paperSizeObject
                        Exit For
                    End If
                Next
            End If

            previewDialog = New System.Windows.Forms.PrintPreviewDialog
            pageSetup = New System.Windows.Forms.PageSetupDialog
            ' The counters are reset so each run starts from zero.
            j = 0
            Lp = 0
            pageSetup.Document = _PDoc
            Dim marginki As New Printing.Margins
            Dim odczyt As String

            'lewy
            odczyt = mDanePodstawowe.mParametry.CzyJest("lewymargin", mDanePodstawowe.idUzytkownik)
            ' Each margin uses the saved value when it is non-empty and convertible; otherwise it
            ' falls back to 100. For example, "" gives 100, and text that cannot convert is caught
            ' and also gives 100.
            Try
                If odczyt <> "" Then
                    marginki.Left = odczyt
                Else
                    marginki.Left = 100
                End If
            Catch
                marginki.Left = 100
            End Try

            'prawy
            odczyt = mDanePodstawowe.mParametry.CzyJest("prawymargin", mDanePodstawowe.idUzytkownik)
            Try
                If odczyt <> "" Then
                    marginki.Right = odczyt
                Else
                    marginki.Right = 100
                End If
            Catch
                marginki.Right = 100
            End Try

            'góra
            odczyt = mDanePodstawowe.mParametry.CzyJest("goramargin", mDanePodstawowe.idUzytkownik)
            Try
                If odczyt <> "" Then
                    marginki.Top = odczyt
                Else
                    marginki.Top = 100
                End If
            Catch
                marginki.Top = 100
            End Try

            'dół
            odczyt = mDanePodstawowe.mParametry.CzyJest("dolmargin", mDanePodstawowe.idUzytkownik)
            Try
                If odczyt <> "" Then
                    marginki.Bottom = odczyt
                Else
                    marginki.Bottom = 100
                End If
            Catch
                marginki.Bottom = 100
            End Try

            _PDoc.DefaultPageSettings.Margins = marginki

            ' The printer dialog is shown only when WyborDrukarki is set. Cancelling it leaves the
            ' sub before anything is saved. AllowPrinter is then turned off so the page setup
            ' dialog cannot change the printer again.
            If WyborDrukarki = True Then
                Dim printDialog As System.Windows.Forms.PrintDialog
                printDialog = New System.Windows.Forms.PrintDialog()
                printDialog.Document = _PDoc
                printDialog.AllowPrintToFile = False
                Dim result As System.Windows.Forms.DialogResult
                result = printDialog.ShowDialog()
                If (result = System.Windows.Forms.DialogResult.Cancel) Then
                    Exit Sub
                End If

                pageSetup.AllowPrinter = False

            End If

            ' Cancelling page setup also exits without saving any settings or opening the report.
            Dim wynik As DialogResult = pageSetup.ShowDialog

            If wynik = DialogResult.Cancel Then
                Exit Sub
            End If
            marginki = _PDoc.DefaultPageSettings.Margins
            ' Each margin is stored as CLng(margin / 3.94) * 10. For example, Left 100 gives 100 /
            ' 3.94 ≈ 25.38, which rounds to 25 and is stored as 250.
            mDanePodstawowe.mParametry.Zapisz("lewymargin", (CLng(marginki.Left / 3.94) * 10), idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("prawymargin", (CLng(marginki.Right / 3.94) * 10), idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("goramargin", (CLng(marginki.Top / 3.94) * 10), idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("dolmargin", (CLng(marginki.Bottom / 3.94) * 10), idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("drukplatnosci", _PDoc.PrinterSettings.PrinterName, idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("drukplatnoscilandscape", _PDoc.DefaultPageSettings.Landscape, idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("drukplatnosciPaperSize", _PDoc.DefaultPageSettings.PaperSize.Kind, idUzytkownik)

            ' rbTyp checked gives type 0; unchecked gives 1.
            Dim typ2 As Integer = 0
            If rbTyp.Checked = False Then
                typ2 = 1
            End If

            ' The report window receives the date exactly as typed in the text box. For preview it
            ' is prepared with Podglad and then shown; otherwise its own Drukuj prints with the
            ' same margins, printer, orientation and paper size.
            Dim wydruk As New wydrukWRaportKasowy(mBaza, Glo, txtData.Text, typ2)
            wydruk.MdiParent = Glo
            If typ = 0 Then
                wydruk.Podglad(marginki, _PDoc.PrinterSettings.PrinterName, _PDoc.DefaultPageSettings.Landscape, _PDoc.DefaultPageSettings.PaperSize)
                wydruk.Show()
            Else
                wydruk.Drukuj(marginki, _PDoc.PrinterSettings.PrinterName, _PDoc.DefaultPageSettings.Landscape, _PDoc.DefaultPageSettings.PaperSize)
            End If
        Catch ex As Exception
            ' On any error the message is shown and the saved printer name is cleared, so the next
            ' run falls back to the default printer.
            MsgBox(ex.Message)
            mDanePodstawowe.mParametry.Zapisz("drukplatnosci", "", mDanePodstawowe.idUzytkownik)
        End Try

    End Sub

    Private Sub frmWSprzedaz_Closed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' Position is saved only in normal state, so coordinates of a minimized or maximized
        ' window are never stored.
        If Me.WindowState <> FormWindowState.Normal Then Return
        With Me
            mDanePodstawowe.mParametry.Zapisz("leftplatnosci", .Left, idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("topplatnosci", .Top, idUzytkownik)
        End With
    End Sub

    Private Sub previewDialog_Closed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles previewDialog.Closed
        ' Size and position of the preview dialog are saved under the same rule, only from normal
        ' state.
        If previewDialog.WindowState <> FormWindowState.Normal Then Exit Sub
        With previewDialog
            mDanePodstawowe.mParametry.Zapisz("heightdruk", .Height, idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("widthdruk", .Width, idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("leftdruk", .Left, idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("topdruk", .Top, idUzytkownik)
        End With
    End Sub

    Private Sub previewDialog_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles previewDialog.KeyPress
        ' Escape closes the preview. Enter calls Drukuj(1), which runs the whole dialog sequence
        ' again and then prints directly.
        If e.KeyChar = Chr(Keys.Escape) Then previewDialog.Close()
        If e.KeyChar = Chr(Keys.Enter) Then
            Drukuj(1)
        End If
    End Sub

End Class
