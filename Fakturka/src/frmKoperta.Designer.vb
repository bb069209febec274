<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKoperta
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

    Friend WithEvents btWydruk As System.Windows.Forms.Button
    Public WithEvents txtMiastoO As PoleTekstowe.PoleTekstowe
    Public WithEvents txtKodPocztowyO As PoleTekstowe.PoleTekstowe
    Public WithEvents txtUlO As PoleTekstowe.PoleTekstowe
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents txtOdbiorca As PoleTekstowe.PoleTekstowe
    Friend WithEvents btAnuluj As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents txtOdbiorca2 As PoleTekstowe.PoleTekstowe
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents rbkontrahent As System.Windows.Forms.RadioButton
    Friend WithEvents rbOdbiorca As System.Windows.Forms.RadioButton
    Friend WithEvents btPodglad As System.Windows.Forms.Button


    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKoperta))
        Me.btWydruk = New System.Windows.Forms.Button
        Me.txtMiastoO = New PoleTekstowe.PoleTekstowe
        Me.txtKodPocztowyO = New PoleTekstowe.PoleTekstowe
        Me.txtUlO = New PoleTekstowe.PoleTekstowe
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtOdbiorca = New PoleTekstowe.PoleTekstowe
        Me.btAnuluj = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtOdbiorca2 = New PoleTekstowe.PoleTekstowe
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.rbOdbiorca = New System.Windows.Forms.RadioButton
        Me.rbkontrahent = New System.Windows.Forms.RadioButton
        Me.btPodglad = New System.Windows.Forms.Button
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btWydruk
        '
        Me.btWydruk.AccessibleDescription = ""
        Me.btWydruk.AccessibleName = ""
        Me.btWydruk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btWydruk.Location = New System.Drawing.Point(254, 150)
        Me.btWydruk.Name = "btWydruk"
        Me.btWydruk.Size = New System.Drawing.Size(75, 23)
        Me.btWydruk.TabIndex = 27
        Me.btWydruk.Tag = ""
        Me.btWydruk.Text = "&Drukuj"
        '
        'txtMiastoO
        '
        Me.txtMiastoO.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtMiastoO.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtMiastoO.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtMiastoO.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtMiastoO.Location = New System.Drawing.Point(204, 120)
        Me.txtMiastoO.Maska = Nothing
        Me.txtMiastoO.MaxLength = 255
        Me.txtMiastoO.Mulitiline = False
        Me.txtMiastoO.Name = "txtMiastoO"
        Me.txtMiastoO.SelectionLength = 0
        Me.txtMiastoO.SelectionStart = 0
        Me.txtMiastoO.Size = New System.Drawing.Size(210, 20)
        Me.txtMiastoO.SzerokoscLini = 1
        Me.txtMiastoO.TabIndex = 26
        Me.txtMiastoO.Tag = ""
        Me.txtMiastoO.Text2 = "Miasto:"
        Me.txtMiastoO.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtKodPocztowyO
        '
        Me.txtKodPocztowyO.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtKodPocztowyO.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtKodPocztowyO.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtKodPocztowyO.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtKodPocztowyO.Location = New System.Drawing.Point(96, 120)
        Me.txtKodPocztowyO.Maska = Nothing
        Me.txtKodPocztowyO.MaxLength = 255
        Me.txtKodPocztowyO.Mulitiline = False
        Me.txtKodPocztowyO.Name = "txtKodPocztowyO"
        Me.txtKodPocztowyO.SelectionLength = 0
        Me.txtKodPocztowyO.SelectionStart = 0
        Me.txtKodPocztowyO.Size = New System.Drawing.Size(96, 20)
        Me.txtKodPocztowyO.SzerokoscLini = 1
        Me.txtKodPocztowyO.TabIndex = 25
        Me.txtKodPocztowyO.Tag = ""
        Me.txtKodPocztowyO.Text2 = "Kod pocztowy:"
        Me.txtKodPocztowyO.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtUlO
        '
        Me.txtUlO.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtUlO.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtUlO.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtUlO.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtUlO.Location = New System.Drawing.Point(96, 92)
        Me.txtUlO.Maska = Nothing
        Me.txtUlO.MaxLength = 255
        Me.txtUlO.Mulitiline = False
        Me.txtUlO.Name = "txtUlO"
        Me.txtUlO.SelectionLength = 0
        Me.txtUlO.SelectionStart = 0
        Me.txtUlO.Size = New System.Drawing.Size(318, 20)
        Me.txtUlO.SzerokoscLini = 1
        Me.txtUlO.TabIndex = 24
        Me.txtUlO.Tag = ""
        Me.txtUlO.Text2 = "Ulica:"
        Me.txtUlO.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 44)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(82, 18)
        Me.Label1.TabIndex = 22
        Me.Label1.Text = "&Odbiorca"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtOdbiorca
        '
        Me.txtOdbiorca.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtOdbiorca.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtOdbiorca.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtOdbiorca.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtOdbiorca.Location = New System.Drawing.Point(96, 44)
        Me.txtOdbiorca.Maska = Nothing
        Me.txtOdbiorca.MaxLength = 255
        Me.txtOdbiorca.Mulitiline = False
        Me.txtOdbiorca.Name = "txtOdbiorca"
        Me.txtOdbiorca.SelectionLength = 0
        Me.txtOdbiorca.SelectionStart = 0
        Me.txtOdbiorca.Size = New System.Drawing.Size(318, 20)
        Me.txtOdbiorca.SzerokoscLini = 1
        Me.txtOdbiorca.TabIndex = 22
        Me.txtOdbiorca.Tag = ""
        Me.txtOdbiorca.Text2 = "Nazwa Odbiorcy:"
        Me.txtOdbiorca.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'btAnuluj
        '
        Me.btAnuluj.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btAnuluj.Location = New System.Drawing.Point(338, 150)
        Me.btAnuluj.Name = "btAnuluj"
        Me.btAnuluj.Size = New System.Drawing.Size(75, 23)
        Me.btAnuluj.TabIndex = 28
        Me.btAnuluj.Text = "&Anuluj"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 92)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(82, 18)
        Me.Label2.TabIndex = 29
        Me.Label2.Text = "Adres"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 68)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(82, 18)
        Me.Label3.TabIndex = 30
        Me.Label3.Text = "cd."
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtOdbiorca2
        '
        Me.txtOdbiorca2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtOdbiorca2.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtOdbiorca2.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtOdbiorca2.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtOdbiorca2.Location = New System.Drawing.Point(96, 68)
        Me.txtOdbiorca2.Maska = Nothing
        Me.txtOdbiorca2.MaxLength = 255
        Me.txtOdbiorca2.Mulitiline = False
        Me.txtOdbiorca2.Name = "txtOdbiorca2"
        Me.txtOdbiorca2.SelectionLength = 0
        Me.txtOdbiorca2.SelectionStart = 0
        Me.txtOdbiorca2.Size = New System.Drawing.Size(318, 20)
        Me.txtOdbiorca2.SzerokoscLini = 1
        Me.txtOdbiorca2.TabIndex = 23
        Me.txtOdbiorca2.Tag = ""
        Me.txtOdbiorca2.Text2 = ""
        Me.txtOdbiorca2.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.rbOdbiorca)
        Me.Panel1.Controls.Add(Me.rbkontrahent)
        Me.Panel1.Location = New System.Drawing.Point(8, 4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(400, 36)
        Me.Panel1.TabIndex = 31
        '
        'rbOdbiorca
        '
        Me.rbOdbiorca.Location = New System.Drawing.Point(196, 8)
        Me.rbOdbiorca.Name = "rbOdbiorca"
        Me.rbOdbiorca.Size = New System.Drawing.Size(104, 24)
        Me.rbOdbiorca.TabIndex = 1
        Me.rbOdbiorca.Text = "Odbiorca"
        '
        'rbkontrahent
        '
        Me.rbkontrahent.Checked = True
        Me.rbkontrahent.Location = New System.Drawing.Point(88, 8)
        Me.rbkontrahent.Name = "rbkontrahent"
        Me.rbkontrahent.Size = New System.Drawing.Size(104, 24)
        Me.rbkontrahent.TabIndex = 0
        Me.rbkontrahent.TabStop = True
        Me.rbkontrahent.Text = "Kontrahent"
        '
        'btPodglad
        '
        Me.btPodglad.AccessibleDescription = ""
        Me.btPodglad.AccessibleName = ""
        Me.btPodglad.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btPodglad.Location = New System.Drawing.Point(168, 150)
        Me.btPodglad.Name = "btPodglad"
        Me.btPodglad.Size = New System.Drawing.Size(75, 23)
        Me.btPodglad.TabIndex = 32
        Me.btPodglad.Tag = ""
        Me.btPodglad.Text = "&Podglad"
        '
        'frmKoperta
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(420, 180)
        Me.Controls.Add(Me.btPodglad)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtOdbiorca2)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btWydruk)
        Me.Controls.Add(Me.txtMiastoO)
        Me.Controls.Add(Me.txtKodPocztowyO)
        Me.Controls.Add(Me.txtUlO)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtOdbiorca)
        Me.Controls.Add(Me.btAnuluj)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmKoperta"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Nadruk na kopercie"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
