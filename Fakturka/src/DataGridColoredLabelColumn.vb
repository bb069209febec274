''' <summary>
''' Read-only label column for the document list that marks overdue documents: when the row's
''' payment date ("termin") has passed and the document is not settled ("rozl" is not "Tak"),
''' the cell is painted in red.
''' </summary>
Public Class DataGridColoredLabelColumn
    Inherits DataGridLabelColumn

    Protected Overrides Sub Paint( _
    ByVal g As System.Drawing.Graphics, ByVal bounds As System.Drawing.Rectangle, _
    ByVal source As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer, _
    ByVal backBrush As System.Drawing.Brush, ByVal foreBrush As System.Drawing.Brush, _
    ByVal alignToRight As Boolean)

        If Przeterminowany(source, rowNum) Then
            backBrush = Brushes.Red
            foreBrush = Brushes.White
        End If
        MyBase.Paint(g, bounds, source, rowNum, backBrush, foreBrush, alignToRight)

    End Sub        ' Paint.

    ''' <summary>
    ''' A row without a date, or whose fields cannot be read, is not overdue.
    ''' </summary>
    Private Function Przeterminowany(ByVal source As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer) As Boolean
        Try
            Dim wiersz As DataRowView = CType(source.List.Item(rowNum), DataRowView)
            If IsDBNull(wiersz("termin")) Then Return False
            If Not IsDBNull(wiersz("rozl")) AndAlso wiersz("rozl") = "Tak" Then Return False
            Return CDate(wiersz("termin")).Date < Now.Date
        Catch
            Return False
        End Try
    End Function

End Class   ' class DataGridColoredLabelColumn
