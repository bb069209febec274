''' <summary>
''' Holds the parcel and cash-on-delivery values as strings, all empty by default, which
''' wydrukMultiPaczka copies into its one report row; an empty Razem leaves the payment fields out.
''' </summary>
Public Class DaneMultiPaczka
    Public Razem As String = ""
    Public Konto As String = ""
    Public Adresat As String = ""
    Public Adresat2 As String = ""
    Public Adres As String = ""
    Public Kod As String = ""
    Public Miasto As String = ""
    Public Tytulem As String = ""
    Public Tel As String = ""
    Public Tel_Adresat As String = ""
    Public Nadawca As String = ""
    Public Nadawca_ulica As String = ""
    Public Nadawca_kod As String = ""
    Public Nadawca_Miasto As String = ""
    Public X_Piorytet As String = ""
End Class
