' Collects a date range and a choice of date field (payment due date or issue date) and passes
' them, with the search text given to the constructor, to a wydrukWNieRozliczoneZakupy report form
' for preview or printing. The window position is restored from per-user parameters on load and
' saved on close. Drukuj rebuilds _PDoc, previewDialog and pageSetup on every call from the saved
' printer, orientation, paper size and margins. It then shows the printer and page-setup dialogs,
' writes the chosen settings back, and opens the report as an MDI child of Glo.
Partial Public Class frmWNieRozliczoneZakupy
    Private Firma As cFirma

    Private pageSetup As PageSetupDialog
    Friend WithEvents previewDialog As PrintPreviewDialog

    Private _Przesuniecie As Long
    ''' <summary>
    ''' Search text taken from the constructor and passed unchanged to the report.
    ''' </summary>
    Private mSzukana As String
    Public Sub New(ByVal baza As cBaza, ByVal gl As Object, ByVal Szukana As String)
        MyBase.New()
        mSzukana = Szukana
        ' Both mBaza and Glo are set before InitializeComponent so that later handlers can rely on
        ' them.
        mBaza = baza

        Glo = gl
        ' Windows Form Designer obs³ug¹ wymagane
        InitializeComponent()

        'Dodaj dowolny kod inicjuj¹cy po wywo³aniu metody InitializeComponent
    End Sub

#Region " Procedure general "
    Private Sub frmWSprzedazTowarow_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With Me
            ' The stored values go through CInt, so a missing or non-numeric entry makes the load
            ' handler throw.
            .Left = CInt(mParametry.CzyJest("leftWRK", idUzytkownik))
            .Top = CInt(mParametry.CzyJest("topWRK", idUzytkownik))
        End With
        Me.Firma = New cFirma(mBaza)
        Firma.Odswierz()
    End Sub
    Private Sub btOkres_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOkres.Click
        Dim pt As New Point(-40, 20)
        ' The popup is placed 40 pixels left of and 20 pixels below the button. ContextMenu2 is
        ' used only while the caption reads exactly "termin płatności".
        If LinkW.Text = "termin płatności" Then ContextMenu2.Show(sender, pt) Else ContextMenu1.Show(sender, pt)
    End Sub
    Private Sub btDrukuj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDrukuj.Click
        ' typ 1 prints directly and typ 0 opens a preview (see the branch at the end of Drukuj).
        Drukuj(1)
    End Sub
    Private Sub btPodglad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPodglad.Click
        Drukuj(0)
    End Sub
    Private Sub Drukuj(ByVal typ As Integer)
        Try
            ' Disposes the objects from the previous run. The empty catches absorb the failure
            ' when a field is still Nothing on the first call.
            Try : _PDoc.Dispose() : Catch : End Try
            Try : previewDialog.Dispose() : Catch : End Try
            Try : pageSetup.Dispose() : Catch : End Try

            _PDoc = New System.Drawing.Printing.PrintDocument()
            ' An empty saved name keeps the system's default printer.
            If mParametry.CzyJest("drukrozkon", idUzytkownik) <> "" Then _PDoc.PrinterSettings.PrinterName = CStr(mParametry.CzyJest("drukrozkon", idUzytkownik))
            _PDoc.DefaultPageSettings.Landscape = CBool(mParametry.CzyJest("drukrozkonlandscape", idUzytkownik))
            ' The paper size is stored as the integer PaperKind. A value of 0 keeps the printer's
            ' default paper; otherwise the first installed size with that kind is chosen.
            If mParametry.CzyJest("drukrozkonPaperSize", idUzytkownik) <> 0 Then
                For Each sPaperSize As System.Drawing.Printing.PaperSize In _PDoc.PrinterSettings.PaperSizes
                    If sPaperSize.Kind = mParametry.CzyJest("drukrozkonPaperSize", idUzytkownik) Then
                        _PDoc.DefaultPageSettings.PaperSize = sPaperSize
                        Exit For
                    End If
                Next
            End If

            previewDialog = New PrintPreviewDialog
            pageSetup = New PageSetupDialog
            Lp = 0
            pageSetup.Document = _PDoc

            Dim Pmargin As System.Drawing.Printing.Margins = New System.Drawing.Printing.Margins
            Dim tmp As String = (CStr(mParametry.CzyJest("lewymargin", idUzytkownik)))
            ' Margins are in hundredths of an inch. A missing or unparsable value falls back to
            ' 100, which is one inch.
            Try
                If tmp <> "" Then Pmargin.Left = CInt(tmp) Else Pmargin.Left = 100
            Catch : Pmargin.Left = 100
            End Try
            tmp = (CStr(mParametry.CzyJest("prawymargin", idUzytkownik)))
            Try
                If tmp <> "" Then Pmargin.Right = CInt(tmp) Else Pmargin.Right = 100
            Catch : Pmargin.Right = 100
            End Try
            tmp = (CStr(mParametry.CzyJest("goramargin", idUzytkownik)))
            Try
                If tmp <> "" Then Pmargin.Top = CInt(tmp) Else Pmargin.Top = 100
            Catch : Pmargin.Top = 100
            End Try
            tmp = (CStr(mParametry.CzyJest("dolmargin", idUzytkownik)))
            Try
                If tmp <> "" Then Pmargin.Bottom = CInt(tmp) Else Pmargin.Bottom = 100
            Catch : Pmargin.Bottom = 100
            End Try
            _PDoc.DefaultPageSettings.Margins = Pmargin

            If WyborDrukarki Then
                Dim PrntDial As New PrintDialog
                PrntDial.Document = _PDoc
                PrntDial.AllowPrintToFile = False
                Dim res As DialogResult
                res = PrntDial.ShowDialog()
                If res = Windows.Forms.DialogResult.Cancel Then Exit Sub
                ' The printer was already chosen in PrintDialog, so the page-setup dialog hides
                ' its own printer button.
                pageSetup.AllowPrinter = False
            End If

            Dim result1 As DialogResult = pageSetup.ShowDialog()
            ' Cancelling page setup leaves all saved parameters untouched.
            If result1 = DialogResult.Cancel Then Exit Sub
            Pmargin = _PDoc.DefaultPageSettings.Margins
            ' Each margin is divided by 3.94, rounded, and multiplied by 10. For example, Left 100
            ' gives 25.38, which rounds to 25 and is stored as 250.
            mParametry.Zapisz("lewymargin", CStr(CLng(Pmargin.Left / 3.94) * 10), idUzytkownik)
            mParametry.Zapisz("prawymargin", CStr(CLng(Pmargin.Right / 3.94) * 10), idUzytkownik)
            mParametry.Zapisz("goramargin", CStr(CLng(Pmargin.Top / 3.94) * 10), idUzytkownik)
            mParametry.Zapisz("dolmargin", CStr(CLng(Pmargin.Bottom / 3.94) * 10), idUzytkownik)
            mParametry.Zapisz("drukrozkon", _PDoc.PrinterSettings.PrinterName, idUzytkownik)
            mParametry.Zapisz("drukrozkonlandscape", CStr(_PDoc.DefaultPageSettings.Landscape), idUzytkownik)
            mParametry.Zapisz("drukrozkonPaperSize", CStr( _
                       CInt(_PDoc.DefaultPageSettings.PaperSize.Kind)), idUzytkownik)
            ' The date boxes are passed as raw text, and LinkW's caption tells the report which
            ' date field to filter on.
            Dim S As New wydrukWNieRozliczoneZakupy(mBaza, Glo, txtOd.Text, txtDo.Text, mSzukana, LinkW.Text)
            S.MdiParent = CType(Glo, Form)
            ' For a preview the report form is shown. For printing it is never shown.
            If typ = 0 Then
                S.Podglad(Pmargin, _PDoc.PrinterSettings.PrinterName, _PDoc.DefaultPageSettings.Landscape, _PDoc.DefaultPageSettings.PaperSize)
                S.Show()
            Else
                S.Drukuj(Pmargin, _PDoc.PrinterSettings.PrinterName, _PDoc.DefaultPageSettings.Landscape, _PDoc.DefaultPageSettings.PaperSize)
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
            ' After any failure the saved printer name is cleared, so the next attempt starts with
            ' the default printer.
            mParametry.Zapisz("drukrozkon", "", idUzytkownik)
        End Try
    End Sub

    Private Sub MenuItem11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem11.Click
        ' Sets a range that ends yesterday and leaves the start empty.
        Dim dtd As DateTime = Now.Date
        dtd = dtd.AddDays(-1)
        txtOd.Text = ""
        txtDo.Text = CStr(dtd)
    End Sub
    Private Sub MenuItem12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem12.Click
        Dim dtd As DateTime = Now.Date
        ' Sets a range that starts today and leaves the end empty.
        txtOd.Text = CStr(dtd)
        txtDo.Text = ""
    End Sub
    Private Sub MenuItem13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem13.Click
        ' Empties both date boxes.
        txtDo.Text = ""
        txtOd.Text = ""
    End Sub
    Private Sub lblW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblW.Click
        ' Clicking the label or the link toggles the caption. That exact text is the mode compared
        ' in btOkres_Click and passed to the report, so the strings must match character for
        ' character.
        If LinkW.Text = "termin płatności" Then
            LinkW.Text = "data wystawienia"
        Else
            LinkW.Text = "termin płatności"
        End If
    End Sub
    Private Sub LinkW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkW.Click
        If LinkW.Text = "termin płatności" Then
            LinkW.Text = "data wystawienia"
        Else
            LinkW.Text = "termin płatności"
        End If
    End Sub
    Private Sub frmWNieRozliczonaKontrahentom_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        ' The position is saved only in the normal state, so minimized or maximized coordinates
        ' never overwrite it.
        If WindowState <> FormWindowState.Normal Then Exit Sub
        With Me
            mParametry.Zapisz("leftWRK", CStr(.Left), idUzytkownik)
            mParametry.Zapisz("topWRK", CStr(.Top), idUzytkownik)
        End With
    End Sub

    Private Sub previewDialog_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles previewDialog.Closed
        ' Saves the preview window's size and position under separate "druk" keys, again only in
        ' the normal state.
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
        ' Enter starts a fresh print run, which rebuilds the print objects and shows the dialogs
        ' again.
        If e.KeyChar = ChrW(Keys.Enter) Then Drukuj(1)
    End Sub
#End Region

End Class
