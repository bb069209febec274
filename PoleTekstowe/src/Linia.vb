''' <summary>
''' Draws a thin straight line as a control, either horizontal or vertical. Szerokosc sets the
''' line's thickness. For a horizontal line that is the control's Height; for a vertical one it is
''' the Width. Orientation switches the axis and gives the length a default size. Each Paint
''' reapplies the stored thickness, then draws one line along the top or left edge using the
''' control's BackColor.
''' </summary>
Public Class Linia

    Public Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub

    Public Enum tOrientation As Integer
        Horizontal
        Vertical
    End Enum

    Private m_Szerokosc As Integer
    Private m_Orientation As tOrientation

    Public Property Szerokosc() As Integer
        Get
            Return m_Szerokosc
        End Get
        Set(ByVal Value As Integer)
            ' Zero or negative thickness falls back to 1 pixel, so -3 gives Height 1 on a
            ' horizontal line.
            If Value <= 0 Then
                m_Szerokosc = 1
                ' Assigning the property re-enters this setter with 1, which takes the Else branch
                ' and sets the same dimension again.
                Szerokosc = 1
                If m_Orientation = tOrientation.Horizontal Then
                    Me.Height = 1
                Else
                    Me.Width = 1
                End If
            Else
                m_Szerokosc = Value
                If m_Orientation = tOrientation.Horizontal Then
                    Me.Height = Value
                Else
                    Me.Width = Value
                End If
            End If
        End Set
    End Property

    Public Property Orientation() As tOrientation
        Get
            Return m_Orientation
        End Get
        Set(ByVal Value As tOrientation)
            ' Only the length axis is reset here (Width 120 or Height 100); the thickness axis is
            ' corrected by the next Paint from m_Szerokosc.
            m_Orientation = Value
            If m_Orientation = tOrientation.Horizontal Then
                Me.Width = 120
            Else
                Me.Height = 100
            End If
        End Set
    End Property

    Private Sub Linia_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Dim penFace As New Pen(Me.BackColor)
        Dim penGradient As New Pen(System.Drawing.SystemColors.ControlLight)
        Dim x1, x2, x3, x4 As Point

        If m_Orientation = tOrientation.Horizontal Then
            ' Reapplying the thickness on each paint keeps the cross-axis size equal to Szerokosc
            ' even after an orientation change or a manual resize.
            Me.Height = m_Szerokosc
            x1 = New Point(0, 0)
            x2 = New Point(1, 1)
            x3 = New Point(Me.Width - 1, 0)
            x4 = New Point(Me.Width, 1)
        Else
            Me.Width = m_Szerokosc
            x1 = New Point(0, 0)
            x2 = New Point(1, 1)
            x3 = New Point(0, Me.Height - 1)
            x4 = New Point(1, Me.Height)
        End If

        ' Joins x1 to x3, which runs the full length along the top edge (horizontal) or the left
        ' edge (vertical).
        e.Graphics.DrawLine(penFace, x1, x3)
        penFace.Dispose()
        penGradient.Dispose()
    End Sub
End Class
