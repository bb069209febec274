''' <summary>
''' The grid of the program's lists and documents, kept in step with its list where Mono's
''' DataGrid is not. The lists check CurrentRowIndex &lt; 0 for "nothing selected"; Mono's DataGrid
''' gives 0 while its list has no rows, so this one gives -1 then, as the lists expect. Mono's grid
''' begins an edit on entering a list and on Escape, which fails on a list with no rows unless the
''' list allows no new rows; no list adds rows through its grid, so every list is bound so. Mono's
''' grid moves to the first row added to an empty list before it has built a row for it, which
''' fails and leaves the row unshown, and it stays on a deleted last row; this one hears its list
''' before Mono's grid does and binds it anew then. Mono's grid also keeps its selected rows over a
''' new binding, where one past the new list's end fails the next click; this one drops them first.
''' </summary>
Public Class DataGridLista
    Inherits System.Windows.Forms.DataGrid

    ' The list bound now. Mono's grid listens to it anew on each binding, so after this one.
    Private WithEvents mLista As CurrencyManager

    Public Shadows Property CurrentRowIndex() As Integer
        Get
            If Me.DataSource Is Nothing OrElse Me.BindingContext Is Nothing Then Return -1
            If Me.BindingContext(Me.DataSource, Me.DataMember).Count = 0 Then Return -1
            Return MyBase.CurrentRowIndex
        End Get
        Set(ByVal value As Integer)
            MyBase.CurrentRowIndex = value
        End Set
    End Property

    Public Shadows Property DataSource() As Object
        Get
            Return MyBase.DataSource
        End Get
        Set(ByVal value As Object)
            Me.SetDataBinding(value, "")
        End Set
    End Property

    Public Shadows Sub SetDataBinding(ByVal zrodlo As Object, ByVal czlon As String)
        Me.ResetSelection()
        If zrodlo IsNot Nothing Then
            mLista = CType(Me.BindingContext(zrodlo, czlon), CurrencyManager)
            CType(mLista.List, DataView).AllowNew = False
        End If
        MyBase.SetDataBinding(zrodlo, czlon)
    End Sub

    ''' <summary>Binds the list anew, so that Mono's grid builds its rows for the list as it is now.</summary>
    Private Sub Odswiez()
        Dim zrodlo As Object = Me.DataSource, czlon As String = Me.DataMember
        MyBase.SetDataBinding(Nothing, "")
        MyBase.SetDataBinding(zrodlo, czlon)
    End Sub

    ''' <summary>A cell the program writes: Mono's grid doesn't paint the row anew, so this one does.</summary>
    Default Public Overloads Property Item(ByVal rowIndex As Integer, ByVal columnIndex As Integer) As Object
        Get
            Return MyBase.Item(rowIndex, columnIndex)
        End Get
        Set(ByVal value As Object)
            MyBase.Item(rowIndex, columnIndex) = value
            Me.Invalidate()
        End Set
    End Property

    ' In an empty list the keys that move to a cell do nothing (Mono's grid fails looking for the
    ' cell), and Tab or Shift+Tab moves to the next or previous control.
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        If mLista Is Nothing OrElse mLista.Count > 0 Then Return MyBase.ProcessDialogKey(keyData)
        Select Case keyData And Keys.KeyCode
            Case Keys.Tab
                Return Me.FindForm().SelectNextControl(Me, (keyData And Keys.Shift) = 0, True, True, True)
            Case Keys.Right, Keys.Home, Keys.End, Keys.PageUp, Keys.PageDown
                Return True
        End Select
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    ' An empty list's first row: its rows are built before Mono's grid moves to it.
    Private Sub mLista_PositionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles mLista.PositionChanged
        If Me.VisibleRowCount = 0 AndAlso mLista.Count > 0 Then Odswiez()
    End Sub

    ' A deleted last row: the grid moves to the row the list is on now.
    Private Sub mLista_ListChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs) Handles mLista.ListChanged
        If mLista.Count > 0 AndAlso MyBase.CurrentRowIndex >= mLista.Count Then
            Odswiez()
            MyBase.CurrentRowIndex = mLista.Position
        End If
    End Sub

End Class
