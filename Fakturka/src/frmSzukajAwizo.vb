Imports System.Data.SqlClient
''' <summary>
''' Search form whose Kod, Nazwa and Nazwisko properties only store and return whatever is assigned
''' to them, with no checks or conversion.
''' </summary>
Public Class frmSzukajAwizo
    Private mBaza As cBaza
    Private rsRejestr As ADODB.Recordset
    Private mKod As String, mNazwa As String, mNazwisko As String
    Public Property Kod() As String
        Get
            Return mKod
        End Get
        Set(ByVal value As String)
            mKod = value
        End Set
    End Property
    Public Property Nazwa() As String
        Get
            Return mNazwa
        End Get
        Set(ByVal value As String)
            mNazwa = value
        End Set
    End Property
    Public Property Nazwisko() As String
        Get
            Return mNazwisko
        End Get
        Set(ByVal value As String)
            mNazwisko = value
        End Set
    End Property
End Class
