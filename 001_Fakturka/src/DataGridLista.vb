''' <summary>
''' The grid of the program's lists and documents. The lists check CurrentRowIndex &lt; 0 for
''' "nothing selected"; Mono's DataGrid gives 0 while its list has no rows, so this one gives -1
''' then, as the lists expect. Mono's grid also begins an edit on entering, which fails while
''' the list has no rows; entering an empty list then only enters it.
''' </summary>
Public Class DataGridLista
    Inherits System.Windows.Forms.DataGrid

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

    Protected Overrides Sub OnEnter(ByVal e As System.EventArgs)
        Try
            MyBase.OnEnter(e)
        Catch ex As IndexOutOfRangeException When Me.CurrentRowIndex < 0
        End Try
    End Sub

End Class
