''' <summary>
''' Grid text column whose cells display but cannot be edited: all three Edit overloads are
''' overridden with empty bodies.
''' </summary>
Public Class DataGridLabelColumn
    Inherits System.Windows.Forms.DataGridTextBoxColumn
    ''' <summary>
    ''' Skipping MyBase.Edit means the inherited text box is never placed over the cell.
    ''' </summary>
    Protected Overrides Sub Edit( _
    ByVal source As System.Windows.Forms.CurrencyManager, _
    ByVal rowNum As Integer, ByVal bounds As System.Drawing.Rectangle, _
    ByVal [readOnly] As Boolean, ByVal instantText As String)

    End Sub        ' Edit.

    Protected Overrides Sub Edit( _
    ByVal source As System.Windows.Forms.CurrencyManager, _
    ByVal rowNum As Integer, ByVal bounds As System.Drawing.Rectangle, _
    ByVal [readOnly] As Boolean, ByVal instantText As String, _
    ByVal cellIsVisible As Boolean)

    End Sub        ' Edit.

    Protected Overrides Sub Edit( _
    ByVal source As System.Windows.Forms.CurrencyManager, _
    ByVal rowNum As Integer, ByVal bounds As System.Drawing.Rectangle, _
    ByVal [readOnly] As Boolean)

    End Sub        ' Edit.
End Class   ' class DataGridLabelColumn
