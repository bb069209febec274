' A dialog for choosing a date range and a summing mode for one client's turnover report, then
' setting up printing and opening the report. The two date fields start as the last year up to
' today. Menu items can replace that range with preset periods. The run button builds a
' PrintDocument from the user's stored printer, orientation, paper and margin parameters. It then
' shows the printer and page setup dialogs, saves the chosen settings back, and shows the report
' as an MDI child of the form held in Glo.
Imports PoleTekstowe
Imports System.Drawing.Printing

Public Class frmWDObrotyKlientow
    Private mBaza As cBaza
    ''' <summary>
    ''' Untyped; the run button assigns it as the report form's MdiParent, so it must hold a form
    ''' that can act as an MDI container.
    ''' </summary>
    Private Glo
    Private mIdK As Long
    Public Sub New(ByVal baza As cBaza, ByVal gl As Object, ByVal IdK As Long)

        Glo = gl
        mBaza = baza
        mIdK = IdK
        ' Lets the form see keys before its controls do, so cWyborDaty_KeyPress can close it on
        ' Escape whichever field has focus.
        Me.KeyPreview = True

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub


Friend Sub btAnuluj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAnuluj.Click
    Me.Close()
End Sub

Friend Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
    ' Widest possible range, taken from the pickers' own limits.
    txtOd.Value = txtOd.MinDate
    txtDo.Value = txtDo.MaxDate
End Sub
Friend Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
    txtOd.Text = Now.Date
    txtDo.Text = Now.Date
End Sub
Friend Sub txtOd_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtOd.KeyPress
    ' Digits, '-' and Backspace (8) pass through unchanged. Enter (13) is swallowed and turned
    ' into Tab, moving focus to the next control. Every other key is discarded.
    If (e.KeyChar >= "0" And e.KeyChar <= "9") Or e.KeyChar = "-" Or Asc(e.KeyChar) = 8 Then
    ElseIf Asc(e.KeyChar) = 13 Then
        e.Handled = True
        SendKeys.Send("{TAB}")
    Else
        e.Handled = True
    End If
End Sub
Friend Sub txtDo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDo.KeyPress
    If (e.KeyChar >= "0" And e.KeyChar <= "9") Or e.KeyChar = "-" Or Asc(e.KeyChar) = 8 Then
    ElseIf Asc(e.KeyChar) = 13 Then
        e.Handled = True
        SendKeys.Send("{TAB}")
    Else
        e.Handled = True
    End If
End Sub
Friend Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
    Dim d As Date
    d = Now.Date
    d = d.AddDays(-1)
    txtOd.Text = d
    txtDo.Text = d
End Sub
Friend Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
    Dim d As Date
    Dim t As Date
    d = Now.Date
    ' Going back by the day number lands on the last day of the previous month. For example, 15
    ' March becomes 28 or 29 February.
    t = d.AddDays(-d.Day)
    ' Day one of the current month, then one month earlier. For example, 15 March gives 1
    ' February, so the range covers the whole previous month.
    d = d.AddDays(-d.Day + 1)
    d = d.AddMonths(-1)
    txtOd.Text = d
    txtDo.Text = t
End Sub
Friend Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
    Dim d As Date
    Dim t As Date
    t = Now.Date
    d = t.AddDays(-t.Day + 1)
    txtOd.Text = d
    txtDo.Text = t
End Sub
Friend Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem7.Click
    Dim d As Date
    Dim t As Date
    t = Now.Date
    d = t.AddDays(-t.Day + 1)
    ' From the first of the month, going back Month-1 months reaches 1 January of the current
    ' year.
    d = d.AddMonths(-d.Month + 1)
    txtOd.Text = d
    txtDo.Text = t
End Sub
Friend Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
    Dim d As Date
    Dim t As Date
    t = Now.Date
    d = t.AddDays(-30)
    txtOd.Text = d
    txtDo.Text = t
End Sub
Friend Sub MenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem9.Click
    Dim d As Date
    Dim t As Date
    t = Now.Date
    d = t.AddDays(-60)
    txtOd.Text = d
    txtDo.Text = t
End Sub
Friend Sub MenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem10.Click
    Dim d As Date
    Dim t As Date
    t = Now.Date
    d = t.AddDays(-90)
    txtOd.Text = d
    txtDo.Text = t
End Sub
Friend Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
    Dim d As Date
    Dim t As Date
    t = Now.Date
    d = t.AddDays(-t.Day + 1)
    ' Unary minus binds tighter than Mod, and VB's Mod keeps the dividend's sign. So this moves
    ' back (Month-1) Mod 3 months to the first day of the quarter. For example, 20 May gives 1
    ' May, then -(4) Mod 3 = -1, giving 1 April.
    d = d.AddMonths(-(d.Month - 1) Mod 3)
    txtOd.Text = d
    txtDo.Text = t
End Sub

Private Sub cWyborDaty_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
    If e.KeyChar = Chr(27) Then
        Me.Close()
        Exit Sub
    End If
End Sub

    Private Sub btWykonaj_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles btWykonaj.Click
        ' Created before the Try so that Finally can dispose it whenever it was never shown,
        ' whether the user cancelled or an error occurred.
        Dim wydruk As New wydrukWykresObrotyKlienta(mBaza, Glo, mIdK, txtOd.Text, txtDo.Text, cbSumowanie.SelectedIndex)
        Dim pd As PrintDocument
        Dim dps As PageSetupDialog

        Try

            Try
                pd.Dispose()
            Catch
            End Try
            Try
                dps.Dispose()
            Catch
            End Try

            pd = New PrintDocument()

            ' An empty stored name leaves the system default printer in place. The error handler
            ' relies on this by clearing the name.
            If mParametry.CzyJest("drukspk", idUzytkownik) <> "" Then pd.PrinterSettings.PrinterName = mParametry.CzyJest("drukspk", idUzytkownik)
            pd.DefaultPageSettings.Landscape = mParametry.CzyJest("drukspklandscape", idUzytkownik)
            ' A stored paper kind of 0 keeps the printer's default size. Otherwise the first size
            ' in the printer's list with a matching Kind is used, and nothing changes when no size
            ' matches.
            If mParametry.CzyJest("drukspkPaperSize", idUzytkownik) <> 0 Then
                For Each p As PaperSize In pd.PrinterSettings.PaperSizes
                    If p.Kind = mParametry.CzyJest("drukspkPaperSize", idUzytkownik) Then
                        pd.DefaultPageSettings.PaperSize = p
                        Exit For
                    End If
                Next
            End If

            dps = New PageSetupDialog() 'Dialog ustawien strony
            dps.Document = pd

            Dim dsmargines As Margins
            dsmargines = New Margins()
            Dim z As String
            z = mParametry.CzyJest("lewymargin", idUzytkownik)
            Try
                ' An empty or unconvertible stored value falls back to 100 for this margin. The
                ' same rule applies to the other three margins.
                If z <> "" Then : dsmargines.Left = z : Else : dsmargines.Left = 100 : End If
            Catch : dsmargines.Left = 100
            End Try
            z = mParametry.CzyJest("prawymargin", idUzytkownik)
            Try
                If z <> "" Then : dsmargines.Right = z : Else : dsmargines.Right = 100 : End If
            Catch : dsmargines.Right = 100
            End Try
            z = mParametry.CzyJest("goramargin", idUzytkownik)
            Try
                If z <> "" Then : dsmargines.Top = z : Else : dsmargines.Top = 100 : End If
            Catch : dsmargines.Top = 100
            End Try
            z = mParametry.CzyJest("dolmargin", idUzytkownik)
            Try
                If z <> "" Then : dsmargines.Bottom = z : Else : dsmargines.Bottom = 100 : End If
            Catch : dsmargines.Bottom = 100 : End Try
            pd.DefaultPageSettings.Margins = dsmargines

            ' With the printer choice enabled, cancelling the print dialog aborts the whole run.
            ' The page setup dialog then hides its own Printer button, since the printer has
            ' already been chosen.
            If WyborDrukarki = True Then
                Dim ppd As New System.Windows.Forms.PrintDialog() 'Dialog wyboru drukarki do druku
                ppd.Document = pd
                ppd.AllowPrintToFile = False
                Dim dr As System.Windows.Forms.DialogResult = ppd.ShowDialog()
                ppd.Dispose()
                If dr = System.Windows.Forms.DialogResult.Cancel Then Exit Sub
                dps.AllowPrinter = False
            End If

            Dim dr1 As System.Windows.Forms.DialogResult = dps.ShowDialog()
            If dr1 = Windows.Forms.DialogResult.Cancel Then Exit Sub

            ' The page setup dialog edits the document's default page settings, so the margins are
            ' read back from pd after OK.
            dsmargines = pd.DefaultPageSettings.Margins
            ' For example, a margin of 100 gives 100 / 3.94 = 25.38, CLng rounds that to 25, and
            ' 250 is stored.
            mParametry.Zapisz("lewymargin", CLng(dsmargines.Left / 3.94) * 10, idUzytkownik)
            mParametry.Zapisz("prawymargin", CLng(dsmargines.Right / 3.94) * 10, idUzytkownik)
            mParametry.Zapisz("goramargin", CLng(dsmargines.Top / 3.94) * 10, idUzytkownik)
            mParametry.Zapisz("dolmargin", CLng(dsmargines.Bottom / 3.94) * 10, idUzytkownik)
            mParametry.Zapisz("drukspk", pd.PrinterSettings.PrinterName, idUzytkownik)
            mParametry.Zapisz("drukspklandscape", pd.DefaultPageSettings.Landscape, idUzytkownik)
            mParametry.Zapisz("drukspkPaperSize", CInt(pd.DefaultPageSettings.PaperSize.Kind), idUzytkownik)

            wydruk.MdiParent = Glo
            wydruk.Podglad(dsmargines, pd.PrinterSettings.PrinterName, pd.DefaultPageSettings.Landscape, pd.DefaultPageSettings.PaperSize)
            wydruk.Show()


        Catch ex As Exception
            MsgBox(ex.Message)
            ' Clearing the stored printer makes the next attempt start on the default printer.
            mParametry.Zapisz("drukspk", "", idUzytkownik)
            Exit Sub
        Finally
            ' Exit Sub inside the Try still runs this block. A report that was shown stays open,
            ' while one that was never shown is released.
            If Not wydruk.Visible Then wydruk.Dispose()
            If dps IsNot Nothing Then dps.Dispose()
            If pd IsNot Nothing Then pd.Dispose()
        End Try
    End Sub

    Private Sub frmWDObrotyKlientow_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim t As Date
        t = Now.Date
        txtDo.Text = t
        t = t.AddYears(-1)

        txtOd.Text = t
        cbSumowanie.SelectedIndex = 1
    End Sub

    Private Sub btOkres_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btOkres.Click
        ' Opens the preset-period menu just left of and below the button's top-left corner.
        Dim p As New Point(-20, 20)
        ContextMenu1.Show(CType(sender, Control), p)
    End Sub
End Class
