<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWCennik
    Inherits Fakturka.cWydruk

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents cbNazwa As System.Windows.Forms.CheckBox
    Friend WithEvents cbKod As System.Windows.Forms.CheckBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cbNetto As System.Windows.Forms.CheckBox
    Friend WithEvents cbBrutto As System.Windows.Forms.CheckBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cbA As System.Windows.Forms.CheckBox
    Friend WithEvents cbC As System.Windows.Forms.CheckBox
    Friend WithEvents cbD As System.Windows.Forms.CheckBox
    Friend WithEvents cbB As System.Windows.Forms.CheckBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cbNazwa = New System.Windows.Forms.CheckBox
        Me.cbKod = New System.Windows.Forms.CheckBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.cbNetto = New System.Windows.Forms.CheckBox
        Me.cbBrutto = New System.Windows.Forms.CheckBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.cbD = New System.Windows.Forms.CheckBox
        Me.cbB = New System.Windows.Forms.CheckBox
        Me.cbC = New System.Windows.Forms.CheckBox
        Me.cbA = New System.Windows.Forms.CheckBox
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'btOkres
        '
        Me.btOkres.Location = New System.Drawing.Point(72, 0)
        '
        'btDrukuj
        '
        Me.btDrukuj.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btDrukuj.Location = New System.Drawing.Point(102, 144)
        Me.btDrukuj.TabIndex = 26
        '
        'btPodglad
        '
        Me.btPodglad.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btPodglad.Location = New System.Drawing.Point(12, 144)
        Me.btPodglad.TabIndex = 25
        '
        'btAnuluj
        '
        Me.btAnuluj.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btAnuluj.Location = New System.Drawing.Point(192, 144)
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(80, 48)
        '
        'cbNazwa
        '
        Me.cbNazwa.Checked = True
        Me.cbNazwa.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbNazwa.Location = New System.Drawing.Point(160, 24)
        Me.cbNazwa.Name = "cbNazwa"
        Me.cbNazwa.Size = New System.Drawing.Size(104, 24)
        Me.cbNazwa.TabIndex = 28
        Me.cbNazwa.Text = "Nazwa towaru"
        '
        'cbKod
        '
        Me.cbKod.Checked = True
        Me.cbKod.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbKod.Location = New System.Drawing.Point(160, 48)
        Me.cbKod.Name = "cbKod"
        Me.cbKod.Size = New System.Drawing.Size(104, 24)
        Me.cbKod.TabIndex = 28
        Me.cbKod.Text = "Kod towaru"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.cbNetto)
        Me.Panel1.Location = New System.Drawing.Point(16, 14)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(132, 68)
        Me.Panel1.TabIndex = 27
        '
        'cbNetto
        '
        Me.cbNetto.Checked = True
        Me.cbNetto.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbNetto.Location = New System.Drawing.Point(12, 8)
        Me.cbNetto.Name = "cbNetto"
        Me.cbNetto.Size = New System.Drawing.Size(104, 24)
        Me.cbNetto.TabIndex = 45
        Me.cbNetto.Text = "Cena netto"
        '
        'cbBrutto
        '
        Me.cbBrutto.Location = New System.Drawing.Point(28, 48)
        Me.cbBrutto.Name = "cbBrutto"
        Me.cbBrutto.Size = New System.Drawing.Size(104, 24)
        Me.cbBrutto.TabIndex = 45
        Me.cbBrutto.Text = "Cena brutto"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.cbD)
        Me.Panel2.Controls.Add(Me.cbB)
        Me.Panel2.Controls.Add(Me.cbC)
        Me.Panel2.Controls.Add(Me.cbA)
        Me.Panel2.Location = New System.Drawing.Point(16, 72)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(248, 64)
        Me.Panel2.TabIndex = 46
        '
        'cbD
        '
        Me.cbD.Location = New System.Drawing.Point(144, 32)
        Me.cbD.Name = "cbD"
        Me.cbD.Size = New System.Drawing.Size(104, 24)
        Me.cbD.TabIndex = 48
        Me.cbD.Text = "Cennik D"
        '
        'cbB
        '
        Me.cbB.Location = New System.Drawing.Point(144, 8)
        Me.cbB.Name = "cbB"
        Me.cbB.Size = New System.Drawing.Size(104, 24)
        Me.cbB.TabIndex = 47
        Me.cbB.Text = "Cennik B"
        '
        'cbC
        '
        Me.cbC.Location = New System.Drawing.Point(12, 32)
        Me.cbC.Name = "cbC"
        Me.cbC.Size = New System.Drawing.Size(104, 24)
        Me.cbC.TabIndex = 46
        Me.cbC.Text = "Cennik C"
        '
        'cbA
        '
        Me.cbA.Checked = True
        Me.cbA.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbA.Location = New System.Drawing.Point(12, 8)
        Me.cbA.Name = "cbA"
        Me.cbA.Size = New System.Drawing.Size(104, 24)
        Me.cbA.TabIndex = 45
        Me.cbA.Text = "Cennik A"
        '
        'frmWCennik
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(280, 176)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.cbBrutto)
        Me.Controls.Add(Me.cbNazwa)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.cbKod)
        Me.Name = "frmWCennik"
        Me.Text = "Cennik towarów"
        Me.Controls.SetChildIndex(Me.cbKod, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.cbNazwa, 0)
        Me.Controls.SetChildIndex(Me.cbBrutto, 0)
        Me.Controls.SetChildIndex(Me.btPodglad, 0)
        Me.Controls.SetChildIndex(Me.btDrukuj, 0)
        Me.Controls.SetChildIndex(Me.btAnuluj, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.txtOd, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.txtDo, 0)
        Me.Controls.SetChildIndex(Me.btOkres, 0)
        Me.Controls.SetChildIndex(Me.Panel2, 0)
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
