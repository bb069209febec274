''' <summary>
''' Holds a long and a short name fixed at construction, with the long name passed first. ToString
''' shows them as "short - long", so a list control that displays items through ToString shows both.
''' </summary>
Public Class ListValues
    Private myShortName As String
    Private myLongName As String

    Sub New(ByVal strlongName As String, ByVal strShortName As String)
        myShortName = strShortName
        myLongName = strlongName
    End Sub

    Public ReadOnly Property ShortName() As String
        Get
            Return myShortName
        End Get
    End Property

    Public ReadOnly Property LongName() As String
        Get
            Return myLongName
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return ShortName & " - " & LongName
    End Function
End Class
