' Lets the user print or preview a product-profit report for the date range in txtOd and txtDo,
' filtered by the search text given to the constructor. The window position is restored from
' per-user settings in mParametry on load and saved on close. Drukuj builds a fresh PrintDocument
' from the stored printer, orientation, paper size and margins. It then shows the printer dialog
' when WyborDrukarki is set, followed by the page setup dialog. If the user confirms, the chosen
' settings are written back and a wydrukWZyskiTowarow window is created to preview or print the
' report.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports Microsoft.Win32

Public Class frmWZyskTowar2

    Private Firma As cFirma
    ''' <summary>
    ''' Declared WithEvents so the Closed and KeyPress handlers below attach to it; Drukuj replaces
    ''' it with a new instance on every call.
    ''' </summary>
    Friend WithEvents previewDialog As System.Windows.Forms.PrintPreviewDialog
    Private pageSetup As System.Windows.Forms.PageSetupDialog
    ''' <summary>
    ''' Search text passed unchanged to the report window.
    ''' </summary>
    Private mSzukana As String

    ''' <summary>
    ''' Fields are assigned before InitializeComponent, so they are already set when the designer
    ''' code runs.
    ''' </summary>
    Public Sub New(ByVal baza As cBaza, ByVal gl As Object, ByVal Szukana As String)

        MyBase.New()

        mBaza = baza
        mSzukana = Szukana
        Glo = gl
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

#Region "METODY"
    Private Sub frmWZyskTowar2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        With Me
            .Left = mParametry.CzyJest("leftWST", idUzytkownik)
            .Top = mParametry.CzyJest("topWST", idUzytkownik)
        End With

        Firma = New cFirma(mBaza)
        Firma.Odswierz()

    End Sub


    ''' <summary>
    ''' Opens the period menu at 20 pixels left of and 20 pixels below the clicked control's origin.
    ''' </summary>
    Private Sub btOkres_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOkres.Click
        Dim pkt As Point = New Point(-20, 20)
        Me.ContextMenu1.Show(sender, pkt)
    End Sub


    Private Sub btDrukuj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDrukuj.Click
        Drukuj(1)
    End Sub

    Private Sub btPodglad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPodglad.Click
        Drukuj(0)
    End Sub

    ''' <summary>
    ''' typ 0 shows a preview window and any other value prints directly.
    ''' </summary>
    Private Sub Drukuj(ByVal typ As Integer)
        Try
            ' Objects from an earlier call are disposed first; the empty Catch blocks absorb the
            ' failure on the first call, when they were never created.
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

            ' An empty stored name leaves the system default printer selected.
            If mParametry.CzyJest("drukzysk", idUzytkownik) <> "" Then _PDoc.PrinterSettings.PrinterName = mParametry.CzyJest("drukzysk", idUzytkownik)
            _PDoc.DefaultPageSettings.Landscape = mParametry.CzyJest("drukzysklandscape", idUzytkownik)

            ' A stored kind of 0 means no saved paper size; if no installed size matches the
            ' stored kind, the printer's default stays.
            If mParametry.CzyJest("drukzyskPaperSize", idUzytkownik) <> 0 Then
                For Each ps As Drawing.Printing.PaperSize In _PDoc.PrinterSettings.PaperSizes
                    If ps.Kind = mParametry.CzyJest("drukzyskPaperSize", idUzytkownik) Then
                        _PDoc.DefaultPageSettings.PaperSize = ps : Exit For
                    End If
                Next
            End If

            previewDialog = New PrintPreviewDialog
            pageSetup = New PageSetupDialog
            Lp = 0

            pageSetup.Document = _PDoc

            Dim margins As New Margins
            Dim rob As String

            rob = mParametry.CzyJest("lewymargin", idUzytkownik)

            ' Margins are in hundredths of an inch, so an empty or non-numeric stored value falls
            ' back to 100, one inch; the same rule repeats for each side.
            Try
                If rob <> "" Then
                    margins.Left = rob
                Else
                    margins.Left = 100
                End If
            Catch
                margins.Left = 100
            End Try

            rob = mParametry.CzyJest("prawymargin", idUzytkownik)

            Try
                If rob <> "" Then
                    margins.Right = rob
                Else
                    margins.Right = 100
                End If
            Catch
                margins.Right = 100
            End Try

            rob = mParametry.CzyJest("goramargin", idUzytkownik)

            Try
                If rob <> "" Then
                    margins.Top = rob
                Else
                    margins.Top = 100
                End If
            Catch
                margins.Top = 100
            End Try

            rob = mParametry.CzyJest("dolmargin", idUzytkownik)

            Try
                If rob <> "" Then
                    margins.Bottom = rob
                Else
                    margins.Bottom = 100
                End If
            Catch
                margins.Bottom = 100
            End Try

            _PDoc.DefaultPageSettings.Margins = margins


            ' Cancelling here leaves Drukuj before anything is saved; afterwards the page setup
            ' dialog hides its printer button because the printer is already chosen.
            If WyborDrukarki Then
                Dim wybor As New PrintDialog
                wybor.Document = _PDoc
                wybor.AllowPrintToFile = False
                Dim res As DialogResult = wybor.ShowDialog()
                If res = System.Windows.Forms.DialogResult.Cancel Then Exit Sub
                pageSetup.AllowPrinter = False
            End If

            Dim resp As DialogResult = pageSetup.ShowDialog()
            If resp = System.Windows.Forms.DialogResult.Cancel Then Exit Sub

            ' Margins are read back because the page setup dialog edits the document's page
            ' settings directly.
            margins = _PDoc.DefaultPageSettings.Margins

            ' Each margin is divided by 3.94, rounded to a whole number by CLng, then multiplied
            ' by 10; for example 100 becomes 25.38, then 25, then 250 is stored.
            mParametry.Zapisz("lewymargin", CLng(margins.Left / 3.94) * 10, idUzytkownik)
            mParametry.Zapisz("prawymargin", CLng(margins.Right / 3.94) * 10, idUzytkownik)
            mParametry.Zapisz("goramargin", CLng(margins.Top / 3.94) * 10, idUzytkownik)
            mParametry.Zapisz("dolmargin", CLng(margins.Bottom / 3.94) * 10, idUzytkownik)
            mParametry.Zapisz("drukzysk", _PDoc.PrinterSettings.PrinterName, idUzytkownik)
            mParametry.Zapisz("drukzysklandscape", _PDoc.DefaultPageSettings.Landscape, idUzytkownik)
            mParametry.Zapisz("drukzyskPaperSize", _PDoc.DefaultPageSettings.PaperSize.Kind, idUzytkownik)

            ' The report window receives the raw date texts and the search string and opens as an
            ' MDI child of Glo.
            Dim dr As New wydrukWZyskiTowarow(mBaza, Glo, txtOd.Text, txtDo.Text, mSzukana)
            dr.MdiParent = Glo

            If typ = 0 Then
                dr.Podglad(margins, _PDoc.PrinterSettings.PrinterName, _PDoc.DefaultPageSettings.Landscape, _PDoc.DefaultPageSettings.PaperSize)
                dr.Show()
            Else
                dr.Drukuj(margins, _PDoc.PrinterSettings.PrinterName, _PDoc.DefaultPageSettings.Landscape, _PDoc.DefaultPageSettings.PaperSize)
            End If
        Catch ex As Exception
            ' Any failure shows its message and clears the saved printer name, so the next attempt
            ' starts from the default printer.
            MsgBox(ex.Message)
            mParametry.Zapisz("drukzysk", "", idUzytkownik)
        End Try
    End Sub


    Private Sub frmWZyskTowar2_Closed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Closed

        ' The position is stored only in the normal state, so a minimized or maximized placement
        ' is not restored next time.
        If WindowState <> FormWindowState.Normal Then Exit Sub

        With Me
            mParametry.Zapisz("leftWST", .Left, idUzytkownik)
            mParametry.Zapisz("topWST", .Top, idUzytkownik)
        End With
    End Sub


    Private Sub previewDialog_Closed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles previewDialog.Closed
        ' The preview dialog's size and position are saved only when it was closed in the normal
        ' state.
        If previewDialog.WindowState = System.Windows.Forms.FormWindowState.Normal Then
            With previewDialog
                mParametry.Zapisz("heightdruk", .Height, idUzytkownik)
                mParametry.Zapisz("widthdruk", .Width, idUzytkownik)
                mParametry.Zapisz("leftdruk", .Left, idUzytkownik)
                mParametry.Zapisz("topdruk", .Top, idUzytkownik)
            End With
        End If
    End Sub

    Private Sub previewDialog_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles previewDialog.KeyPress

        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Escape) Then
            previewDialog.Close()
        End If

        ' Enter calls Drukuj(1), which runs the whole dialog sequence again and then prints.
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Enter) Then
            Drukuj(1)
        End If
    End Sub

#End Region

End Class
