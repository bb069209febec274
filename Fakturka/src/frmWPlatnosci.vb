' A form that collects a date range and print settings for a payments report, then previews or
' prints that report through wydrukWPlatnosci. The constructor stores the database, the global
' object and the report kind, which picks the window title and is passed on to the report. Drukuj
' builds a PrintDocument from values saved for the current user (printer, orientation, paper size,
' margins) and lets the user confirm them in the print and page setup dialogs. It then saves the
' chosen values back and hands them to the report. Form and preview positions are saved to the
' same parameter store on closing.
Imports ADODB, System.IO, System.IO.StringReader, PoleTekstowe, FastReport

Public Class frmWPlatnosci
    Inherits cWydruk

    Dim Firma As cFirma

#Region "Atrybuty klasy"
    Friend WithEvents previewDialog As System.Windows.Forms.PrintPreviewDialog
    Dim pageSetup As System.Windows.Forms.PageSetupDialog
    ''' <summary>
    ''' Report kind: 0 gives the plain title, 4 the Kasa title, and any other value the Bank title;
    ''' it is passed unchanged to wydrukWPlatnosci.
    ''' </summary>
    Private Rodz As Long
    ''' <summary>
    ''' Reset to 0 together with Lp at the start of every print run.
    ''' </summary>
    Private j As Long = 0
#End Region

#Region "Funkcje startowe"
    ''' <summary>
    ''' The fields are assigned before InitializeComponent, and Rodz must be set before the title is
    ''' chosen below.
    ''' </summary>
    Public Sub New(ByVal baza As cBaza, ByVal gl As Object, ByVal rodzaj As Long)
        MyBase.new()
        mBaza = baza
        Rodz = rodzaj
        Glo = gl
        ' konstruktor WF
        InitializeComponent()
        If Rodz = 0 Then
            Me.Text = "Płatności za okres"
        ElseIf Rodz = 4 Then
            Me.Text = "Płatności za okres Kasa"
        Else
            Me.Text = "Płatności za okres Bank"
        End If

    End Sub

    ''' <summary>
    ''' This constructor leaves mBaza and Glo unassigned and Rodz at 0, so a report started from it
    ''' gets no database or parent.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        ' konstruktor WF
        InitializeComponent()

    End Sub

#End Region


#Region "Ustawienie położenia i wielkości formularza"

    Private Sub frmWSprzedazTowarow_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With Me
            ' Restores the position that frmWSprzedaz_Closed saved for this user under the same
            ' keys.
            .Left = CInt(mDanePodstawowe.mParametry.CzyJest("leftplatnosci", mDanePodstawowe.idUzytkownik))
            .Top = CInt(mDanePodstawowe.mParametry.CzyJest("topplatnosci", mDanePodstawowe.idUzytkownik))
        End With
        ' A new cFirma is created and refreshed on every load of the form.
        Firma = New cFirma(mBaza)
        Firma.Odswierz()
    End Sub

#End Region

    ' Zdarzenie na kliknięcie podmenu z wyświetlanymi okresami
    Private Sub btOkres_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btOkres.Click
        ' The context menu opens at offset (-20, 20) from the clicked button's top-left corner.
        Dim punkt As Point = New Point(-20, 20)
        Me.ContextMenu1.Show(CType(sender, Control), punkt)
    End Sub

    ' Zdarzenie przycisku drukowania
    Private Sub btDrukuj_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btDrukuj.Click
        Drukuj(1)
    End Sub

    ' Zdarzenie przycisku podglądu
    Private Sub btPodglad_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btPodglad.Click
        Drukuj(0)
    End Sub

    ' Właściwe drukowanie
    Private Sub Drukuj(ByVal typ As Integer)
        ' The outer Try shows any failure as a message box instead of letting it escape the click
        ' handler.
        Try
            ' On the first run these fields are still Nothing, so the empty Catch blocks absorb
            ' the resulting exceptions and the old objects are released before new ones are built.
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
            ' ustawienie drukarki
            If mDanePodstawowe.mParametry.CzyJest("drukplatnosci", mDanePodstawowe.idUzytkownik) <> "" Then _PDoc.PrinterSettings.PrinterName = mDanePodstawowe.mParametry.CzyJest("drukplatnosci", mDanePodstawowe.idUzytkownik)
            ' ustawienie orientacji
            _PDoc.DefaultPageSettings.Landscape = mDanePodstawowe.mParametry.CzyJest("drukplatnoscilandscape", mDanePodstawowe.idUzytkownik)
            ' rozmiar papieru
            If mDanePodstawowe.mParametry.CzyJest("drukplatnosciPaperSize", mDanePodstawowe.idUzytkownik) <> 0 Then
                For Each paper As Printing.PaperSize In _PDoc.PrinterSettings.PaperSizes
                    If paper.Kind = mDanePodstawowe.mParametry.CzyJest("drukplatnosciPaperSize", mDanePodstawowe.idUzytkownik) Then
                        _PDoc.DefaultPageSettings.PaperSize = paper
                        Exit For
                    End If
                Next
            End If
            previewDialog = New System.Windows.Forms.PrintPreviewDialog
            pageSetup = New PageSetupDialog

            ' The counters are reset so each preview or print starts from the beginning.
            j = 0
            Lp = 0

            pageSetup.Document = _PDoc

            Dim m2 As Printing.Margins = New Printing.Margins
            ' Ustawianie marginesów
            Dim ss As String
            ' Each margin follows the same rule: an empty or non-numeric saved value falls back to
            ' 100, which is one inch in the hundredths of an inch that Margins uses.
            ss = CStr(mDanePodstawowe.mParametry.CzyJest("lewymargin", mDanePodstawowe.idUzytkownik))
            Try
                If ss <> "" Then
                    m2.Left = CInt(ss)
                Else
                    m2.Left = 100
                End If
            Catch
                m2.Left = 100
            End Try
            ss = CStr(mDanePodstawowe.mParametry.CzyJest("prawymargin", mDanePodstawowe.idUzytkownik))
            Try
                If ss <> "" Then
                    m2.Right = CInt(ss)
                Else
                    m2.Right = 100
                End If
            Catch
                m2.Right = 100
            End Try

            ss = CStr(mDanePodstawowe.mParametry.CzyJest("goramargin", mDanePodstawowe.idUzytkownik))
            Try
                If ss <> "" Then
                    m2.Top = CInt(ss)
                Else
                    m2.Top = 100
                End If
            Catch
                m2.Top = 100
            End Try
            ss = CStr(mDanePodstawowe.mParametry.CzyJest("dolmargin", mDanePodstawowe.idUzytkownik))
            Try
                If ss <> "" Then
                    m2.Bottom = CInt(ss)
                Else
                    m2.Bottom = 100
                End If
            Catch
                m2.Bottom = 100
            End Try

            _PDoc.DefaultPageSettings.Margins = m2


            ' When printer choice is enabled, the printer is picked first and page setup then
            ' hides its Printer button. Cancel in either dialog leaves without saving anything.
            If mDanePodstawowe.WyborDrukarki = True Then
                Dim PrintDialog As PrintDialog = New PrintDialog
                PrintDialog.Document = _PDoc
                PrintDialog.AllowPrintToFile = False

                Dim dlgResult As DialogResult = PrintDialog.ShowDialog()
                If dlgResult = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                End If
                pageSetup.AllowPrinter = False
            End If
            Dim dlgResult2 As DialogResult = pageSetup.ShowDialog()

            If dlgResult2 = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If

            ' The margins are read back from the document because the page setup dialog edits its
            ' default page settings in place.
            m2 = _PDoc.DefaultPageSettings.Margins

            ' Zapisywanie marginesów
            mDanePodstawowe.mParametry.Zapisz("lewymargin", CStr(CLng(m2.Left / 3.94) * 10), mDanePodstawowe.idUzytkownik)
            ' Each margin is saved as CLng(value / 3.94) * 10. For example, 100 gives 25.38, which
            ' rounds to 25 and is stored as "250"; the next run reads that back as 250.
            mDanePodstawowe.mParametry.Zapisz("prawymargin", CStr(CLng(m2.Right / 3.94) * 10), mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("goramargin", CStr(CLng(m2.Top / 3.94) * 10), mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("dolmargin", CStr(CLng(m2.Bottom / 3.94) * 10), mDanePodstawowe.idUzytkownik)

            ' Zapisywanie ustawien drukarki
            mDanePodstawowe.mParametry.Zapisz("drukplatnosci", _PDoc.PrinterSettings.PrinterName, mDanePodstawowe.idUzytkownik)
            ' The values are saved only after both dialogs were accepted, so the next run starts
            ' from what the user last confirmed.
            mDanePodstawowe.mParametry.Zapisz("drukplatnoscilandscape", CStr(_PDoc.DefaultPageSettings.Landscape), mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("drukplatnosciPaperSize", CStr(CInt(_PDoc.DefaultPageSettings.PaperSize.Kind)), mDanePodstawowe.idUzytkownik)

            ' The report receives the raw date texts and the final page settings explicitly, and
            ' Glo must be a Form to act as its MDI parent. typ 0 builds a preview and shows the
            ' window; any other value prints directly.
            Dim d As New wydrukWPlatnosci(mBaza, Glo, Rodz, txtOd.Text, txtDo.Text)
            d.MdiParent = CType(Glo, Form)
            If typ = 0 Then
                d.Podglad(m2, _PDoc.PrinterSettings.PrinterName, _PDoc.DefaultPageSettings.Landscape, _PDoc.DefaultPageSettings.PaperSize)
                d.Show()
            Else
                d.Drukuj(m2, _PDoc.PrinterSettings.PrinterName, _PDoc.DefaultPageSettings.Landscape, _PDoc.DefaultPageSettings.PaperSize)
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
            ' Clearing the saved printer name makes the next attempt skip the printer assignment
            ' and use the system default printer.
            mDanePodstawowe.mParametry.Zapisz("drukplatnosci", "", mDanePodstawowe.idUzytkownik)

        End Try
    End Sub

#Region "Zamykanie formularza i drukowania"

    Private Sub frmWSprzedaz_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed

        ' Zapisywanie ustawien wyglądu formularza
        If Me.WindowState <> FormWindowState.Normal Then Exit Sub
        ' Position is saved only in the Normal window state, so minimized or maximized coordinates
        ' are not restored on the next load.
        With Me
            mDanePodstawowe.mParametry.Zapisz("leftplatnosci", CStr(.Left), mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("topplatnosci", CStr(.Top), mDanePodstawowe.idUzytkownik)
        End With
    End Sub

    ''' <summary>
    ''' Saves the preview window's size and position under the shared print keys, again only in the
    ''' Normal state.
    ''' </summary>
    Private Sub previewDialog_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles previewDialog.Closed
        ' Zapisywanie ustawien wyglądu podglądy
        If previewDialog.WindowState <> FormWindowState.Normal Then Exit Sub
        With previewDialog
            mDanePodstawowe.mParametry.Zapisz("heightdruk", CStr(.Height), mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("widthdruk", CStr(.Width), mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("leftdruk", CStr(.Left), mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("topdruk", CStr(.Top), mDanePodstawowe.idUzytkownik)
        End With
    End Sub

    Private Sub previewDialog_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles previewDialog.KeyPress
        ' Esc closes the preview, while Enter starts a direct print through Drukuj(1), which
        ' disposes and recreates previewDialog itself.
        If e.KeyChar = Chr(27) Then previewDialog.Close()
        If e.KeyChar = Chr(13) Then
            Drukuj(1)
        End If
    End Sub

#End Region

End Class
