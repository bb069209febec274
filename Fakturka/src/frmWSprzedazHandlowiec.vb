''' <summary>
''' Lets the user choose a date range and print or preview a sales report built from a search
''' string, the database and the parent window. Printer, orientation, paper size and margins are
''' remembered per user through mParametry, with idUzytkownik as the key. Drukuj reads these stored
''' values, shows the print and page setup dialogs, saves the user's final choices back, and then
''' passes them to wydrukWSprzedazHandlowiec, which does the preview or printing. The form's
''' position is stored when it closes and restored when it loads.
''' </summary>
Public Class frmWSprzedazHandlowiec
    Inherits cWydruk

    Private Firma As cFirma
    Friend WithEvents previewDialog As System.Windows.Forms.PrintPreviewDialog

    Private pageSetup As System.Windows.Forms.PageSetupDialog

    Private mSzukana As String

    ''' <summary>
    ''' Keeps the database, the parent object (later used as the report's MdiParent) and the search
    ''' string before the controls are created, so that Drukuj can hand them to the report.
    ''' </summary>
    Public Sub New(ByVal baza As Fakturka.cBaza, ByVal gl As Object, ByVal Szukana As String)

        mBaza = baza

        mSzukana = Szukana
        Glo = gl
        InitializeComponent()


    End Sub

    Private Sub frmWSprzedazTowarow_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        With Me
            ' Restores the position saved by the Closed handler under "leftWSH"/"topWSH" for this
            ' user.
            .Left = mParametry.CzyJest("leftWSH", idUzytkownik)
            .Top = mParametry.CzyJest("topWSH", idUzytkownik)
        End With

        Firma = New Fakturka.cFirma(mBaza)
        Firma.Odswierz()

    End Sub


    Private Sub btOkres_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOkres.Click
        '******************
        'ustawia kontekstowe dla kalendarza
        'będą tu dmyślnie: przedzial,bie,pop,0-6
        '******************
        Dim loc As New Point(-20, 20)
        ' The Point is relative to the clicked button, so the menu opens 20 pixels left of and
        ' below its corner.
        Me.ContextMenu1.Show(sender, loc)
    End Sub


    Private Sub btDrukuj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDrukuj.Click
        '********************************************************
        'wywołuje drukowanie (bez wyboru drukarki) ale z pogladem
        '********************************************************
        Drukuj(1)

    End Sub

    Private Sub btPodglad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPodglad.Click
        '********************************************************
        'podglad
        '********************************************************
        Drukuj(0)

    End Sub

    ''' <summary>
    ''' Only a dialog result of Cancel ends the routine quietly. Every other failure shows its
    ''' message and clears "druksph", so the next run falls back to the default printer.
    ''' </summary>
    Private Sub Drukuj(ByVal typ As Integer)
        '*************************************************
        'typ=0-podglad, 1-drukuj
        'ten właściwy wydruk pkażuje okienko drukowania (wybór drukarki)
        'jest przekazane do klasy wydruk
        '*************************************************
        Try

            Try
                ' On the first call these objects are still Nothing. The empty Catch absorbs the
                ' resulting exception, just as it absorbs any failure from earlier instances.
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

            'popraw wyszukanie drukarki
            If mParametry.CzyJest("druksph", idUzytkownik) <> "" Then
                ' An empty stored name skips this block, so the PrintDocument keeps the system
                ' default printer.
                With _PDoc.PrinterSettings
                    .PrinterName = mParametry.CzyJest("druksph", idUzytkownik)

                End With
            End If

            _PDoc.DefaultPageSettings.Landscape = mParametry.CzyJest("druksphlandscape", idUzytkownik)

            'ustawienie preferowanego papieru
            If mParametry.CzyJest("druksphPaperSize", idUzytkownik) <> 0 Then
                Dim x As System.Drawing.Printing.PaperSize
                ' Takes the first paper size whose Kind equals the stored value. If the printer
                ' has no such size, or the stored value is 0, its default paper stays.
                For Each x In _PDoc.PrinterSettings.PaperSizes
                    If x.Kind = mParametry.CzyJest("druksphPaperSize", idUzytkownik) Then
                        _PDoc.DefaultPageSettings.PaperSize = x
                        Exit For
                    End If
                Next
            End If

            previewDialog = New PrintPreviewDialog()
            pageSetup = New PageSetupDialog()
            Lp = 0


            pageSetup.Document = _PDoc
            Dim marginesy As New Printing.Margins

            Dim s As String
            ' Each margin falls back to 100 (one inch in hundredths) when the stored value is
            ' empty or cannot be converted, for example a non-numeric text.
            s = mParametry.CzyJest("lewymargin", idUzytkownik)
            Try
                If s <> "" Then
                    marginesy.Left = s
                Else
                    marginesy.Left = 100
                End If
            Catch
                marginesy.Left = 100
            End Try

            s = mParametry.CzyJest("prawymargin", idUzytkownik)
            Try
                If s <> "" Then
                    marginesy.Right = s
                Else
                    marginesy.Right = 100
                End If
            Catch
                marginesy.Right = 100
            End Try

            s = mParametry.CzyJest("goramargin", idUzytkownik)
            Try
                If s <> "" Then
                    marginesy.Top = s
                Else
                    marginesy.Top = 100
                End If
            Catch
                marginesy.Top = 100
            End Try

            s = mParametry.CzyJest("dolmargin", idUzytkownik)
            Try
                If s <> "" Then
                    marginesy.Bottom = s
                Else
                    marginesy.Bottom = 100
                End If
            Catch
                marginesy.Bottom = 100
            End Try

            _PDoc.DefaultPageSettings.Margins = marginesy

            ' With printer choice enabled, cancelling the print dialog stops everything. After a
            ' printer is picked, the page setup dialog no longer offers its own Printer button.
            If WyborDrukarki = True Then
                'koniec -popraw
                Dim pDialog As New PrintDialog
                pDialog.Document = _PDoc
                pDialog.AllowPrintToFile = False

                Dim pDr As DialogResult = pDialog.ShowDialog()
                pDialog.Dispose()

                If pDr = DialogResult.Cancel Then Exit Sub
                pageSetup.AllowPrinter = False

            End If

            Dim wynik As DialogResult

            wynik = pageSetup.ShowDialog()


            ' Cancelling here returns before any setting is saved or any report is created.
            If wynik = Windows.Forms.DialogResult.Cancel Then Exit Sub


            ' Reads the margins back because the page setup dialog may have changed them on the
            ' document.
            marginesy = _PDoc.DefaultPageSettings.Margins

            'ostatni drukowany model
            mParametry.Zapisz("lewymargin", CLng(marginesy.Left / 3.94) * 10, idUzytkownik)
            ' Trace: a margin of 100 gives 100 / 3.94 = 25.38, CLng rounds that to 25, and 250 is
            ' stored. The next run reads 250 directly as the margin value.
            mParametry.Zapisz("prawymargin", CLng(marginesy.Right / 3.94) * 10, idUzytkownik)
            mParametry.Zapisz("goramargin", CLng(marginesy.Top / 3.94) * 10, idUzytkownik)
            mParametry.Zapisz("dolmargin", CLng(marginesy.Bottom / 3.94) * 10, idUzytkownik)

            'nad ta drukarka ostatnio pracowaliśmy
            mParametry.Zapisz("druksph", _PDoc.PrinterSettings.PrinterName, idUzytkownik)
            'nad ta drukarka ostatnio pracowaliśmy cd
            mParametry.Zapisz("druksphlandscape", _PDoc.DefaultPageSettings.Landscape, idUzytkownik)
            'nad ta drukarka ostatnio pracowaliśmy cd
            mParametry.Zapisz("druksphPaperSize", _PDoc.DefaultPageSettings.PaperSize.Kind, idUzytkownik)

            '$$$$$$$$$$$$$4DRUKOWANIE

            Dim druk As New wydrukWSprzedazHandlowiec(mBaza, Glo, mSzukana, txtOd.Text, txtDo.Text)
            druk.MdiParent = Glo
            If typ = 0 Then
                ' Preview builds the report form and shows it as an MDI child. Print sends it
                ' straight to the chosen printer, with the same margins, printer, orientation and
                ' paper.
                druk.Podglad(marginesy, _PDoc.PrinterSettings.PrinterName, _PDoc.DefaultPageSettings.Landscape, _PDoc.DefaultPageSettings.PaperSize)
                druk.Show()
            Else
                druk.Drukuj(marginesy, _PDoc.PrinterSettings.PrinterName, _PDoc.DefaultPageSettings.Landscape, _PDoc.DefaultPageSettings.PaperSize)
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
            ' The printer name is cleared so that a printer which has disappeared is not tried
            ' again.
            mParametry.Zapisz("druksph", "", idUzytkownik)
        End Try


    End Sub


    Private Sub frmWSprzedazKontrahentom_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        ' Minimized or maximized coordinates would not restore properly, so the position is saved
        ' only in the Normal state.
        If Me.WindowState <> FormWindowState.Normal Then Exit Sub

        With Me
            mParametry.Zapisz("leftWSH", .Left, idUzytkownik)
            mParametry.Zapisz("topWSH", .Top, idUzytkownik)
        End With

    End Sub

    Private Sub previewDialog_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles previewDialog.Closed
        '****************************************************
        'odpowiada ja zapisanie pozycji podgladu do parametrow
        '****************************************************
        If previewDialog.WindowState <> FormWindowState.Normal Then Exit Sub

        ' Stores the preview window's size and position under the shared "…druk" keys, again only
        ' when it is in the Normal state.
        With previewDialog
            mParametry.Zapisz("heightdruk", .Height, idUzytkownik)
            mParametry.Zapisz("widthdruk", .Width, idUzytkownik)
            mParametry.Zapisz("leftdruk", .Left, idUzytkownik)
            mParametry.Zapisz("topdruk", .Top, idUzytkownik)
        End With
    End Sub

    Private Sub previewDialog_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles previewDialog.KeyPress
        '***********************
        'zabezpieczenia z enterem i esc
        '***********************
        If e.KeyChar = Chr(27) Then
            ' Esc (27) closes the preview.
            previewDialog.Close()
        End If
        If e.KeyChar = Chr(13) Then
            ' Enter (13) starts a full print run, with the printer and page setup dialogs shown
            ' again.
            Drukuj(1)
        End If
    End Sub
End Class
