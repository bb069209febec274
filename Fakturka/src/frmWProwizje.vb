' Collects a date range from the user, settles the printer, orientation, paper size and margins,
' and then opens a wydrukWProwizje window to preview or print the report. Drukuj rebuilds the
' print objects on each run. It loads each user's last settings from mParametry, lets the user
' change them in dialogs, and writes them back before it creates the report. The form's position
' is restored on load and saved on close. The preview dialog's size and position are saved when it
' closes.
Imports System.Drawing.Printing
Public Class frmWProwizje
    Inherits Fakturka.cWydruk

    Dim Firma As cFirma
    Private pageSetup As PageSetupDialog
    Friend WithEvents previewDialog As PrintPreviewDialog
    Private _Przesuniecie As Long
    ''' <summary>
    ''' Kept only so it can be passed unchanged to wydrukWProwizje in Drukuj.
    ''' </summary>
    Private mSzukana As String

    Public Sub New(ByVal baza As cBaza, ByVal gl As Object, ByVal Szukana As String)
        MyBase.New()
        mSzukana = Szukana
        mBaza = baza
        Glo = gl
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Restores the position that frmWProwizje_Closed saved under leftWP and topWP.
    ''' </summary>
    Private Sub frmWSprzedazTowarow_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With Me
            .Left = mParametry.CzyJest("leftWP", idUzytkownik)
            .Top = mParametry.CzyJest("topWP", idUzytkownik)
        End With
        Firma = New cFirma(mBaza)
        Firma.Odswierz()
    End Sub

    ''' <summary>
    ''' Shows the context menu, whose items MenuItem11 to MenuItem13 fill in the date fields, offset
    ''' from the button.
    ''' </summary>
    Private Sub btOkres_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btOkres.Click
        Dim P As New Point(-40, 20)
        ContextMenu1.Show(sender, P)
    End Sub
    Private Sub btDrukuj_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btDrukuj.Click
        Drukuj(1)
    End Sub

    Private Sub btPodglad_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btPodglad.Click
        Drukuj(0)
    End Sub
    ''' <summary>
    ''' typ 0 opens a preview window, and any other value prints directly. Any exception shows its
    ''' message and clears the stored printer name, so the next run starts from the default printer.
    ''' </summary>
    Private Sub Drukuj(ByVal typ As Integer)
        Try
            ' On the first run these objects are Nothing, and the empty Catch blocks swallow the
            ' resulting exceptions.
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
            _PDoc = New PrintDocument
            If mParametry.CzyJest("drukprowizje", idUzytkownik) <> "" Then
                _PDoc.PrinterSettings.PrinterName = mParametry.CzyJest("drukprowizje", idUzytkownik)
            End If
            _PDoc.DefaultPageSettings.Landscape = mParametry.CzyJest("drukprowizjelandscape", idUzytkownik)

            ' The paper size is stored as a PaperKind value, and 0 means none is stored. The first
            ' size in the printer's list with that kind is used; if none matches, the default
            ' stays.
            If mParametry.CzyJest("drukprowizjePaperSize", idUzytkownik) <> 0 Then
                For Each _Size As PaperSize In _PDoc.PrinterSettings.PaperSizes
                    If _Size.Kind = mParametry.CzyJest("drukprowizjePaperSize", idUzytkownik) Then
                        _PDoc.DefaultPageSettings.PaperSize = _Size
                        Exit For
                    End If
                Next
            End If
            previewDialog = New PrintPreviewDialog
            pageSetup = New PageSetupDialog
            Lp = 0
            pageSetup.Document = _PDoc
            ' Margins are in hundredths of an inch. A stored value that is empty or cannot be
            ' converted falls back to 100, one inch.
            Dim p As New Printing.Margins
            Dim Tmp As String

            Tmp = mParametry.CzyJest("lewymargin", idUzytkownik)
            Try
                If Not Tmp = "" Then
                    p.Left = Tmp
                Else
                    p.Left = 100
                End If
            Catch
                p.Left = 100
            End Try
            Tmp = mParametry.CzyJest("prawymargin", idUzytkownik)
            Try
                If Not Tmp = "" Then
                    p.Right = Tmp
                Else
                    p.Right = 100
                End If
            Catch
                p.Right = 100
            End Try
            Tmp = mParametry.CzyJest("goramargin", idUzytkownik)
            Try
                If Not Tmp = "" Then
                    p.Top = Tmp
                Else
                    p.Top = 100
                End If
            Catch
                p.Top = 100
            End Try
            Tmp = mParametry.CzyJest("dolmargin", idUzytkownik)
            Try
                If Not Tmp = "" Then
                    p.Bottom = Tmp
                Else
                    p.Bottom = 100
                End If
            Catch
                p.Bottom = 100
            End Try
            _PDoc.DefaultPageSettings.Margins = p
            ' When WyborDrukarki is set, the printer is chosen first and the page setup dialog
            ' hides its Printer button. Cancelling either dialog leaves without saving anything.
            If WyborDrukarki Then
                Dim pd As PrintDialog = New PrintDialog
                pd.Document = _PDoc
                pd.AllowPrintToFile = False
                Dim res As DialogResult = pd.ShowDialog()
                If res = DialogResult.Cancel Then
                    Exit Sub
                End If
                pageSetup.AllowPrinter = False
            End If
            Dim Result As DialogResult = pageSetup.ShowDialog()
            If Result = DialogResult.Cancel Then
                Exit Sub
            End If
            p = _PDoc.DefaultPageSettings.Margins

            ' Each margin is divided by 3.94, rounded to a whole number and multiplied by 10
            ' before saving. For example, 100 gives 25.38, which rounds to 25 and is stored as
            ' "250".
            mParametry.Zapisz("lewymargin", CStr(CLng(p.Left / 3.94) * 10), idUzytkownik)
            mParametry.Zapisz("prawymargin", CStr(CLng(p.Right / 3.94) * 10), idUzytkownik)
            mParametry.Zapisz("goramargin", CStr(CLng(p.Top / 3.94) * 10), idUzytkownik)
            mParametry.Zapisz("dolmargin", CStr(CLng(p.Bottom / 3.94) * 10), idUzytkownik)
            mParametry.Zapisz("drukprowizje", _PDoc.PrinterSettings.PrinterName, idUzytkownik)

            mParametry.Zapisz("drukprowizjelandscape", _PDoc.DefaultPageSettings.Landscape, idUzytkownik)

            mParametry.Zapisz("drukprowizjePaperSize", _PDoc.DefaultPageSettings.PaperSize.Kind, idUzytkownik)

            ' The date texts are passed exactly as typed, so either one may be empty.
            Dim Wydruk As New wydrukWProwizje(mBaza, Glo, mSzukana, txtOd.Text, txtDo.Text)
            Wydruk.MdiParent = Glo
            If typ = 0 Then
                Wydruk.Podglad(p, _PDoc.PrinterSettings.PrinterName, _PDoc.DefaultPageSettings.Landscape, _PDoc.DefaultPageSettings.PaperSize)
                Wydruk.Show()
            Else
                Wydruk.Drukuj(p, _PDoc.PrinterSettings.PrinterName, _PDoc.DefaultPageSettings.Landscape, _PDoc.DefaultPageSettings.PaperSize)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            mParametry.Zapisz("drukprowizje", "", idUzytkownik)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the start date to yesterday and clears the end date.
    ''' </summary>
    Private Sub MenuItem11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem11.Click
        Dim Data As Date = Now.Date
        Data = Data.AddDays(-1)
        txtOd.Text = Data
        txtDo.Text = ""
    End Sub

    ''' <summary>
    ''' Sets the end date to today and clears the start date.
    ''' </summary>
    Private Sub MenuItem12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem12.Click
        Dim Data As Date = Now.Date
        txtOd.Text = ""
        txtDo.Text = Data
    End Sub

    ''' <summary>
    ''' Clears both dates.
    ''' </summary>
    Private Sub MenuItem13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem13.Click
        txtDo.Text = ""
        txtOd.Text = ""
    End Sub

    ''' <summary>
    ''' The position is saved only in the Normal state, so the coordinates of a minimized or
    ''' maximized window never overwrite the stored ones.
    ''' </summary>
    Private Sub frmWProwizje_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        If Me.WindowState <> FormWindowState.Normal Then Exit Sub
        With Me
            mParametry.Zapisz("leftWP", .Left, idUzytkownik)
            mParametry.Zapisz("topWP", .Top, idUzytkownik)
        End With
    End Sub

    ''' <summary>
    ''' Saves the size and position only when the window is in the Normal state, for the same reason
    ''' as the form.
    ''' </summary>
    Private Sub previewDialog_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles previewDialog.Closed
        If previewDialog.WindowState = FormWindowState.Normal Then
            With previewDialog
                mParametry.Zapisz("heightdruk", .Height, idUzytkownik)
                mParametry.Zapisz("widthdruk", .Width, idUzytkownik)
                mParametry.Zapisz("leftdruk", .Left, idUzytkownik)
                mParametry.Zapisz("topdruk", .Top, idUzytkownik)
            End With
        End If
    End Sub

    ''' <summary>
    ''' Esc closes the preview. Enter starts a new print run through Drukuj(1), which disposes and
    ''' replaces this previewDialog.
    ''' </summary>
    Private Sub previewDialog_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles previewDialog.KeyPress
        If e.KeyChar = ChrW(27) Then previewDialog.Close()
        If e.KeyChar = ChrW(13) Then Drukuj(1)
    End Sub
End Class
