''' <summary>
''' Small progress window for long work done on the UI thread (database structure and data
''' checks). The work does not pump messages, so every change repaints the window itself.
''' </summary>
Public Class frmProgresBar

    ''' <summary>
    ''' Text shown above the bar.
    ''' </summary>
    Public Sub setText(ByVal tekst As String)
        lbOpis.Text = tekst
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Sets the maximum. A value already past the new maximum is brought down to it.
    ''' </summary>
    Public Sub SetMax(ByVal max As Long)
        If pbPostep.Value > max Then pbPostep.Value = max
        pbPostep.Maximum = max
        Me.Refresh()
    End Sub

    Public Sub SetValue(ByVal wartosc As Long)
        pbPostep.Value = wartosc
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Moves the bar one step on. It stops at the maximum, so extra steps are harmless.
    ''' </summary>
    Public Sub [Step]()
        pbPostep.PerformStep()
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Fills the bar to its maximum.
    ''' </summary>
    Public Sub SetEnd()
        pbPostep.Value = pbPostep.Maximum
        Me.Refresh()
    End Sub

End Class
