' Lists the documents whose type belongs to the document types with rodzaj 4, loaded through an
' ADODB recordset into the DataSet table "Customers" and shown in the DataGrid Tabelka. Typed keys
' build a search text that becomes a RowFilter, and add, edit and double-click all reuse one
' shared editor form kept in Glo.mDokumentGw. Window geometry and column widths are saved per user
' through mDanePodstawowe.mParametry on close and read back on load. The mail command loads dok,
' Firma, Poz and, for corrections, Dokk and Pozk into fields, and only then calls Drukuj, which
' reads them to build the HTML body and Tytul.
Option Explicit On
Imports VB = Microsoft.VisualBasic
Public Class frmListaDokGw
	Inherits System.Windows.Forms.Form
	Private mBaza As cBaza
	''' <summary>
	''' Set to True while lbSzukaj has focus. KeyPress then skips building its own search text,
	''' because lbSzukaj_KeyUp takes the text from the box instead.
	''' </summary>
	Dim Sz As Boolean
	''' <summary>
	''' Late-bound object passed to the constructor. The code reads its conect connection and its
	''' shared editor slot mDokumentGw from it, and also sets it as MdiParent.
	''' </summary>
	Private Glo
	''' <summary>
	''' Replaced on every NoweDane. Its "Customers" table feeds the grid and is the target of the
	''' search filter and of the edge checks in KeyUp.
	''' </summary>
	Dim myDataSet As DataSet
	''' <summary>
	''' Search text built from keystrokes. The czas timer clears it once typing stops.
	''' </summary>
	Private mSzukana As String
	''' <summary>
	''' Form-level document read by Drukuj; only MenuItem18_Click assigns it. The other handlers
	''' declare a local dok that hides this field.
	''' </summary>
	Dim dok As cDok
	Dim mSzukana2 As String
	Private strony As Byte
	Private Html As String
	Private Tytul As String
	Private mTyp As Long
	Private Id As Long
	Private _currentPageK As Long
	''' <summary>
	''' suma, sumavat and nazwavat are parallel arrays. Index k holds the net sum, the VAT sum and
	''' the VAT rate name for one rate. Pozycje and Pozycjek grow them and Drukuj prints them as the
	''' per-rate breakdown.
	''' </summary>
	Private suma(1) As Decimal
	Private sumavat(1) As Decimal
	Private nazwavat(1) As String
	''' <summary>
	''' InitializeComponent has to run before NoweDane, which binds Tabelka. StylTabeli runs after
	''' the data so its "Customers" style maps onto the bound table. KeyPreview lets the form's
	''' KeyDown and KeyPress see keys typed while the grid has focus.
	''' </summary>
	Public Sub New(ByVal baza As cBaza, ByVal gl As Object)
		mBaza = baza
		Glo = gl
		myDataSet = New DataSet("myDataSet")
		InitializeComponent()
		NoweDane()
		StylTabeli()
		KeyPreview = True

	End Sub

	''' <summary>
	''' Reloads the list, newest first: it sorts by wyst descending and then nr descending. The
	''' aliases data and kontrahent are the column names that StylTabeli maps and that Szukaj
	''' filters on.
	''' </summary>
	Public Sub NoweDane()
		Dim rs As New ADODB.Recordset
		Dim objAdoDatasetCommand As New System.Data.OleDb.OleDbDataAdapter()
		rs.Open("select id,nazwa,sprz as data,nazwak as kontrahent,nip from dok where typ in (select id from typdok where rodzaj=4) order by wyst desc, nr desc ", Glo.conect)

		Try
			' A fresh DataSet each time, so Fill builds a new "Customers" table instead of adding
			' rows to the old one.
			myDataSet = New DataSet()
		Catch
		End Try
		' This OleDbDataAdapter.Fill overload takes an ADO Recordset and copies its rows into a
		' table named "Customers". That name must match the MappingName in StylTabeli and the
		' lookups in Szukaj and Tabelka_KeyUp.
		objAdoDatasetCommand.Fill(myDataSet, rs, "Customers")
		Tabelka.Focus()
		Tabelka.SetDataBinding(myDataSet, "Customers") ' Bind datagrid to "Customers" table

	End Sub


	Private Sub btDrukuj_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btDrukuj.Click
		' The offset is relative to the button, so the menu opens 20 pixels left of it and 42
		' pixels below its top edge.
		Dim punkt As New Point(-20, 42)

		ContextMenu1.Show(CType(sender, Control), punkt)
	End Sub

	Private Sub btDodaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDodaj.Click
		DodajC()
	End Sub
	''' <summary>
	''' Looks up the type id for skrot "GW", then shows the shared editor for a new document of that
	''' type. Typ and Wywolanie are set before Show and odpal, and this list is passed as Wywolanie.
	''' </summary>
	Private Sub DodajC()
		Dim tpz As New cTypDok(mBaza)
		Dim tp As Long
		tpz.Skrot = "GW"
		tpz.CzyJest()
		tp = tpz.Id
		Try
			' Glo is late-bound. If mDokumentGw is Nothing, reading IsDisposed throws and the
			' Catch branch builds a new editor with the same settings. A disposed editor is
			' replaced here instead.
			If (Glo.mDokumentGw.IsDisposed = True) Then
				Glo.mDokumentgw = Nothing
				Glo.mDokumentgw = New frmDokumentGw(mBaza, Glo)
				Glo.mDokumentgw.Wywolanie = Me
				Glo.mDokumentgw.MdiParent = Glo
			End If
			Glo.mDokumentgw.Wywolanie = Me
			Glo.mDokumentgw.MdiParent = Glo
			Glo.mDokumentgw.Typ = tp
			Glo.mDokumentgw.Show()
			Glo.mDokumentgw.Focus()
			Glo.mdokumentgw.odpal()
		Catch
			Glo.mDokumentgw = New frmDokumentGw(mBaza, Glo)
			Glo.mDokumentgw.Wywolanie = Me
			Glo.mDokumentgw.Typ = tp
			Glo.mDokumentgw.MdiParent = Glo
			Glo.mDokumentgw.Show()
			Glo.mdokumentgw.odpal()
		End Try
	End Sub


	Private Sub btUsun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btUsun.Click
		UsunC()
	End Sub
	''' <summary>
	''' Deletes the selected document after a Yes/No question. It stops when no row is current
	''' (CurrentRowIndex -1) or when column 0, the hidden id, gives 0 through Val, which is also
	''' what a non-numeric value gives.
	''' </summary>
	Private Sub UsunC()

		If Tabelka.CurrentRowIndex < 0 Then Exit Sub
		If Val(Tabelka(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
		Beep()
		If MessageBox.Show("Czy jesteś pewien, że chcesz usunąć wybrany dokument " & Tabelka(Tabelka.CurrentRowIndex, 1) & "?", "Pytanie", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
			Dim dok As New cDok(mBaza)
			' dok is loaded with the row's record before Usun is called with the same id. The list
			' is reloaded only when Usun returns True.
			dok.CzyJest(Val(Tabelka(Tabelka.CurrentRowIndex, 0)))
			If dok.Usun(Val(Tabelka(Tabelka.CurrentRowIndex, 0))) = True Then NoweDane()
		End If

	End Sub

	''' <summary>
	''' Public reload: it queries again and rebuilds the style, so saved column widths are read
	''' again.
	''' </summary>
	Public Sub Odswierz()
		NoweDane()
		StylTabeli()
	End Sub


	Private Sub Tabelka_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tabelka.CurrentCellChanged
		' Highlights the whole row whenever the current cell moves, keeping one visible selection.
		Tabelka.Select(Tabelka.CurrentRowIndex)

	End Sub

	Private Sub btEdycja_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btEdycja.Click
		EdytujC()
	End Sub

	''' <summary>
	''' Opens the selected document in the shared editor. This works like DodajC, but it sets ID
	''' instead of Typ and parents the editor to mDanePodstawowe._MDI. ID is set again after the
	''' disposed check, so a live editor also switches to the chosen row before Show and odpal.
	''' </summary>
	Private Sub EdytujC()
		If Tabelka.CurrentRowIndex < 0 Then Exit Sub
		If Val(Tabelka(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
		Dim dok As New cDok(mBaza)
		dok.CzyJest(Val(Tabelka(Tabelka.CurrentRowIndex, 0)))
		Try
			If (Glo.mDokumentgw.IsDisposed = True) Then
				Glo.mDokumentgw = Nothing
				Glo.mDokumentgw = New frmDokumentGw(mBaza, Glo)
				Glo.mDokumentgw.ID = Val(Tabelka(Tabelka.CurrentRowIndex, 0))
			End If
			Glo.mDokumentgw.Wywolanie = Me
			Glo.mDokumentgw.MdiParent = mDanePodstawowe._MDI

			Glo.mDokumentgw.ID = Val(Tabelka(Tabelka.CurrentRowIndex, 0))

			Glo.mDokumentgw.Show()
			Glo.mdokumentgw.odpal()

			Glo.mDokumentgw.Focus()
		Catch
			Glo.mDokumentgw = New frmDokumentGw(mBaza, Glo)
			Glo.mDokumentgw.Wywolanie = Me
			Glo.mDokumentgw.MdiParent = mDanePodstawowe._MDI
			Glo.mDokumentgw.ID = Val(Tabelka(Tabelka.CurrentRowIndex, 0))
			Glo.mDokumentgw.Show()
			Glo.mdokumentgw.odpal()
		End Try
	End Sub

	''' <summary>
	''' Builds a print preview for the selected id. The window is shown only when Podglad returns
	''' True.
	''' </summary>
	Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
		If Tabelka.CurrentRowIndex < 0 Then Exit Sub
		If Val(Tabelka(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
		Dim danePodglad As wydrukGW
		Dim wartosc As Boolean
		danePodglad = New wydrukGW(mBaza, Val(Tabelka(Tabelka.CurrentRowIndex, 0)), Glo)
		danePodglad.MdiParent = Glo
		wartosc = danePodglad.Podglad
		If wartosc = True Then
			danePodglad.Show()
		End If
	End Sub

	''' <summary>
	''' Prints the selected document through wydrukGW.Drukuj without showing the preview window.
	''' </summary>
	Private Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem7.Click
		If Tabelka.CurrentRowIndex < 0 Then Exit Sub
		If Val(Tabelka(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
		Dim danePodglad As New wydrukGW(mBaza, Val(Tabelka(Tabelka.CurrentRowIndex, 0)), Glo)
		danePodglad.MdiParent = Glo
		danePodglad.Drukuj()
	End Sub

	''' <summary>
	''' At the first row on Up, or the last visible row on Down, the row is selected again so the
	''' highlight stays. The count comes from DefaultView, so it follows the current filter.
	''' </summary>
	Private Sub Tabelka_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Tabelka.KeyUp
		If myDataSet.Tables.Count < 1 Then Exit Sub
		If e.KeyCode = System.Windows.Forms.Keys.Up Then
			If Tabelka.CurrentRowIndex = 0 Then
				Tabelka.Select(0)
			End If
		End If
		If e.KeyCode = System.Windows.Forms.Keys.Down Then
			If Tabelka.CurrentRowIndex >= 0 And Tabelka.CurrentRowIndex = myDataSet.Tables("Customers").DefaultView.Count - 1 Then
				Tabelka.Select(myDataSet.Tables("Customers").DefaultView.Count - 1)
			End If
		End If
	End Sub
	''' <summary>
	''' Filters the grid with the text from lbSzukaj: nip and nazwa must start with it, kontrahent
	''' must contain it. For example, "AB" gives nip like 'AB%' or nazwa like 'AB%' or kontrahent
	''' like '%AB%'. The text goes through frmListaTowarow.EscapeLike before it is put into the
	''' filter string.
	''' </summary>
	Private Sub Szukaj()
		Dim sortColumn As String = "nazwa"
		mSzukana2 = mSzukana

		Dim szukanyTekst As String = frmListaTowarow.EscapeLike(lbSzukaj.Text)
		myDataSet.Tables("Customers").DefaultView.RowFilter = "nip like '" & szukanyTekst & "%' or nazwa like '" & szukanyTekst & "%' or kontrahent like '%" & szukanyTekst & "%'"

		' The grid is rebound to the filtered DefaultView, so the row indexes used by the other
		' handlers refer to filtered rows.
		Tabelka.DataSource = myDataSet.Tables("Customers").DefaultView
	End Sub


	''' <summary>
	''' Same flow as EdytujC. Focus is called before odpal here, while EdytujC calls it after.
	''' </summary>
	Private Sub Tabelka_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tabelka.DoubleClick
		If Tabelka.CurrentRowIndex < 0 Then Exit Sub
		If Val(Tabelka(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
		If Tabelka.CurrentRowIndex < 0 Then Exit Sub
		If Val(Tabelka(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
		Dim dok As New cDok(mBaza)
		dok.CzyJest(Val(Tabelka(Tabelka.CurrentRowIndex, 0)))
		Try
			If (Glo.mDokumentgw.IsDisposed = True) Then
				Glo.mDokumentgw = Nothing
				Glo.mDokumentgw = New frmDokumentGw(mBaza, Glo)
				Glo.mDokumentgw.ID = Val(Tabelka(Tabelka.CurrentRowIndex, 0))
			End If
			Glo.mDokumentgw.Wywolanie = Me
			Glo.mDokumentgw.MdiParent = mDanePodstawowe._MDI
			' Double-click always loads the selected row's id into the shared editor.
			Glo.mDokumentgw.ID = Val(Tabelka(Tabelka.CurrentRowIndex, 0))
			Glo.mDokumentgw.Show()
			Glo.mDokumentGw.Focus()
			Glo.mDokumentGw.odpal()
		Catch
			Glo.mDokumentGw = New frmDokumentGw(mBaza, Glo)
			Glo.mDokumentGw.Wywolanie = Me
			Glo.mDokumentGw.MdiParent = mDanePodstawowe._MDI
			Glo.mDokumentGw.ID = Val(Tabelka(Tabelka.CurrentRowIndex, 0))
			Glo.mDokumentGw.Show()
			Glo.mDokumentGw.odpal()
		End Try

	End Sub

	''' <summary>
	''' Restores the size and position saved for the current user. A width of 200 or less becomes
	''' 600 and a height of 50 or less becomes 500. For example, a first run with nothing stored, or
	''' a stored width of 150, opens at 600 wide.
	''' </summary>
	Private Sub frmListaDokGw_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		With Me
			.Height = mDanePodstawowe.mParametry.CzyJest("heightGW", mDanePodstawowe.idUzytkownik)
			.Width = mDanePodstawowe.mParametry.CzyJest("widthGW", mDanePodstawowe.idUzytkownik)
			.Left = mDanePodstawowe.mParametry.CzyJest("leftGW", mDanePodstawowe.idUzytkownik)
			.Top = mDanePodstawowe.mParametry.CzyJest("topGW", mDanePodstawowe.idUzytkownik)
			If Me.Width <= 200 Then .Width = 600
			If Me.Height <= 50 Then .Height = 500
		End With
	End Sub

	''' <summary>
	''' Saves geometry and the widths of grid columns 1 to 4 under GW1 to GW4. Column 0 is the
	''' hidden id. The Exit Sub leaves the whole handler, so when the window is maximized or
	''' minimized nothing is saved, not even the column widths.
	''' </summary>
	Private Sub frmListaDokGw_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
		If Me.WindowState <> FormWindowState.Normal Then Exit Sub
		With Me
			mDanePodstawowe.mParametry.Zapisz("heightGW", .Height, mDanePodstawowe.idUzytkownik)
			mDanePodstawowe.mParametry.Zapisz("widthGW", .Width, mDanePodstawowe.idUzytkownik)
			mDanePodstawowe.mParametry.Zapisz("leftGW", .Left, mDanePodstawowe.idUzytkownik)
			mDanePodstawowe.mParametry.Zapisz("topGW", .Top, mDanePodstawowe.idUzytkownik)
		End With
		mDanePodstawowe.mParametry.Zapisz("GW1", Tabelka.TableStyles(0).GridColumnStyles(1).Width, mDanePodstawowe.idUzytkownik)
		mDanePodstawowe.mParametry.Zapisz("GW2", Tabelka.TableStyles(0).GridColumnStyles(2).Width, mDanePodstawowe.idUzytkownik)
		mDanePodstawowe.mParametry.Zapisz("GW3", Tabelka.TableStyles(0).GridColumnStyles(3).Width, mDanePodstawowe.idUzytkownik)
		mDanePodstawowe.mParametry.Zapisz("GW4", Tabelka.TableStyles(0).GridColumnStyles(4).Width, mDanePodstawowe.idUzytkownik)
	End Sub

	''' <summary>
	''' Builds the only table style: a hidden id column followed by Numer, Data wyst., Kontrahent
	''' and NIP. Every handler reads the id through Tabelka(row, 0), so the id column must stay
	''' first. On Error Resume Next skips any failing step and keeps going with the next one.
	''' </summary>
	Private Sub StylTabeli()
		Dim StylKolumnABC As DataGridTextBoxColumn
		Dim StylKolumnABD As DataGridTextBoxColumn
		Dim StylKolumnABE As DataGridTextBoxColumn
		Dim StylKolumnCDD As DataGridLabelColumn
		Dim StylKolumnCDE As DataGridLabelColumn
		Dim StylKolumnCDF As DataGridLabelColumn
		Dim StylKolumnCDG As DataGridLabelColumn
		Dim StylKolumnCDq As DataGridLabelColumn

		On Error Resume Next
		Dim CustTableStyle As New DataGridTableStyle
		CustTableStyle.MappingName = "Customers"
		' The alternating grey background depends on a global option.
		If mDanePodstawowe.KolowanieTabeli = True Then
			CustTableStyle.AlternatingBackColor = Color.LightGray
		End If
		' The grid is read-only. Changes go through the editor form or direct SQL.
		CustTableStyle.ReadOnly = True
		CustTableStyle.RowHeadersVisible = False
		StylKolumnCDq = New DataGridLabelColumn
		StylKolumnCDq.MappingName = "id"
		StylKolumnCDq.HeaderText = "id"
		' A width of 0 hides the id column but keeps it at index 0.
		StylKolumnCDq.Width = 0
		CustTableStyle.GridColumnStyles.Add(StylKolumnCDq)
		StylKolumnCDD = New DataGridLabelColumn
		StylKolumnCDD.MappingName = "nazwa"
		StylKolumnCDD.HeaderText = "Numer"
		StylKolumnCDD.NullText = ""
		' A saved width is used only if it is positive. For example, a stored GW1 of 140 gives
		' 140, while 0 or nothing stored falls back to 100.
		If mDanePodstawowe.mParametry.CzyJest("GW1", mDanePodstawowe.idUzytkownik) > 0 Then
			StylKolumnCDD.Width = mDanePodstawowe.mParametry.CzyJest("GW1", mDanePodstawowe.idUzytkownik)
		Else
			StylKolumnCDD.Width = 100
		End If
		CustTableStyle.GridColumnStyles.Add(StylKolumnCDD)
		StylKolumnCDE = New DataGridLabelColumn
		StylKolumnCDE.MappingName = "data"
		StylKolumnCDE.HeaderText = "Data wyst."
		If mDanePodstawowe.mParametry.CzyJest("GW2", mDanePodstawowe.idUzytkownik) > 0 Then
			StylKolumnCDE.Width = mDanePodstawowe.mParametry.CzyJest("GW2", mDanePodstawowe.idUzytkownik)
		Else
			StylKolumnCDE.Width = 100
		End If
		StylKolumnCDE.NullText = ""
		CustTableStyle.GridColumnStyles.Add(StylKolumnCDE)
		StylKolumnCDF = New DataGridLabelColumn
		StylKolumnCDF.MappingName = "kontrahent"
		StylKolumnCDF.HeaderText = "Kontrahent"
		If mDanePodstawowe.mParametry.CzyJest("GW3", mDanePodstawowe.idUzytkownik) > 0 Then
			StylKolumnCDF.Width = mDanePodstawowe.mParametry.CzyJest("GW3", mDanePodstawowe.idUzytkownik)
		Else
			' Kontrahent defaults wider (250) than the other columns (100).
			StylKolumnCDF.Width = 250
		End If
		StylKolumnCDF.NullText = ""
		CustTableStyle.GridColumnStyles.Add(StylKolumnCDF)
		StylKolumnCDG = New DataGridLabelColumn
		StylKolumnCDG.MappingName = "nip"
		StylKolumnCDG.HeaderText = "NIP"
		If mDanePodstawowe.mParametry.CzyJest("GW4", mDanePodstawowe.idUzytkownik) > 0 Then
			StylKolumnCDG.Width = mDanePodstawowe.mParametry.CzyJest("GW4", mDanePodstawowe.idUzytkownik)
		Else
			StylKolumnCDG.Width = 100
		End If
		StylKolumnCDG.NullText = ""
		CustTableStyle.GridColumnStyles.Add(StylKolumnCDG)

		' The styles are cleared before adding, so repeated calls through Odswierz leave exactly
		' one style with the "Customers" mapping.
		Tabelka.TableStyles.Clear()
		Tabelka.TableStyles.Add(CustTableStyle)
	End Sub

	''' <summary>
	''' Flips the zaplacony flag of the selected document with an UPDATE on its id, writing '0' when
	''' dok.Zaplacony is True and '1' otherwise. The grid cell in column 7 is written only when the
	''' style has more than 7 columns. With the five columns StylTabeli builds, only the database
	''' changes.
	''' </summary>
	Private Sub MenuItem12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem12.Click
		If Tabelka.CurrentRowIndex < 0 Then Exit Sub
		Dim dok As New cDok(mBaza)
		Dim s As String
		dok.CzyJest(Val(Tabelka(Tabelka.CurrentRowIndex, 0)))
		If dok.Zaplacony = True Then
			s = "update dok set zaplacony='" & 0 & "' "
			If Tabelka.TableStyles(0).GridColumnStyles.Count > 7 Then Tabelka(Tabelka.CurrentRowIndex, 7) = 0
			s &= " where id=" & dok.Id
		Else
			s = "update dok set zaplacony='" & 1 & "' "
			If Tabelka.TableStyles(0).GridColumnStyles.Count > 7 Then Tabelka(Tabelka.CurrentRowIndex, 7) = 1
			s &= " where id=" & dok.Id
		End If
		mBaza.wykonajSQL(s)
	End Sub

	''' <summary>
	''' Prints the selected document through cHtml.
	''' </summary>
	Private Sub MenuItem14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem14.Click
		If Tabelka.CurrentRowIndex < 0 Then Exit Sub
		If Val(Tabelka(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
		Dim danePodglad As New cHtml(mBaza, Val(Tabelka(Tabelka.CurrentRowIndex, 0)), Glo)
		danePodglad.Drukuj()
	End Sub

	''' <summary>
	''' Fires only after a pause in typing, because KeyPress restarts the timer on every key. It
	''' empties the search text and label, then stops itself until the next key.
	''' </summary>
	Private Sub czas_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles czas.Tick
		mSzukana = ""
		lbSzukaj.Text = ""
		czas.Enabled = False
	End Sub



	''' <summary>
	''' Needs a valid selected row, then opens a new GW document the same way as btDodaj.
	''' </summary>
	Private Sub MenuItem15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem15.Click
		If Tabelka.CurrentRowIndex < 0 Then Exit Sub
		If Val(Tabelka(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
		DodajC()

	End Sub

	''' <summary>
	''' Opens the second menu at the same offset used for the print menu.
	''' </summary>
	Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
		Dim punkt As New Point(-20, 42)

		ContextMenu3.Show(CType(sender, Control), punkt)
	End Sub

	''' <summary>
	''' Emails the selected document as HTML to the contractor's address and shows a message when
	''' the address is empty. The order matters: dok, Firma and Poz must be loaded before Drukuj,
	''' and for KFZ documents Dokk and Pozk must be loaded too.
	''' </summary>
	Private Sub MenuItem18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem18.Click
		If Tabelka.CurrentRowIndex < 0 Then Exit Sub
		If Val(Tabelka(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
		dok = New cDok(mBaza)
		dok.CzyJest(Val(Tabelka(Tabelka.CurrentRowIndex, 0)))
		Dim kontr As New cKontrahent(mBaza)
		kontr.Id = dok.IdK
		kontr.CzyJest()
		If kontr.Email <> "" Then
			Poz = New cPozycja(mBaza)
			Firma = New cFirma(mBaza)
			Firma.Odswierz()
			Poz.NrDok = dok.Id
			Poz.CzyJest()
			Poz.Poczatek()
			' A first pass over the positions only sets _Rabat and _Pkwiu. Nothing is printed in
			' this pass.
			While Not Poz.CzyKoniec = True
				If Poz.Rabat > 0 Then _Rabat = True
				If Poz.Pkwiu <> "" Then _Pkwiu = True
				Poz.Nastepny()
			End While
			' Poczatek is called again after the scan, so Drukuj's loop, which runs until
			' CzyKoniec, starts where this scan started.
			Poz.Poczatek()
			Dim tpz As New cTypDok(mBaza)
			Dim tp As Long
			tpz.Skrot = "KFZ"
			tpz.CzyJest()
			tp = tpz.Id
			' For KFZ documents, the document named in Skorygowany is loaded into Dokk, with its
			' positions in Pozk. Drukuj prints both position sets.
			If dok.Typ = tp Then
				Dokk = New cDok(mBaza)
				Pozk = New cPozycja(mBaza)
				Dokk.CzyJest(dok.Skorygowany)
				Pozk.NrDok = Dokk.Id
				Pozk.CzyJest()
			End If
			' Drukuj only appends with &=, so Html has to be emptied first. Otherwise a second
			' mail would carry the previous document as well.
			Html = ""
			Drukuj()
			Dim mailB As Object = "mailto:" & kontr.Email & "?Subject=" & Tytul & "&body=" & Mid(Html, 1900, 1000)
			Dim MyMail As New System.Web.Mail.MailMessage
			System.Web.Mail.SmtpMail.SmtpServer = "elvetor.example"

			MyMail.From = Firma.Email
			MyMail.To = kontr.Email 'The email-adress the mail is sent to
			MyMail.Subject = Tytul ' The Subject of the mail
			' The body is the full HTML page from Drukuj and the subject is Tytul, which Drukuj
			' also sets. That is why both come after the Drukuj call.
			MyMail.Body = Html ' The message Body 
			MyMail.BodyFormat = System.Web.Mail.MailFormat.Html
			System.Web.Mail.SmtpMail.Send(MyMail)

		Else
			MsgBox("Nie można wysłać maila. Brak adresu")
		End If
	End Sub
	''' <summary>
	''' Dokk is the corrected document and Pozk its positions. Poz holds the positions of dok. All
	''' of them are shared between MenuItem18_Click, Drukuj, Pozycje and Pozycjek.
	''' </summary>
	Private Dokk As cDok
	Private Poz As cPozycja
	Private Pozk As cPozycja
	Private Firma As cFirma
	''' <summary>
	''' Running row numbers passed to Pozycje and Pozycjek. Drukuj resets them to 0 at its start.
	''' </summary>
	Private Lp, Lpk As Long
	Private _Podpis As Boolean
	Private _Opis As Boolean
	Private _Razem As Boolean
	Private _WtymVat As Boolean
	Private _Oryginal As Long
	Private _Przesuniecie As Long
	Private currentLine As Long
	Private _Rabat As Boolean
	Private _Pkwiu As Boolean
	Private Przelew As wydrukPrzelewunaPaczke
	''' <summary>
	''' Appends one HTML invoice page to Html: header, title, a reference to the corrected document
	''' for KFZ, seller and buyer, position rows, totals, a per-rate breakdown and the payment
	''' footer. The caller must have loaded dok, Firma and Poz, plus Dokk and Pozk for KFZ
	''' documents.
	''' </summary>
	Public Sub Drukuj()
		Lp = 0 : Lpk = 0
		Html &= "<html>"
		Html &= "<head>"
		Html &= "<meta http-equiv=Content-Language content=pl>"
		Html &= "<meta http-equiv=Content-Type content=text/html; charset=windows-1250>"
		Dim tp As Long
		Dim s As String
		Dim tpz As New cTypDok(mBaza)
		' tpz is first loaded by dok.Typ to get the name used in the page title and heading.
		tpz.CzyJest(dok.Typ)
		Html &= "<title>" & tpz.Nazwa & "</title>"

		Html &= "<style type=text/css>"
		Html &= "<!--"
		Html &= ".tmp{}"
		Html &= ""
		Html &= ".faktura {width:695;height:695;background-color:#ffffff;}"
		Html &= ".faktura td{color:black;font-size:10px;}"
		Html &= ".faktura th{color:black;font-size:10;font-weight:bold;border:1px solid black;}"
		Html &= ""
		Html &= ".faktura .naglowek{height:60;font-size:10px;}"
		Html &= ".faktura .tytul {height:20;}"
		Html &= ".faktura .tytul hr{height:8; color:#E5E5E5;}"
		Html &= ".faktura .dane{height:130;font-size:10px;}"
		Html &= ".faktura .podsumowanie{height:130;font-size:10px;}"
		Html &= ""
		Html &= ".faktura .bordered {border:1px solid black;}"
		Html &= ".faktura .text_opis {font-size:11;font-weight:bold;}"
		Html &= ".faktura .text_wartosc {font-size:10;}"
		Html &= "--></style>"
		Html &= "</head>"
		Html &= "<body bgcolor=#ffffff>"
		Html &= "<table class=faktura align=center cellpadding=10 hspace=0 style=margin-left:0;margin-right:0;>"
		Html &= "<tr class=naglowek>"
		Html &= "<td width=100% valign=top>"
		Html &= "<table class=naglowek width=100% cellpadding=10>"
		Html &= "<tr>"
		Html &= "<td valign=top>"
		Html &= "Miejsce wystawienia: " & dok.Miejsce & "<BR>"
		Html &= "Data wystawienia: " & dok.Wyst & "<BR>"
		Html &= "Data sprzedaży: " & dok.Sprz & "<BR>"
		Html &= "</td>"
		Html &= "<td align=right valign=middle>ORYGINAŁ / KOPIA</td>"
		Html &= "</tr>"
		Html &= "</table>"
		Html &= "</td>"
		Html &= "</tr>"
		Html &= "<TR class=tytul>"
		Html &= "<td width=100% valign=top>"
		Html &= "<table class=tytul width=100% cellpadding=5>"
		Html &= "<tr>"
		Html &= "<td width=20%><hr height=5 color=black width=100%>"
		Html &= "</td>"
		Html &= "<td align=center><font size=+1><b>" & tpz.Nazwa & " Nr " & dok.Nazwa & "</b></font></td>"
		' Tytul is stored here so the mail code can use it as the subject.
		Tytul = tpz.Nazwa & " Nr " & dok.Nazwa
		Html &= "<td width=20%><hr height=5 color=black width=100%>"
		Html &= "</td>"
		Html &= "</tr>"
		Html &= "</table>"
		Html &= "</td>"
		Html &= "</TR>"
		' The same tpz is reused, this time looked up by skrot "KFZ". From here on tp is the KFZ
		' type id, and every correction branch below compares dok.Typ with it.
		tpz.Skrot = "KFZ"
		tpz.CzyJest()
		tp = tpz.Id
		If dok.Typ = tp Then
			Html &= "<TR class=tytul>"
			Html &= "<td width=100% valign=top>"
			Html &= "<table class=tytul width=100% cellpadding=5>"
			Html &= "<tr>"
			Html &= "<td align=center>numer i data dokumentu korygowanego: " & Dokk.Nazwa & ", " & Dokk.Sprz & "</td>"
			Html &= "</tr>"
			Html &= "</table>"
			Html &= "</td>"
			Html &= "</TR>"
		End If

		Html &= "<tr class=dane>"
		Html &= "<td width=100% valign=top>"
		Html &= "<table width=100% class=dane>"
		Html &= "<tr>"
		Html &= "<td colspan=4><b>SPRZEDAWCA</b><hr width=100%>"
		Html &= "</td>"
		Html &= "</tr>"
		Html &= "<tr>"
		Html &= "<td width=10% align=right><font class=text_opis>nazwa : </font>"
		Html &= "</td>"
		Html &= "<td width=63%><font class=text_wartosc>" & Firma.Nazwa & "</font></td>"
		Html &= "<td width=10% align=right><font class=text_opis>NIP : </font>"
		Html &= "</td>"
		Html &= "<td><font class=text_wartosc>" & Firma.Nip & "</font></td>"
		Html &= "</tr>"
		Html &= "<tr>"
		Html &= "<td width=10% align=right><font class=text_opis>adres : </font>"
		Html &= "</td>"
		Html &= "<td width=63%><font class=text_wartosc>" & Firma.KodPoczt & " " & Firma.Miejscowosc & ", " & Firma.Ulica & "</font></td>"
		Html &= "<td width=10% align=right><font class=text_opis>REGON : </font>"
		Html &= "</td>"
		Html &= "<td><font class=text_wartosc>" & Firma.Regon & "</font></td>"
		Html &= "</tr>"
		Html &= "<tr>"
		Html &= "<td width=10% align=right><font class=text_opis>bank : </font>"
		Html &= "</td>"
		Html &= "<td width=63%><font class=text_wartosc>" & Firma.Bank & "</font></td>"
		Html &= "<td width=10% align=right><font class=text_opis>tel. : </font>"
		Html &= "</td>"
		Html &= "<td><font class=text_wartosc>" & Firma.Tel1 & "</font></td>"
		Html &= "</tr>"
		Html &= "<tr>"
		Html &= "<td width=10% align=right><font class=text_opis>nr konta : </font>"
		Html &= "</td>"
		Html &= "<td width=63%><font class=text_wartosc>" & Firma.Nr & "</font></td>"
		Html &= "<td width=10% align=right><font class=text_opis>fax. : </font>"
		Html &= "</td>"
		Html &= "<td><font class=text_wartosc>" & Firma.Fax & "</font></td>"
		Html &= "</tr>"
		Html &= "<tr>"
		Html &= "<td colspan=4 height=20></td>"
		Html &= "</tr>"
		Html &= "<tr>"
		Html &= "<td colspan=4><b>NABYWCA</b><hr width=100%>"
		Html &= "</td>"
		Html &= "</tr>"
		Html &= "<tr>"
		Html &= "<td width=10% align=right><font class=text_opis>nazwa : </font>"
		Html &= "</td>"
		Html &= "<td width=63%><font class=text_wartosc>" & dok.NazwaK & " "
		Html &= "</font>"
		Html &= "</td>"
		Html &= "<td width=10% align=right><font class=text_opis>NIP : </font>"
		Html &= "</td>"
		s = ""
		' A non-empty Nip2 is printed in front of the NIP, separated by a space.
		If dok.Nip2 <> "" Then
			s = dok.Nip2 & " "
		End If
		Html &= "<td><font class=text_wartosc>" & s & dok.Nip & "</font></td>"
		Html &= "</tr>"
		Html &= "<tr>"
		Html &= "<td width=10% align=right><font class=text_opis>adres : </font>"
		Html &= "</td>"
		Html &= "<td width=63%><font class=text_wartosc>" & dok.KodPoczt & " " & dok.Miasto & "," & dok.Ulica & "</font></td>"
		Html &= "<td width=10% align=right>&nbsp;</td>"
		Html &= "<td>&nbsp;</td>"
		Html &= "</tr>"
		Html &= "</table>"
		Html &= "</td>"
		Html &= "</tr>"
		Html &= "<tr valign=top>"
		Html &= "<td width=100% valign=top>"
		Html &= "<table width=100% cellspacing=0 cellpadding=3 border=1 bordercolor=black>"
		' For corrections, the rows before correction (Pozk) come first and their amounts are
		' subtracted from the per-rate sums. The rows after correction (Poz) are then added. The
		' breakdown therefore shows the difference per rate.
		If dok.Typ = tp Then
			If Poz.CzyKoniec = False Then
				Html &= "<tr valign=top>"
				Html &= "<td colspan=10>"
				Html &= "Przed korektą</td>"
				Html &= "</tr>"
				Call Tabelkahtml()
				' The arrays shrink to one slot with an empty rate name. Rates are then matched by
				' name from scratch, so the Pozk subtractions and the Poz additions land in the
				' same slots.
				ReDim suma(0)
				ReDim sumavat(0)
				ReDim nazwavat(0)
				nazwavat(0) = ""
			End If
			' Example: Pozk has net 100 at rate A. No slot matches A, so the arrays grow to two
			' slots and slot 1 gets A with -100. Poz later adds 120 at A, so slot 1 ends at 20,
			' and only that value appears in the breakdown.
			Do Until Pozk.CzyKoniec = True
				Lpk = Lpk + 1
				Call Pozycjek(Lpk)
				Pozk.Nastepny()
			Loop
			currentLine = currentLine + 1
		End If
		If Poz.CzyKoniec = False Then
			If dok.Typ = tp Then
				Html &= "<tr valign=top>"
				Html &= "<td colspan=10>"
				Html &= "Po korekcie</td>"
				Html &= "</tr>"
			End If
			Call Tabelkahtml()

			' For normal documents the sums are reset only here, after the header. For corrections
			' they must keep the negative amounts already added by Pozycjek.
			If dok.Typ <> tp Then
				ReDim suma(0)
				ReDim sumavat(0)
				ReDim nazwavat(0)
				nazwavat(0) = ""
			End If


		End If

		' Adds one row per remaining Poz position and accumulates its per-rate sums in Pozycje. An
		' empty Poz adds no rows.
		Do Until Poz.CzyKoniec = True
			Lp = Lp + 1
			Call Pozycje(Lp)
			Poz.Nastepny()
		Loop
		Html &= "</table>"
		Html &= "<table width=100% cellspacing=0 cellpadding=3 border=0>"
		Html &= "<tr>"
		Html &= "<td colspan=12><hr width=100%>"
		Html &= "</td>"
		Html &= "</tr>"
		Html &= "<tr border=0>"
		Html &= "<td colspan=6>termin płat. : " & dok.Termin & "&nbsp;&nbsp;forma: " & dok.Platnosc & "</td>"
		Html &= "<td colspan=2 align=right>RAZEM</td>"
		' The RAZEM row prints the document's own Netto, Vat and Brutto. It does not use the
		' per-rate sums.
		Html &= "<td align=right>" & Format(dok.Netto, "##,##0.00") & "</td>"
		Html &= "<td align=center>X</td>"
		Html &= "<td align=right>" & Format(dok.Vat, "##,##0.00") & "</td>"
		Html &= "<td align=right>" & Format(dok.Brutto, "##,##0.00") & "</td>"
		Html &= "</tr>"
		Html &= "<tr>"
		Html &= "<td colspan=7>&nbsp;</td>"
		Html &= "<td colspan=5><hr width=100%>"
		Html &= "</td>"
		Html &= "</tr>"
		Dim i As Long
		Dim wTym As Boolean
		' Prints one row per rate whose net sum is non-zero, so the empty starting slot and any
		' rate that nets to zero are skipped. The label "W tym" appears only on the first printed
		' row, tracked by wTym.
		For i = 1 To suma.Length
			If suma(i - 1) <> 0 Then
				Html &= "<tr>"
				Html &= "<td colspan=8 align=right>"
				If Not wTym Then
					Html &= "W tym"
					wTym = True
				End If
				Html &= "</td>"
				Html &= "<td align=right>" & Format(suma(i - 1), "##,##0.00") & "</td>"
				Html &= "<td align=center>" & nazwavat(i - 1) & "</td>"
				Html &= "<td align=right>" & Format(sumavat(i - 1), "##,##0.00") & "</td>"
				Html &= "<td align=right>" & Format(suma(i - 1) + sumavat(i - 1), "##,##0.00") & "</td>"
				Html &= "</tr>"
			End If
		Next

		Html &= "</table>"
		Html &= "</td>"
		Html &= "</tr>"
		Html &= "<tr class=stopka>"
		Html &= "<td width=100% valign=top>"
		Html &= "<table width=100% valign=top>"
		Html &= "<tr>"
		Html &= "<td colspan=2><font class=text_opis>"
		' A negative Zaplacono is shown as Zwrócono with its absolute value.
		If dok.Zaplacono >= 0 Then
			Html &= "Zapłacono: </font>" & Format(dok.Zaplacono, "##,##0.00 zł")
		Else
			Html &= "Zwrócono: </font>" & Format(-dok.Zaplacono, "##,##0.00 zł")
		End If
		Html &= "</td>"
		Html &= "</tr>"
		Html &= "<tr>"
		Html &= "<td colspan=2><font class=text_opis>"
		' Example: Brutto 100 and Zaplacono 30 give Pozostało do zapłaty 70.00. Zaplacono 130
		' gives -30, which is printed as Pozostało do zwrotu 30.00.
		If dok.Brutto - dok.Zaplacono >= 0 Then
			Html &= "Pozostało do zapłaty: </font>" & Format(dok.Brutto - dok.Zaplacono, "##,##0.00 zł")
		Else
			Html &= "Pozostało do zwrotu: </font>" & Format(-(dok.Brutto - dok.Zaplacono), "##,##0.00 zł")
		End If
		Html &= "</td>"
		Html &= "</tr>"
		Html &= "<tr>"
		Html &= "<td colspan=2><font class=text_opis>"
		If dok.Brutto >= 0 Then
			Html &= "Razem do zapłaty: " & Format(dok.Brutto, "##,##0.00 zł")
		Else
			Html &= "Razem do zwrotu: " & Format(-dok.Brutto, "##,##0.00 zł")
		End If
		Html &= "</font></td>"
		Html &= "</tr>"
		Html &= "<tr>"
		Html &= "<td colspan=2><font class=text_opis>Słownie : </font><BR>"
		Html &= "<BR>"
		Html &= "<BR>"
		Html &= "<BR>"
		Html &= "</td>"
		Html &= "</tr>"
		Html &= "<tr >"
		Html &= "<td colspan=2>"
		If dok.Opis <> "" Then
			Html &= "Uwagi: " & dok.Opis
		End If
		If Firma.Opis <> "" Then
			Html &= Firma.Opis
		End If
		Html &= "<BR>"
		Html &= "<BR>"
		Html &= "<BR>"
		Html &= "</td>"
		Html &= "</tr>"
		Html &= "<tr>"
		Html &= "<td align=left width=20%><font class=text_opis>wystawił:</font>&nbsp;&nbsp;" & dok.Wystawil & "</td>"
		Html &= "</tr>"
		Html &= "</table>"
		Html &= "</td>"
		Html &= "</tr>"
		Html &= "</table>"
		Html &= "</body>"
		Html &= "</html>"

	End Sub

	''' <summary>
	''' Writes one Poz row and adds it to the per-rate sums. The pre-discount price is Cena / (1 -
	''' Rabat/100); for example, Cena 90 and Rabat 10 print 100.00 and 10.0%. VAT is Vatw * Netto.
	''' </summary>
	Private Sub Pozycje(ByVal i As Long)
		Html &= "<tr valign=top bordercolor=white>"
		Html &= "<td width=4% style=border:0;>" & i & "</td>"
		Html &= "<td width=4% style=border:0;>" & Poz.Pkwiu & "</td>"
		Html &= "<td width=18% style=border:0;>" & Poz.Nazwa & "</td>"
		Html &= "<td width=3% style=border:0; align=center>" & Poz.Jm & "</td>"
		Html &= "<td width=6% style=border:0; align=right>" & Poz.Ilosc & "</td>"
		Html &= "<td width=11% style=border:0; align=right>" & Format(Poz.Cena / (1 - (Poz.Rabat / 100)), "##,##0.00") & "</td>"
		Html &= "<td width=6% style=border:0; align=right>" & Format(Poz.Rabat / 100, "0.0%") & "</td>"
		Html &= "<td width=11% style=border:0; align=right>" & Format(Poz.Cena, "##,##0.00") & "</td>"
		Html &= "<td width=11% style=border:0; align=right>" & Format(Poz.Netto, "##,##0.00") & "</td>"
		Html &= "<td width=7% style=border:0; align=center>" & Poz.NazwaVat & "</td>"
		Html &= "<td width=9% style=border:0; align=right>" & Format((Poz.Vatw * Poz.Netto), "##,##0.00") & " </td>"

		' Gross is net plus VAT rounded to two places through Format and CDec. For example, Netto
		' 10.05 and Vatw 0.23 give 2.3115, rounded to 2.31, so gross is 12.36. The row then adds
		' up exactly.
		Html &= "<td width=10% style=border:0; align=right>" & Format(Convert.ToDecimal(Poz.Netto) + CDec(Format((Poz.Vatw * Poz.Netto), "0.00")), "##,##0.00") & "</td>"
		Dim j As Long
		Dim jest As Boolean
		' Looks for the slot with the same NazwaVat. When none matches, the loop ends with j =
		' Length + 1, so ReDim Preserve to j - 1 adds exactly one slot at the end for the new
		' rate. For example, with length 2 the new slot is index 2.
		For j = 1 To suma.Length
			If Poz.NazwaVat = nazwavat(j - 1) Then
				suma(j - 1) += Poz.Netto
				' The VAT added to the sum is the rounded string from Format converted to Decimal.
				' This keeps the breakdown equal to the sum of the printed row amounts.
				sumavat(j - 1) += Format((Poz.Vatw * Poz.Netto), "0.00")
				jest = True
				Exit For
			End If
		Next
		If jest = False Then
			ReDim Preserve suma(j - 1)
			ReDim Preserve sumavat(j - 1)
			ReDim Preserve nazwavat(j - 1)
			nazwavat(j - 1) = Poz.NazwaVat
			suma(j - 1) = Poz.Netto
			sumavat(j - 1) = Format((Poz.Vatw * Poz.Netto), "0.00")
		End If
		Html &= "</tr>"
	End Sub

	''' <summary>
	''' Mirror of Pozycje for the Pozk positions. It prints the same columns but subtracts net and
	''' rounded VAT, and a new rate slot starts negative.
	''' </summary>
	Private Sub Pozycjek(ByVal i As Long)
		Html &= "<tr valign=top bordercolor=white>"
		Html &= "<td width=4% style=border:0;>" & i & "</td>"
		Html &= "<td width=4% style=border:0;>" & Pozk.Pkwiu & "</td>"
		Html &= "<td width=18% style=border:0;>" & Pozk.Nazwa & "</td>"
		Html &= "<td width=3% style=border:0; align=center>" & Pozk.Jm & "</td>"
		Html &= "<td width=6% style=border:0; align=right>" & Pozk.Ilosc & "</td>"
		Html &= "<td width=11% style=border:0; align=right>" & Format(Pozk.Cena / (1 - (Pozk.Rabat / 100)), "##,##0.00") & "</td>"
		Html &= "<td width=6% style=border:0; align=right>" & Format(Pozk.Rabat / 100, "0.0%") & "</td>"
		Html &= "<td width=11% style=border:0; align=right>" & Format(Pozk.Cena, "##,##0.00") & "</td>"
		Html &= "<td width=11% style=border:0; align=right>" & Format(Pozk.Netto, "##,##0.00") & "</td>"
		Html &= "<td width=7% style=border:0; align=center>" & Pozk.NazwaVat & "</td>"
		Html &= "<td width=9% style=border:0; align=right>" & Format((Pozk.Vatw * Pozk.Netto), "##,##0.00") & " </td>"

		Html &= "<td width=10% style=border:0; align=right>" & Format(Convert.ToDecimal(Pozk.Netto) + CDec(Format((Pozk.Vatw * Pozk.Netto), "0.00")), "##,##0.00") & "</td>"
		Dim j As Long
		Dim jest As Boolean
		For j = 1 To suma.Length
			If Pozk.NazwaVat = nazwavat(j - 1) Then
				suma(j - 1) -= Pozk.Netto
				sumavat(j - 1) -= Format((Pozk.Vatw * Pozk.Netto), "0.00")
				jest = True
				Exit For
			End If
		Next
		If jest = False Then
			ReDim Preserve suma(j - 1)
			ReDim Preserve sumavat(j - 1)
			ReDim Preserve nazwavat(j - 1)
			nazwavat(j - 1) = Pozk.NazwaVat
			suma(j - 1) = -Pozk.Netto
			sumavat(j - 1) = -Format((Pozk.Vatw * Pozk.Netto), "0.00")
		End If
		Html &= "</tr>"
	End Sub

	''' <summary>
	''' Writes the column header row. Its twelve columns and their widths match the cells written by
	''' Pozycje and Pozycjek.
	''' </summary>
	Private Sub Tabelkahtml()
		Html &= "<tr valign=top>"
		Html &= "<th width=4%>"
		Html &= "Lp</th>"
		Html &= "<th width=4%>"
		Html &= "PKWiU</th>"
		Html &= "<th width=18%>"
		Html &= "Nazwa usługi</th>"
		Html &= "<th width=3%>"
		Html &= "JM</th>"
		Html &= "<th width=6%>"
		Html &= "Ilość</th>"
		Html &= "<th width=11%>"
		Html &= "Cena jedn.<br>"
		Html &= "bez podatku</th>"
		Html &= "<th width=6%>"
		Html &= "Rabat<BR>"
		Html &= "%</th>"
		Html &= "<th width=11%>"
		Html &= "Cena jedn.<br>"
		Html &= "bez podatku</th>"
		Html &= "<th width=11%>"
		Html &= "Wartość<br>"
		Html &= "bez podatku</th>"
		Html &= "<th width=7%>"
		Html &= "St.VAT<BR>"
		Html &= "%</th>"
		Html &= "<th width=9%>"
		Html &= "Podatek<br>"
		Html &= "VAT</th>"
		Html &= "<th width=10% &  "">"
		Html &= "Wartość z<br>"
		Html &= "podatkiem</th>"

		Html &= "</tr>"
	End Sub

	''' <summary>
	''' Keyboard shortcuts: F2 adds, F4 edits, F8 deletes and F12 opens the print menu under
	''' btDrukuj. Edit and delete need the data table to exist. With KeyPreview set, these keys also
	''' work while the grid has focus.
	''' </summary>
	Private Sub frmListaDokGw_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
		Select Case e.KeyCode
			Case Keys.F2
				DodajC()
			Case Keys.F4
				If myDataSet.Tables.Count < 1 Then Exit Sub
				EdytujC()
			Case Keys.F8
				If myDataSet.Tables.Count < 1 Then Exit Sub
				UsunC()
			Case Keys.F12

				Dim punkt As New Point(-20, 42)
				ContextMenu1.Show(btDrukuj, punkt)
		End Select
	End Sub

	''' <summary>
	''' Setting Enabled to False and then True restarts the czas interval on every key. When the
	''' search box is not focused, Backspace (8) removes the last character and every other key
	''' except Enter (13) is appended, and the filter is reapplied. For example, "AB" followed by
	''' Backspace filters on "A".
	''' </summary>
	Private Sub frmListaDokGw_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
		czas.Enabled = False
		czas.Enabled = True
		If Not Sz Then
			If Asc(e.KeyChar) = 8 Then
				If Len(mSzukana) > 0 Then
					mSzukana = Mid(mSzukana, 1, Len(mSzukana) - 1)
				End If
				lbSzukaj.Text = mSzukana
				Szukaj()
			ElseIf Asc(e.KeyChar) <> 13 Then
				mSzukana &= CStr(e.KeyChar)
				lbSzukaj.Text = mSzukana
				Szukaj()
			End If
		End If
	End Sub

	Private Sub lbSzukaj_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbSzukaj.Leave
		Sz = False

	End Sub

	Private Sub lbSzukaj_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbSzukaj.Enter
		Sz = True

	End Sub

	''' <summary>
	''' Any key except Enter copies the whole box text into mSzukana and filters again, so edits
	''' made directly in the box replace the typed buffer.
	''' </summary>
	Private Sub lbSzukaj_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lbSzukaj.KeyUp
		If Asc(e.KeyCode) <> 13 Then
			mSzukana = lbSzukaj.Text
			Szukaj()
		End If

	End Sub

	''' <summary>
	''' Each button swaps to its pressed image on MouseDown and back to the normal image on MouseUp.
	''' </summary>
	Private Sub btDodaj_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btDodaj.MouseDown
		btDodaj.Image = My.Resources.icon_dodaj2
	End Sub

	Private Sub btDodaj_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btDodaj.MouseUp
		btDodaj.Image = My.Resources.icon_dodaj
	End Sub

	Private Sub Button1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button1.MouseUp
		Button1.Image = My.Resources.icon_wiecej
	End Sub

	Private Sub Button1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button1.MouseDown
		Button1.Image = My.Resources.icon_wiecej2
	End Sub

	Private Sub btEdycja_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btEdycja.MouseDown
		btEdycja.Image = My.Resources.icon_edytuj2
	End Sub

	Private Sub btEdycja_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btEdycja.MouseUp
		btEdycja.Image = My.Resources.icon_edytuj
	End Sub

	Private Sub btUsun_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btUsun.MouseDown
		btUsun.Image = My.Resources.icon_usun2
	End Sub

	Private Sub btUsun_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btUsun.MouseUp
		btUsun.Image = My.Resources.icon_usun
	End Sub

	Private Sub btDrukuj_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btDrukuj.MouseDown
		btDrukuj.Image = My.Resources.icon_drukuj2
	End Sub

	Private Sub btDrukuj_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btDrukuj.MouseUp
		btDrukuj.Image = My.Resources.icon_drukuj
	End Sub
End Class
