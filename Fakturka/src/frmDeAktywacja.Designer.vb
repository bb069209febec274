Partial Class frmDeAktywacja
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtKlucz As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btAktywuj As System.Windows.Forms.Button
    Friend WithEvents btAnuluj As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDeAktywacja))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtKlucz = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btAktywuj = New System.Windows.Forms.Button()
        Me.btAnuluj = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(352, 23)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Wprowadz klucz licencyjny do deaktywacji na tym komputerze."
        '
        'txtKlucz
        '
        Me.txtKlucz.Location = New System.Drawing.Point(112, 34)
        Me.txtKlucz.MaxLength = 24
        Me.txtKlucz.Name = "txtKlucz"
        Me.txtKlucz.Size = New System.Drawing.Size(280, 20)
        Me.txtKlucz.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(18, 33)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(88, 20)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Klucz licencyjny:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btAktywuj
        '
        Me.btAktywuj.Location = New System.Drawing.Point(112, 66)
        Me.btAktywuj.Name = "btAktywuj"
        Me.btAktywuj.Size = New System.Drawing.Size(75, 23)
        Me.btAktywuj.TabIndex = 5
        Me.btAktywuj.Text = "Deaktywuj"
        '
        'btAnuluj
        '
        Me.btAnuluj.Location = New System.Drawing.Point(317, 66)
        Me.btAnuluj.Name = "btAnuluj"
        Me.btAnuluj.Size = New System.Drawing.Size(75, 23)
        Me.btAnuluj.TabIndex = 6
        Me.btAnuluj.Text = "Anuluj"
        '
        'frmDeAktywacja
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(408, 101)
        Me.Controls.Add(Me.btAnuluj)
        Me.Controls.Add(Me.btAktywuj)
        Me.Controls.Add(Me.txtKlucz)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDeAktywacja"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Deaktywacja programu"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
