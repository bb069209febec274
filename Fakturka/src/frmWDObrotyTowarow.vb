''' <summary>
''' Collects a date range and a summing mode for a goods-turnover chart printout, then prepares
''' printing and opens the preview. The range is typed into txtOd/txtDo or filled from a context
''' menu of preset periods opened by btOkres. btWykonaj builds the printout object first, then a
''' PrintDocument from per-user stored printer, orientation, paper-size and margin parameters. It
''' shows the page-setup dialog, and the printer dialog before it when WyborDrukarki is set, saves
''' the confirmed settings back and shows the preview as an MDI child of Glo. mBaza, Glo and mIdK
''' are kept only to be passed on to that printout.
''' </summary>
Public Class frmWDObrotyTowarow
	Inherits System.Windows.Forms.Form
	Dim mBaza As cBaza
	Dim Glo
	Dim mIdK As Long
	Sub New(ByVal baza As cBaza, ByVal gl As Object, ByVal IdK As Long)
		MyBase.New()

		Glo = gl
		mBaza = baza
		mIdK = IdK
		' Lets the form's own KeyPress handler see Escape before the focused control does.
		Me.KeyPreview = True
		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call

	End Sub

	Friend Sub btAnuluj_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btAnuluj.Click
		Me.Close()
	End Sub


	Friend Sub MenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
		' Fills the widest range the two pickers allow.
		txtOd.Value = txtOd.MinDate
		txtDo.Value = txtDo.MaxDate
	End Sub


	Friend Sub MenuItem2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
		txtOd.Text = Now.Date
		txtDo.Text = Now.Date

	End Sub

	Friend Sub txtOd_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtOd.KeyPress
		' Digits, '-' and backspace (code 8) pass through the empty branch. Enter is swallowed and
		' turned into Tab so focus moves on, and every other key is discarded.
		If (e.KeyChar >= "0" And e.KeyChar <= "9") Or e.KeyChar = "-" Or Asc(e.KeyChar) = 8 Then
		ElseIf Asc(e.KeyChar) = Keys.Return Then
			e.Handled = True
			SendKeys.Send("{TAB}")
		Else
			e.Handled = True
		End If
	End Sub

	Friend Sub txtDo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDo.KeyPress
		' Same key filter as txtOd: digits, '-' and backspace pass, Enter becomes Tab, the rest is
		' dropped.
		If (e.KeyChar >= "0" And e.KeyChar <= "9") Or e.KeyChar = "-" Or Asc(e.KeyChar) = 8 Then
		ElseIf Asc(e.KeyChar) = Keys.Return Then
			e.Handled = True
			SendKeys.Send("{TAB}")
		Else
			e.Handled = True
		End If
	End Sub

	Friend Sub MenuItem3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
		Dim dzien As Date = Now.Date
		' Yesterday as both the start and the end of the range.
		dzien = dzien.AddDays(-1)
		txtOd.Text = dzien
		txtDo.Text = dzien
	End Sub

	Friend Sub MenuItem4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
		Dim odtd As Date = Now.Date
		' Going back by the day number lands on the last day of the previous month, e.g. 15 March
		' minus 15 days gives the end of February.
		Dim dodt As Date = odtd.AddDays(-(odtd.Day))
		odtd = odtd.AddDays(-(odtd.Day) + 1)
		' Day one of this month moved back a month, so the range covers the whole previous month.
		odtd = odtd.AddMonths(-1)
		txtOd.Text = odtd
		txtDo.Text = dodt
	End Sub

	Friend Sub MenuItem5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
		Dim odtd, dodt As Date
		dodt = Now.Date
		' From the 1st of the current month up to today.
		odtd = dodt.AddDays(-(dodt.Day) + 1)
		txtOd.Text = odtd
		txtDo.Text = dodt
	End Sub

	Friend Sub MenuItem7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem7.Click
		Dim odtd, dodt As Date
		dodt = Now.Date
		odtd = dodt.AddDays(-(dodt.Day) + 1)
		' Moves back Month-1 months to 1 January, e.g. 1 August goes back 7 months, giving the
		' year so far.
		odtd = odtd.AddMonths(-(odtd.Month) + 1)
		txtOd.Text = odtd
		txtDo.Text = dodt
	End Sub

	Friend Sub MenuItem8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
		Dim odtd, dodt As Date
		dodt = Now.Date
		' Start is 30 days before today, end is today; the 60- and 90-day items work the same way.
		odtd = dodt.AddDays(-30)
		txtOd.Text = odtd
		txtDo.Text = dodt
	End Sub

	Friend Sub MenuItem9_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem9.Click
		Dim odtd, dodt As Date
		dodt = Now.Date
		odtd = dodt.AddDays(-60)
		txtOd.Text = odtd
		txtDo.Text = dodt
	End Sub

	Friend Sub MenuItem10_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem10.Click
		Dim odtd, dodt As Date
		dodt = Now.Date
		odtd = dodt.AddDays(-90)
		txtOd.Text = odtd
		txtDo.Text = dodt
	End Sub

	Friend Sub MenuItem6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
		Dim odtd, dodt As Date
		dodt = Now.Date
		odtd = dodt.AddDays(-(dodt.Day) + 1)
		' Steps back to the first month of the calendar quarter: for August, (8-1) Mod 3 = 1, so
		' the start is 1 July.
		odtd = odtd.AddMonths(-((odtd.Month - 1) Mod 3))
		txtOd.Text = odtd
		txtDo.Text = dodt
	End Sub

	Private Sub cWyborDaty_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
		' Escape closes the form from any control thanks to KeyPreview.
		If e.KeyChar = Chr(Keys.Escape) Then
			Me.Close()

		End If
	End Sub

	Private Sub btWykonaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btWykonaj.Click
		' Created before any dialog, so every cancel path and the Catch below dispose it.
		Dim wyd As New wydrukWykresObrotyTowaru(mBaza, Glo, mIdK, txtOd.Text, txtDo.Text, cbSumowanie.SelectedIndex)
		Try
			Dim pd As System.Drawing.Printing.PrintDocument
			Dim pdi As System.Windows.Forms.PageSetupDialog
			Try
				pd.Dispose()
			Catch
			End Try
			Try
				pdi.Dispose()
			Catch
			End Try
			'----------obsługa marginesów
			pd = New System.Drawing.Printing.PrintDocument
			' An empty stored printer name leaves the system default printer.
			If mDanePodstawowe.mParametry.CzyJest("drukspk", idUzytkownik) <> "" Then
				pd.PrinterSettings.PrinterName = mDanePodstawowe.mParametry.CzyJest("drukspk", idUzytkownik)
			End If
			pd.DefaultPageSettings.Landscape = mDanePodstawowe.mParametry.CzyJest("drukspklandscape", idUzytkownik)
			'ustawianie rozmiaru papieru
			If mDanePodstawowe.mParametry.CzyJest("drukspkPaperSize", idUzytkownik) <> 0 Then
				Dim PaperSize As System.Drawing.Printing.PaperSize
				For Each PaperSize In pd.PrinterSettings.PaperSizes
					If PaperSize.Kind = mDanePodstawowe.mParametry.CzyJest("drukspkPaperSize", idUzytkownik) Then
						pd.DefaultPageSettings.PaperSize = PaperSize
						Exit For
					End If
				Next
			End If

			pdi = New System.Windows.Forms.PageSetupDialog
			pdi.Document = pd
			Dim margins As New System.Drawing.Printing.Margins

			Dim w As String
			w = mDanePodstawowe.mParametry.CzyJest("lewymargin", idUzytkownik)
			' A non-empty stored margin is used as is. An empty value or one that fails conversion
			' falls back to 100, i.e. one inch in hundredths of an inch.
			Try
				If w <> "" Then
					margins.Left = w
				Else
					margins.Left = 100
				End If
			Catch
				margins.Left = 100
			End Try
			w = mDanePodstawowe.mParametry.CzyJest("prawymargin", idUzytkownik)
			Try
				If w <> "" Then
					margins.Right = w
				Else
					margins.Right = 100
				End If
			Catch
				margins.Right = 100
			End Try
			w = mDanePodstawowe.mParametry.CzyJest("goramargin", idUzytkownik)
			Try

				If w <> "" Then
					margins.Top = w
				Else
					margins.Top = 100
				End If

			Catch
				margins.Top = 100
			End Try
			w = mDanePodstawowe.mParametry.CzyJest("dolmargin", idUzytkownik)
			Try
				If w <> "" Then
					margins.Bottom = w
				Else
					margins.Bottom = 100
				End If
			Catch
				margins.Bottom = 100
			End Try

			pd.DefaultPageSettings.Margins = margins
			'----------------------------------------wybor drukarki
			If WyborDrukarki = True Then
				Dim pdd As New System.Windows.Forms.PrintDialog
				pdd.Document = pd
				pdd.AllowPrintToFile = False
				Dim pdr As DialogResult
				pdr = pdd.ShowDialog()
				If pdr = Windows.Forms.DialogResult.Cancel Then
					wyd.Dispose()
					Return
				End If
				' The printer was already chosen, so the page-setup dialog hides its Printer
				' button.
				pdi.AllowPrinter = False
			End If
			Dim pr As DialogResult
			Dim p As System.Drawing.Printing.Margins
			pr = pdi.ShowDialog()
			If pr = System.Windows.Forms.DialogResult.Cancel Then
				wyd.Dispose()
				Exit Sub
			End If
			p = pd.DefaultPageSettings.Margins
			' Margins are rescaled before saving. For example 100 gives 100 / 3.94 = 25.38,
			' rounded to 25, times 10, so 250 is stored.
			mDanePodstawowe.mParametry.Zapisz("lewymargin", CLng(p.Left / 3.94) * 10, idUzytkownik)
			mDanePodstawowe.mParametry.Zapisz("prawymargin", CLng(p.Right / 3.94) * 10, idUzytkownik)
			mDanePodstawowe.mParametry.Zapisz("goramargin", CLng(p.Top / 3.94) * 10, idUzytkownik)
			mDanePodstawowe.mParametry.Zapisz("dolmargin", CLng(p.Bottom / 3.94) * 10, idUzytkownik)
			mDanePodstawowe.mParametry.Zapisz("drukspk", pd.PrinterSettings.PrinterName, idUzytkownik)
			mDanePodstawowe.mParametry.Zapisz("drukspklandscape", pd.DefaultPageSettings.Landscape, idUzytkownik)
			mDanePodstawowe.mParametry.Zapisz("drukspkPaperSize", pd.DefaultPageSettings.PaperSize.Kind, idUzytkownik)
			wyd.MdiParent = Glo
			' The preview gets the confirmed margins, printer, orientation and paper size before
			' it is shown.
			wyd.Podglad(p, pd.PrinterSettings.PrinterName, pd.DefaultPageSettings.Landscape, pd.DefaultPageSettings.PaperSize)
			wyd.Show()
		Catch ex As Exception
			wyd.Dispose()
			MsgBox(ex.Message)
			' Clearing the stored printer name makes the next attempt start from the default
			' printer.
			mDanePodstawowe.mParametry.Zapisz("drukspk", "", idUzytkownik)
		End Try
	End Sub

	Private Sub frmWDObrotyKlientow_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Dim dzien As Date = Now.Date
		' Opens with the last year up to today and summing option index 1 selected.
		txtDo.Text = dzien
		dzien = dzien.AddYears(-1)
		txtOd.Text = dzien
		cbSumowanie.SelectedIndex = 1
	End Sub

	Private Sub btOkres_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOkres.Click
		Dim p As New System.Drawing.Point(-20, 20)
		' Shows the preset-period menu at an offset relative to the clicked button.
		ContextMenu1.Show(sender, p)
	End Sub

End Class
