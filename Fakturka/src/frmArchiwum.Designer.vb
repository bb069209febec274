<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmArchiwum
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btArchiwum As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btPrzywroc As System.Windows.Forms.Button
    Friend WithEvents btAnuluj As System.Windows.Forms.Button
    Friend WithEvents OpenPlik As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SavePlik As System.Windows.Forms.SaveFileDialog
    Friend WithEvents btExport As System.Windows.Forms.Button
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmArchiwum))
        Me.btArchiwum = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btPrzywroc = New System.Windows.Forms.Button()
        Me.btAnuluj = New System.Windows.Forms.Button()
        Me.OpenPlik = New System.Windows.Forms.OpenFileDialog()
        Me.SavePlik = New System.Windows.Forms.SaveFileDialog()
        Me.btExport = New System.Windows.Forms.Button()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.SuspendLayout()
        '
        'btArchiwum
        '
        Me.btArchiwum.Location = New System.Drawing.Point(12, 56)
        Me.btArchiwum.Name = "btArchiwum"
        Me.btArchiwum.Size = New System.Drawing.Size(116, 23)
        Me.btArchiwum.TabIndex = 0
        Me.btArchiwum.Text = "Archiwizuj"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(335, 23)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Archiwizacja danych programu Mega Fakturka"
        '
        'btPrzywroc
        '
        Me.btPrzywroc.Location = New System.Drawing.Point(218, 56)
        Me.btPrzywroc.Name = "btPrzywroc"
        Me.btPrzywroc.Size = New System.Drawing.Size(116, 23)
        Me.btPrzywroc.TabIndex = 2
        Me.btPrzywroc.Text = "Wczytaj z archiwum"
        '
        'btAnuluj
        '
        Me.btAnuluj.Location = New System.Drawing.Point(118, 144)
        Me.btAnuluj.Name = "btAnuluj"
        Me.btAnuluj.Size = New System.Drawing.Size(116, 23)
        Me.btAnuluj.TabIndex = 8
        Me.btAnuluj.Text = "Anuluj"
        '
        'OpenPlik
        '
        Me.OpenPlik.Filter = "Archiwum Mega Fakturka |*.zip"
        '
        'SavePlik
        '
        Me.SavePlik.Filter = "Archiwum Mega Fakturka  |*.zip"
        '
        'btExport
        '
        Me.btExport.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.btExport.Location = New System.Drawing.Point(42, 100)
        Me.btExport.Name = "btExport"
        Me.btExport.Size = New System.Drawing.Size(270, 23)
        Me.btExport.TabIndex = 4
        Me.btExport.Text = "Exportuj do nowej wersji Data Faktury 4.0"
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.Filter = "Archiwum Data Faktury  |*.zip"
        '
        'frmArchiwum
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(346, 192)
        Me.Controls.Add(Me.btExport)
        Me.Controls.Add(Me.btAnuluj)
        Me.Controls.Add(Me.btPrzywroc)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btArchiwum)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmArchiwum"
        Me.Text = "Archiwizacja"
        Me.ResumeLayout(False)

    End Sub
End Class
