' Collects options for a report of unsettled sales to one contractor or unsettled purchases from
' one supplier, and then previews or prints it. The constructor keeps the record ID and the mode.
' Menu and link handlers fill the date range and switch which date the range applies to. Drukuj
' builds a PrintDocument from the user's stored printer, paper and margin parameters and runs the
' print and page-setup dialogs. It then saves the chosen settings back and passes everything to a
' wydrukWNieRozliczonaKontrahenta form. Window positions are stored per user through mParametry.
Imports System.Data.OleDb
Public Class frmWNieRozliczonaKontrahenta
    Inherits Fakturka.cWydruk
    Dim Firma As Fakturka.cFirma
    Private pageSetup As PageSetupDialog

    Friend WithEvents previewDialog As System.Windows.Forms.PrintPreviewDialog
    ''' <summary>
    ''' Record ID given to the constructor and passed unchanged to the report form.
    ''' </summary>
    Private m_id As Integer
    Private j As Long = 0
    ''' <summary>
    ''' Mode chosen by the caller: 0 gives the sales title, any other value gives the purchases
    ''' title; it is also passed to the report.
    ''' </summary>
    Private rodzaj As Integer = 0
#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Stores the ID, database and parent before InitializeComponent, then picks the window title
    ''' from rodz.
    ''' </summary>
    Public Sub New(ByVal baza As Fakturka.cBaza, ByVal gl As Object, ByVal ID As Integer, ByVal rodz As Integer)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        m_id = ID
        mBaza = baza
        Glo = gl
        rodzaj = rodz
        InitializeComponent()
        If rodzaj = 0 Then
            Me.Text = "Nie rozliczona sprzedaż dla kontrahenta"
        Else
            Me.Text = "Nie rozliczone zakupy od dostawcy"
        End If


        'Add any initialization after the InitializeComponent() call
    End Sub

#End Region
    ''' <summary>
    ''' Restores the form position saved by the Closed handler under the keys "leftWRK" and
    ''' "topWRK".
    ''' </summary>
    Private Sub frmWSprzedazTowarow_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With Me
            .Left = mParametry.CzyJest("leftWRK", idUzytkownik)
            .Top = mParametry.CzyJest("topWRK", idUzytkownik)
        End With
        Firma = New Fakturka.cFirma(mBaza)
        Firma.Odswierz()
    End Sub
    ''' <summary>
    ''' Shows ContextMenu2 when the range applies to the payment due date, and ContextMenu1
    ''' otherwise, at an offset from the button.
    ''' </summary>
    Private Sub btOkres_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btOkres.Click
        Dim point1 As New Point(-40, 20)
        If LinkW.Text = "termin płatności" Then
            ContextMenu2.Show(sender, point1)
        Else
            ContextMenu1.Show(sender, point1)
        End If
    End Sub

    Private Sub btDrukuj_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btDrukuj.Click
        Drukuj(1)
    End Sub
    Private Sub btPodglad_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btPodglad.Click
        Drukuj(0)
    End Sub
    ''' <summary>
    ''' typ 0 opens a preview form and any other value prints directly; both paths share the same
    ''' page setup and settings persistence.
    ''' </summary>
    Private Sub Drukuj(ByVal typ As Integer)
        ' On the first call these fields are still Nothing, so Dispose throws and the empty Catch
        ' blocks swallow it.
        Try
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
            ' An empty stored printer name leaves the system default printer in place.
            If mParametry.CzyJest("drukrozkon", idUzytkownik) <> "" Then
                _PDoc.PrinterSettings.PrinterName = mParametry.CzyJest("drukrozkon", idUzytkownik)
            End If
            _PDoc.DefaultPageSettings.Landscape = mParametry.CzyJest("drukrozkonlandscape", idUzytkownik)
            ' A stored size of 0 skips matching; if no installed size has the stored Kind, the
            ' printer's default paper stays.
            If mParametry.CzyJest("drukrozkonPaperSize", idUzytkownik) <> 0 Then
                For Each sz As System.Drawing.Printing.PaperSize In _PDoc.PrinterSettings.PaperSizes
                    If sz.Kind = mParametry.CzyJest("drukrozkonPaperSize", idUzytkownik) Then
                        _PDoc.DefaultPageSettings.PaperSize = sz
                        Exit For
                    End If
                Next
            End If


            previewDialog = New System.Windows.Forms.PrintPreviewDialog
            pageSetup = New System.Windows.Forms.PageSetupDialog
            j = 0
            Lp = 0
            pageSetup.Document = _PDoc
            Dim myMargins As Printing.Margins = New Printing.Margins
            Dim tmp_margin As String
            tmp_margin = mParametry.CzyJest("lewymargin", idUzytkownik)
            ' Margins are in hundredths of an inch. An empty value gives 100 (one inch), and a
            ' stored value that cannot be converted to a number throws and also falls back to 100.
            Try
                If tmp_margin <> "" Then
                    myMargins.Left = tmp_margin
                Else
                    myMargins.Left = 100
                End If
            Catch
                myMargins.Left = 100
            End Try
            tmp_margin = mParametry.CzyJest("prawymargin", idUzytkownik)
            Try
                If tmp_margin <> "" Then
                    myMargins.Right = tmp_margin
                Else
                    myMargins.Right = 100
                End If
            Catch
                myMargins.Right = 100
            End Try
            tmp_margin = mParametry.CzyJest("goramargin", idUzytkownik)
            Try
                If tmp_margin <> "" Then
                    myMargins.Top = tmp_margin
                Else
                    myMargins.Top = 100
                End If
            Catch
                myMargins.Top = 100
            End Try
            tmp_margin = mParametry.CzyJest("dolmargin", idUzytkownik)
            Try
                If tmp_margin <> "" Then
                    myMargins.Bottom = tmp_margin
                Else
                    myMargins.Bottom = 100
                End If
            Catch
                myMargins.Bottom = 100
            End Try
            _PDoc.DefaultPageSettings.Margins = myMargins

            ' When printer choice is enabled, cancelling the print dialog aborts without saving
            ' anything; the page-setup dialog then hides its own printer button because the
            ' printer is already chosen.
            If WyborDrukarki Then
                Dim printDlg As New PrintDialog
                printDlg.Document = _PDoc
                printDlg.AllowPrintToFile = False
                Dim selectedPrinter As DialogResult = printDlg.ShowDialog
                If selectedPrinter = DialogResult.Cancel Then
                    Exit Sub
                End If
                pageSetup.AllowPrinter = False
            End If
            Dim result As System.Windows.Forms.DialogResult
            result = pageSetup.ShowDialog()

            If result = DialogResult.Cancel Then
                Exit Sub
            End If

            ' The page-setup dialog writes into the document's DefaultPageSettings, so the chosen
            ' margins are read back from there.
            myMargins = _PDoc.DefaultPageSettings.Margins
            ' Each stored margin is the value divided by 3.94, rounded to a whole number, then
            ' multiplied by 10; for example, 394 becomes 100 and is saved as "1000".
            mParametry.Zapisz("lewymargin", CStr(CLng(myMargins.Left / 3.94) * 10), idUzytkownik)
            mParametry.Zapisz("prawymargin", CStr(CLng(myMargins.Right / 3.94) * 10), idUzytkownik)
            mParametry.Zapisz("goramargin", CStr(CLng(myMargins.Top / 3.94) * 10), idUzytkownik)
            mParametry.Zapisz("dolmargin", CStr(CLng(myMargins.Bottom / 3.94) * 10), idUzytkownik)

            ' Saves the printer, orientation and paper kind so the next run of Drukuj starts from
            ' them.
            mParametry.Zapisz("drukrozkon", _PDoc.PrinterSettings.PrinterName, idUzytkownik)
            mParametry.Zapisz("drukrozkonlandscape", CStr(_PDoc.DefaultPageSettings.Landscape), idUzytkownik)
            mParametry.Zapisz("drukrozkonPaperSize", CStr(_PDoc.DefaultPageSettings.PaperSize.Kind), idUzytkownik)


            ' The report gets the date basis from LinkW.Text and the range as the raw text of
            ' txtOd and txtDo.
            Dim spr As New wydrukWNieRozliczonaKontrahenta(mBaza, Glo, m_id, rodzaj, LinkW.Text, txtOd.Text, txtDo.Text)
            spr.MdiParent = Glo
            If typ = 0 Then

                spr.Podglad(myMargins, _PDoc.PrinterSettings.PrinterName, _PDoc.DefaultPageSettings.Landscape, _PDoc.DefaultPageSettings.PaperSize)

                spr.Show()
            Else
                spr.Drukuj(myMargins, _PDoc.PrinterSettings.PrinterName, _PDoc.DefaultPageSettings.Landscape, _PDoc.DefaultPageSettings.PaperSize)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            mParametry.Zapisz("drukrozkon", "", idUzytkownik)
        End Try
    End Sub

    ''' <summary>
    ''' Ends the range at yesterday with no start date.
    ''' </summary>
    Private Sub MenuItem11_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem11.Click
        Dim dz As Date = Now.Date
        dz = dz.AddDays(-1)
        txtOd.Text = ""
        txtDo.Text = dz
    End Sub

    ''' <summary>
    ''' Starts the range today with no end date.
    ''' </summary>
    Private Sub MenuItem12_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem12.Click
        Dim dz As Date = Now.Date
        txtOd.Text = dz
        txtDo.Text = ""
    End Sub

    ''' <summary>
    ''' Clears both range bounds.
    ''' </summary>
    Private Sub MenuItem13_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem13.Click

        txtDo.Text = ""
        txtOd.Text = ""
    End Sub

    ''' <summary>
    ''' Toggles the date basis between the payment due date and the issue date, exactly as clicking
    ''' LinkW does.
    ''' </summary>
    Private Sub lblW_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblW.Click
        If LinkW.Text = "termin płatności" Then
            LinkW.Text = "data wystawienia"
        Else
            LinkW.Text = "termin płatności"
        End If
    End Sub

    Private Sub LinkW_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinkW.Click
        If LinkW.Text = "termin płatności" Then
            LinkW.Text = "data wystawienia"
        Else
            LinkW.Text = "termin płatności"
        End If
    End Sub

    ''' <summary>
    ''' Saves the position only in the Normal state, so that minimized or maximized coordinates are
    ''' never stored for the Load handler.
    ''' </summary>
    Private Sub frmWNieRozliczonaKontrahentom_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        If Me.WindowState = FormWindowState.Normal Then
            With Me
                mParametry.Zapisz("leftWRK", CStr(.Left), idUzytkownik)
                mParametry.Zapisz("topWRK", CStr(.Top), idUzytkownik)
            End With
        End If
    End Sub
    ''' <summary>
    ''' Saves the preview window's size and position under the "druk" keys when it closes in the
    ''' Normal state.
    ''' </summary>
    Private Sub previewDialog_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles previewDialog.Closed
        If Me.previewDialog.WindowState = FormWindowState.Normal Then
            With Me.previewDialog
                mParametry.Zapisz("heightdruk", CStr(.Height), idUzytkownik)
                mParametry.Zapisz("widthdruk", CStr(.Width), idUzytkownik)
                mParametry.Zapisz("leftdruk", CStr(.Left), idUzytkownik)
                mParametry.Zapisz("topdruk", CStr(.Top), idUzytkownik)
            End With
        End If
    End Sub
    ''' <summary>
    ''' Esc (27) closes the preview and Enter (13) starts a direct print through Drukuj(1).
    ''' </summary>
    Private Sub previewDialog_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles previewDialog.KeyPress
        If e.KeyChar = Chr(27) Then
            Me.previewDialog.Close()
        End If
        If e.KeyChar = Chr(13) Then
            Drukuj(1)
        End If
    End Sub
End Class
