Partial Class frmHandlowiec
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
    Friend WithEvents lblOpis As System.Windows.Forms.Label
    Friend WithEvents btAnuluj As System.Windows.Forms.Button
    Friend WithEvents btZapisz As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtNazwa As PoleTekstowe.PoleTekstowe
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtProcent As PoleTekstowe.PoleTekstowe
    Friend WithEvents txtSkrot As PoleTekstowe.PoleTekstowe
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmHandlowiec))
        Me.lblOpis = New System.Windows.Forms.Label
        Me.btAnuluj = New System.Windows.Forms.Button
        Me.btZapisz = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtProcent = New PoleTekstowe.PoleTekstowe
        Me.txtNazwa = New PoleTekstowe.PoleTekstowe
        Me.txtSkrot = New PoleTekstowe.PoleTekstowe
        Me.Label10 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'lblOpis
        '
        Me.lblOpis.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblOpis.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblOpis.Location = New System.Drawing.Point(8, 88)
        Me.lblOpis.Name = "lblOpis"
        Me.lblOpis.Size = New System.Drawing.Size(236, 24)
        Me.lblOpis.TabIndex = 24
        '
        'btAnuluj
        '
        Me.btAnuluj.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btAnuluj.Location = New System.Drawing.Point(341, 83)
        Me.btAnuluj.Name = "btAnuluj"
        Me.btAnuluj.Size = New System.Drawing.Size(75, 23)
        Me.btAnuluj.TabIndex = 26
        Me.btAnuluj.Text = "Anuluj "
        '
        'btZapisz
        '
        Me.btZapisz.AccessibleDescription = ""
        Me.btZapisz.AccessibleName = ""
        Me.btZapisz.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btZapisz.Location = New System.Drawing.Point(260, 83)
        Me.btZapisz.Name = "btZapisz"
        Me.btZapisz.Size = New System.Drawing.Size(75, 23)
        Me.btZapisz.TabIndex = 25
        Me.btZapisz.Tag = ""
        Me.btZapisz.Text = "Zapisz"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(0, 60)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(104, 18)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Procent prowizji"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(22, 34)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(82, 18)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Nazwa"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtProcent
        '
        Me.txtProcent.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtProcent.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtProcent.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtProcent.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtProcent.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtProcent.Location = New System.Drawing.Point(110, 60)
        Me.txtProcent.Maska = Nothing
        Me.txtProcent.MaxLength = 70
        Me.txtProcent.Mulitiline = False
        Me.txtProcent.Name = "txtProcent"
        Me.txtProcent.SelectionLength = 0
        Me.txtProcent.SelectionStart = 0
        Me.txtProcent.Size = New System.Drawing.Size(108, 20)
        Me.txtProcent.SzerokoscLini = CType(1, Short)
        Me.txtProcent.TabIndex = 5
        Me.txtProcent.Text2 = "Procent:"
        Me.txtProcent.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtNazwa
        '
        Me.txtNazwa.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNazwa.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtNazwa.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtNazwa.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtNazwa.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtNazwa.Location = New System.Drawing.Point(110, 34)
        Me.txtNazwa.Maska = Nothing
        Me.txtNazwa.MaxLength = 255
        Me.txtNazwa.Mulitiline = False
        Me.txtNazwa.Name = "txtNazwa"
        Me.txtNazwa.SelectionLength = 0
        Me.txtNazwa.SelectionStart = 0
        Me.txtNazwa.Size = New System.Drawing.Size(294, 20)
        Me.txtNazwa.SzerokoscLini = CType(1, Short)
        Me.txtNazwa.TabIndex = 3
        Me.txtNazwa.Tag = ""
        Me.txtNazwa.Text2 = "Imie i Nazwisko handlowca:"
        Me.txtNazwa.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtSkrot
        '
        Me.txtSkrot.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtSkrot.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtSkrot.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtSkrot.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtSkrot.Location = New System.Drawing.Point(110, 8)
        Me.txtSkrot.Maska = Nothing
        Me.txtSkrot.MaxLength = 3
        Me.txtSkrot.Mulitiline = False
        Me.txtSkrot.Name = "txtSkrot"
        Me.txtSkrot.SelectionLength = 0
        Me.txtSkrot.SelectionStart = 0
        Me.txtSkrot.Size = New System.Drawing.Size(106, 20)
        Me.txtSkrot.SzerokoscLini = CType(1, Short)
        Me.txtSkrot.TabIndex = 0
        Me.txtSkrot.Text2 = "Skrót handlowca"
        Me.txtSkrot.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(22, 8)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(82, 18)
        Me.Label10.TabIndex = 27
        Me.Label10.Text = "Skrót"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frmHandlowiec
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(428, 118)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtSkrot)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtProcent)
        Me.Controls.Add(Me.txtNazwa)
        Me.Controls.Add(Me.lblOpis)
        Me.Controls.Add(Me.btAnuluj)
        Me.Controls.Add(Me.btZapisz)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(590, 410)
        Me.MinimizeBox = False
        Me.Name = "frmHandlowiec"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Handlowiec"
        Me.ResumeLayout(False)

    End Sub
End Class
