' A form where the user picks a car and a date range, then prints or previews a mileage report for
' them. Printer, paper size, orientation and margins are read per user from
' mDanePodstawowe.mParametry, offered for change in the print and page setup dialogs, saved back,
' and passed with the car and dates to a wydrukWKilometry form. The constructor fills the car
' list, Load and Closed restore and save the window position, and the preview dialog's handlers
' save its size and place.
Imports FastReport

Partial Public Class frmWKilometry

    ''' <summary>
    ''' Keeps the database and the Glo object for later use, then binds the car combo to one entry
    ''' per car, read from cSamochod from its start until CzyKoniec.
    ''' </summary>
    Public Sub New(ByVal baza As cBaza, ByVal gl As Object, ByVal Szukana As String)

        MyBase.New()

        mBaza = baza

        mSzukana = ""
        Glo = gl

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        Dim j As Long
        Dim Sam As New cSamochod(mBaza)
        Dim lista As New ArrayList
        ' A failure while reading the cars is reported, leaving the list as the designer set it.
        Try
            Sam.Odswierz()
            Sam.Poczatek()
            j = 1
            lista = New ArrayList
            While Not Sam.CzyKoniec

                lista.Add(New ListValues(Sam.NrRej, Sam.Id))

                j = j + 1
                Sam.Nastepny()
            End While
            ' The combo's SelectedValue is what Drukuj later passes to the report as the car.
            cbSam.DataSource = lista
            cbSam.DisplayMember = "LongName"
            cbSam.ValueMember = "ShortName"

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try



        'Add any initialization after the InitializeComponent() call

    End Sub

    Friend WithEvents previewDialog As System.Windows.Forms.PrintPreviewDialog
    Private pageSetup As PageSetupDialog

    Private mSzukana As String

    ''' <summary>
    ''' Restores the position that the Closed handler saved for this user under leftWKm and topWKm.
    ''' </summary>
    Private Sub frmWSprzedazTowarow_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With Me
            .Left = mDanePodstawowe.mParametry.CzyJest("leftWKm", idUzytkownik)
            .Top = mDanePodstawowe.mParametry.CzyJest("topWKm", idUzytkownik)
        End With

    End Sub

    Private Sub btOkres_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOkres.Click
        Dim p As Point
        p = New Point(-20, 20)
        ' Opens the period menu just below and to the left of the clicked button.
        ContextMenu1.Show(sender, p)
    End Sub

    Private Sub btDrukuj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDrukuj.Click
        Drukuj(1)
    End Sub
    Private Sub btPodglad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPodglad.Click
        Drukuj(0)
    End Sub

    ''' <summary>
    ''' A typ of 0 opens a preview; any other value prints at once.
    ''' </summary>
    Private Sub Drukuj(ByVal typ As Integer)
        Try

            ' Each dispose clears an object from an earlier run. On the first call the field is
            ' still Nothing, and the empty Catch absorbs the error.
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

            'drukarka
            _PDoc = New System.Drawing.Printing.PrintDocument
            ' If no printer name is stored, the document keeps the system default printer.
            If mDanePodstawowe.mParametry.CzyJest("drukkm", idUzytkownik) <> "" Then
                _PDoc.PrinterSettings.PrinterName = mDanePodstawowe.mParametry.CzyJest("drukkm", idUzytkownik)
            End If
            _PDoc.DefaultPageSettings.Landscape = mDanePodstawowe.mParametry.CzyJest("drukkmlandscape", idUzytkownik)
            ' Paper size is stored as its Kind, and 0 means none was chosen. The first size of the
            ' same Kind in this printer's list is used. If none matches, the default size stays.
            If mDanePodstawowe.mParametry.CzyJest("drukkmPaperSize", idUzytkownik) <> 0 Then
                Dim PS As Printing.PaperSize
                For Each PS In _PDoc.PrinterSettings.PaperSizes
                    If PS.Kind = mDanePodstawowe.mParametry.CzyJest("drukkmPaperSize", idUzytkownik) Then
                        _PDoc.DefaultPageSettings.PaperSize = PS
                        Exit For
                    End If
                Next
            End If

            previewDialog = New PrintPreviewDialog
            pageSetup = New PageSetupDialog

            'marginesy
            Lp = 0
            pageSetup.Document = _PDoc

            ' For each side, an empty or unconvertible stored value falls back to 100, which the
            ' Margins class reads as one inch.
            Dim margins As New Printing.Margins
            Dim Temp As String
            Temp = mDanePodstawowe.mParametry.CzyJest("lewymargin", idUzytkownik)
            Try
                If Temp <> "" Then
                    margins.Left = Temp
                Else
                    margins.Left = 100
                End If
            Catch
                margins.Left = 100
            End Try
            Temp = mDanePodstawowe.mParametry.CzyJest("prawymargin", idUzytkownik)
            Try
                If Temp <> "" Then
                    margins.Right = Temp
                Else
                    margins.Right = 100
                End If
            Catch
                margins.Right = 100
            End Try
            Temp = mDanePodstawowe.mParametry.CzyJest("goramargin", idUzytkownik)
            Try
                If Temp <> "" Then
                    margins.Top = Temp
                Else
                    margins.Top = 100
                End If
            Catch
                margins.Top = 100
            End Try
            Temp = mDanePodstawowe.mParametry.CzyJest("dolmargin", idUzytkownik)
            Try
                If Temp <> "" Then
                    margins.Bottom = Temp
                Else
                    margins.Bottom = 100
                End If
            Catch
                margins.Bottom = 100
            End Try
            _PDoc.DefaultPageSettings.Margins = margins

            If mDanePodstawowe.WyborDrukarki Then
                Dim d As PrintDialog
                d = New PrintDialog
                d.Document = _PDoc
                d.AllowPrintToFile = False

                Dim Result3 As DialogResult
                Result3 = d.ShowDialog

                If Result3 = DialogResult.Cancel Then Exit Sub
                ' The printer has already been chosen here, so page setup hides its own printer
                ' button.
                pageSetup.AllowPrinter = False
            End If
            Dim Result As DialogResult
            Result = pageSetup.ShowDialog

            If Result = DialogResult.Cancel Then Exit Sub

            ' Reads the margins back because the page setup dialog may have changed them on _PDoc.
            margins = _PDoc.DefaultPageSettings.Margins
            ' Each margin is stored as CLng(m / 3.94) * 10. For example, 100 gives 25.38, which
            ' rounds to 25 and is stored as 250.
            mDanePodstawowe.mParametry.Zapisz("lewymargin", CLng(margins.Left / 3.94) * 10, idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("prawymargin", CLng(margins.Right / 3.94) * 10, idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("goramargin", CLng(margins.Top / 3.94) * 10, idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("dolmargin", CLng(margins.Bottom / 3.94) * 10, idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("drukkm", _PDoc.PrinterSettings.PrinterName, idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("drukkmlandscape", _PDoc.DefaultPageSettings.Landscape, idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("drukkmPaperSize", _PDoc.DefaultPageSettings.PaperSize.Kind, idUzytkownik)

            ' The report gets the selected car and the two date boxes as raw text.
            Dim w As New wydrukWKilometry(mBaza, Glo, cbSam.SelectedValue, txtOd.Text, txtDo.Text)
            w.MdiParent = Glo
            If typ = 0 Then
                w.Podglad(margins, _PDoc.PrinterSettings.PrinterName, _PDoc.DefaultPageSettings.Landscape, _PDoc.DefaultPageSettings.PaperSize)

                w.Show()
            Else
                w.Drukuj(margins, _PDoc.PrinterSettings.PrinterName, _PDoc.DefaultPageSettings.Landscape, _PDoc.DefaultPageSettings.PaperSize)

            End If
        Catch ex As Exception
            ' Clears the stored printer after any failure, so the next attempt starts from the
            ' default printer.
            MsgBox(ex.Message)
            mDanePodstawowe.mParametry.Zapisz("drukkm", "", idUzytkownik)
        End Try
    End Sub

   

    'closed
    Private Sub frmWSprzedazKontrahentom_Closed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' Position is saved only in the Normal state, so a minimized or maximized window does not
        ' overwrite the last normal coordinates.
        If WindowState <> FormWindowState.Normal Then Exit Sub
        With Me
            mDanePodstawowe.mParametry.Zapisz("leftWKm", .Left, idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("topWKm", .Top, idUzytkownik)
        End With
    End Sub

   Private Sub previewDialog_Closed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles previewDialog.Closed
        ' As with the form, size and position are saved only when the preview window is in the
        ' Normal state.
        If previewDialog.WindowState = FormWindowState.Normal Then
            With previewDialog
                mDanePodstawowe.mParametry.Zapisz("heightdruk", .Height, idUzytkownik)
                mDanePodstawowe.mParametry.Zapisz("widthdruk", .Width, idUzytkownik)


                mDanePodstawowe.mParametry.Zapisz("leftdruk", .Left, idUzytkownik)
                mDanePodstawowe.mParametry.Zapisz("topdruk", .Top, idUzytkownik)
            End With
        End If

    End Sub
    ''' <summary>
    ''' Escape closes the preview. Enter sends the current _PDoc straight to the printer.
    ''' </summary>
    Private Sub previewDialog_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles previewDialog.KeyPress
        If e.KeyChar = ChrW(Keys.Escape) Then
            previewDialog.Close()
        End If
        If e.KeyChar = ChrW(Keys.Enter) Then _PDoc.Print()

    End Sub

End Class
