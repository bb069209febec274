Imports System.Data

''' <summary>
''' The mileage log (cars, routes, costs, trips and their reports) and the salesmen with their
''' sales and commission reports. The Kilometrówka menus are enabled only by the licence, so the
''' lists are built here as the menu handlers build them.
''' </summary>
Public Class KilometrowkaTests

    ''' <summary>Closes the next modal window of the forms library (a message or the page setup)
    ''' with OK and tells how many were answered.</summary>
    Private Class Odpowiedz
        Public Ile As Integer
        Private ReadOnly zegar As New Timer With {.Interval = 200}
        Public Sub New()
            AddHandler zegar.Tick,
                Sub()
                    For Each f As Form In Application.OpenForms
                        If f.Visible AndAlso f.Modal AndAlso Not f.InvokeRequired AndAlso f.GetType().Assembly Is GetType(Form).Assembly Then
                            zegar.Stop()
                            Ile += 1
                            f.DialogResult = DialogResult.OK
                            Exit For
                        End If
                    Next
                End Sub
            zegar.Start()
        End Sub
    End Class

    ''' <summary>Moves the focus out of a field, as Tab does, so its Leave check runs.</summary>
    Private Shared Sub Opusc(ByVal pole As Control, ByVal dalej As Control)
        pole.Focus()
        Application.DoEvents()
        dalej.Focus()
        Application.DoEvents()
    End Sub

    ''' <summary>Runs the main window's own handler behind a menu the licence leaves disabled.</summary>
    Private Shared Sub Menu(ByVal glo As Fakturka.frmGlo, ByVal obsluga As String)
        glo.GetType().GetMethod(obsluga, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(glo, Nothing)
        Application.DoEvents()
    End Sub

    Private Shared Function Lista(Of T As Form)(ByVal f As T) As T
        f.MdiParent = Wspolne.Glowne()
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    Private Shared Function Wydruk(Of T As Form)() As T
        For Each f As Form In Wspolne.Glowne().MdiChildren
            If TypeOf f Is T AndAlso Not f.IsDisposed Then Return DirectCast(f, T)
        Next
        Return Nothing
    End Function

    ''' <summary>A field the report window keeps protected, found by its name.</summary>
    Private Shared Function Pole(ByVal f As Form, ByVal nazwa As String) As Control
        Return f.Controls.Find(nazwa, True)(0)
    End Function

    Private Shared Function Suma(ByVal t As DataTable, ByVal kolumna As String) As Decimal
        Dim s As Decimal = 0
        For Each r As DataRow In t.Rows
            s += CDec(r(kolumna))
        Next
        Return s
    End Function

    <Fact>
    Public Sub SamochodTrasaKosztIPrzejazdySumujaSieWRaportach()
        Dim glo As Fakturka.frmGlo = Wspolne.Glowne()
        Dim baza As Fakturka.cBaza = Wspolne.Baza()
        Dim nrRej As String = "WT" & (Now.Ticks Mod 100000)

        ' A car: the make left empty first, the message keeps the window open.
        Menu(glo, "ListaSamochod")
        Dim samochody As Fakturka.frmListaSamochod = glo.mListaSamochod
        Dim komunikat As Odpowiedz = Nothing
        Okna.Obsluz(Of Fakturka.frmSamochod)(Sub(f)
                                                 f.txtNrRej.Text = nrRej
                                                 f.txtWlasciciel.Text = "Firma Testowa"
                                                 f.txtPojemnosc.Text = "1600"
                                                 f.txtWartosc.Text = (0.8358D).ToString()
                                                 Opusc(f.txtWartosc, f.btZapisz)
                                                 komunikat = New Odpowiedz()
                                                 f.btZapisz.PerformClick()
                                                 Assert.True(f.Visible)
                                                 f.txtMarka.Text = "Skoda"
                                                 Opusc(f.txtMarka, f.btZapisz)
                                                 f.btZapisz.PerformClick()
                                             End Sub)
        samochody.btDodaj.PerformClick()
        Assert.Equal(1, komunikat.Ile)
        Dim idSam As Long = CLng(baza.Wartosc("id", "samochod", "where nrrej='" & nrRej & "'"))
        Assert.True(idSam > 0)

        ' A route.
        Dim opisTrasy As String = "Biuro-Klient " & nrRej
        Menu(glo, "ListaTrasy")
        Dim trasy As Fakturka.frmListaTrasy = glo.mListaTrasy
        Okna.Obsluz(Of Fakturka.frmTrasy)(Sub(f)
                                              f.txtOpis.Text = opisTrasy
                                              f.txtCel.Text = "spotkanie"
                                              f.txtKM.Text = "120"
                                              Opusc(f.txtOpis, f.btZapisz)
                                              f.btZapisz.PerformClick()
                                          End Sub)
        trasy.btDodaj.PerformClick()
        Assert.Equal(120, CInt(baza.Wartosc("km", "trasy", "where opis='" & opisTrasy & "'")))

        ' A fuel cost for the car.
        Menu(glo, "ListaPaliwo")
        Dim paliwo As Fakturka.frmListaPaliwo = glo.mListaPaliwo
        Okna.Obsluz(Of Fakturka.frmPaliwo)(Sub(f)
                                               f.txtOpis.Text = "paliwo"
                                               f.txtNrfak.Text = "FP/" & nrRej
                                               f.txtDataZak.Value = New Date(2026, 11, 5)
                                               f.txtCena.Text = (250.4D).ToString()
                                               For i As Integer = 0 To f.cbSam.Items.Count - 1
                                                   If CType(f.cbSam.Items(i), Fakturka.ListValues).LongName = nrRej Then f.cbSam.SelectedIndex = i
                                               Next
                                               Opusc(f.txtCena, f.btZapisz)
                                               f.btZapisz.PerformClick()
                                           End Sub)
        paliwo.btDodaj.PerformClick()

        ' Two trips on the route with the car; the value is the distance times the car's rate.
        Menu(glo, "ListaKilometry")
        Dim kilometry As Fakturka.frmListaKilometry = glo.mListaKilometry
        For Each dzien As Date In {New Date(2026, 11, 3), New Date(2026, 11, 4)}
            Okna.Obsluz(Of Fakturka.frmKilometry)(Sub(f)
                                                      For i As Integer = 0 To f.cbSam.Items.Count - 1
                                                          If CType(f.cbSam.Items(i), Fakturka.ListValues).LongName = nrRej Then f.cbSam.SelectedIndex = i
                                                      Next
                                                      Opusc(f.cbSam, f.cbTrasa)
                                                      For i As Integer = 0 To f.cbTrasa.Items.Count - 1
                                                          If CType(f.cbTrasa.Items(i), Fakturka.ListValues).LongName = opisTrasy Then f.cbTrasa.SelectedIndex = i
                                                      Next
                                                      Opusc(f.cbTrasa, f.txtKm)
                                                      f.txtDzien.Value = dzien
                                                      Opusc(f.txtKm, f.btZapisz)
                                                      f.btZapisz.PerformClick()
                                                  End Sub)
            kilometry.btDodaj.PerformClick()
        Next

        ' The mileage report for the car over November.
        Dim zk As Fakturka.frmWKilometry = Lista(New Fakturka.frmWKilometry(baza, glo, ""))
        For i As Integer = 0 To zk.cbSam.Items.Count - 1
            If CType(zk.cbSam.Items(i), Fakturka.ListValues).LongName = nrRej Then zk.cbSam.SelectedIndex = i
        Next
        Pole(zk, "txtOd").Text = New Date(2026, 11, 1).ToShortDateString()
        Pole(zk, "txtDo").Text = New Date(2026, 11, 30).ToShortDateString()
        Dim ok As New Odpowiedz()
        CType(Pole(zk, "btPodglad"), Button).PerformClick()
        Dim wk As Fakturka.wydrukWKilometry = Wydruk(Of Fakturka.wydrukWKilometry)()
        Assert.NotNull(wk)
        Dim t As DataTable = wk.dataSet.Tables("wyniki")
        Assert.Equal(2, t.Rows.Count)
        Assert.Equal(240D, Suma(t, "odleglosc"))
        Assert.Equal(2 * Math.Round(120 * 0.8358D, 2), Suma(t, "wartosc"))

        ' The cost report for the car.
        Dim zp As Fakturka.frmWPaliwa = Lista(New Fakturka.frmWPaliwa(baza, glo, ""))
        For i As Integer = 0 To zp.cbSam.Items.Count - 1
            If CType(zp.cbSam.Items(i), Fakturka.ListValues).LongName = nrRej Then zp.cbSam.SelectedIndex = i
        Next
        Pole(zp, "txtOd").Text = New Date(2026, 11, 1).ToShortDateString()
        Pole(zp, "txtDo").Text = New Date(2026, 11, 30).ToShortDateString()
        ok = New Odpowiedz()
        CType(Pole(zp, "btPodglad"), Button).PerformClick()
        Dim wp As Fakturka.wydrukWPaliwa = Wydruk(Of Fakturka.wydrukWPaliwa)()
        Assert.NotNull(wp)
        Assert.Equal(250.4D, Suma(wp.dataSet.Tables("wyniki"), "wartosc"))

        For Each f As Form In glo.MdiChildren
            f.Close()
        Next
        baza.zamknijBaze()
    End Sub

End Class
