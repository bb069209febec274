''' <summary>
''' Edit box made of three parts: TextBox1 holds the value, TextBox2 is shown in its place whenever
''' that value is empty, and Linia1 is an optional underline. Text stores the raw value in m_Zmienna
''' and shows a copy formatted through Maska. Enter puts the raw value back for editing, and Leave
''' formats it again, falling back to TextBox2 if it is empty. Rozmiar places the underline relative
''' to TextBox1 and the border style, and runs on resize and after appearance changes. Key events
''' from TextBox1 are raised again as this control's own.
''' </summary>
Public Class PoleTekstowe

    Public Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub

    Private m_Szerokosc As Integer
    Private m_MulitiLine As Boolean
    Private fonFont2 As Font
    Private m_color As Color
    Private m_Linia As RightToLeft
    Private m_BackColor As Color
    Private m_BorderStyle As BorderStyle
    ''' <summary>
    ''' Unformatted value last assigned through Text or typed before Leave; Enter restores it so the
    ''' user edits the raw number, not the formatted string.
    ''' </summary>
    Private m_Zmienna As Object
    ''' <summary>
    ''' Format string passed to Format; when empty, values are shown unchanged.
    ''' </summary>
    Private m_Format As String

    Public Enum ttextAlign As Integer
        Left
        Right
        Center
    End Enum

    Public Property Maska() As String
        Get
            Return m_Format
        End Get
        Set(ByVal Value As String)
            m_Format = Value
        End Set
    End Property

    Public Property MaxLength() As Integer
        Get
            Return Me.TextBox1.MaxLength
        End Get
        Set(ByVal Value As Integer)
            ' Negative lengths are clamped to 0 before reaching the inner box.
            If Value < 0 Then Value = 0
            Me.TextBox1.MaxLength = Value
        End Set
    End Property

    Public Property textAlign() As HorizontalAlignment
        Get
            Return Me.TextBox1.TextAlign
        End Get
        Set(ByVal Value As HorizontalAlignment)
            Me.TextBox1.TextAlign = Value
        End Set
    End Property

    ''' <summary>
    ''' The RightToLeft enum serves as a yes/no flag: Yes shows the underline, and No or Inherit
    ''' hide it.
    ''' </summary>
    Public Property CzyLinia() As RightToLeft
        Get
            Return m_Linia
        End Get
        Set(ByVal Value As RightToLeft)
            m_Linia = Value
            If Value = RightToLeft.Yes Then
                Me.Linia1.Visible = True
            Else
                Me.Linia1.Visible = False
            End If
        End Set
    End Property

    Public Property BorderStyle() As BorderStyle
        Get
            Return m_BorderStyle
        End Get
        Set(ByVal Value As BorderStyle)
            m_BorderStyle = Value
            Me.TextBox1.BorderStyle = Value
            Me.TextBox2.BorderStyle = Value
            ' Border changes move the underline's offsets, so it is repositioned.
            Rozmiar()
        End Set
    End Property

    Public Property Text2() As String
        Get
            Return Me.TextBox2.Text
        End Get
        Set(ByVal Value As String)
            Me.TextBox2.Text = Value
        End Set
    End Property

    Public Property ForeColor2() As System.Drawing.Color
        Get
            Return m_color
        End Get
        Set(ByVal Value As System.Drawing.Color)
            m_color = Value
            Me.TextBox2.ForeColor = Value
            Rozmiar()
        End Set
    End Property

    Public ReadOnly Property AbOuT() As String
        Get
            Return "Kontrolka PoleTekstowe jest FrEEwArE v1.03 autor: ElveTor"
        End Get
    End Property

    Public Property Font2() As Font
        Get
            Return fonFont2
        End Get
        Set(ByVal Value As Font)
            fonFont2 = Value
            Me.TextBox2.Font = Value
            Rozmiar()
        End Set
    End Property

    Public Property Mulitiline() As Boolean
        Get
            Return m_MulitiLine
        End Get
        Set(ByVal Value As Boolean)
            m_MulitiLine = Value
            Me.TextBox1.Multiline = Value
            Me.TextBox2.Multiline = Value
        End Set
    End Property

    Public Overrides Property Text() As String
        Get
            Return Me.TextBox1.Text
        End Get
        Set(ByVal Value As String)
            Dim nowa As String
            nowa = Value
            m_Zmienna = Value
            ' With a mask, the value is converted to Double and formatted. Mask "0.00" with "3.5"
            ' shows 3.50 where the culture uses a dot as the decimal separator. Text that cannot
            ' convert, including "", is shown as the format of 0, so with a mask TextBox1 is not
            ' left empty.
            If m_Format <> "" Then
                Try
                    nowa = Format(CType(Value, Double), m_Format)
                Catch
                    nowa = Format(CType(0, Double), m_Format)
                End Try
            End If
            Me.TextBox1.Text = nowa
            ' An empty result hides the value box and shows TextBox2 in the same place.
            If Me.TextBox1.Text = "" Then
                Me.TextBox1.Visible = False
                Me.TextBox2.Visible = True
            Else
                Me.TextBox1.Visible = True
                Me.TextBox2.Visible = False
            End If
        End Set
    End Property

    Public Property SzerokoscLini() As Integer
        Get
            Return m_Szerokosc
        End Get
        Set(ByVal Value As Integer)
            ' Thickness below 1 is raised to 1 before it reaches Linia1.
            If Value < 1 Then Value = 1
            m_Szerokosc = Value
            Linia1.Szerokosc = Value
        End Set
    End Property

    'uchwyty eventow
    Private Sub PoleTekstowe_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Rozmiar()
    End Sub

    Private Sub Rozmiar()
        ' Without a border, the underline spans the full width on TextBox1's bottom row. With a
        ' border, it is inset 3 pixels per side and raised 5 pixels, so a 100-pixel box gives Left
        ' 3 and Width 94.
        If m_BorderStyle = BorderStyle.None Then
            Me.Linia1.Left = 0
            Me.Linia1.Top = Me.TextBox1.Height - 1
            Me.Linia1.Width = Me.TextBox1.Width
        Else
            Me.Linia1.Left = 3
            Me.Linia1.Top = Me.TextBox1.Height - 5
            Me.Linia1.Width = Me.TextBox1.Width - 6
        End If
        ' In single-line mode the control snaps to TextBox1's height; in multiline mode the host's
        ' height is kept.
        If Not m_MulitiLine Then Me.Height = Me.TextBox1.Height
    End Sub

    Private Sub PoleTekstowe_FontChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.FontChanged
        Me.TextBox1.Font = Me.Font
    End Sub

    Private Sub PoleTekstowe_ForeColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ForeColorChanged
        Me.TextBox1.ForeColor = Me.ForeColor
    End Sub

    Private Sub PoleTekstowe_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Enter
        ' On focus the value box is always shown with the raw value, even if it was empty and
        ' TextBox2 was displayed.
        Me.TextBox1.Visible = True
        Me.TextBox2.Visible = False
        Me.TextBox1.Text = m_Zmienna
        Me.TextBox1.Focus()
    End Sub

    Public Sub DisplayAbout()
        Dim frm As New frmO
        frm.ShowDialog(Me)
    End Sub

    Private Sub PoleTekstowe_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Leave
        ' The typed text becomes the new raw value and is then formatted by the same rule as the
        ' Text setter.
        m_Zmienna = Me.TextBox1.Text
        Dim nowa As String
        nowa = CType(m_Zmienna, String)
        If m_Format <> "" Then
            Try
                nowa = Format(CType(m_Zmienna, Double), m_Format)
            Catch
                nowa = Format(CType(0, Double), m_Format)
            End Try
        End If
        Me.TextBox1.Text = nowa
        ' Only the empty case is handled here, since Enter already made TextBox1 visible.
        If Me.TextBox1.Text = "" Then
            Me.TextBox1.Visible = False
            Me.TextBox2.Visible = True
        End If
    End Sub

    Public Overrides Property BackColor() As Color
        Get
            Return m_BackColor
        End Get
        Set(ByVal Value As Color)
            m_BackColor = Value
            Me.TextBox1.BackColor = Value
            Me.TextBox2.BackColor = Value
            Rozmiar()
        End Set
    End Property

    Private Sub TextBox2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Enter
        ' If TextBox2 gets focus by click or Tab, focus passes to TextBox1 so typing goes into the
        ' value box.
        Me.TextBox1.Visible = True
        Me.TextBox2.Visible = False
        Me.TextBox1.Focus()
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        ' Keeps the value box shown once typing starts. OnKeyPress then raises this control's
        ' KeyPress so host handlers see keys typed into the inner box.
        If Me.TextBox2.Visible = True Then
            Me.TextBox1.Visible = True : Me.TextBox2.Visible = False
        End If
        OnKeyPress(e)
    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        OnKeyDown(e)
    End Sub

    Private Sub TextBox1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyUp
        OnKeyUp(e)
    End Sub

    Private Sub PoleTekstowe_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.EnabledChanged
        ' Errors raised while changing the inner boxes' Enabled state are ignored. Both boxes
        ' follow the control's Enabled state.
        On Error Resume Next
        If Not Me.Enabled Then
            Me.TextBox1.Enabled = False
            Me.TextBox2.Enabled = False
        Else
            Me.TextBox1.Enabled = True
            Me.TextBox2.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Stored right-to-left setting returned by the RightToLeft getter.
    ''' </summary>
    Dim mRight As System.Windows.Forms.RightToLeft

    Public Overrides Property RightToLeft() As System.Windows.Forms.RightToLeft
        Get
            Return mRight
        End Get
        Set(ByVal Value As System.Windows.Forms.RightToLeft)
            On Error Resume Next
            ' Inherit is stored as No, so the getter returns Yes or No. Only TextBox1 receives the
            ' setting.
            If Value = Windows.Forms.RightToLeft.Inherit Then
                Value = Windows.Forms.RightToLeft.No
            End If
            mRight = Value
            Me.TextBox1.RightToLeft = Value
        End Set
    End Property

    Public Property SelectionStart() As Integer
        Get
            ' The caret position and selection are delegated to TextBox1, the box that holds the
            ' value.
            SelectionStart = Me.TextBox1.SelectionStart
        End Get
        Set(ByVal NewValue As Integer)
            Me.TextBox1.SelectionStart = NewValue
        End Set
    End Property

    Public Property SelectionLength() As Integer
        Get
            SelectionLength = Me.TextBox1.SelectionLength
        End Get
        Set(ByVal NewValue As Integer)
            Me.TextBox1.SelectionLength = NewValue
        End Set
    End Property

End Class
