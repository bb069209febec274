<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDokHand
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDokHand))
        Me.btAnuluj = New System.Windows.Forms.Button()
        Me.btZapisz = New System.Windows.Forms.Button()
        Me.txtProwizja = New PoleTekstowe.PoleTekstowe()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtDataZp = New PoleTekstowe.PoleTekstowe()
        Me.txtDataSP = New PoleTekstowe.PoleTekstowe()
        Me.txtDok = New PoleTekstowe.PoleTekstowe()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtWartość = New PoleTekstowe.PoleTekstowe()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtWyplata = New PoleTekstowe.PoleTekstowe()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtKoszt = New PoleTekstowe.PoleTekstowe()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtRozliczenie = New PoleTekstowe.PoleTekstowe()
        Me.kalendarz1 = New System.Windows.Forms.MonthCalendar()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.kalendarz2 = New System.Windows.Forms.MonthCalendar()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btAnuluj
        '
        Me.btAnuluj.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btAnuluj.Location = New System.Drawing.Point(393, 147)
        Me.btAnuluj.Name = "btAnuluj"
        Me.btAnuluj.Size = New System.Drawing.Size(75, 23)
        Me.btAnuluj.TabIndex = 16
        Me.btAnuluj.Text = "Anuluj"
        '
        'btZapisz
        '
        Me.btZapisz.AccessibleDescription = ""
        Me.btZapisz.AccessibleName = ""
        Me.btZapisz.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btZapisz.Location = New System.Drawing.Point(312, 147)
        Me.btZapisz.Name = "btZapisz"
        Me.btZapisz.Size = New System.Drawing.Size(75, 23)
        Me.btZapisz.TabIndex = 15
        Me.btZapisz.Tag = ""
        Me.btZapisz.Text = "Zapisz"
        '
        'txtProwizja
        '
        Me.txtProwizja.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtProwizja.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtProwizja.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtProwizja.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtProwizja.Location = New System.Drawing.Point(370, 12)
        Me.txtProwizja.Maska = "0.00"
        Me.txtProwizja.MaxLength = 32767
        Me.txtProwizja.Mulitiline = False
        Me.txtProwizja.Name = "txtProwizja"
        Me.txtProwizja.SelectionLength = 0
        Me.txtProwizja.SelectionStart = 0
        Me.txtProwizja.Size = New System.Drawing.Size(98, 20)
        Me.txtProwizja.SzerokoscLini = 1
        Me.txtProwizja.TabIndex = 4
        Me.txtProwizja.Text2 = ""
        Me.txtProwizja.textAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(252, 14)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(112, 16)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "Prowizja:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDataZp
        '
        Me.txtDataZp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtDataZp.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtDataZp.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtDataZp.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtDataZp.Location = New System.Drawing.Point(110, 64)
        Me.txtDataZp.Maska = ""
        Me.txtDataZp.MaxLength = 15
        Me.txtDataZp.Mulitiline = False
        Me.txtDataZp.Name = "txtDataZp"
        Me.txtDataZp.SelectionLength = 0
        Me.txtDataZp.SelectionStart = 0
        Me.txtDataZp.Size = New System.Drawing.Size(96, 20)
        Me.txtDataZp.SzerokoscLini = 1
        Me.txtDataZp.TabIndex = 2
        Me.txtDataZp.Text2 = ""
        Me.txtDataZp.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtDataSP
        '
        Me.txtDataSP.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtDataSP.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtDataSP.Enabled = False
        Me.txtDataSP.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtDataSP.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtDataSP.Location = New System.Drawing.Point(110, 38)
        Me.txtDataSP.Maska = ""
        Me.txtDataSP.MaxLength = 15
        Me.txtDataSP.Mulitiline = False
        Me.txtDataSP.Name = "txtDataSP"
        Me.txtDataSP.SelectionLength = 0
        Me.txtDataSP.SelectionStart = 0
        Me.txtDataSP.Size = New System.Drawing.Size(108, 20)
        Me.txtDataSP.SzerokoscLini = 1
        Me.txtDataSP.TabIndex = 1
        Me.txtDataSP.Text2 = ""
        Me.txtDataSP.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtDok
        '
        Me.txtDok.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtDok.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtDok.Enabled = False
        Me.txtDok.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtDok.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtDok.Location = New System.Drawing.Point(110, 12)
        Me.txtDok.Maska = ""
        Me.txtDok.MaxLength = 30
        Me.txtDok.Mulitiline = False
        Me.txtDok.Name = "txtDok"
        Me.txtDok.SelectionLength = 0
        Me.txtDok.SelectionStart = 0
        Me.txtDok.Size = New System.Drawing.Size(108, 20)
        Me.txtDok.SzerokoscLini = 1
        Me.txtDok.TabIndex = 0
        Me.txtDok.Text2 = "nr dokumentu"
        Me.txtDok.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(-8, 39)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(112, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Data sprzedaży"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(-8, 14)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(112, 16)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "Nr dok"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(20, 66)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(84, 16)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Data zapłaty"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtWartość
        '
        Me.txtWartość.CzyLinia = System.Windows.Forms.RightToLeft.Yes
        Me.txtWartość.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtWartość.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtWartość.Location = New System.Drawing.Point(370, 64)
        Me.txtWartość.Maska = "0.00"
        Me.txtWartość.MaxLength = 32767
        Me.txtWartość.Mulitiline = False
        Me.txtWartość.Name = "txtWartość"
        Me.txtWartość.SelectionLength = 0
        Me.txtWartość.SelectionStart = 0
        Me.txtWartość.Size = New System.Drawing.Size(98, 20)
        Me.txtWartość.SzerokoscLini = 1
        Me.txtWartość.TabIndex = 5
        Me.txtWartość.Text2 = ""
        Me.txtWartość.textAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(250, 66)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(114, 16)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Wartość:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtWyplata
        '
        Me.txtWyplata.CzyLinia = System.Windows.Forms.RightToLeft.Yes
        Me.txtWyplata.Enabled = False
        Me.txtWyplata.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtWyplata.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtWyplata.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtWyplata.Location = New System.Drawing.Point(370, 116)
        Me.txtWyplata.Maska = "0.00"
        Me.txtWyplata.MaxLength = 32767
        Me.txtWyplata.Mulitiline = False
        Me.txtWyplata.Name = "txtWyplata"
        Me.txtWyplata.SelectionLength = 0
        Me.txtWyplata.SelectionStart = 0
        Me.txtWyplata.Size = New System.Drawing.Size(98, 20)
        Me.txtWyplata.SzerokoscLini = 1
        Me.txtWyplata.TabIndex = 7
        Me.txtWyplata.Text2 = ""
        Me.txtWyplata.textAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(250, 120)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(114, 16)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "zapłacono"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtKoszt
        '
        Me.txtKoszt.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtKoszt.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtKoszt.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtKoszt.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtKoszt.Location = New System.Drawing.Point(370, 90)
        Me.txtKoszt.Maska = "0.00"
        Me.txtKoszt.MaxLength = 32767
        Me.txtKoszt.Mulitiline = False
        Me.txtKoszt.Name = "txtKoszt"
        Me.txtKoszt.SelectionLength = 0
        Me.txtKoszt.SelectionStart = 0
        Me.txtKoszt.Size = New System.Drawing.Size(98, 20)
        Me.txtKoszt.SzerokoscLini = 1
        Me.txtKoszt.TabIndex = 6
        Me.txtKoszt.Text2 = ""
        Me.txtKoszt.textAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(250, 92)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(114, 16)
        Me.Label7.TabIndex = 11
        Me.Label7.Text = "Koszt:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 92)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(96, 16)
        Me.Label4.TabIndex = 19
        Me.Label4.Text = "Data rozliczenia"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtRozliczenie
        '
        Me.txtRozliczenie.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtRozliczenie.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtRozliczenie.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtRozliczenie.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtRozliczenie.Location = New System.Drawing.Point(110, 90)
        Me.txtRozliczenie.Maska = ""
        Me.txtRozliczenie.MaxLength = 15
        Me.txtRozliczenie.Mulitiline = False
        Me.txtRozliczenie.Name = "txtRozliczenie"
        Me.txtRozliczenie.SelectionLength = 0
        Me.txtRozliczenie.SelectionStart = 0
        Me.txtRozliczenie.Size = New System.Drawing.Size(96, 20)
        Me.txtRozliczenie.SzerokoscLini = 1
        Me.txtRozliczenie.TabIndex = 3
        Me.txtRozliczenie.Text2 = ""
        Me.txtRozliczenie.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'kalendarz1
        '
        Me.kalendarz1.Location = New System.Drawing.Point(218, 11)
        Me.kalendarz1.Name = "kalendarz1"
        Me.kalendarz1.TabIndex = 20
        Me.kalendarz1.Visible = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(207, 63)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(12, 22)
        Me.Button1.TabIndex = 21
        Me.Button1.Text = ">"
        '
        'kalendarz2
        '
        Me.kalendarz2.Location = New System.Drawing.Point(218, 12)
        Me.kalendarz2.Name = "kalendarz2"
        Me.kalendarz2.TabIndex = 22
        Me.kalendarz2.Visible = False
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(207, 89)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(12, 22)
        Me.Button2.TabIndex = 23
        Me.Button2.Text = ">"
        '
        'frmDokHand
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(480, 182)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.kalendarz2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.kalendarz1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtRozliczenie)
        Me.Controls.Add(Me.txtWyplata)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtKoszt)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtWartość)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtProwizja)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtDataZp)
        Me.Controls.Add(Me.txtDataSP)
        Me.Controls.Add(Me.txtDok)
        Me.Controls.Add(Me.btAnuluj)
        Me.Controls.Add(Me.btZapisz)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDokHand"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "DokHand"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btAnuluj As System.Windows.Forms.Button
    Friend WithEvents btZapisz As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtProwizja As PoleTekstowe.PoleTekstowe
    Friend WithEvents txtDataZp As PoleTekstowe.PoleTekstowe
    Friend WithEvents txtDataSP As PoleTekstowe.PoleTekstowe
    Friend WithEvents txtDok As PoleTekstowe.PoleTekstowe
    Friend WithEvents txtWartość As PoleTekstowe.PoleTekstowe
    Friend WithEvents txtWyplata As PoleTekstowe.PoleTekstowe
    Friend WithEvents txtKoszt As PoleTekstowe.PoleTekstowe
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtRozliczenie As PoleTekstowe.PoleTekstowe
    Friend WithEvents kalendarz1 As System.Windows.Forms.MonthCalendar
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents kalendarz2 As System.Windows.Forms.MonthCalendar
    Friend WithEvents Button2 As System.Windows.Forms.Button
End Class
