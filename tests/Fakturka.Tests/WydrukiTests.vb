''' <summary>
''' Prints: the margins the page setup dialog shows are the ones stored and shown again, print after
''' print (the cash report's preview, its page setup confirmed as it stands); the print templates
''' saved are listed.
''' </summary>
Public Class WydrukiTests

    <Fact>
    Public Sub TrzyWydrukiZRzeduZachowujaMarginesy()
        Dim glo = Wspolne.Glowne()
        Dim raport As New Fakturka.frmWRaportKasowy(Wspolne.Baza(), glo)
        raport.MdiParent = glo
        raport.Show()
        Dim marginesy As New List(Of String)
        For i As Integer = 1 To 3
            Dim pokazane As String = Nothing
            Dim zegar As New Timer With {.Interval = 200}
            AddHandler zegar.Tick, Sub()
                                       For Each f As Form In Application.OpenForms
                                           If f.Visible AndAlso f.Modal AndAlso f.AcceptButton IsNot Nothing Then
                                               zegar.Stop()
                                               pokazane = String.Join(" ", From n In {"left", "right", "top", "bottom"} Select f.Controls.Find("textbox_" & n, True)(0).Text)
                                               f.AcceptButton.PerformClick()
                                               Exit For
                                           End If
                                       Next
                                   End Sub
            zegar.Start()
            DirectCast(raport.Controls("btPodglad"), Button).PerformClick()
            zegar.Stop()
            marginesy.Add(pokazane & " / " & String.Join(" ", From n In {"lewy", "prawy", "gora", "dol"} Select Fakturka.mDanePodstawowe.mParametry.CzyJest(n & "margin", Fakturka.mDanePodstawowe.idUzytkownik)))
        Next
        For Each f As Form In Application.OpenForms.OfType(Of Fakturka.wydrukWRaportKasowy)().ToList()
            f.Close()
        Next
        raport.Close()
        Assert.Equal({marginesy(0), marginesy(0)}, {marginesy(1), marginesy(2)})
    End Sub

    ''' <summary>The print templates saved are the ones the template list reads.</summary>
    <Fact>
    Public Sub ZapisanySzablonJestNaLiscieSzablonow()
        Dim s As New Fakturka.cSzablon(Wspolne.Baza())
        s.Nazwa = "Szablon testowy" : s.Tresc = "<p>zamówienie</p>" : s.Typ = 99 : s.Status = 0
        s.Zapisz()
        s.Odswierz()
        Dim nazwy As New List(Of String)
        While Not s.CzyKoniec()
            nazwy.Add(s.Nazwa)
            s.Nastepny()
        End While
        Assert.Contains("Szablon testowy", nazwy)
    End Sub

End Class
