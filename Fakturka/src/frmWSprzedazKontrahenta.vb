''' <summary>
''' Lets the user pick a date range and print or preview a sales report for one contractor, whose id
''' comes in through the constructor. Drukuj restores the per-user printer, orientation, paper size
''' and margins, shows the printer and page setup dialogs, and saves the accepted choices back. It
''' then hands them to a new wydrukWSprzedazKontahenta report form, either as a preview or straight
''' to the printer. The positions of this form and of the preview dialog are also saved per user
''' when they close.
''' </summary>
Public Class frmWSprzedazKontrahenta : Inherits cWydruk

    Private Firma As Fakturka.cFirma
    Friend WithEvents previewDialog As System.Windows.Forms.PrintPreviewDialog
    Private pageSetup As System.Windows.Forms.PageSetupDialog
    ''' <summary>
    ''' Contractor id passed unchanged to the report form. It is set only by the constructor that
    ''' takes an id.
    ''' </summary>
    Dim idK As Int64

    Public Sub New(ByVal baza As cBaza, ByVal gl As Object, ByVal id As Int64)
        MyBase.New()
        mBaza = baza
        idK = id
        Glo = gl
        InitializeComponent()
    End Sub

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub frmWSprzedazKontrahenta_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With Me
            ' Restores the position saved in the Closed handler, which saves it only in the Normal
            ' window state.
            .Left = mParametry.CzyJest("leftWS", idUzytkownik)
            .Top = mParametry.CzyJest("topWS", idUzytkownik)
        End With

        Firma = New cFirma(mBaza)
        Firma.Odswierz()
    End Sub

    Private Sub btOkres_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOkres.Click
        ' Opens the period menu 20 pixels left of and 20 pixels below the button's top-left
        ' corner.
        Dim pos As New Point(-20, 20)
        ContextMenu1.Show(CType(sender, Control), pos)
    End Sub

    Private Sub btDrukuj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDrukuj.Click
        ' Type 1 prints directly, while 0 (from btPodglad) opens a preview.
        Drukuj(1)
    End Sub

    Private Sub btPodglad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPodglad.Click
        Drukuj(0)
    End Sub

    ''' <summary>
    ''' Rebuilds the print objects on every call, so each run starts from the saved parameters
    ''' rather than from the last run's objects.
    ''' </summary>
    Private Sub Drukuj(ByVal typ As Int32)

        Try

            ' On the first call these objects are still Nothing, so the empty Catch blocks absorb
            ' the resulting exception.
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
            _PDoc = New Printing.PrintDocument

            ' An empty saved name leaves the document on the system default printer.
            If mParametry.CzyJest("drukspk", idUzytkownik) <> "" Then
                _PDoc.PrinterSettings.PrinterName = mParametry.CzyJest("drukspk", idUzytkownik)
            End If
            _PDoc.DefaultPageSettings.Landscape = mParametry.CzyJest("drukspklandscape", idUzytkownik)
            ' The paper size is stored as its Kind, and zero skips the search. If the printer has
            ' no size of that Kind, its default size stays.
            If mParametry.CzyJest("drukspkPaperSize", idUzytkownik) <> 0 Then
                For Each rozmiar As Drawing.Printing.PaperSize In _PDoc.PrinterSettings.PaperSizes
                    If rozmiar.Kind = mParametry.CzyJest("drukspkPaperSize", idUzytkownik) Then
                        _PDoc.DefaultPageSettings.PaperSize = rozmiar
                        Exit For
                    End If
                Next
            End If

            previewDialog = New System.Windows.Forms.PrintPreviewDialog
            pageSetup = New System.Windows.Forms.PageSetupDialog

            Lp = 0
            pageSetup.Document = _PDoc

            'Marginesy
            Dim _margin As New Printing.Margins
            Dim opcja As String
            opcja = mParametry.CzyJest("lewymargin", idUzytkownik)
            ' Margins are in hundredths of an inch. A missing value, or one that will not convert
            ' to a number, falls back to 100, which is one inch.
            Try
                If opcja <> "" Then
                    _margin.Left = opcja
                Else
                    _margin.Left = 100
                End If
            Catch : _margin.Left = 100 : End Try
            opcja = mParametry.CzyJest("prawymargin", idUzytkownik)
            Try
                If opcja <> "" Then
                    _margin.Right = opcja
                Else
                    _margin.Right = 100
                End If
            Catch : _margin.Right = 100 : End Try
            opcja = mParametry.CzyJest("goramargin", idUzytkownik)
            Try
                If opcja <> "" Then
                    _margin.Top = opcja
                Else
                    _margin.Top = 100
                End If
            Catch : _margin.Top = 100 : End Try
            opcja = mParametry.CzyJest("dolmargin", idUzytkownik)
            Try
                If opcja <> "" Then
                    _margin.Bottom = opcja
                Else
                    _margin.Bottom = 100
                End If
            Catch : _margin.Bottom = 100 : End Try

            _PDoc.DefaultPageSettings.Margins = _margin

            ' When printer choice is enabled, the print dialog comes first, and cancelling it ends
            ' the run. The printer button in page setup is then hidden, so the printer cannot be
            ' picked twice.
            If WyborDrukarki Then
                Dim PrintDialog1 As New System.Windows.Forms.PrintDialog
                PrintDialog1.Document = _PDoc
                PrintDialog1.AllowPrintToFile = False        'Jeśli False - ukrywa przycisk Plik !
                Dim result2 As DialogResult = PrintDialog1.ShowDialog()
                If result2 = DialogResult.Cancel Then
                    Exit Sub
                End If
                pageSetup.AllowPrinter = False
            End If

            Dim result1 As DialogResult = pageSetup.ShowDialog()

            If result1 = System.Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If

            ' Reads back the margins as accepted in page setup. Each is divided by 3.94, rounded
            ' and multiplied by 10. For example, 100 gives 25.38, which becomes 25 and is stored
            ' as "250".
            _margin = _PDoc.DefaultPageSettings.Margins
            mParametry.Zapisz("lewymargin", CType(CLng(_margin.Left / 3.94) * 10, String), idUzytkownik)
            mParametry.Zapisz("prawymargin", CType(CLng(_margin.Right / 3.94) * 10, String), idUzytkownik)
            mParametry.Zapisz("goramargin", CType(CLng(_margin.Top / 3.94) * 10, String), idUzytkownik)
            mParametry.Zapisz("dolmargin", CType(CLng(_margin.Bottom / 3.94) * 10, String), idUzytkownik)
            mParametry.Zapisz("drukspk", _PDoc.PrinterSettings.PrinterName, idUzytkownik)
            mParametry.Zapisz("drukspklandscape", _PDoc.DefaultPageSettings.Landscape, idUzytkownik)
            mParametry.Zapisz("drukspkPaperSize", _PDoc.DefaultPageSettings.PaperSize.Kind, idUzytkownik)
            ' The date boxes' text is passed as typed, with no check here.
            Dim Wydruk As New wydrukWSprzedazKontahenta(mBaza, Glo, idK, txtOd.Text, txtDo.Text)
            Wydruk.MdiParent = Glo
            If typ = 0 Then
                ' The preview is prepared first and then shown as a child of the same MDI parent.
                Wydruk.Podglad(_margin, _PDoc.PrinterSettings.PrinterName, _PDoc.DefaultPageSettings.Landscape, _PDoc.DefaultPageSettings.PaperSize)
                Wydruk.Show()
            Else
                Wydruk.Drukuj(_margin, _PDoc.PrinterSettings.PrinterName, _PDoc.DefaultPageSettings.Landscape, _PDoc.DefaultPageSettings.PaperSize)
            End If
        Catch ex As Exception
            ' Any failure, including a bad printer name, shows the message and clears the saved
            ' printer, so the next run uses the default one.
            MsgBox(ex.Message)
            mParametry.Zapisz("drukspk", "", idUzytkownik)
        End Try
    End Sub

    Private Sub frmWSprzedazKontrahenta_Closed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' Skipped when minimized or maximized, so that those coordinates are not stored as the
        ' restore position.
        If WindowState <> FormWindowState.Normal Then
            Exit Sub
        End If
        With Me
            mParametry.Zapisz("leftWS", .Left, idUzytkownik)
            mParametry.Zapisz("topWS", .Top, idUzytkownik)
        End With
    End Sub

    Private Sub previewDialog_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles previewDialog.Closed
        ' The preview dialog's size and position are saved only in the Normal state, like this
        ' form's.
        If previewDialog.WindowState = FormWindowState.Normal Then
            With previewDialog
                mParametry.Zapisz("heightdruk", .Height(), idUzytkownik)
                mParametry.Zapisz("widthdruk", .Width(), idUzytkownik)
                mParametry.Zapisz("leftdruk", .Left(), idUzytkownik)
                mParametry.Zapisz("topdruk", .Top(), idUzytkownik)
            End With
        End If
    End Sub

    Private Sub previewDialog_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles previewDialog.KeyPress
        ' Escape closes the preview. Enter runs a full print, which goes through the printer and
        ' page setup dialogs again.
        If e.KeyChar = Chr(27) Then
            previewDialog.Close()
        End If
        If e.KeyChar = Chr(13) Then
            Drukuj(1)
        End If
    End Sub
End Class
