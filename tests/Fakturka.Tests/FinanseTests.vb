Imports System.Reflection

''' <summary>
''' Cash and bank documents, unlinked payments and correction notes, opened as the main window's
''' Finanse and Noty handlers open them (those menus are enabled only by the licence, so the lists
''' are built here the same way the handlers build them). Invoices are saved through cDok first.
''' </summary>
Public Class FinanseTests
    Implements IDisposable

    ''' <summary>
    ''' Every dialog the timer answers adds its title and text here as "title: text". Tests clear it
    ''' before a run and then assert that no entry contains "Exception" or "Nie można". It is shared
    ''' because the timer's handler is shared, so entries from earlier tests stay until a test
    ''' clears it.
    ''' </summary>
    Private Shared ReadOnly Komunikaty As New List(Of String)
    ''' <summary>
    ''' Forms already open when the test starts. Dispose closes only the forms that are not in this
    ''' list, so windows left by earlier tests and the main window survive.
    ''' </summary>
    Private ReadOnly mOtwarte As List(Of Form)

    ''' <summary>Each test answers the dialogs it causes and closes the windows it opened.</summary>
    Public Sub New()
        ' The main window is fetched before the snapshot is taken, so whatever this call opens is
        ' in mOtwarte and Dispose never closes it.
        Wspolne.Glowne()
        mOtwarte = Application.OpenForms.Cast(Of Form)().ToList()
        ' Each constructor starts a new answering timer and replaces mZegar with it. Dispose
        ' therefore stops only the timer of the current test.
        Dialogi()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The timer is stopped first, so it can't click into the forms that are being closed
        ' below.
        mZegar.Stop()
        ' The list is copied with ToList before anything is closed, because closing a form removes
        ' it from Application.OpenForms while the loop still walks it.
        For Each f As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) Not mOtwarte.Contains(x)).ToList()
            f.Close()
        Next
        ' Lets the close messages of those forms run before the next test builds its windows.
        Application.DoEvents()
    End Sub

    ''' <summary>Answers every dialog the program opens (page setup, message boxes) with OK.</summary>
    Private Shared Sub Dialogi()
        ' A Windows Forms timer: it has Tick, so it fires only while messages are pumped. That
        ' happens inside a modal dialog's own loop or in DoEvents, which is exactly when the
        ' test's call is blocked on a dialog. It fires every 50 ms.
        Dim zegar As New Timer With {.Interval = 50}
        AddHandler zegar.Tick,
            Sub()
                For Each f As Form In Application.OpenForms
                    ' Only visible modal forms whose type comes from the Windows Forms assembly
                    ' itself are answered, such as message boxes and page setup. The program's own
                    ' modal windows are left to Okna.Obsluz.
                    If f.Visible AndAlso f.Modal AndAlso f.GetType().Assembly Is GetType(Form).Assembly Then
                        ' Przycisk searches the dialog's nested controls for an OK or Yes button.
                        ' A dialog with no such button is skipped and left open.
                        Dim ok As Button = Przycisk(f)
                        If ok IsNot Nothing Then
                            Komunikaty.Add(f.Text & ": " & Tekst(f))
                            ok.PerformClick()
                            ' Only one dialog is answered per tick. The click closes it and
                            ' changes OpenForms, so the loop can't go on walking the collection.
                            Exit For
                        End If
                    End If
                Next
            End Sub
        zegar.Start()
        mZegar = zegar
    End Sub
    Private Shared mZegar As Timer

    Private Shared Function Przycisk(ByVal c As Control) As Button
        For Each d As Control In c.Controls
            ' A button counts when its DialogResult is OK or Yes, or when its text is "OK", "&Yes"
            ' or "Yes". The search is depth-first in control order, so the first match found wins.
            If TypeOf d Is Button AndAlso (DirectCast(d, Button).DialogResult = DialogResult.OK OrElse DirectCast(d, Button).DialogResult = DialogResult.Yes OrElse d.Text = "OK" OrElse d.Text = "&Yes" OrElse d.Text = "Yes") Then Return DirectCast(d, Button)
            Dim b As Button = Przycisk(d)
            If b IsNot Nothing Then Return b
        Next
        Return Nothing
    End Function

    Private Shared Function Tekst(ByVal c As Control) As String
        Dim s As String = ""
        ' The message text is read from a private field named msgbox_text when the form's type has
        ' one. Otherwise only the labels' texts are gathered, each followed by a space.
        Dim pole = c.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        If pole IsNot Nothing Then s = CStr(pole.GetValue(c))
        For Each d As Control In c.Controls
            If TypeOf d Is Label Then s &= d.Text & " "
        Next
        Return s
    End Function

    ''' <summary>
    ''' Pumps messages and sleeps 20 ms between checks until the condition holds or ms milliseconds
    ''' pass, 8000 by default. On timeout it returns silently, so the assert after it is what
    ''' reports the failure.
    ''' </summary>
    Private Shared Sub Czekaj(ByVal warunek As Func(Of Boolean), Optional ByVal ms As Integer = 8000)
        Dim koniec As Date = Now.AddMilliseconds(ms)
        ' The condition is evaluated before the deadline, so a condition that already holds costs
        ' no wait at all.
        While Not warunek() AndAlso Now < koniec
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

    Private Shared Function Baza() As Fakturka.cBaza
        Return Wspolne.Baza()
    End Function

    ''' <summary>
    ''' Saves a customer whose index is the same as its name. Id is read after the lookup by that
    ''' name, which is why every caller appends Now.Ticks: a repeated name could match an older
    ''' customer in the shared database.
    ''' </summary>
    Private Shared Function Kontrahent(ByVal b As Fakturka.cBaza, ByVal nazwa As String) As Long
        Dim k As New Fakturka.cKontrahent(b)
        k.Nazwa = nazwa
        k.Indeks = nazwa
        k.Nowy()
        k.CzyJest(nazwa)
        Return k.Id
    End Function

    ''' <summary>An invoice of the given type saved through cDok, as the document window saves it.</summary>
    Private Shared Function Faktura(ByVal b As Fakturka.cBaza, ByVal skrot As String, ByVal idK As Long, ByVal brutto As Decimal) As Long
        ' The document type is looked up by its abbreviation, and its Id becomes the invoice's
        ' Typ.
        Dim t As New Fakturka.cTypDok(b)
        t.Skrot = skrot
        t.CzyJest()
        Dim d As New Fakturka.cDok(b)
        ' The name is the abbreviation plus 8 hex characters of a new GUID, so each call saves a
        ' distinct document name.
        d.Nazwa = skrot & "/" & Guid.NewGuid().ToString("N").Substring(0, 8)
        d.Typ = t.Id
        d.IdK = idK
        d.NazwaK = "k" & idK
        d.Brutto = brutto
        ' Netto is set equal to Brutto. The tests only settle gross amounts, so no VAT split is
        ' needed here.
        d.Netto = brutto
        d.Wyst = Now.Date
        d.Sprz = Now.Date
        d.Termin = Now.Date
        d.Otrzymano = Now.Date
        d.Nowy()
        ' The id of the saved invoice is taken from CzyJest after Nowy.
        Return d.CzyJest()
    End Function

    Private Shared Sub Ustaw(ByVal f As Form, ByVal nazwa As String, ByVal tekst As String)
        ' Controls.Find with True also searches nested containers. Indexing (0) throws when no
        ' control has that name, so a renamed control fails the test at this point.
        f.Controls.Find(nazwa, True)(0).Text = tekst
    End Sub

    Private Shared Sub Kliknij(ByVal f As Form, ByVal nazwa As String)
        DirectCast(f.Controls.Find(nazwa, True)(0), Button).PerformClick()
    End Sub

    ''' <summary>Types an amount: the text, then the key-up the field's handler recalculates on.</summary>
    Private Shared Sub Wpisz(ByVal f As Form, ByVal kwota As String)
        Dim pole = f.Controls.Find("txtKwota", True)(0)
        pole.Text = kwota
        ' Setting Text raises no KeyUp event, so the form's private txtKwota_KeyUp handler is
        ' invoked directly, with the field as sender and a digit key, to run its recalculation.
        f.GetType().GetMethod("txtKwota_KeyUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {pole, New KeyEventArgs(Keys.D0)})
    End Sub

    ''' <summary>
    ''' Opens the query and returns the named field of the record cRekord is positioned on. The
    ''' delete tests compare CStr of the result with "" when no row matches.
    ''' </summary>
    Private Shared Function Wartosc(ByVal b As Fakturka.cBaza, ByVal sql As String, ByVal pole As String) As Object
        Dim r As New Fakturka.cRekord(b)
        r.otworzRs(sql)
        Return r.Wartosc(pole)
    End Function

    ''' <summary>The list window, built as frmGlo.ListaFinanse builds it.</summary>
    Private Shared Function ListaFinanse(ByVal b As Fakturka.cBaza) As Fakturka.frmListaFinanse
        Dim glo = Wspolne.Glowne()
        Dim l As New Fakturka.frmListaFinanse(b, glo)
        ' Setting MdiParent before Show opens the list inside the main window, as the handler
        ' does. DoEvents then lets its loading run before the test uses it.
        l.MdiParent = glo
        l.Show()
        Application.DoEvents()
        Return l
    End Function

    ''' <summary>Picks the customer in the list the document window opens modally.</summary>
    Private Shared Sub WybierzKontrahenta(ByVal idK As Long)
        ' Okna.Obsluz registers the handler for the customer list. Callers do this before the
        ' click that opens the list, because that list is modal and the click does not return
        ' until it closes.
        Okna.Obsluz(Of Fakturka.frmListKontrahentow)(
            Sub(f)
                Wybierz(f.Tabelka, idK)
                ' btUzyj takes the row that Wybierz selected as the document's customer.
                f.btUzyj.PerformClick()
            End Sub)
    End Sub

    ''' <summary>Clicks the tick cell of the row for document idDok, as the user does.</summary>
    Private Shared Sub Zaznacz(ByVal okno As Fakturka.frmDokumentFinansowy, ByVal idDok As Long)
        Dim g As DataGridView = okno.Tabelka
        ' OnCellMouseDown is protected, so it is called through reflection to act like a left
        ' click. Column 1 is the tick cell, and the event carries row i.
        Dim naCzym As MethodInfo = GetType(DataGridView).GetMethod("OnCellMouseDown", BindingFlags.NonPublic Or BindingFlags.Instance)
        For i As Integer = 0 To g.RowCount - 1
            ' Every row whose D_id equals idDok is clicked; the loop does not stop at the first
            ' one.
            If CLng(g.Rows(i).Cells("D_id").Value) = idDok Then
                naCzym.Invoke(g, {New DataGridViewCellMouseEventArgs(1, i, 1, 1, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))})
            End If
        Next
    End Sub

    Private Shared Function DokumentFinansowy(ByVal lista As Fakturka.frmListaFinanse, ByVal pozycja As Object, ByVal idK As Long) As Fakturka.frmDokumentFinansowy
        WybierzKontrahenta(idK)
        ' The menu entry may be a classic MenuItem or a ToolStripItem. Both have PerformClick but
        ' share no type that declares it, so each is cast separately.
        If TypeOf pozycja Is MenuItem Then DirectCast(pozycja, MenuItem).PerformClick() Else DirectCast(pozycja, ToolStripItem).PerformClick()
        ' The document window is reached through the main window's mdokumentFinansowy field. The
        ' wait ends once that window exists and is visible.
        Czekaj(Function() Wspolne.Glowne().mdokumentFinansowy IsNot Nothing AndAlso Wspolne.Glowne().mdokumentFinansowy.Visible)
        Return Wspolne.Glowne().mdokumentFinansowy
    End Function

    <Fact>
    Public Sub KpAndKwSettleInvoicesAndTheCashReportSumsThem()
        Dim b = Baza()
        Dim idK As Long = Kontrahent(b, "Kasa KP " & Now.Ticks)
        Dim fv As Long = Faktura(b, "FV", idK, 123.45D)
        Dim fz As Long = Faktura(b, "FZ", idK, 50D)
        ' Reads the closing balance of today's cash report (typ=0) before the test, using an
        ' Access date literal between # signs. A missing row or an empty value counts as 0 on the
        ' next line.
        Dim rk As Object = Wartosc(b, "select zamkniecia from raport_kasowy where typ=0 and data=#" & Now.Date & "#", "zamkniecia")
        Dim przed As Decimal = If(rk Is Nothing OrElse rk.ToString() = "", 0D, CDec(rk))

        Dim lista = ListaFinanse(b)
        ' Dodaj > Kasa gives KP, listing this customer's unpaid sales invoices.
        Dim kp = DokumentFinansowy(lista, lista.WypłataToolStripMenuItem, idK)
        ' The decimal separator comes from mDanePodstawowe.Przecinek, so the typed amount parses
        ' in the program's own number format.
        Wpisz(kp, "123" & Fakturka.mDanePodstawowe.Przecinek & "45")
        Zaznacz(kp, fv)
        ' Ticking an invoice of the same amount sets cbRozliczona. The save below then settles the
        ' whole invoice.
        Assert.True(kp.cbRozliczona.Checked)
        Kliknij(kp, "btZapisz")
        Czekaj(Function() kp.IsDisposed)
        ' zaplacony is compared as text, "1" for a paid invoice.
        Assert.Equal("1", Wartosc(b, "select zaplacony from dok where id=" & fv, "zaplacony").ToString())

        ' Wypłata > Kasa gives KW, listing the unpaid purchase invoices.
        Dim kw = DokumentFinansowy(lista, lista.menuWyKasa, idK)
        Wpisz(kw, "50")
        Zaznacz(kw, fz)
        Kliknij(kw, "btZapisz")
        Czekaj(Function() kw.IsDisposed)
        Assert.Equal("1", Wartosc(b, "select zaplacony from dok where id=" & fz, "zaplacony").ToString())

        ' The day's cash report holds the receipt and the payout.
        Dim r As New Fakturka.cRekord(b)
        r.otworzRs("select * from raport_kasowy where typ=0 and data=#" & Now.Date & "#")
        ' Worked example: with a previous closing of 200, the 123.45 receipt and the 50 payout
        ' leave 273.45.
        Assert.Equal(przed + 123.45D - 50D, r.WartoscS("zamkniecia"))

        Dim raport As New Fakturka.frmWRaportKasowy(b, Wspolne.Glowne())
        raport.MdiParent = Wspolne.Glowne()
        raport.Show()
        Kliknij(raport, "btPodglad")
        ' The preview opens a wydrukWRaportKasowy form. The wait ends as soon as one such form is
        ' open.
        Czekaj(Function() Application.OpenForms.OfType(Of Fakturka.wydrukWRaportKasowy)().Any())
        Assert.NotEmpty(Application.OpenForms.OfType(Of Fakturka.wydrukWRaportKasowy)())
        lista.Close()
    End Sub

    <Fact>
    Public Sub UnlinkedPaymentIsRecordedAndLaterLinked()
        Dim b = Baza()
        Dim idK As Long = Kontrahent(b, "Wplata " & Now.Ticks)
        Dim fv As Long = Faktura(b, "FV", idK, 40D)
        Dim lista = ListaFinanse(b)
        ' The number of finance documents before the test, used to show that the empty save adds
        ' none.
        Dim ile As Long = New Fakturka.cFinanse(b).IleDokumentow()

        ' An empty amount saves nothing and leaves the window open.
        Dim kp = DokumentFinansowy(lista, lista.WpłataToolStripMenuItem, idK)
        ' The BP numbering counter is read before the save. The assert on it shows that a refused
        ' save uses up no number.
        Dim numer As Object = Wartosc(b, "select nr from typdok where skrot='BP'", "nr")
        Wpisz(kp, "")
        Kliknij(kp, "btZapisz")
        ' A refused save leaves the window open, and it is not disposed.
        Assert.False(kp.IsDisposed)
        Assert.Equal(ile, New Fakturka.cFinanse(b).IleDokumentow())
        Assert.Equal(numer, Wartosc(b, "select nr from typdok where skrot='BP'", "nr"))

        ' A bank receipt of 40 with no invoice ticked stays open to settle.
        Wpisz(kp, "40")
        Kliknij(kp, "btZapisz")
        Czekaj(Function() kp.IsDisposed)
        ' The customer is new, so the highest finance id for it is the receipt just saved.
        Dim idF As Long = CLng(Wartosc(b, "select max(id) as m from finanse where idkontr=" & idK, "m"))
        ' dorozliczenia holds what is still left to settle: the whole 40, since no invoice was
        ' ticked.
        Assert.Equal(40D, CDec(Wartosc(b, "select dorozliczenia from finanse where id=" & idF, "dorozliczenia")))
        Assert.Equal("0", Wartosc(b, "select zaplacony from dok where id=" & fv, "zaplacony").ToString())

        ' Later it is opened from the list and linked to the invoice.
        Wybierz(lista.Tabelka, idF)
        Kliknij(lista, "btEdycja")
        ' Edycja opens the document in the same main-window field, mdokumentFinansowy, that the
        ' new documents used.
        Dim edycja = Wspolne.Glowne().mdokumentFinansowy
        Czekaj(Function() edycja.Visible)
        Zaznacz(edycja, fv)
        Kliknij(edycja, "btZapisz")
        Czekaj(Function() edycja.IsDisposed)
        Assert.Equal("1", Wartosc(b, "select zaplacony from dok where id=" & fv, "zaplacony").ToString())
        ' After linking, the 40 is fully settled, so dorozliczenia falls to 0.
        Assert.Equal(0D, CDec(Wartosc(b, "select dorozliczenia from finanse where id=" & idF, "dorozliczenia")))
        lista.Close()
    End Sub

    <Fact>
    Public Sub CashReceiptIsRecordedInTheKpList()
        Dim b = Baza()
        Dim idK As Long = Kontrahent(b, "KP lista " & Now.Ticks)
        Dim glo = Wspolne.Glowne()
        ' Counts the documents whose type has rodzaj=3. Only when there are none is one zero-value
        ' KP saved before the list opens.
        Dim kpWBazie As Long = CLng(Wartosc(b, "select count(*) as ile from dok where typ in (select id from typdok where rodzaj=3)", "ile"))
        If kpWBazie = 0 Then Faktura(b, "KP", idK, 0D)
        Dim lista As New Fakturka.frmListaKP(b, glo)
        lista.MdiParent = glo
        lista.Show()
        WybierzKontrahenta(idK)
        Kliknij(lista, "btDodaj")
        Dim kp = glo.mDokumentKp
        Czekaj(Function() kp.Visible)
        ' An empty amount counts as 0 and leaves the total at 0.
        Okna.Obsluz(Of Fakturka.frmDodajKP)(Sub(f)
                                                Ustaw(f, "txtNazwa", "Pusta")
                                                Ustaw(f, "txtKwota", "")
                                                Kliknij(f, "btDodaj")
                                                ' If the empty line was refused and the form is
                                                ' still open, Anuluj closes it so the modal call can
                                                ' return.
                                                If f.Visible Then Kliknij(f, "btAnuluj")
                                            End Sub)
        Kliknij(kp, "btDodaj")
        ' Commas are turned into dots, so the expected total matches whichever decimal separator
        ' the program prints.
        Assert.Equal("0.00 zł", kp.Controls.Find("txtBrutto", True)(0).Text.Replace(",", "."))
        Okna.Obsluz(Of Fakturka.frmDodajKP)(Sub(f)
                                                Ustaw(f, "txtNazwa", "Zaliczka")
                                                Ustaw(f, "txtKwota", "75")
                                                Kliknij(f, "btDodaj")
                                            End Sub)
        Kliknij(kp, "btDodaj")
        Kliknij(kp, "btZapisz")
        Czekaj(Function() kp.IsDisposed)
        ' The customer is new, so the largest brutto among its documents is this receipt's 75.
        Assert.Equal(75D, CDec(Wartosc(b, "select max(brutto) as m from dok where idkontr=" & idK, "m")))

        ' Every print of the list, then the delete, on the new receipt.
        Dim idKp As Long = CLng(Wartosc(b, "select max(id) as m from dok where idkontr=" & idK, "m"))
        Wybierz(lista.Tabelka, idKp)
        Komunikaty.Clear()
        ' Each print menu is clicked in turn. The answering timer confirms its page setup, and
        ' DoEvents lets the print window open before the next click.
        For Each m As MenuItem In {lista.MenuItem1, lista.MenuItem7, lista.MenuItem2, lista.MenuItem3, lista.MenuItem4}
            m.PerformClick()
            Application.DoEvents()
        Next
        Assert.NotEmpty(Application.OpenForms.OfType(Of Fakturka.wydrukKP)())
        Assert.DoesNotContain(Komunikaty, Function(k) k.Contains("Exception") OrElse k.Contains("Nie można"))
        Wybierz(lista.Tabelka, idKp)
        Kliknij(lista, "btUsun")
        ' Once the receipt is deleted, the lookup finds no row, and CStr of the result is "".
        Assert.Equal("", CStr(Wartosc(b, "select id from dok where id=" & idKp, "id")))
        lista.Close()
    End Sub

    <Fact>
    Public Sub CorrectionNoteIsIssuedListedAndPrinted()
        Dim b = Baza()
        Dim glo = Wspolne.Glowne()
        Dim lista As New Fakturka.frmListaNot(b, glo)
        lista.MdiParent = glo
        lista.Show()
        Dim nabywca As String = "Nabywca " & Now.Ticks
        ' Registered before btDodaj, which opens frmNota modally. btDrukuj both saves and prints
        ' the note.
        Okna.Obsluz(Of Fakturka.frmNota)(Sub(f)
                                             Ustaw(f, "txtNabywca", nabywca)
                                             Ustaw(f, "txtSprzedawca", "Firma Testowa")
                                             Ustaw(f, "txtNumer", "FV/1/2026")
                                             Ustaw(f, "txtTresc_p", "Jan Kowalski")
                                             Ustaw(f, "txtTresc_k", "Jan Nowak")
                                             Kliknij(f, "btDrukuj")
                                         End Sub)
        Kliknij(lista, "btDodaj")
        ' The buyer name carries Now.Ticks, so this query finds only the note saved here.
        Assert.Equal(nabywca, Wartosc(b, "select nabywca from nota where nabywca='" & nabywca & "'", "nabywca"))
        Czekaj(Function() Application.OpenForms.OfType(Of Fakturka.wydrukWNota)().Any())
        Assert.NotEmpty(Application.OpenForms.OfType(Of Fakturka.wydrukWNota)())
        Dim idN As Long = CLng(Wartosc(b, "select id from nota where nabywca='" & nabywca & "'", "id"))

        ' Cancelling the page setup skips the print only: the note is saved and the form closes.
        mZegar.Stop()
        Dim anuluj As Timer = Okna.Odpowiadaj(DialogResult.Cancel)
        Dim otwarta As Boolean
        Okna.Obsluz(Of Fakturka.frmNota)(Sub(f)
                                             Ustaw(f, "txtNabywca", nabywca & " bez wydruku")
                                             Ustaw(f, "txtSprzedawca", "Firma Testowa")
                                             Ustaw(f, "txtNumer", "FV/2/2026")
                                             Ustaw(f, "txtTresc_p", "Jan Kowalski")
                                             Ustaw(f, "txtTresc_k", "Jan Nowak")
                                             Kliknij(f, "btDrukuj")
                                             ' Whether the form stayed open is recorded inside the
                                             ' handler, because once the modal call returns the
                                             ' form is gone. If it did stay open, it is closed so
                                             ' that btDodaj can return.
                                             otwarta = f.Visible
                                             If otwarta Then f.Close()
                                         End Sub)
        Kliknij(lista, "btDodaj")
        anuluj.Stop()
        mZegar.Start()
        Assert.False(otwarta)
        ' The note saved although the print was cancelled, and it was saved exactly once.
        Assert.Equal(1, CInt(Wartosc(b, "select count(*) as ile from nota where nabywca='" & nabywca & " bez wydruku'", "ile")))

        ' Edited from the list with the date left empty: leaving the field puts today back.
        Wybierz(lista.Tabelka, idN)
        Okna.Obsluz(Of Fakturka.frmNota)(Sub(f)
                                             Ustaw(f, "txtData", "")
                                             ' Setting Text raises no Leave event, so
                                             ' txtData_Leave is invoked directly to refill the
                                             ' emptied date.
                                             f.GetType().GetMethod("txtData_Leave", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {f, EventArgs.Empty})
                                             Ustaw(f, "txtTresc_k", "Jan Nowak-Kowalski")
                                             Kliknij(f, "btDrukuj")
                                         End Sub)
        Kliknij(lista, "btEdycja")
        Assert.Equal("Jan Nowak-Kowalski", Wartosc(b, "select tresc_k from nota where id=" & idN, "tresc_k"))
        Assert.Equal(Now.Date, CDate(Wartosc(b, "select data from nota where id=" & idN, "data")))

        ' Printed again from the list.
        Komunikaty.Clear()
        ' The print windows already open are counted first. The wait and the assert then look for
        ' exactly one more.
        Dim ile As Integer = Application.OpenForms.OfType(Of Fakturka.wydrukWNota)().Count()
        Kliknij(lista, "btDrukuj")
        Czekaj(Function() Application.OpenForms.OfType(Of Fakturka.wydrukWNota)().Count() > ile)
        Assert.Equal(ile + 1, Application.OpenForms.OfType(Of Fakturka.wydrukWNota)().Count())
        Assert.DoesNotContain(Komunikaty, Function(k) k.Contains("Exception"))
        lista.Close()
    End Sub

    ''' <summary>
    ''' The note window closed after one edit is used again: the next Edytuj opens the note then
    ''' selected, and Dodaj a new note, each leaving the first note as it was.
    ''' </summary>
    <Fact>
    Public Sub ReusedNoteWindowOpensTheSelectedNote()
        Dim b = Baza()
        Dim znak As String = CStr(Now.Ticks)
        For Each n As String In {"A", "B"}
            ' Two notes are inserted with plain SQL. Names and buyers carry the same tick stamp,
            ' so the queries below find only these two rows.
            b.wykonajSQL("insert into nota (nazwa, nabywca, sprzedawca, numer, data, sprzedaz, wystawienie) values ('NOT " & n & znak & "', 'Nabywca " & n & znak & "', 'Firma Testowa', 'FV/" & n & "', #2026-11-10#, #2026-11-10#, #2026-11-10#)")
        Next
        Dim idA As Long = CLng(Wartosc(b, "select id from nota where nabywca='Nabywca A" & znak & "'", "id"))
        Dim idB As Long = CLng(Wartosc(b, "select id from nota where nabywca='Nabywca B" & znak & "'", "id"))
        Dim glo = Wspolne.Glowne()
        Dim lista As New Fakturka.frmListaNot(b, glo)
        lista.MdiParent = glo
        lista.Show()
        Wybierz(lista.Tabelka, idA)
        ' The first edit is cancelled, leaving the note window closed but kept for reuse.
        Okna.Obsluz(Of Fakturka.frmNota)(Sub(f) Kliknij(f, "btAnuluj"))
        Kliknij(lista, "btEdycja")

        Wybierz(lista.Tabelka, idB)
        Dim pokazany As String = Nothing
        Okna.Obsluz(Of Fakturka.frmNota)(Sub(f)
                                             ' Reads the buyer the reused window shows for note B,
                                             ' before anything is changed.
                                             pokazany = f.Controls.Find("txtNabywca", True)(0).Text
                                             Ustaw(f, "txtTresc_k", "Jan B")
                                             Kliknij(f, "btDrukuj")
                                         End Sub)
        Kliknij(lista, "btEdycja")
        Assert.Equal("Nabywca B" & znak, pokazany)
        Assert.Equal("Jan B", Wartosc(b, "select tresc_k from nota where id=" & idB, "tresc_k"))
        ' The grid is indexed as (row, column). Column 3 of the current row still shows B's buyer
        ' after the save.
        Assert.Equal("Nabywca B" & znak, CStr(lista.Tabelka(lista.Tabelka.CurrentRowIndex, 3)))

        Okna.Obsluz(Of Fakturka.frmNota)(Sub(f)
                                             pokazany = f.Controls.Find("txtNabywca", True)(0).Text
                                             Ustaw(f, "txtNabywca", "Nowy " & znak)
                                             Kliknij(f, "btDrukuj")
                                         End Sub)
        Kliknij(lista, "btDodaj")
        ' Dodaj in the reused window shows an empty buyer, not the note edited before.
        Assert.Equal("", pokazany)
        Assert.Equal("Nabywca B" & znak, Wartosc(b, "select nabywca from nota where id=" & idB, "nabywca"))
        Assert.Equal(1, CInt(Wartosc(b, "select count(*) as ile from nota where nabywca='Nowy " & znak & "'", "ile")))
        lista.Close()
    End Sub

    <Fact>
    Public Sub EveryPrintAndReportMenuOfTheFinanceListRuns()
        Dim b = Baza()
        Dim idK As Long = Kontrahent(b, "Menu " & Now.Ticks)
        Dim lista = ListaFinanse(b)
        ' Saves a receipt of 10 for a new customer, so the menus below have a selected row to act
        ' on.
        Dim kp = DokumentFinansowy(lista, lista.WypłataToolStripMenuItem, idK)
        Wpisz(kp, "10")
        Kliknij(kp, "btZapisz")
        Czekaj(Function() kp.IsDisposed)
        Dim idF As Long = CLng(Wartosc(b, "select max(id) as m from finanse where idkontr=" & idK, "m"))
        Wybierz(lista.Tabelka, idF)
        Komunikaty.Clear()
        Dim przed As Integer = Application.OpenForms.Count
        ' Nine menus are clicked. Three of them open frmWPlatnosci windows, which the next assert
        ' counts.
        For Each m As MenuItem In {lista.MenuItem1, lista.MenuItem7, lista.MenuItem2, lista.MenuItem3, lista.MenuItem4, lista.MenuItem6, lista.MenuItem8, lista.MenuItem9, lista.mnuRaportKasowy}
            m.PerformClick()
            Application.DoEvents()
        Next
        Assert.NotEmpty(Application.OpenForms.OfType(Of Fakturka.wydrukFinanse)())
        Dim platnosci = Application.OpenForms.OfType(Of Fakturka.frmWPlatnosci)().ToList()
        ' The windows from earlier tests were closed by Dispose, so exactly the three opened here
        ' are counted.
        Assert.Equal(3, platnosci.Count)
        For Each p In platnosci
            Kliknij(p, "btPodglad")
        Next
        ' The wait ends at three or more previews, and the assert after it requires exactly three.
        Czekaj(Function() Application.OpenForms.OfType(Of Fakturka.wydrukWPlatnosci)().Count() >= 3)
        Assert.DoesNotContain(Komunikaty, Function(k) k.Contains("Exception") OrElse k.Contains("Nie można"))
        Assert.Equal(3, Application.OpenForms.OfType(Of Fakturka.wydrukWPlatnosci)().Count())

        ' Deleting the receipt takes it out of the list and of the cash report.
        Wybierz(lista.Tabelka, idF)
        Kliknij(lista, "btUsun")
        Assert.Equal("", CStr(Wartosc(b, "select id from finanse where id=" & idF, "id")))
        lista.Close()
    End Sub

    ''' <summary>A cash document saved through cFinanse on a given day, as the document window saves it.</summary>
    Private Shared Function Kasa(ByVal b As Fakturka.cBaza, ByVal skrot As String, ByVal dzien As Date, ByVal kwota As Decimal) As Long
        Dim f As New Fakturka.cFinanse(b)
        Dim n As New Fakturka.cNumeracja(b)
        Dim typ As Long = f.JakiTyp(skrot)
        ' Numbers are drawn and saved until one gives a name that no finance document has yet, so
        ' numbers taken earlier in the shared database are skipped. Each pass moves the counter on
        ' by saving it.
        Do
            n.NumerDokumentu(typ, dzien)
            n.ZapiszNumer()
            f.Nazwa = n.Nazwa
        Loop While f.CzyJest <> 0
        f.Nr = n.Nr
        f.Typ = typ
        ' An abbreviation ending in W, as in KW, gets SubTyp 1 and a negative amount. For example,
        ' KW 30 is stored as -30, while KP 100 is stored as +100.
        f.SubTyp = If(skrot.EndsWith("W"), 1, 0)
        f.Kwota = If(skrot.EndsWith("W"), -kwota, kwota)
        f.Data = dzien
        f.Nowy()
        ' Returns the id of the saved document, found by the name set in the loop.
        Return f.CzyJest()
    End Function

    Private Shared Function Raport(ByVal b As Fakturka.cBaza, ByVal typ As Integer, ByVal dzien As Date, ByVal pole As String) As Decimal
        Dim r As New Fakturka.cRekord(b)
        ' Reads the report of the given type and day. typ 0 is the cash report and typ 1 is the
        ' bank one, as the tests use them.
        r.otworzRs("select * from raport_kasowy where typ=" & typ & " and data=#" & dzien & "#")
        Return r.WartoscS(pole)
    End Function

    <Fact>
    Public Sub CashReportCarriesEachClosingBalanceForwardAndRecalculatesLaterDays()
        Dim b = Baza()
        ' Each cash test uses its own fixed day, so its reports hold only its own documents. The
        ' opening balance may still carry earlier closings, so it is read as o and never assumed
        ' to be 0.
        Dim d1 As New Date(1999, 3, 10)
        Kasa(b, "KP", d1, 100D)
        Kasa(b, "KW", d1.AddDays(2), 30D)
        Dim o As Decimal = Raport(b, 0, d1, "otwarcia")
        ' The day without documents in between is bridged: the opening is the last closing before.
        Assert.Equal(o + 100D, Raport(b, 0, d1, "zamkniecia"))
        Assert.Equal(o + 100D, Raport(b, 0, d1.AddDays(2), "otwarcia"))
        Assert.Equal(o + 70D, Raport(b, 0, d1.AddDays(2), "zamkniecia"))
        Assert.Equal(30D, Raport(b, 0, d1.AddDays(2), "wyplaty"))

        ' A later receipt on the first day moves every later report.
        Dim kp As Long = Kasa(b, "KP", d1, 5D)
        Assert.Equal(o + 105D, Raport(b, 0, d1, "zamkniecia"))
        Assert.Equal(o + 75D, Raport(b, 0, d1.AddDays(2), "zamkniecia"))

        ' Bank documents keep their own report and leave the cash one alone.
        Kasa(b, "BP", d1, 1000D)
        ' The bank report's own change for the day is exactly the 1000, whatever its opening
        ' balance.
        Assert.Equal(1000D, Raport(b, 1, d1, "zamkniecia") - Raport(b, 1, d1, "otwarcia"))
        Assert.Equal(o + 105D, Raport(b, 0, d1, "zamkniecia"))

        ' Deleting the receipt takes it back out.
        Dim f As New Fakturka.cFinanse(b)
        f.CzyJest(kp)
        ' Removing the 5 receipt brings the later day's closing back from o+75 to o+70.
        f.Usun(kp)
        Assert.Equal(o + 70D, Raport(b, 0, d1.AddDays(2), "zamkniecia"))
    End Sub

    <Fact>
    Public Sub EditingACashDocumentToAnotherDayRecalculatesTheDayItLeft()
        Dim b = Baza()
        Dim d1 As New Date(1997, 4, 14)
        Dim kp As Long = Kasa(b, "KP", d1, 40D)
        Dim o As Decimal = Raport(b, 0, d1, "otwarcia")
        Assert.Equal(o + 40D, Raport(b, 0, d1, "zamkniecia"))
        Dim f As New Fakturka.cFinanse(b)
        f.CzyJest(kp)
        ' Each field is set again from its loaded value, so the update changes only Data.
        f.Nazwa = f.Nazwa
        f.Nr = f.Nr
        f.Typ = f.Typ
        f.Kwota = f.Kwota
        f.Data = d1.AddDays(1)
        f.Popraw(kp)
        ' The receipt moved to the next day: the first day's report no longer counts it.
        Assert.Equal(0D, Raport(b, 0, d1, "wplaty"))
        Assert.Equal(o, Raport(b, 0, d1, "zamkniecia"))
        ' The 40 now counts on the next day, whose opening is o because no document lies between
        ' the two days.
        Assert.Equal(o + 40D, Raport(b, 0, d1.AddDays(1), "zamkniecia"))
    End Sub

    <Fact>
    Public Sub CurrencySettledAmountsOfAFinanceDocumentAreSaved()
        Dim b = Baza()
        Dim f As New Fakturka.cFinanse(b)
        f.Nazwa = "BP/WAL/" & Now.Ticks
        f.Typ = f.JakiTyp("BP")
        f.Data = New Date(1997, 6, 2)
        ' The amounts follow the exchange rate of 4: 100 EUR is 400, and 50 EUR of it is 200, both
        ' settled and left to settle.
        f.Waluta = "EUR" : f.Kurs = 4D
        f.Kwota = 400D : f.Kwota_waluta = 100D
        ' The property is used as spelled, Rozliczono_wauta, and it is saved to the column
        ' rozliczono_waluta.
        f.Rozliczono = 200D : f.Rozliczono_wauta = 50D
        f.Dorozliczenia = 200D : f.Dorozliczenia_Waluta = 50D
        f.Nowy()
        Dim id As Long = f.CzyJest()
        Dim sql As String = "select * from finanse where id=" & id
        Assert.Equal(50D, CDec(Wartosc(b, sql, "rozliczono_waluta")))
        Assert.Equal(50D, CDec(Wartosc(b, sql, "dorozliczenia_waluta")))
        ' Changing only the currency amounts and saving with Popraw shows that the update writes
        ' them too.
        f.Rozliczono_wauta = 100D : f.Dorozliczenia_Waluta = 0D
        f.Popraw(id)
        Assert.Equal(100D, CDec(Wartosc(b, sql, "rozliczono_waluta")))
        Assert.Equal(0D, CDec(Wartosc(b, sql, "dorozliczenia_waluta")))
    End Sub

    <Fact>
    Public Sub SettlementLinesMoveTheInvoicesPaidAmountAndDeletingThemMovesItBack()
        Dim b = Baza()
        Dim idK As Long = Kontrahent(b, "Rozliczenia " & Now.Ticks)
        Dim fv As Long = Faktura(b, "FV", idK, 100D)
        Dim fz As Long = Faktura(b, "KFZ", idK, -60D)
        Dim kp As Long = Kasa(b, "KP", Now.Date, 30D)
        Dim poz As New Fakturka.cFinansePoz(b)
        ' The line is tied to the receipt through Poz_F_id and to the sales invoice through
        ' Dok_id.
        poz.Poz_F_id = kp
        poz.Nazwa = "FV"
        poz.Dok_id = fv
        poz.Kwota = 100D
        poz.Rozliczono = 30D
        poz.Termin = Now.Date
        poz.Data = Now.Date
        poz.Nowy()
        ' A part payment leaves the invoice unpaid.
        Assert.Equal(30D, CDec(Wartosc(b, "select zaplacono from dok where id=" & fv, "zaplacono")))
        Assert.Equal("0", Wartosc(b, "select zaplacony from dok where id=" & fv, "zaplacony").ToString())

        Dim kp2 As Long = Kasa(b, "KP", Now.Date, 70D)
        poz = New Fakturka.cFinansePoz(b)
        poz.Poz_F_id = kp2
        poz.Nazwa = "FV"
        poz.Dok_id = fv
        poz.Rozliczono = 70D
        poz.Nowy()
        ' 30 plus 70 reaches the 100 brutto, so the invoice is marked paid.
        Assert.Equal("1", Wartosc(b, "select zaplacony from dok where id=" & fv, "zaplacony").ToString())

        ' A purchase correction (negative brutto) is paid toward zero whatever the line's sign.
        poz = New Fakturka.cFinansePoz(b)
        poz.Poz_F_id = kp2
        poz.Nazwa = "KFZ"
        ' The purchase correction is linked through Koszt_id, not Dok_id.
        poz.Koszt_id = fz
        poz.Rozliczono = 60D
        poz.Nowy()
        Assert.Equal(-60D, CDec(Wartosc(b, "select zaplacono from dok where id=" & fz, "zaplacono")))
        Assert.Equal("1", Wartosc(b, "select zaplacony from dok where id=" & fz, "zaplacony").ToString())

        ' Deleting the first receipt's lines takes its 30 back off the invoice.
        Dim f As New Fakturka.cFinanse(b)
        f.CzyJest(kp)
        f.Usun(kp)
        ' Deleting the first receipt removes its 30 line, leaving 70 of 100 paid and the invoice
        ' unpaid again.
        Assert.Equal(70D, CDec(Wartosc(b, "select zaplacono from dok where id=" & fv, "zaplacono")))
        Assert.Equal("0", Wartosc(b, "select zaplacony from dok where id=" & fv, "zaplacony").ToString())
    End Sub

    <Fact>
    Public Sub DeletingTheNewestCashDocumentFreesItsNumber()
        Dim b = Baza()
        Dim dzien As New Date(1998, 5, 5)
        ' Two KW payouts on the same day. The second one takes the newest number, and its name is
        ' kept for comparison.
        Kasa(b, "KW", dzien, 1D)
        Dim ostatni As Long = Kasa(b, "KW", dzien, 2D)
        Dim nazwa As String = CStr(Wartosc(b, "select nazwa from finanse where id=" & ostatni, "nazwa"))
        Dim f As New Fakturka.cFinanse(b)
        f.CzyJest(ostatni)
        f.Usun(ostatni)
        Dim nowy As Long = Kasa(b, "KW", dzien, 3D)
        ' The payout saved after the delete gets the freed name again.
        Assert.Equal(nazwa, CStr(Wartosc(b, "select nazwa from finanse where id=" & nowy, "nazwa")))
    End Sub

End Class
