''' <summary>
''' Read-only label column for the cash documents list. An amount still to be settled (any value
''' other than zero) is painted in red, a settled one as usual.
''' </summary>
Public Class DataGridLabelColumnKP
    Inherits DataGridLabelColumn

    Protected Overrides Sub Paint( _
    ByVal g As System.Drawing.Graphics, ByVal bounds As System.Drawing.Rectangle, _
    ByVal source As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer, _
    ByVal backBrush As System.Drawing.Brush, ByVal foreBrush As System.Drawing.Brush, _
    ByVal alignToRight As Boolean)

        Dim wartosc As Object = GetColumnValueAtRow(source, rowNum)
        If Not IsDBNull(wartosc) AndAlso CDec(wartosc) <> 0 Then
            foreBrush = Brushes.Red
        End If
        MyBase.Paint(g, bounds, source, rowNum, backBrush, foreBrush, alignToRight)

    End Sub        ' Paint.

End Class   ' class DataGridLabelColumnKP
