Imports System.ComponentModel
Imports System.Reflection
Imports System.Resources
Imports System.Linq

''' <summary>
''' Resources: every form of both parts is built, and every resource its designer code and
''' My.Resources read is there.
''' </summary>
Public Class ZasobyTests

    <Fact>
    Public Sub KazdeOknoMaSwojeZasoby()
        Dim glo As Fakturka.frmGlo = Wspolne.Glowne()
        Dim baza As Fakturka.cBaza = Wspolne.Baza()
        Dim braki As New List(Of String)
        Dim program As Assembly = GetType(Fakturka.frmGlo).Assembly
        For Each p As PropertyInfo In program.GetType("Fakturka.My.Resources.Resources").GetProperties(BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic)
            If p.PropertyType IsNot GetType(ResourceManager) AndAlso p.PropertyType IsNot GetType(Globalization.CultureInfo) AndAlso p.GetValue(Nothing) Is Nothing Then braki.Add("My.Resources." & p.Name)
        Next

        For Each typ As Type In program.GetTypes().Concat(Assembly.Load("PoleTekstowe").GetTypes())
            ' The main window is the one Wspolne opened.
            If Not GetType(Form).IsAssignableFrom(typ) OrElse typ.IsAbstract OrElse typ Is GetType(Fakturka.frmGlo) Then Continue For
            Dim zasoby As ComponentResourceManager = Nothing
            For Each klucz As String In Klucze(typ, zasoby)
                Try
                    If zasoby.GetObject(klucz) Is Nothing Then braki.Add(typ.Name & ": " & klucz)
                Catch ex As MissingManifestResourceException
                    braki.Add(typ.Name & ": " & klucz & " (" & ex.Message & ")")
                End Try
            Next
            ' Built as the program builds it, which reads its resources: with the database, the main
            ' window, and zero, empty or nothing for the rest.
            Dim konstruktor As ConstructorInfo = typ.GetConstructors().OrderBy(Function(k) k.GetParameters().Length).FirstOrDefault()
            If konstruktor Is Nothing Then Continue For
            Dim argumenty As Object() = konstruktor.GetParameters().Select(Function(a) Argument(a.ParameterType, baza, glo)).ToArray()
            Try
                DirectCast(konstruktor.Invoke(argumenty), Form).Dispose()
            Catch ex As Exception
                Dim blad As Exception = ex
                While blad IsNot Nothing
                    If TypeOf blad Is MissingManifestResourceException Then braki.Add(typ.Name & ": " & blad.Message)
                    blad = blad.InnerException
                End While
            End Try
        Next
        Assert.True(braki.Count = 0, String.Join(vbLf, braki))
    End Sub

    Private Shared Function Argument(ByVal typ As Type, ByVal baza As Fakturka.cBaza, ByVal glo As Fakturka.frmGlo) As Object
        If typ Is GetType(Fakturka.cBaza) Then Return baza
        If typ Is GetType(Object) OrElse typ Is GetType(Fakturka.frmGlo) OrElse typ Is GetType(Form) Then Return glo
        If typ Is GetType(String) Then Return ""
        If typ.IsValueType Then Return Activator.CreateInstance(typ)
        Return Nothing
    End Function

    ''' <summary>The names InitializeComponent reads from the resources it opens (zasoby, of the
    ''' type it names, not always its own): each string loaded just before a call of
    ''' ResourceManager.GetObject or GetString.</summary>
    Private Shared Function Klucze(ByVal typ As Type, ByRef zasoby As ComponentResourceManager) As List(Of String)
        Dim wynik As New List(Of String)
        Dim metoda As MethodInfo = typ.GetMethod("InitializeComponent", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly)
        If metoda Is Nothing Then Return wynik
        Dim il() As Byte = metoda.GetMethodBody().GetILAsByteArray()
        For i As Integer = 0 To il.Length - 15
            ' ldtoken <type> call GetTypeFromHandle newobj ComponentResourceManager(Type)
            If il(i) = &HD0 AndAlso il(i + 5) = &H28 AndAlso il(i + 10) = &H73 Then
                Try
                    If typ.Module.ResolveMethod(BitConverter.ToInt32(il, i + 11)).DeclaringType Is GetType(ComponentResourceManager) Then
                        zasoby = New ComponentResourceManager(typ.Module.ResolveType(BitConverter.ToInt32(il, i + 1)))
                    End If
                Catch ex As ArgumentException
                End Try
            End If
            ' ldstr <token> callvirt <token>
            If il(i) <> &H72 OrElse il(i + 5) <> &H6F Then Continue For
            Try
                Dim wolana As MethodBase = typ.Module.ResolveMethod(BitConverter.ToInt32(il, i + 6))
                If wolana.DeclaringType Is GetType(ResourceManager) AndAlso (wolana.Name = "GetObject" OrElse wolana.Name = "GetString") Then
                    wynik.Add(typ.Module.ResolveString(BitConverter.ToInt32(il, i + 1)))
                End If
            Catch ex As ArgumentException
            End Try
        Next
        Return wynik
    End Function

End Class
