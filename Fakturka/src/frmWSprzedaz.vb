' Lets the user choose a date range and then preview or print a sales report or, when the kind
' passed in is not 0, a purchase report. Each print run rebuilds a PrintDocument from per-user
' saved parameters (printer, orientation, paper size, margins) and shows the page setup dialog. It
' then writes the chosen settings back before handing them, with the typed date range, to a new
' report window. The form's position and the preview window's size and position are also kept per
' user, and only while the window is in the normal state.
Imports ADODB
Imports System.Drawing.Printing

Public Partial Class frmWSprzedaz
    Inherits cWydruk
    Private Firma As cFirma
    ''' <summary>
    ''' Declared WithEvents so that each new instance assigned in Drukuj gets the Closed and
    ''' KeyPress handlers below attached.
    ''' </summary>
    Friend WithEvents previewDialog As PrintPreviewDialog
    Private pageSetup As PageSetupDialog
    ''' <summary>
    ''' Report kind: 0 gives the sales caption; any other value gives the purchase caption. It is
    ''' passed unchanged to the report window.
    ''' </summary>
    Dim Rodz As Long
    Dim j As Long = 0
    Public Sub New(ByVal baza As cBaza, ByVal gl As Object, ByVal rodzaj As Long)
        MyBase.New()
        mBaza = baza
        Rodz = rodzaj
        Glo = gl
        InitializeComponent()
        If Rodz = 0 Then
            Me.Text = "Sprzedaż za okres"
        Else
            Me.Text = "Zakup za okres"
        End If
    End Sub
    ''' <summary>
    ''' Parameterless constructor used by the designer; it leaves the database, global object and
    ''' kind unset.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        'w projektancie
        InitializeComponent()
    End Sub
    Private Sub frmWSprzedazTowarow_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Restores the position saved by the Closed handler under the same per-user keys.
        Me.Left = mDanePodstawowe.mParametry.CzyJest("leftWS", idUzytkownik)
        Me.Top = mDanePodstawowe.mParametry.CzyJest("topWS", idUzytkownik)
        Firma = New cFirma(mBaza)
        Firma.Odswierz()
    End Sub

    Private Sub btOkres_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btOkres.Click
        Dim p As Point = New Point(-20, 20)
        ' The point is relative to the clicked button, so the menu opens 20 pixels left of and 20
        ' pixels below its corner.
        ContextMenu1.Show(sender, p)
    End Sub
    Private Sub btDrukuj_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btDrukuj.Click
        Drukuj(1)
    End Sub
    Private Sub btPodglad_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btPodglad.Click
        Drukuj(0)
    End Sub
    ''' <summary>
    ''' typ 0 opens a preview window and any other value prints directly. Cancelling either dialog
    ''' returns before anything is saved or opened.
    ''' </summary>
    Private Sub Drukuj(ByVal typ As Integer)
        Try
            ' On the first run these fields are still Nothing, and the empty Catch blocks swallow
            ' the resulting exceptions.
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
            _PDoc = New PrintDocument()
            ' An empty saved printer name leaves the system default printer in place.
            If mDanePodstawowe.mParametry.CzyJest("druksp", idUzytkownik) <> "" Then
                _PDoc.PrinterSettings.PrinterName = mDanePodstawowe.mParametry.CzyJest("druksp", idUzytkownik)
            End If
            _PDoc.DefaultPageSettings.Landscape = mDanePodstawowe.mParametry.CzyJest("druksplandscape", idUzytkownik)
            If mDanePodstawowe.mParametry.CzyJest("drukspPaperSize", idUzytkownik) <> 0 Then
                ' Takes the first size whose Kind matches the saved value; if none matches, the
                ' printer's default paper size stays.
                For Each i As PaperSize In _PDoc.PrinterSettings.PaperSizes
                    If i.Kind = mDanePodstawowe.mParametry.CzyJest("drukspPaperSize", idUzytkownik) Then
                        _PDoc.DefaultPageSettings.PaperSize = i
                        Exit For
                    End If
                Next
            End If
            Me.previewDialog = New PrintPreviewDialog
            Me.pageSetup = New PageSetupDialog
            j = 0
            Lp = 0
            pageSetup.Document = _PDoc
            Dim m As Printing.Margins = New Printing.Margins
            Dim ss As String = mDanePodstawowe.mParametry.CzyJest("lewymargin", idUzytkownik)
            ' A missing or non-numeric saved margin falls back to 100.
            Try
                If ss <> "" Then
                    m.Left = ss
                Else
                    m.Left = 100
                End If
            Catch
                m.Left = 100
            End Try
            ss = mDanePodstawowe.mParametry.CzyJest("prawymargin", idUzytkownik)
            Try
                If ss <> "" Then
                    m.Right = ss
                Else
                    m.Right = 100
                End If
            Catch
                m.Right = 100
            End Try
            ss = mDanePodstawowe.mParametry.CzyJest("goramargin", idUzytkownik)
            Try
                If ss <> "" Then
                    m.Top = ss
                Else
                    m.Top = 100
                End If
            Catch
                m.Top = 100
            End Try
            ss = mDanePodstawowe.mParametry.CzyJest("dolmargin", idUzytkownik)
            Try
                If ss <> "" Then
                    m.Bottom = ss
                Else
                    m.Bottom = 100
                End If
            Catch
                m.Bottom = 100
            End Try
            _PDoc.DefaultPageSettings.Margins = m
            ' When enabled, the printer is chosen first, and the page setup dialog then hides its
            ' own printer button.
            If mDanePodstawowe.WyborDrukarki Then
                Dim printDialog1 As PrintDialog = New PrintDialog
                printDialog1.Document = _PDoc
                printDialog1.AllowPrintToFile = False
                Dim res As DialogResult
                res = printDialog1.ShowDialog()
                printDialog1.Dispose()
                If res = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                End If
                pageSetup.AllowPrinter = False
            End If
            Dim result As DialogResult = pageSetup.ShowDialog()
            If result = Windows.Forms.DialogResult.Cancel Then
                Return
            End If
            ' The page setup dialog edits the document's DefaultPageSettings, so the margins are
            ' read back from there.
            m = _PDoc.DefaultPageSettings.Margins
            ' Each margin is divided by 3.94, rounded and multiplied by 10, so a margin of 100
            ' becomes CLng(25.38) * 10 = 250.
            mDanePodstawowe.mParametry.Zapisz("lewymargin", CLng(m.Left / 3.94) * 10, idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("prawymargin", CLng(m.Right / 3.94) * 10, idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("goramargin", CLng(m.Top / 3.94) * 10, idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("dolmargin", CLng(m.Bottom / 3.94) * 10, idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("druksp", _PDoc.PrinterSettings.PrinterName, idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("druksplandscape", _PDoc.DefaultPageSettings.Landscape, idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("drukspPaperSize", _PDoc.DefaultPageSettings.PaperSize.Kind, idUzytkownik)
            ' The date range is passed as the raw text of the two boxes.
            Dim af As wydrukWSprzedaz = New wydrukWSprzedaz(mBaza, Glo, Rodz, txtOd.Text, txtDo.Text)
            af.MdiParent = Glo
            If typ = 0 Then
                af.Podglad(m, _PDoc.PrinterSettings.PrinterName, _PDoc.DefaultPageSettings.Landscape, _PDoc.DefaultPageSettings.PaperSize)
                af.Show()
            Else
                af.Drukuj(m, _PDoc.PrinterSettings.PrinterName, _PDoc.DefaultPageSettings.Landscape, _PDoc.DefaultPageSettings.PaperSize)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            mDanePodstawowe.mParametry.Zapisz("druksp", "", idUzytkownik)
        End Try
    End Sub

    Private Sub frmWSprzedaz_Closed(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Closed
        ' Skipping minimized or maximized states keeps those window coordinates out of the saved
        ' position.
        If Me.WindowState <> FormWindowState.Normal Then
            Exit Sub
        End If
        mDanePodstawowe.mParametry.Zapisz("leftWS", Me.Left, idUzytkownik)
        mDanePodstawowe.mParametry.Zapisz("topWS", Me.Top, idUzytkownik)
    End Sub
    Private Sub previewDialog_Closed(ByVal sender As Object, ByVal e As EventArgs) Handles previewDialog.Closed
        If Me.previewDialog.WindowState <> FormWindowState.Normal Then
            Exit Sub
        End If
        With previewDialog
            mDanePodstawowe.mParametry.Zapisz("heightdruk", .Height, idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("widthdruk", .Width, idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("leftdruk", .Left, idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("topdruk", .Top, idUzytkownik)
        End With
    End Sub
    ''' <summary>
    ''' Esc (27) closes the preview, and Enter (13) starts a direct print run.
    ''' </summary>
    Private Sub previewDialog_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles previewDialog.KeyPress
        If e.KeyChar = Chr(27) Then
            Me.previewDialog.Close()
        End If

        If e.KeyChar = Chr(13) Then
            Me.Drukuj(1)
        End If
    End Sub
End Class
