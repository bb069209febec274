' Lets the user pick a date range for one client and then opens a chart report for that range with
' stored print settings. The client id, database object and parent window come in through the
' constructor. The context-menu presets and the two date pickers fill txtOd and txtDo.
' btWykonaj_Click builds the report from those values and applies the user's saved printer,
' orientation, paper size and margins. It then shows the print and page-setup dialogs, writes the
' chosen settings back per user, and shows the report's preview as an MDI child of Glo.
Imports System.Drawing.Printing

Public Class frmWDObrotyKlientowKolowy
    Inherits System.Windows.Forms.Form

    Private mBaza As cBaza
    ''' <summary>
    ''' Used as the MdiParent of the report window, so it must hold the MDI container form.
    ''' </summary>
    Private Glo As Object
    ''' <summary>
    ''' Client id handed unchanged to the report constructor.
    ''' </summary>
    Private mIdK As Long

    Public Sub New(ByVal baza As cBaza, ByVal gl As Object, ByVal IdK As Long)
        MyBase.New()

        Glo = gl
        mBaza = baza
        mIdK = IdK

        ' KeyPreview lets the form's own KeyPress handler see Esc before the focused control does.
        Me.KeyPreview = True

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub


    Friend Sub btAnuluj_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btAnuluj.Click
        Me.Close()
    End Sub
    Friend Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        ' Widest range the pickers accept, from their MinDate to their MaxDate.
        txtOd.Value = txtOd.MinDate
        txtDo.Value = txtDo.MaxDate
    End Sub
    Friend Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        txtOd.Text = Now.Date
        txtDo.Text = Now.Date
    End Sub
    ''' <summary>
    ''' Allows only digits, '-' and Backspace (8). Enter (13) is swallowed and sent on as Tab to
    ''' move focus; any other key is swallowed.
    ''' </summary>
    Friend Sub txtOd_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtOd.KeyPress
        If Not ((e.KeyChar >= "0" And e.KeyChar <= "9") Or e.KeyChar = "-" Or Asc(e.KeyChar) = 8) Then
            If Asc(e.KeyChar) = 13 Then
                e.Handled = True
                SendKeys.Send("{TAB}")
            Else
                e.Handled = True
            End If
        End If
    End Sub
    Friend Sub txtDo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDo.KeyPress
        If Not ((e.KeyChar >= "0" And e.KeyChar <= "9") Or e.KeyChar = "-" Or Asc(e.KeyChar) = 8) Then
            If Asc(e.KeyChar) = 13 Then
                e.Handled = True
                SendKeys.Send("{TAB}")
            Else
                e.Handled = True
            End If
        End If
    End Sub
    Friend Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        Dim dat As DateTime = Now.Date
        dat = dat.AddDays(-1)
        txtOd.Text = dat
        txtDo.Text = dat
    End Sub
    ''' <summary>
    ''' Whole previous calendar month, for example on 15 March: dat2 = 15 Mar minus 15 days = last
    ''' day of February, and dat = 1 Mar minus one month = 1 Feb.
    ''' </summary>
    Friend Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        Dim dat As DateTime = Now.Date
        Dim dat2 As DateTime
        dat2 = dat.AddDays(0 - dat.Day)
        dat = dat.AddDays(0 - dat.Day + 1)
        dat = dat.AddMonths(-1)
        txtOd.Text = dat
        txtDo.Text = dat2
    End Sub
    ''' <summary>
    ''' From the first day of the current month up to today.
    ''' </summary>
    Friend Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        Dim dat As DateTime
        Dim dat2 As DateTime = Now.Date
        dat = dat2.AddDays(0 - dat2.Day + 1)
        txtOd.Text = dat
        txtDo.Text = dat2
    End Sub
    ''' <summary>
    ''' Year to date, for example on 15 March: the first line gives 1 Mar, then AddMonths(-(3-1))
    ''' gives 1 Jan.
    ''' </summary>
    Friend Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem7.Click
        Dim dat As DateTime
        Dim dat2 As DateTime = Now.Date
        dat = dat2.AddDays(0 - dat2.Day + 1)
        dat = dat.AddMonths(0 - dat.Month + 1)
        txtOd.Text = dat
        txtDo.Text = dat2
    End Sub
    ''' <summary>
    ''' Presets MenuItem8, 9 and 10 go back 30, 60 and 90 days from today.
    ''' </summary>
    Friend Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        Dim dat As DateTime
        Dim dat2 As DateTime = Now.Date
        dat = dat2.AddDays(-30)
        txtOd.Text = dat
        txtDo.Text = dat2
    End Sub
    Friend Sub MenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem9.Click
        Dim dat As DateTime
        Dim dat2 As DateTime = Now.Date
        dat = dat2.AddDays(-60)
        txtOd.Text = dat
        txtDo.Text = dat2
    End Sub
    Friend Sub MenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem10.Click
        Dim dat As DateTime
        Dim dat2 As DateTime = Now.Date
        dat = dat2.AddDays(-90)
        txtOd.Text = dat
        txtDo.Text = dat2
    End Sub
    ''' <summary>
    ''' Quarter to date, for example on 15 May: 1 May, then (5-1) Mod 3 = 1, so one month back gives
    ''' 1 Apr.
    ''' </summary>
    Friend Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        Dim dat As DateTime
        Dim dat2 As DateTime = Now.Date
        dat = dat2.AddDays(0 - dat2.Day + 1)
        dat = dat.AddMonths(0 - ((dat.Month - 1) Mod 3))
        txtOd.Text = dat
        txtDo.Text = dat2
    End Sub
    ''' <summary>
    ''' Esc (27) closes the form from any control, because KeyPreview is on.
    ''' </summary>
    Private Sub cWyborDaty_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = Chr(27) Then
            Me.Close()
        End If
    End Sub

    Private Sub btWykonaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btWykonaj.Click

        ' The report is built before any dialog, so each cancel path below must dispose it.
        Dim wyd As New wydrukWykresObrotyKlientaKolowy(mBaza, Glo, mIdK, txtOd.Text, txtDo.Text)

        Try

            Dim ww As PrintDocument
            Try
                ww.Dispose()
            Catch
            End Try
            Dim pds As PageSetupDialog
            Try
                pds.Dispose()
            Catch

            End Try
            ww = New PrintDocument
            ' A saved printer name is applied only when it is not empty; otherwise the system
            ' default printer stays.
            If mDanePodstawowe.mParametry.CzyJest("drukspk", mDanePodstawowe.idUzytkownik) <> "" Then ww.PrinterSettings.PrinterName = mDanePodstawowe.mParametry.CzyJest("drukspk", mDanePodstawowe.idUzytkownik)
            ww.DefaultPageSettings.Landscape = mDanePodstawowe.mParametry.CzyJest("drukspklandscape", mDanePodstawowe.idUzytkownik)
            ' Paper size is saved as its Kind. The first size on this printer with that Kind is
            ' used; if none matches, the printer's default stays.
            If mDanePodstawowe.mParametry.CzyJest("drukspkPaperSize", mDanePodstawowe.idUzytkownik) <> 0 Then
                For Each ps As PaperSize In ww.PrinterSettings.PaperSizes
                    If ps.Kind = mDanePodstawowe.mParametry.CzyJest("drukspkPaperSize", mDanePodstawowe.idUzytkownik) Then
                        ww.DefaultPageSettings.PaperSize = ps
                        Exit For
                    End If
                Next
            End If
            pds = New PageSetupDialog
            pds.Document = ww
            Dim mar As New System.Drawing.Printing.Margins
            Dim wart As String
            ' Margins are in hundredths of an inch. An empty or unconvertible saved value falls
            ' back to 100, one inch, for each side.
            wart = mDanePodstawowe.mParametry.CzyJest("lewymargin", mDanePodstawowe.idUzytkownik)
            Try
                If wart <> "" Then
                    mar.Left = wart
                Else
                    mar.Left = 100
                End If
            Catch
                mar.Left = 100
            End Try

            wart = mDanePodstawowe.mParametry.CzyJest("prawymargin", mDanePodstawowe.idUzytkownik)

            Try
                If wart <> "" Then
                    mar.Right = wart
                Else
                    mar.Right = 100
                End If
            Catch
                mar.Right = 100
            End Try
            wart = mDanePodstawowe.mParametry.CzyJest("goramargin", mDanePodstawowe.idUzytkownik)

            Try
                If wart <> "" Then
                    mar.Top = wart
                Else
                    mar.Top = 100
                End If
            Catch

                mar.Top = 100
            End Try
            wart = mDanePodstawowe.mParametry.CzyJest("dolmargin", mDanePodstawowe.idUzytkownik)

            Try
                If wart <> "" Then
                    mar.Bottom = wart
                Else
                    mar.Bottom = 100
                End If
            Catch

                mar.Bottom = 100
            End Try
            ww.DefaultPageSettings.Margins = mar

            ' When printer choice is enabled, the print dialog comes first and a cancel there ends
            ' the action. The page-setup dialog then hides its Printer button, because the printer
            ' is already chosen.
            If mDanePodstawowe.WyborDrukarki Then
                Dim dia As New PrintDialog
                dia.Document = ww
                dia.AllowPrintToFile = False
                Dim dir As DialogResult = dia.ShowDialog
                If dir = DialogResult.Cancel Then
                    wyd.Dispose()
                    Return
                End If
                pds.AllowPrinter = False
            End If
            Dim pr As DialogResult = pds.ShowDialog
            If pr = DialogResult.Cancel Then
                wyd.Dispose()
                Return
            End If
            ' Margins are read back after page setup and each one is saved as CLng(value / 3.94) *
            ' 10. For example, 100 becomes 25.38, then 25, and is saved as 250.
            mar = ww.DefaultPageSettings.Margins
            mDanePodstawowe.mParametry.Zapisz("lewymargin", CStr(CLng(mar.Left / 3.94) * 10), mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("prawymargin", CStr(CLng(mar.Right / 3.94) * 10), mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("goramargin", CStr(CLng(mar.Top / 3.94) * 10), mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("dolmargin", CStr(CLng(mar.Bottom / 3.94) * 10), mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("drukspk", ww.PrinterSettings.PrinterName, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("drukspklandscape", CStr(ww.DefaultPageSettings.Landscape), mDanePodstawowe.idUzytkownik)
            ' Saving the Kind, not the PaperSize object, is what lets the loop above find the size
            ' again next time.
            mDanePodstawowe.mParametry.Zapisz("drukspkPaperSize", ww.DefaultPageSettings.PaperSize.Kind, mDanePodstawowe.idUzytkownik)
            wyd.MdiParent = Glo
            ' Podglad gets the final margins, printer, orientation and paper size before the
            ' window is shown.
            wyd.Podglad(mar, ww.PrinterSettings.PrinterName, ww.DefaultPageSettings.Landscape, ww.DefaultPageSettings.PaperSize)
            wyd.Show()
        Catch ex As Exception
            MsgBox(ex.Message)
            mDanePodstawowe.mParametry.Zapisz("drukspk", "", mDanePodstawowe.idUzytkownik)
            Return
        End Try

    End Sub

    Private Sub frmWDObrotyKlientow_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim cas As DateTime

        cas = Now.Date
        ' The default range runs from one year ago to today.
        txtDo.Text = cas
        cas = cas.AddYears(-1)
        txtOd.Text = cas
    End Sub

    Private Sub btOkres_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btOkres.Click
        ' Opens the preset menu just below and left of the button, at offset (-20, 20) from its
        ' top-left corner.
        Dim pkt As New System.Drawing.Point(-20, 20)
        Me.ContextMenu1.Show(sender, pkt)
    End Sub
End Class
