Imports System.Data

''' <summary>
''' The mileage log (cars, routes, costs, trips and their reports) and the salesmen with their
''' sales and commission reports. The Kilometrówka menus are enabled only by the licence, so the
''' lists are built here as the menu handlers build them.
''' </summary>
Public Class KilometrowkaTests

    ''' <summary>Closes the next modal window of the forms library (a message or the page setup)
    ''' with OK and tells how many were answered and the message's text.</summary>
    Private Class Odpowiedz
        Public Ile As Integer
        Public Tekst As String
        Private ReadOnly zegar As New Timer With {.Interval = 200}
        Public Sub New()
            AddHandler zegar.Tick,
                Sub()
                    For Each f As Form In Application.OpenForms
                        If f.Visible AndAlso f.Modal AndAlso Not f.InvokeRequired AndAlso f.GetType().Assembly Is GetType(Form).Assembly Then
                            zegar.Stop()
                            Ile += 1
                            Dim pole As Reflection.FieldInfo = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                            If pole IsNot Nothing Then Tekst = CStr(pole.GetValue(f))
                            f.DialogResult = DialogResult.OK
                            Exit For
                        End If
                    Next
                End Sub
            zegar.Start()
        End Sub
    End Class

    ''' <summary>Leaving a field, as Tab does: the form's own Leave handler for it runs.</summary>
    Private Shared Sub Opusc(ByVal f As Form, ByVal obsluga As String)
        f.GetType().GetMethod(obsluga, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {f, EventArgs.Empty})
    End Sub

    ''' <summary>Runs the main window's own handler behind a menu the licence leaves disabled.</summary>
    Private Shared Sub Menu(ByVal glo As Fakturka.frmGlo, ByVal obsluga As String)
        Dim m As Reflection.MethodInfo = glo.GetType().GetMethod(obsluga, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        m.Invoke(glo, If(m.GetParameters().Length = 0, Nothing, New Object() {glo, EventArgs.Empty}))
        Application.DoEvents()
    End Sub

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
                                                 Opusc(f, "txtWartosc_Leave")
                                                 komunikat = New Odpowiedz()
                                                 f.btZapisz.PerformClick()
                                                 Assert.True(f.Visible)
                                                 f.txtMarka.Text = "Skoda"
                                                 Opusc(f, "txtMarka_Leave")
                                                 f.btZapisz.PerformClick()
                                             End Sub)
        samochody.btDodaj.PerformClick()
        Assert.Equal(1, komunikat.Ile)
        samochody.Odswierz()
        samochody.Close()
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
                                              Opusc(f, "txtOpis_Leave")
                                              f.btZapisz.PerformClick()
                                          End Sub)
        trasy.btDodaj.PerformClick()
        trasy.Odswierz()
        trasy.Close()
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
                                               Opusc(f, "txtCena_Leave")
                                               f.btZapisz.PerformClick()
                                           End Sub)
        paliwo.btDodaj.PerformClick()
        paliwo.Odswierz()

        ' Two trips on the route with the car; the value is the distance times the car's rate.
        Menu(glo, "ListaKilometry")
        Dim kilometry As Fakturka.frmListaKilometry = glo.mListaKilometry
        For Each dzien As Date In {New Date(2026, 11, 3), New Date(2026, 11, 4)}
            Okna.Obsluz(Of Fakturka.frmKilometry)(Sub(f)
                                                      For i As Integer = 0 To f.cbSam.Items.Count - 1
                                                          If CType(f.cbSam.Items(i), Fakturka.ListValues).LongName = nrRej Then f.cbSam.SelectedIndex = i
                                                      Next
                                                      Opusc(f, "cbSam_Leave")
                                                      For i As Integer = 0 To f.cbTrasa.Items.Count - 1
                                                          If CType(f.cbTrasa.Items(i), Fakturka.ListValues).LongName = opisTrasy Then f.cbTrasa.SelectedIndex = i
                                                      Next
                                                      Opusc(f, "cbTrasa_Leave")
                                                      f.txtDzien.Value = dzien
                                                      Opusc(f, "txtMK_Leave")
                                                      f.btZapisz.PerformClick()
                                                  End Sub)
            kilometry.btDodaj.PerformClick()
        Next
        kilometry.Odswierz()
        ' The search finds trips by the start of their date as the list shows it, and of their goal.
        For Each szukana As String() In {New String() {New Date(2026, 11, 4).ToShortDateString(), "1"}, New String() {"spotkanie", "2"}}
            kilometry.lbSzukaj.Text = szukana(0)
            Zdarzenie(kilometry, "lbSzukaj_KeyUp", New KeyEventArgs(Keys.A))
            Assert.Equal(CInt(szukana(1)), CType(kilometry.Tabelka.DataSource, DataView).Count)
        Next
        kilometry.Odswierz()

        ' The mileage report, opened by the list's print button, for the car over November.
        kilometry.btDrukuj.PerformClick()
        Dim zk As Fakturka.frmWKilometry = Wydruk(Of Fakturka.frmWKilometry)()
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
        ' As printed: the value with two decimals, the rate per km and the distance as they are.
        Dim plik As String = IO.Path.Combine(IO.Path.GetTempPath(), "KilometrowkaTests.html")
        wk.PreviewControl1.Report.Export(New FastReport.Export.Html.HTMLExport(), plik)
        Assert.Contains("<td>0,8358</td><td>100,30</td><td>120</td>", IO.File.ReadAllText(plik))

        ' The cost report, opened by the costs list's print button, for the car.
        paliwo.btDrukuj.PerformClick()
        Dim zp As Fakturka.frmWPaliwa = Wydruk(Of Fakturka.frmWPaliwa)()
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

    <Fact>
    Public Sub HandlowiecZDokumentamiProwizjaLiczonaWRaporcie()
        Dim glo As Fakturka.frmGlo = Wspolne.Glowne()
        Dim baza As Fakturka.cBaza = Wspolne.Baza()
        Dim skrot As String = "H" & (Now.Ticks Mod 100)

        ' The salesmen list sits behind the Handlowcy menu, which only Zakupy enables.
        Menu(glo, "MenuItem17_Click")
        Dim handlowcy As Fakturka.frmListaHandlowcow = glo.mListaHandlowcow
        Dim komunikat As Odpowiedz = Nothing
        Okna.Obsluz(Of Fakturka.frmHandlowiec)(Sub(f)
                                                   f.txtSkrot.Text = skrot
                                                   f.txtProcent.Text = "2,5"
                                                   Opusc(f, "txtProcent_Leave")
                                                   komunikat = New Odpowiedz()
                                                   f.btZapisz.PerformClick()
                                                   Assert.True(f.Visible)
                                                   f.txtNazwa.Text = "Jan Handlowy " & skrot
                                                   Opusc(f, "txtNazwa_Leave")
                                                   f.btZapisz.PerformClick()
                                               End Sub)
        handlowcy.btDodaj.PerformClick()
        Assert.Equal(1, komunikat.Ile)
        Dim h As New Fakturka.cHandlowiec(baza)
        h.CzyJest(skrot)
        Assert.True(h.Id > 0)
        Assert.Equal(2.5D, h.Procent)

        ' Edytuj shows the stored percent and saves a new one with decimals.
        Wybierz(handlowcy.Tabelka, h.Id)
        Dim pokazany As String = Nothing
        Okna.Obsluz(Of Fakturka.frmHandlowiec)(Sub(f)
                                                   pokazany = f.txtProcent.Text
                                                   f.txtProcent.Text = "7,5"
                                                   f.btZapisz.PerformClick()
                                               End Sub)
        handlowcy.btEdycja.PerformClick()
        Assert.Equal("2,5", pokazany)
        h.CzyJest(skrot)
        Assert.Equal(7.5D, h.Procent)

        ' Two saved documents credited to him, as saving a sale with a salesman does; only the
        ' first is paid.
        For Each netto As Decimal In {1000D, 500D}
            Dim nazwa As String = "FV " & skrot & "/" & CInt(netto)
            baza.wykonajSQL("insert into dok (nazwa, nazwak, wyst, sprz) values ('" & nazwa & "', 'Klient " & skrot & "', #2026-11-10#, #2026-11-10#)")
            Dim dh As New Fakturka.cDokHand(baza)
            dh.IdDok = CLng(baza.Wartosc("id", "dok", "where nazwa='" & nazwa & "'"))
            dh.idHand = h.Id
            dh.Wartosc = netto
            dh.Koszt = If(netto = 1000D, 200D, 0D)
            dh.Procent = 5 ' a document keeps a whole percent (cDokHand.Procent is a Long)
            dh.DataSP = New Date(2026, 11, 10)
            dh.DataZP = If(netto = 1000D, New Date(2026, 11, 20), CDate("00:00:00"))
            dh.DataRoz = CDate("00:00:00")
            dh.Nowy()
        Next

        ' Both reports open from the list's menu for the chosen salesman.
        Assert.Equal(h.Id, CLng(Val(handlowcy.Tabelka(handlowcy.Tabelka.CurrentRowIndex, 0))))

        ' Sales: every document credited to him, with (net - cost) x rate.
        handlowcy.mnuSprzedazK.PerformClick()
        Dim zs As Fakturka.frmWSprzedazHandlowiec = Wydruk(Of Fakturka.frmWSprzedazHandlowiec)()
        Dim ok As New Odpowiedz()
        CType(Pole(zs, "btPodglad"), Button).PerformClick()
        Dim ws As Fakturka.wydrukWSprzedazHandlowiec = Wydruk(Of Fakturka.wydrukWSprzedazHandlowiec)()
        Assert.NotNull(ws)
        Dim s As DataTable = ws.dataSet.Tables("wyniki")
        Assert.Equal(2, s.Rows.Count)
        Assert.Equal(1500D, Suma(s, "Netto"))
        Assert.Equal(65D, Suma(s, "prowizja"))

        ' Commissions: only the paid, not yet settled document.
        handlowcy.mnuNiePlatnosc.PerformClick()
        Dim zp As Fakturka.frmWProwizje = Wydruk(Of Fakturka.frmWProwizje)()
        ok = New Odpowiedz()
        CType(Pole(zp, "btPodglad"), Button).PerformClick()
        Dim w As Fakturka.wydrukWProwizje = Wydruk(Of Fakturka.wydrukWProwizje)()
        Assert.NotNull(w)
        Dim p As DataTable = w.dataSet.Tables("wyniki")
        Assert.Equal(1, p.Rows.Count)
        Assert.Equal(1000D, Suma(p, "Netto"))
        Assert.Equal(40D, Suma(p, "prowizja"))

        For Each f As Form In glo.MdiChildren
            f.Close()
        Next
        baza.zamknijBaze()
    End Sub

    ''' <summary>
    ''' Handlowcy > Lista handlowców > Dodaj: a second salesman with a code already used is refused
    ''' with the program's message, and only the first is stored.
    ''' </summary>
    <Fact>
    Public Sub HandlowiecZUzytymSkrotemOdrzucony()
        Dim glo As Fakturka.frmGlo = Wspolne.Glowne()
        Dim skrot As String = "S" & (Now.Ticks Mod 100)
        Menu(glo, "MenuItem17_Click")
        Dim handlowcy As Fakturka.frmListaHandlowcow = glo.mListaHandlowcow
        Dim komunikat As Odpowiedz = Nothing
        Dim otwarte As Boolean
        For Each drugi As Boolean In {False, True}
            Okna.Obsluz(Of Fakturka.frmHandlowiec)(Sub(f)
                                                       f.txtSkrot.Text = skrot
                                                       f.txtNazwa.Text = If(drugi, "Drugi ", "Pierwszy ") & skrot
                                                       f.txtProcent.Text = "5"
                                                       Opusc(f, "txtProcent_Leave")
                                                       If drugi Then komunikat = New Odpowiedz()
                                                       f.btZapisz.PerformClick()
                                                       otwarte = f.Visible
                                                       If otwarte Then f.btAnuluj.PerformClick()
                                                   End Sub)
            handlowcy.btDodaj.PerformClick()
        Next
        Assert.True(otwarte)
        Assert.Equal(1, komunikat.Ile)
        Assert.Equal("Handlowiec o skrócie: '" & skrot & "' istniej w bazie. Podaj inny.", komunikat.Tekst)
        Dim baza As Fakturka.cBaza = Wspolne.Baza()
        Assert.Equal(1, CInt(baza.Wartosc("count(*)", "handlowiec", "where skrot='" & skrot & "'")))
        baza.zamknijBaze()
        handlowcy.Odswierz()
        handlowcy.Close()
    End Sub

    ''' <summary>Lista handlowców > Szukaj: the name typed into the box it asks with narrows the list to the matching salesmen.</summary>
    <Fact>
    Public Sub HandlowiecSzukanyPoNazwie()
        Dim glo As Fakturka.frmGlo = Wspolne.Glowne()
        Dim skrot As String = "N" & (Now.Ticks Mod 100)
        Dim baza As Fakturka.cBaza = Wspolne.Baza()
        Dim h As New Fakturka.cHandlowiec(baza)
        h.Nazwa = "Szukany " & skrot : h.Skrot = skrot : h.Procent = 5
        h.Nowy()
        h.Nazwa = "Inny " & skrot : h.Skrot = skrot & "I"
        h.Nowy()
        baza.zamknijBaze()
        Menu(glo, "MenuItem17_Click")
        Dim handlowcy As Fakturka.frmListaHandlowcow = glo.mListaHandlowcow
        handlowcy.Odswierz()
        ' The input box Szukaj asks with: the name is typed and OK pressed.
        Okna.Obsluz(Of Form)(Sub(f)
                                 f.Controls.OfType(Of TextBox)().First().Text = "Szukany " & skrot
                                 f.AcceptButton.PerformClick()
                             End Sub)
        ' The Szukaj button is hidden in the designer; its handler runs as its click does.
        Zdarzenie(handlowcy, "btSzukaj_Click")
        Dim widok As DataView = CType(handlowcy.Tabelka.DataSource, DataView)
        Assert.Equal(1, widok.Count)
        Assert.Equal("Szukany " & skrot, CStr(widok(0)("nazwa")))
        handlowcy.Close()
    End Sub

End Class
