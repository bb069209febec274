Partial Class PoleTekstowe
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Linia1 As Linia
    Friend WithEvents TextBox2 As TextBox

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Linia1 = New Linia()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'Linia1
        '
        Me.Linia1.BackColor = System.Drawing.SystemColors.ControlText
        Me.Linia1.Location = New System.Drawing.Point(4, 16)
        Me.Linia1.Name = "Linia1"
        Me.Linia1.Orientation = Linia.tOrientation.Horizontal
        Me.Linia1.Size = New System.Drawing.Size(450, 1)
        Me.Linia1.Szerokosc = 1
        Me.Linia1.TabIndex = 0
        Me.Linia1.TabStop = False
        '
        'TextBox1
        '
        Me.TextBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(140, 20)
        Me.TextBox1.TabIndex = 0
        Me.TextBox1.TabStop = False
        Me.TextBox1.Text = ""
        '
        'TextBox2
        '
        Me.TextBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(140, 20)
        Me.TextBox2.TabIndex = 0
        Me.TextBox2.TabStop = False
        Me.TextBox2.Text = ""
        '
        'PoleTekstowe
        '
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.Linia1)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.TextBox1)
        Me.Name = "PoleTekstowe"
        Me.Size = New System.Drawing.Size(140, 24)
        Me.ResumeLayout(False)

    End Sub

End Class
