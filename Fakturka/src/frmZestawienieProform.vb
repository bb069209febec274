Option Explicit On
Imports System.ComponentModel
Imports System.Drawing.Printing

''' <summary>
''' Form that asks for a date range and prints or previews a report through
''' wydrukWZestawienieProform, with printer, paper, orientation, margins and window positions kept
''' per user in mDanePodstawowe.mParametry.
''' </summary>
Public Class frmZestawienieProform
    ''' <summary>
    ''' Company record, created and refreshed from mBaza each time the form loads.
    ''' </summary>
    Dim Firma As cFirma

    ''' <summary>
    ''' Declared WithEvents so the Closed and KeyPress handlers below are wired to it; Drukuj
    ''' disposes it at the start of every run.
    ''' </summary>
    Friend WithEvents previewDialog As System.Windows.Forms.PrintPreviewDialog
    Dim pageSetup As PageSetupDialog

    ''' <summary>
    ''' Stores the database and global object into mBaza and Glo before InitializeComponent; Drukuj
    ''' later passes both to the report form. The parameterless constructor leaves them as they
    ''' were.
    ''' </summary>
    Public Sub New(ByVal baza As cBaza, ByVal gl As Object)
        MyBase.New()
        mBaza = baza
        Glo = gl
        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#Region " Własne Procedury i Funkcje"

    Private Sub frmZestawienieProform_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With Me
            ' Restores the position that the Closed handler saved for this user under leftWS and
            ' topWS.
            .Left = mParametry.CzyJest("leftWS", idUzytkownik)
            .Top = mParametry.CzyJest("topWS", idUzytkownik)
        End With

        Firma = New cFirma(mBaza)
        Firma.Odswierz()
    End Sub
    Private Sub btOkres_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOkres.Click
        ' Opens the period menu at an offset of (-20, 20) relative to the clicked button.
        Dim p As Point = New Point(-20, 20)
        ContextMenu1.Show(sender, p)
    End Sub

    ''' <summary>
    ''' typ 1 prints straight away and any other value opens a preview. It builds a fresh
    ''' PrintDocument from the saved settings, optionally shows the printer dialog, always shows
    ''' page setup, saves the choices back, and then hands them to the report form.
    ''' </summary>
    Private Sub Drukuj(ByVal typ As Integer)
        Try
            Lp = 0

            ' The empty Catch blocks absorb the error from disposing an object that does not exist
            ' yet, as on the first run when _PDoc is Nothing.
            Try
                _PDoc.Dispose()
            Catch
            End Try
            Try
                previewDialog.Dispose()
            Catch
            End Try

            _PDoc = New Printing.PrintDocument

            ' An empty saved name keeps the system default printer.
            If mDanePodstawowe.mParametry.CzyJest("druksp", idUzytkownik) <> "" Then _PDoc.PrinterSettings.PrinterName = mDanePodstawowe.mParametry.CzyJest("druksp", idUzytkownik)
            _PDoc.DefaultPageSettings.Landscape = mDanePodstawowe.mParametry.CzyJest("druksplandscape", idUzytkownik)
            ' A saved kind of 0 skips the search. Otherwise the first paper size of the chosen
            ' printer with a matching Kind is used, and if none matches the printer's default
            ' paper stays.
            If mDanePodstawowe.mParametry.CzyJest("drukspPaperSize", idUzytkownik) <> 0 Then
                Dim ps As PaperSize
                For Each ps In _PDoc.PrinterSettings.PaperSizes
                    If ps.Kind = mDanePodstawowe.mParametry.CzyJest("drukspPaperSize", idUzytkownik) Then
                        _PDoc.DefaultPageSettings.PaperSize = ps
                        Exit For
                    End If
                Next
            End If
            pageSetup = New PageSetupDialog
            pageSetup.Document = _PDoc
            Dim m As New Margins
            Dim s As String
            ' Margins are in hundredths of an inch. An empty or unconvertible saved value falls
            ' back to 100, which is one inch.
            s = mDanePodstawowe.mParametry.CzyJest("lewymargin", idUzytkownik)
            Try
                If s <> "" Then
                    m.Left = s
                Else
                    m.Left = 100
                End If
            Catch
                m.Left = 100
            End Try
            s = mDanePodstawowe.mParametry.CzyJest("prawymargin", idUzytkownik)
            Try
                If s <> "" Then
                    m.Right = s
                Else
                    m.Right = 100
                End If
            Catch
                m.Right = 100
            End Try
            s = mDanePodstawowe.mParametry.CzyJest("goramargin", idUzytkownik)
            Try
                If s <> "" Then
                    m.Top = s
                Else
                    m.Top = 100
                End If
            Catch
                m.Top = 100
            End Try

            s = mDanePodstawowe.mParametry.CzyJest("dolmargin", idUzytkownik)
            Try
                If s <> "" Then
                    m.Bottom = s
                Else
                    m.Bottom = 100
                End If
            Catch
                m.Bottom = 100
            End Try
            _PDoc.DefaultPageSettings.Margins = m
            ' When WyborDrukarki is set, the user picks the printer first and Cancel stops the
            ' run. The page setup dialog then hides its Printer button.
            If WyborDrukarki Then
                Dim dlg As New PrintDialog
                dlg.Document = _PDoc
                dlg.AllowPrintToFile = False
                Dim dlgResults As DialogResult
                dlgResults = dlg.ShowDialog()
                If dlgResults = DialogResult.Cancel Then Exit Sub
                pageSetup.AllowPrinter = False
            End If

            Dim rCheck As DialogResult
            rCheck = pageSetup.ShowDialog
            ' Cancelling page setup returns before anything is saved or printed.
            If rCheck = Windows.Forms.DialogResult.Cancel Then Exit Sub
            With _PDoc
                ' Reads the margins again so that edits made in page setup are what gets saved and
                ' passed to the report.
                m = .DefaultPageSettings.Margins

                ' Divides by 3.94, rounds with CLng and multiplies by ten. For example, 100
                ' becomes CLng(25.38) = 25, which is stored as 250 and assigned to Margins
                ' unchanged on the next run.
                mDanePodstawowe.mParametry.Zapisz("lewymargin", (CLng(m.Left / 3.94)) * 10, idUzytkownik)
                mDanePodstawowe.mParametry.Zapisz("prawymargin", (CLng(m.Right / 3.94)) * 10, idUzytkownik)
                mDanePodstawowe.mParametry.Zapisz("goramargin", (CLng(m.Top / 3.94)) * 10, idUzytkownik)
                mDanePodstawowe.mParametry.Zapisz("dolmargin", (CLng(m.Bottom / 3.94)) * 10, idUzytkownik)
                mDanePodstawowe.mParametry.Zapisz("druksp", .PrinterSettings.PrinterName, idUzytkownik)
                mDanePodstawowe.mParametry.Zapisz("druksplandscape", .DefaultPageSettings.Landscape, idUzytkownik)
                mDanePodstawowe.mParametry.Zapisz("drukspPaperSize", .DefaultPageSettings.PaperSize.Kind, idUzytkownik)
            End With

            ' The report receives the database, the global object and the raw From/To texts, and
            ' becomes an MDI child of Glo.
            Dim wydruk As New wydrukWZestawienieProform(mBaza, Glo, txtOd.Text, txtDo.Text)
            wydruk.MdiParent = Glo
            If typ = 1 Then
                wydruk.Drukuj(m, _PDoc.PrinterSettings.PrinterName, _PDoc.DefaultPageSettings.Landscape, _PDoc.DefaultPageSettings.PaperSize)
                Exit Sub
            End If
            wydruk.Podglad(m, _PDoc.PrinterSettings.PrinterName, _PDoc.DefaultPageSettings.Landscape, _PDoc.DefaultPageSettings.PaperSize)

            wydruk.Show()

        Catch
            ' Any failure clears the saved printer name so the next run falls back to the default
            ' printer, then writes the settings through Glo.oSettings.
            MsgBox("Nie można wydrukować. Kłopoty z drukarką")
            mDanePodstawowe.mParametry.Zapisz("druksp", "", idUzytkownik)
            Glo.oSettings.SaveWriter()
        End Try

    End Sub
#End Region
    Private Sub btDrukuj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDrukuj.Click
        Drukuj(1)
    End Sub

    Private Sub btPodglad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPodglad.Click
        Drukuj(0)
    End Sub

    Private Sub frmZestawienieProform_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        ' Position is saved only in the normal state, so maximized or minimized coordinates are
        ' never stored.
        If WindowState <> FormWindowState.Normal Then Exit Sub
        With Me
            mDanePodstawowe.mParametry.Zapisz("leftWS", .Left, idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("topWS", .Top, idUzytkownik)
        End With
    End Sub
    Private Sub previewDialog_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles previewDialog.Closed
        ' Keeps the preview window's size and position per user, again only in the normal state.
        If previewDialog.WindowState = FormWindowState.Normal Then
            With previewDialog
                mDanePodstawowe.mParametry.Zapisz("heightdruk", .Height, idUzytkownik)
                mDanePodstawowe.mParametry.Zapisz("widthdruk", .Width, idUzytkownik)
                mDanePodstawowe.mParametry.Zapisz("leftdruk", .Left, idUzytkownik)
                mDanePodstawowe.mParametry.Zapisz("topdruk", .Top, idUzytkownik)
            End With
        End If
    End Sub
    Private Sub previewDialog_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles previewDialog.KeyPress
        ' Esc closes the preview, and Enter starts a direct print through Drukuj(1).
        If e.KeyChar = ChrW(27) Then previewDialog.Close()
        If e.KeyChar = ChrW(13) Then Drukuj(1)
    End Sub
End Class
