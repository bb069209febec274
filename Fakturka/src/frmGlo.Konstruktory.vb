' Constructs and disposes the form: the parameterless constructor titles the window with the
' product name and calls enkrypt before building controls, while the other stores the given cBaza
' and Flash object first; disposal frees the component container before the base form.
Partial Public Class frmGlo
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        Me.Text = System.Windows.Forms.Application.ProductName
        Dim path As String = Mid$(System.Windows.Forms.Application.ExecutablePath, 1, Len(System.Windows.Forms.Application.ExecutablePath) - Len("fakturka.exe"))
        enkrypt()
        InitializeComponent()

    End Sub
    Public Sub New(ByVal baza As cBaza, ByVal obj As Object)
        MyBase.New()

        Flash = New frmFlash

        Flash = obj
        ' Both fields are set before InitializeComponent, so they already hold values while the
        ' controls are built.
        mBaza = baza
        InitializeComponent()
    End Sub
    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#End Region
End Class
