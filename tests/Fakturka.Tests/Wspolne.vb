Imports System.IO

''' <summary>
''' One start of the program for all tests: the main window on a fakturka.mdb that the start built
''' itself, after the company's data was given as the first start asks.
''' </summary>
Friend Module Wspolne

    Private mGlo As Fakturka.frmGlo
    Private mZaladowane As Boolean

    Friend ReadOnly Property PlikBazy As String
        Get
            Return Path.Combine(Application.StartupPath, "fakturka.mdb")
        End Get
    End Property

    ''' <summary>
    ''' Whether frmGlo_Load ran to its end on the first start: its last step switches the timers on
    ''' (Timer1 switches itself off again at its first tick).
    ''' </summary>
    Friend ReadOnly Property Zaladowane As Boolean
        Get
            Glowne()
            Return mZaladowane
        End Get
    End Property

    Friend Function Glowne() As Fakturka.frmGlo
        If mGlo Is Nothing Then
            If File.Exists(PlikBazy) Then File.Delete(PlikBazy)
            Okna.Obsluz(Of Fakturka.frmDane)(Sub(f)
                                                 f.txtNazwa.Text = "Firma Testowa"
                                                 f.btZapisz.PerformClick()
                                             End Sub)
            mGlo = New Fakturka.frmGlo()
            mGlo.Show()
            mZaladowane = mGlo.Timer1.Enabled
            Application.DoEvents()
        End If
        ' A second start closes its own window, which the program keeps as the MDI parent.
        Fakturka.mDanePodstawowe._MDI = mGlo
        Return mGlo
    End Function

    ''' <summary>A connection of the program's own kind to the database the start built.</summary>
    Friend Function Baza() As Fakturka.cBaza
        Glowne()
        Dim b As New Fakturka.cBaza(PlikBazy, "admin", "")
        b.otworzBaze()
        Return b
    End Function

    ''' <summary>Picks the row whose first column holds id, as the user's click on it.</summary>
    Friend Sub Wybierz(siatka As DataGrid, id As Long)
        Dim cm As CurrencyManager = CType(siatka.BindingContext(siatka.DataSource, siatka.DataMember), CurrencyManager)
        For i As Integer = 0 To cm.Count - 1
            If Val(siatka.Item(i, 0)) = id Then siatka.CurrentRowIndex = i : Exit For
        Next
    End Sub

    ''' <summary>Raises a handler of the form's own, as its control's event does (leaving or entering a field, a key, a click).</summary>
    Friend Sub Zdarzenie(o As Object, nazwa As String, Optional e As EventArgs = Nothing)
        o.GetType().GetMethod(nazwa, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public).Invoke(o, New Object() {Nothing, If(e, EventArgs.Empty)})
    End Sub

    ''' <summary>A field of the form's own, or of a form it inherits.</summary>
    Friend Function Pole(Of T)(o As Object, nazwa As String) As T
        Dim ty As Type = o.GetType()
        Do
            Dim f As Reflection.FieldInfo = ty.GetField(nazwa, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public)
            If f IsNot Nothing Then Return CType(f.GetValue(o), T)
            ty = ty.BaseType
        Loop
    End Function

End Module
