Partial Public Class frmListaZamowien
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim TreeNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Wszystkie dokumenty")
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmListaZamowien))
        Me.btDrukuj = New System.Windows.Forms.Button
        Me.btEdycja = New System.Windows.Forms.Button
        Me.btDodaj = New System.Windows.Forms.Button
        Me.Tabelka = New DataGridLista
        Me.btUsun = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Button1 = New System.Windows.Forms.Button
        Me.ContextMenu3 = New System.Windows.Forms.ContextMenu
        Me.MenuItem15 = New System.Windows.Forms.MenuItem
        Me.MenuItem16 = New System.Windows.Forms.MenuItem
        Me.MenuItem25 = New System.Windows.Forms.MenuItem
        Me.MenuItem17 = New System.Windows.Forms.MenuItem
        Me.MenuItem19 = New System.Windows.Forms.MenuItem
        Me.mnuFVW = New System.Windows.Forms.MenuItem
        Me.mnuWDT = New System.Windows.Forms.MenuItem
        Me.MenuItem20 = New System.Windows.Forms.MenuItem
        Me.mnuGwarancja = New System.Windows.Forms.MenuItem
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.MenuItem10 = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.MenuItem14 = New System.Windows.Forms.MenuItem
        Me.MenuItem18 = New System.Windows.Forms.MenuItem
        Me.MenuItem11 = New System.Windows.Forms.MenuItem
        Me.MenuItem13 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.mnuRejestry = New System.Windows.Forms.MenuItem
        Me.czas = New System.Windows.Forms.Timer(Me.components)
        Me.lbSzukaj = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.trDrzewoKategorii = New System.Windows.Forms.TreeView
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.DataView1 = New System.Data.DataView
        CType(Me.Tabelka, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.DataView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btDrukuj
        '
        Me.btDrukuj.Image = My.Resources.Resources.icon_drukuj
        Me.btDrukuj.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btDrukuj.Location = New System.Drawing.Point(332, 6)
        Me.btDrukuj.Name = "btDrukuj"
        Me.btDrukuj.Size = New System.Drawing.Size(80, 58)
        Me.btDrukuj.TabIndex = 15
        Me.btDrukuj.Text = "Wydruk (F12)"
        Me.btDrukuj.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.btDrukuj, "Wyduki zestawień")
        '
        'btEdycja
        '
        Me.btEdycja.Image = My.Resources.Resources.icon_edytuj
        Me.btEdycja.Location = New System.Drawing.Point(160, 6)
        Me.btEdycja.Name = "btEdycja"
        Me.btEdycja.Size = New System.Drawing.Size(80, 58)
        Me.btEdycja.TabIndex = 14
        Me.btEdycja.Text = "Edytuj (F4)"
        Me.btEdycja.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.btEdycja, "Edyduj dokument")
        '
        'btDodaj
        '
        Me.btDodaj.Image = My.Resources.Resources.icon_dodaj
        Me.btDodaj.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btDodaj.Location = New System.Drawing.Point(8, 6)
        Me.btDodaj.Name = "btDodaj"
        Me.btDodaj.Size = New System.Drawing.Size(80, 58)
        Me.btDodaj.TabIndex = 12
        Me.btDodaj.Text = "Dodaj (F2)"
        Me.btDodaj.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.btDodaj, "Dodaj nowy dokument")
        '
        'Tabelka
        '
        Me.Tabelka.BackgroundColor = System.Drawing.SystemColors.Control
        Me.Tabelka.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Tabelka.CaptionBackColor = System.Drawing.SystemColors.ActiveBorder
        Me.Tabelka.CaptionVisible = False
        Me.Tabelka.DataMember = ""
        Me.Tabelka.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Tabelka.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.Tabelka.Location = New System.Drawing.Point(160, 0)
        Me.Tabelka.Name = "Tabelka"
        Me.Tabelka.ReadOnly = True
        Me.Tabelka.RowHeaderWidth = 15
        Me.Tabelka.SelectionBackColor = System.Drawing.SystemColors.ActiveBorder
        Me.Tabelka.Size = New System.Drawing.Size(528, 359)
        Me.Tabelka.TabIndex = 11
        '
        'btUsun
        '
        Me.btUsun.Image = My.Resources.Resources.icon_usun
        Me.btUsun.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btUsun.Location = New System.Drawing.Point(246, 6)
        Me.btUsun.Name = "btUsun"
        Me.btUsun.Size = New System.Drawing.Size(80, 58)
        Me.btUsun.TabIndex = 13
        Me.btUsun.Text = "Usuń (F8)"
        Me.btUsun.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.btUsun, "Usuń wybrany dokument")
        '
        'Button1
        '
        Me.Button1.ContextMenu = Me.ContextMenu3
        Me.Button1.Image = My.Resources.Resources.icon_wiecej
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button1.Location = New System.Drawing.Point(94, 6)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(60, 58)
        Me.Button1.TabIndex = 18
        Me.Button1.Text = "Więcej "
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.Button1, "Dodaj nowy dokument")
        '
        'ContextMenu3
        '
        Me.ContextMenu3.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem15, Me.MenuItem16, Me.MenuItem25, Me.MenuItem17, Me.MenuItem19, Me.mnuFVW, Me.mnuWDT, Me.MenuItem20, Me.mnuGwarancja})
        '
        'MenuItem15
        '
        Me.MenuItem15.Index = 0
        Me.MenuItem15.Text = "Faktura VAT na podstawie"
        '
        'MenuItem16
        '
        Me.MenuItem16.Index = 1
        Me.MenuItem16.Text = "Faktura Proforma"
        '
        'MenuItem25
        '
        Me.MenuItem25.Index = 2
        Me.MenuItem25.Text = "Faktura Proforma na postawie"
        '
        'MenuItem17
        '
        Me.MenuItem17.Index = 3
        Me.MenuItem17.Text = "Faktura VAT MP"
        '
        'MenuItem19
        '
        Me.MenuItem19.Index = 4
        Me.MenuItem19.Text = "Paragon"
        '
        'mnuFVW
        '
        Me.mnuFVW.Enabled = False
        Me.mnuFVW.Index = 5
        Me.mnuFVW.Text = "Faktura VAT w walucie"
        '
        'mnuWDT
        '
        Me.mnuWDT.Enabled = False
        Me.mnuWDT.Index = 6
        Me.mnuWDT.Text = "Wewnątrzwspólnotowa dostawa towaru"
        '
        'MenuItem20
        '
        Me.MenuItem20.Index = 7
        Me.MenuItem20.Text = "-"
        '
        'mnuGwarancja
        '
        Me.mnuGwarancja.Index = 8
        Me.mnuGwarancja.Text = "Gwarancja"
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuItem7, Me.MenuItem10, Me.MenuItem8, Me.MenuItem9, Me.MenuItem14, Me.MenuItem18, Me.MenuItem11, Me.MenuItem13, Me.MenuItem2, Me.MenuItem3, Me.MenuItem4, Me.MenuItem5, Me.MenuItem6, Me.mnuRejestry})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.Text = "Podgląd dokument"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 1
        Me.MenuItem7.Text = "Drukuj dokument (Oryginał + Kopia)"
        '
        'MenuItem10
        '
        Me.MenuItem10.Index = 2
        Me.MenuItem10.Text = "Drukuj dokument (Orginał/Kopia)"
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 3
        Me.MenuItem8.Text = "Drukuj dokument (Kopia)"
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 4
        Me.MenuItem9.Text = "Drukuj dokument (Duplikat)"
        '
        'MenuItem14
        '
        Me.MenuItem14.Index = 5
        Me.MenuItem14.Text = "Zapisz dokument (html)"
        '
        'MenuItem18
        '
        Me.MenuItem18.Enabled = False
        Me.MenuItem18.Index = 6
        Me.MenuItem18.Text = "Wyślij dokument przez email"
        '
        'MenuItem11
        '
        Me.MenuItem11.Index = 7
        Me.MenuItem11.Text = "-"
        '
        'MenuItem13
        '
        Me.MenuItem13.Index = 8
        Me.MenuItem13.Text = "Wydruki dla paczki"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 9
        Me.MenuItem2.Text = "-"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 10
        Me.MenuItem3.Text = "Sprzedaż za okres"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 11
        Me.MenuItem4.Text = "-"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 12
        Me.MenuItem5.Text = "Nierozliczone dokumenty"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 13
        Me.MenuItem6.Text = "-"
        '
        'mnuRejestry
        '
        Me.mnuRejestry.Index = 14
        Me.mnuRejestry.Text = "Rejestry dokumetów sprzedaży"
        '
        'czas
        '
        Me.czas.Interval = 10000
        '
        'lbSzukaj
        '
        Me.lbSzukaj.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbSzukaj.Location = New System.Drawing.Point(58, 70)
        Me.lbSzukaj.Name = "lbSzukaj"
        Me.lbSzukaj.Size = New System.Drawing.Size(634, 20)
        Me.lbSzukaj.TabIndex = 19
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 73)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 16)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "Szukaj"
        '
        'trDrzewoKategorii
        '
        Me.trDrzewoKategorii.Dock = System.Windows.Forms.DockStyle.Left
        Me.trDrzewoKategorii.Location = New System.Drawing.Point(0, 0)
        Me.trDrzewoKategorii.Name = "trDrzewoKategorii"
        TreeNode1.Name = ""
        TreeNode1.Text = "Wszystkie dokumenty"
        Me.trDrzewoKategorii.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode1})
        Me.trDrzewoKategorii.Size = New System.Drawing.Size(160, 359)
        Me.trDrzewoKategorii.TabIndex = 21
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.Splitter1)
        Me.Panel1.Controls.Add(Me.Tabelka)
        Me.Panel1.Controls.Add(Me.trDrzewoKategorii)
        Me.Panel1.Location = New System.Drawing.Point(8, 96)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(688, 359)
        Me.Panel1.TabIndex = 22
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(160, 0)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(1, 359)
        Me.Splitter1.TabIndex = 0
        Me.Splitter1.TabStop = False
        '
        'frmListaZamowien
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(704, 461)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lbSzukaj)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.btDrukuj)
        Me.Controls.Add(Me.btEdycja)
        Me.Controls.Add(Me.btDodaj)
        Me.Controls.Add(Me.btUsun)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmListaZamowien"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Lista dokumentów zamówieniowych"
        CType(Me.Tabelka, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.DataView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    ''' <summary>
    ''' Reloads the grid from the database; it is the step that makes myDataSet hold a table, which
    ''' the F4, F5 and F8 keys check for before acting.
    ''' </summary>
    Public Sub NoweDane()
        Dim myAdoRecordset As New ADODB.Recordset
        ' The adapter's Fill overload takes the ADO recordset object directly, so one
        ' forward-only, read-only pass is enough to copy its rows into a DataTable.
        Dim myDataAdapter As New OleDb.OleDbDataAdapter
        ' Only types whose rodzaj is 0 are listed, newest first by issue date and then number.
        ' rozl shows 'Tak' only when zaplacony is 1; null or any other value shows 'Nie'.
        myAdoRecordset.Open("select id,nazwa,wyst as data,termin,nazwak as kontrahent, nip,brutto,IIf(IsNull([zaplacony]), 'Nie',IIf(([zaplacony]=1), 'Tak','Nie' ) ) as rozl,korekta,skorygowany from dok " & _
                             " where typ in (select id from typdok where rodzaj=0) order by wyst desc, nr desc  ", Glo.conect, _
                             ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly, ADODB.CommandTypeEnum.adCmdUnspecified)
        Try
            ' A fresh DataSet on every refresh keeps Fill from adding rows to the previous table.
            myDataSet = New DataSet
        Catch
        End Try
        ' The table name "Customers" must match the binding on the next line, or the grid shows
        ' nothing.
        myDataAdapter.Fill(myDataSet, myAdoRecordset, "Customers")
        Tabelka.SetDataBinding(myDataSet, "Customers")
        Tabelka.Focus()
    End Sub


    Private Sub btDrukuj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDrukuj.Click
        ' The point is relative to the clicked button, so the menu opens beside it.
        Dim p As New System.Drawing.Point(-20, 42)
        ' The same menu opens on F12 in the KeyDown handler, anchored to btDrukuj with the same
        ' offset.
        ContextMenu1.Show(sender, p)
    End Sub

    Private Sub btDodaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDodaj.Click
        ' F2 in the KeyDown handler calls the same method.
        DodajC()
    End Sub

    ''' <summary>
    ''' Opens the shared document form for the type with abbreviation "FV". If Glo.mDokument is
    ''' Nothing, reading IsDisposed throws, so the Catch branch builds a new form.
    ''' </summary>
    Private Sub DodajC()
        ' Looks up the type by its abbreviation, then takes its Id; that value is what the form
        ' receives as Typ.
        Dim c As New cTypDok(mBaza)
        Dim t As Long
        c.Skrot = "FV"
        c.CzyJest()
        t = c.Id
        ' Any exception on this path, including one from Show or odpal, sends control to Catch,
        ' which builds and shows a new form.
        Try
            ' A closed form cannot be shown again, so a disposed one is replaced before use.
            If Glo.mDokument.IsDisposed = True Then
                Glo.mDokument = Nothing
                Glo.mDokument = New frmDokument(mBaza, Glo)
                Glo.mDokument.Wywolanie = Me
                Glo.mDokument.MdiParent = Glo
            End If
            ' Caller and MDI parent are set again for a reused form, so it always points to this
            ' list.
            Glo.mDokument.Wywolanie = Me
            Glo.mDokument.MdiParent = Glo
            ' Typ is set before Show and odpal on both paths.
            Glo.mDokument.Typ = t
            Glo.mDokument.Show()
            Glo.mDokument.Focus()
            Glo.mdokument.odpal()
        Catch
            ' The new form gets the same caller, type and MDI parent as on the reuse path, but is
            ' not given focus explicitly.
            Glo.mDokument = New frmDokument(mBaza, Glo)
            Glo.mDokument.Wywolanie = Me
            Glo.mDokument.Typ = t
            Glo.mDokument.MdiParent = Glo
            Glo.mDokument.Show()
            Glo.mdokument.odpal()

        End Try
    End Sub

End Class
