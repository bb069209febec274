<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTrasy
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTrasy))
        Me.btAnuluj = New System.Windows.Forms.Button
        Me.btZapisz = New System.Windows.Forms.Button
        Me.txtKM = New PoleTekstowe.PoleTekstowe
        Me.txtOpis = New PoleTekstowe.PoleTekstowe
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblOpis = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtCel = New PoleTekstowe.PoleTekstowe
        Me.SuspendLayout()
        '
        'btAnuluj
        '
        Me.btAnuluj.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btAnuluj.Location = New System.Drawing.Point(413, 115)
        Me.btAnuluj.Name = "btAnuluj"
        Me.btAnuluj.Size = New System.Drawing.Size(75, 23)
        Me.btAnuluj.TabIndex = 5
        Me.btAnuluj.Text = "Anuluj"
        '
        'btZapisz
        '
        Me.btZapisz.AccessibleDescription = ""
        Me.btZapisz.AccessibleName = ""
        Me.btZapisz.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btZapisz.Location = New System.Drawing.Point(332, 115)
        Me.btZapisz.Name = "btZapisz"
        Me.btZapisz.Size = New System.Drawing.Size(75, 23)
        Me.btZapisz.TabIndex = 4
        Me.btZapisz.Tag = ""
        Me.btZapisz.Text = "Zapisz"
        '
        'txtKM
        '
        Me.txtKM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtKM.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtKM.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtKM.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtKM.Location = New System.Drawing.Point(76, 62)
        Me.txtKM.Maska = "0"
        Me.txtKM.MaxLength = 15
        Me.txtKM.Mulitiline = False
        Me.txtKM.Name = "txtKM"
        Me.txtKM.SelectionLength = 0
        Me.txtKM.SelectionStart = 0
        Me.txtKM.Size = New System.Drawing.Size(152, 20)
        Me.txtKM.SzerokoscLini = 1
        Me.txtKM.TabIndex = 3
        Me.txtKM.Text2 = "Ilość kilometów"
        Me.txtKM.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtOpis
        '
        Me.txtOpis.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOpis.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtOpis.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtOpis.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtOpis.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtOpis.Location = New System.Drawing.Point(76, 10)
        Me.txtOpis.Maska = ""
        Me.txtOpis.MaxLength = 150
        Me.txtOpis.Mulitiline = False
        Me.txtOpis.Name = "txtOpis"
        Me.txtOpis.SelectionLength = 0
        Me.txtOpis.SelectionStart = 0
        Me.txtOpis.Size = New System.Drawing.Size(412, 20)
        Me.txtOpis.SzerokoscLini = 1
        Me.txtOpis.TabIndex = 1
        Me.txtOpis.Text2 = "Opis trasy:"
        Me.txtOpis.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(-14, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(84, 16)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Trasa"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(-14, 62)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(84, 16)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Kilometry"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblOpis
        '
        Me.lblOpis.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblOpis.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblOpis.Location = New System.Drawing.Point(240, 72)
        Me.lblOpis.Name = "lblOpis"
        Me.lblOpis.Size = New System.Drawing.Size(248, 32)
        Me.lblOpis.TabIndex = 12
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(-14, 36)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(84, 16)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "Cel"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCel
        '
        Me.txtCel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtCel.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtCel.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtCel.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtCel.Location = New System.Drawing.Point(76, 36)
        Me.txtCel.Maska = ""
        Me.txtCel.MaxLength = 150
        Me.txtCel.Mulitiline = False
        Me.txtCel.Name = "txtCel"
        Me.txtCel.SelectionLength = 0
        Me.txtCel.SelectionStart = 0
        Me.txtCel.Size = New System.Drawing.Size(412, 20)
        Me.txtCel.SzerokoscLini = 1
        Me.txtCel.TabIndex = 2
        Me.txtCel.Text2 = "Cel:"
        Me.txtCel.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'frmTrasy
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(500, 150)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtCel)
        Me.Controls.Add(Me.lblOpis)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtKM)
        Me.Controls.Add(Me.txtOpis)
        Me.Controls.Add(Me.btAnuluj)
        Me.Controls.Add(Me.btZapisz)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTrasy"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Trasa przejazdu"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btAnuluj As System.Windows.Forms.Button
    Friend WithEvents btZapisz As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblOpis As System.Windows.Forms.Label
    Friend WithEvents txtKM As PoleTekstowe.PoleTekstowe
    Friend WithEvents txtOpis As PoleTekstowe.PoleTekstowe
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtCel As PoleTekstowe.PoleTekstowe
End Class
