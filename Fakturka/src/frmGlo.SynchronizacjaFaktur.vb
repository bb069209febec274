' Menu handlers of the main MDI window: one copies invoices from another database file into the
' open one, and the rest open or reuse child and dialog windows. The copy picks a file and checks
' that both databases report the same cWer name. It then walks the remote documents whose Obcy is
' 0, inserting or updating a local copy and its line items. Foreign keys are carried across by
' text rather than id: the remote name, skrot or indeks is read through a direct connection, and
' the local row with the same text is found through conect. The window handlers keep one form per
' field and rebuild it when it was disposed or never created.
Partial Public Class frmGlo
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "


#End Region

    ''' <summary>
    ''' Copies documents from a chosen database file. The last file used is kept in the "obcy"
    ''' setting and offered again. The setting is rewritten whenever a file was picked, even when
    ''' the versions do not match and nothing is copied.
    ''' </summary>
    Private Sub mnuSynchd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSynchd.Click
        Dim ret As Object
        Dim alokacji As String
        Dim b As cBaza
        alokacji = oSettings.Items("obcy")
        If "" <> alokacji Then
            openMDB.FileName = alokacji
        End If
        ' If the dialog throws with the remembered name, the name is cleared and the dialog is
        ' shown once more with no preset; a second failure is not caught here.
        Try
            ret = openMDB.ShowDialog

        Catch

            openMDB.FileName = ""

            ret = openMDB.ShowDialog

        End Try
        ' 1 is DialogResult.OK, so cancelling the dialog ends in the "not done" message.
        If ret = 1 Then
            ' The raw ADO connection reads the remote tables directly for the id-to-text lookups
            ' below. The cBaza opened on the same file serves the cWer, cDok and cPozycja objects
            ' that read remote data.
            Dim conn As New ADODB.Connection
            Dim rs, rs1 As ADODB.Recordset
            Dim idFaktury As Long
            alokacji = openMDB.FileName
            With conn
                .Provider = "microsoft.jet.oledb.4.0"
                .Open(alokacji)

            End With
            rs = New ADODB.Recordset
            rs1 = New ADODB.Recordset
            Dim adp, adp2 As New OleDb.OleDbDataAdapter
            idFaktury = 0
            b = New cBaza(alokacji, "admin", "")
            b.otworzBaze()

            Dim we2 As New cWer(b)
            we2.Odswierz()
            Dim we As New cWer(mBaza)
            we.Odswierz()

            ' The copy goes ahead only when both databases report the same Nazwa from cWer;
            ' otherwise the user sees both values and no document is touched.
            If we.Nazwa = we2.Nazwa Then
                ' d2 walks the remote documents, d probes the local database by name, and d3 is
                ' the record written locally; ps2 reads remote line items and ps writes local
                ' ones.
                Dim d2 As New cDok(b)
                d2.Odswierz2()

                Dim d, d3 As New cDok(mBaza)
                Dim ps As New cPozycja(mBaza)
                Dim ps2 As New cPozycja(b)

                d2.Poczatek()

                While Not d2.CzyKoniec

                    ' Only remote documents with Obcy 0 are taken; this routine marks its own
                    ' inserted copies with Obcy 1, so the same test on the remote side leaves such
                    ' copies out.
                    If d2.Obcy = 0 Then
                        d.Nazwa = d2.Nazwa

                        Dim pref As String
                        pref = ""

                        ' CzyJest gives the local id for the name in d.Nazwa, and a value above 0
                        ' means a local document of that name exists.
                        idFaktury = d.CzyJest

                        ' A local document of the same name with Obcy 0 was not copied in. The
                        ' remote one is then stored under its name with "s-" in front, and the
                        ' check is repeated for that name, so a later run finds and updates the
                        ' "s-" copy instead of adding another.
                        If idFaktury > 0 AndAlso d.Obcy = 0 Then
                            d.Nazwa = "s-" & d2.Nazwa
                            MsgBox("Kod faktury " & d2.Nazwa & " jest identyczny , nie można wykonać poprawnie synchronizacji. Zmienić faktury")
                            pref = "s-"
                            idFaktury = d.CzyJest
                        End If
                        ' d3 is reused, so references a correction set are cleared for the next invoice.
                        d3.Skorygowany = 0
                        d3.Korekta = 0
                        ' An existing local copy is rewritten only when it was copied in (Obcy not
                        ' 0) and its Aktualizacja differs from the remote one; otherwise it is
                        ' left as it is.
                        If idFaktury > 0 Then


                            If d.Obcy <> 0 Then

                                If d2.Aktualizacja <> d.Aktualizacja Then
                                    If d2.Skorygowany > 0 Then
                                        ' Document references are translated by name: the remote
                                        ' name of document d2.Skorygowany is read, then the local
                                        ' document with that name supplies the id. rs.Fields(0) is
                                        ' read without a check, so the referenced document must
                                        ' already exist locally.
                                        rs1.Open("select nazwa from dok where id =" & d2.Skorygowany, conn, 0, 1)
                                        rs.Open("select id from dok where nazwa like '" & Replace(rs1.Fields(0).Value & "", "'", "''") & "'", conect, 0, 1)
                                        d3.Skorygowany = rs.Fields(0).Value

                                        ' Both recordsets are reused for every lookup, and ADO
                                        ' will not open a recordset that is still open, so each is
                                        ' closed after use; errors from Close are ignored.
                                        Try
                                            rs1.Close()
                                        Catch : End Try
                                        Try
                                            rs.Close()
                                        Catch : End Try
                                    End If
                                    If d2.Korekta > 0 Then
                                        rs1.Open("select nazwa from dok where id =" & d2.Korekta, conn, 0, 1)
                                        rs.Open("select id from dok where nazwa like '" & Replace(rs1.Fields(0).Value & "", "'", "''") & "'", conect, 0, 1)
                                        d3.Korekta = rs.Fields(0).Value
                                        Try
                                            rs1.Close()
                                        Catch : End Try
                                        Try
                                            rs.Close()
                                        Catch : End Try
                                    End If
                                    ' pref is "s-" only after a clash with a local document of
                                    ' Obcy 0, keeping the stored name equal to the one CzyJest
                                    ' just looked up.
                                    d3.Nazwa = pref & d2.Nazwa
                                    d3.Brutto = d2.Brutto
                                    d3.KodK = d2.KodK
                                    d3.KodPoczt = d2.KodPoczt
                                    d3.KodPocztowyOd = d2.KodPocztowyOd
                                    d3.Miasto = d2.Miasto
                                    d3.Miejsce = d2.Miejsce
                                    d3.MiejscowoscOd = d2.MiejscowoscOd
                                    d3.NazwaK = d2.NazwaK
                                    d3.Netto = d2.Netto
                                    d3.Nip = d2.Nip
                                    d3.Pesel = d2.Pesel
                                    d3.Nip2 = d2.Nip2
                                    d3.Nr = d2.Nr
                                    d3.NrDokDostawcy = d2.NrDokDostawcy
                                    d3.Odbiorca = d2.Odbiorca
                                    d3.Odbiorca2 = d2.Odbiorca2
                                    d3.Opis = d2.Opis
                                    d3.Osoba = d2.Osoba
                                    d3.Otrzymano = d2.Otrzymano
                                    d3.Platnosc = d2.Platnosc
                                    d3.Przyczyna = d2.Przyczyna
                                    d3.Regon = d2.Regon
                                    d3.Sprz = d2.Sprz
                                    d3.Termin = d2.Termin
                                    ' Type ids differ between the databases, so the type is
                                    ' matched by skrot. Example: remote Typ 3 gives its skrot from
                                    ' the remote typdok, and the local typdok row with the same
                                    ' skrot, say id 5, makes d3.Typ 5.
                                    rs1.Open("select skrot from typdok where id =" & d2.Typ, conn, 0, 1)
                                    rs.Open("select id from typdok where skrot like '" & Replace(rs1.Fields(0).Value & "", "'", "''") & "'", conect, 0, 1)
                                    d3.Typ = rs.Fields(0).Value
                                    Try
                                        rs1.Close()
                                    Catch : End Try
                                    Try
                                        rs.Close()
                                    Catch : End Try
                                    d3.Ulica = d2.Ulica
                                    d3.UlicaOd = d2.UlicaOd
                                    d3.Vat = d2.Vat
                                    d3.Wyst = d2.Wyst
                                    d3.Wystawil = d2.Wystawil
                                    d3.Zaplacono = d2.Zaplacono
                                    d3.Zaplacony = d2.Zaplacony
                                    ' The customer is matched by indeks in klienci in the same way
                                    ' as the type.
                                    rs1.Open("select indeks from klienci where id =" & d2.IdK, conn, 0, 1)
                                    rs.Open("select id from klienci where indeks like '" & Replace(rs1.Fields(0).Value & "", "'", "''") & "'", conect, 0, 1)
                                    d3.IdK = rs.Fields(0).Value
                                    Try
                                        rs1.Close()
                                    Catch : End Try
                                    Try
                                        rs.Close()
                                    Catch : End Try
                                    ' Copying Aktualizacja makes the next run see equal values and
                                    ' skip this document until the remote one changes again.
                                    d3.Aktualizacja = d2.Aktualizacja
                                    ' Popraw writes d3 over the local record d.Id. Its line items
                                    ' are then deleted and rebuilt from the remote ones rather
                                    ' than matched one by one.
                                    d3.Popraw(d.Id)
                                    ps.Usun(d.Id)
                                    ps2.NrDok = d2.Id
                                    ' ps2.CzyJest loads the remote line items of document d2.Id,
                                    ' stepped through with Nastepny until CzyKoniec.
                                    ps2.CzyJest()
                                    While Not ps2.CzyKoniec
                                        ps.Cena = ps2.Cena
                                        ps.Gw = ps2.Gw
                                        ps.NrDok = d.Id
                                        ' Goods are matched by indeks in towar, so each remote
                                        ' item needs a local product with the same indeks.
                                        rs1.Open("select indeks from towar where id =" & ps2.IDTow, conn, 0, 1)
                                        rs.Open("select id from towar where indeks like '" & Replace(rs1.Fields(0).Value & "", "'", "''") & "'", conect, 0, 1)
                                        ps.IDTow = rs.Fields(0).Value
                                        Try
                                            rs1.Close()
                                        Catch : End Try
                                        Try
                                            rs.Close()
                                        Catch : End Try
                                        ps.Ilosc = ps2.Ilosc
                                        ps.Indeks = ps2.Indeks
                                        ps.Jm = ps2.Jm
                                        ps.Korekta = ps2.Korekta
                                        ps.Nazwa = ps2.Nazwa
                                        ps.NazwaVat = ps2.NazwaVat
                                        ps.Netto = ps2.Netto
                                        ps.Pkwiu = ps2.Pkwiu
                                        ps.Rabat = ps2.Rabat
                                        ps.Vatw = ps2.Vatw
                                        ps.Nowy(0, 0, d2.Skorygowany)
                                        ps2.Nastepny()
                                    End While

                                End If
                            End If

                        Else

                            ' No local document was found, so a new one is inserted with the same
                            ' field copying and lookups as the update branch.
                            If d2.Skorygowany > 0 Then
                                rs1.Open("select nazwa from dok where id =" & d2.Skorygowany, conn, 0, 1)
                                rs.Open("select id from dok where nazwa like '" & Replace(rs1.Fields(0).Value & "", "'", "''") & "'", conect, 0, 1)
                                d3.Skorygowany = rs.Fields(0).Value

                                Try
                                    rs1.Close()

                                Catch : End Try
                                Try
                                    rs.Close()
                                Catch : End Try
                            End If

                            If d2.Korekta > 0 Then
                                rs1.Open("select nazwa from dok where id =" & d2.Korekta, conn, 0, 1)
                                rs.Open("select id from dok where nazwa like '" & Replace(rs1.Fields(0).Value & "", "'", "''") & "'", conect, 0, 1)
                                d3.Korekta = rs.Fields(0).Value
                                Try
                                    rs1.Close()
                                Catch : End Try
                                Try
                                    rs.Close()
                                Catch : End Try
                            End If

                            d3.Nazwa = pref & d2.Nazwa
                            d3.Brutto = d2.Brutto
                            d3.KodK = d2.KodK
                            d3.KodPoczt = d2.KodPoczt
                            d3.KodPocztowyOd = d2.KodPocztowyOd
                            d3.Miasto = d2.Miasto
                            d3.Miejsce = d2.Miejsce
                            d3.MiejscowoscOd = d2.MiejscowoscOd
                            d3.NazwaK = d2.NazwaK
                            d3.Netto = d2.Netto
                            d3.Nip = d2.Nip
                            d3.Pesel = d2.Pesel
                            d3.Nip2 = d2.Nip2
                            d3.Nr = d2.Nr
                            d3.NrDokDostawcy = d2.NrDokDostawcy
                            d3.Odbiorca = d2.Odbiorca
                            d3.Odbiorca2 = d2.Odbiorca2
                            d3.Opis = d2.Opis
                            d3.Osoba = d2.Osoba
                            d3.Otrzymano = d2.Otrzymano
                            d3.Platnosc = d2.Platnosc
                            d3.Przyczyna = d2.Przyczyna
                            d3.Regon = d2.Regon
                            d3.Sprz = d2.Sprz
                            d3.Termin = d2.Termin
                            rs1.Open("select skrot from typdok where id =" & d2.Typ, conn, 0, 1)
                            rs.Open("select id from typdok where skrot like '" & Replace(rs1.Fields(0).Value & "", "'", "''") & "'", conect, 0, 1)
                            d3.Typ = rs.Fields(0).Value
                            Try
                                rs1.Close()

                            Catch : End Try
                            Try
                                rs.Close()
                            Catch : End Try
                            d3.Ulica = d2.Ulica
                            d3.UlicaOd = d2.UlicaOd
                            d3.Vat = d2.Vat
                            d3.Wyst = d2.Wyst
                            d3.Wystawil = d2.Wystawil
                            d3.Zaplacono = d2.Zaplacono
                            d3.Zaplacony = d2.Zaplacony
                            rs1.Open("select indeks from klienci where id =" & d2.IdK, conn, 0, 1)
                            rs.Open("select id from klienci where indeks like '" & Replace(rs1.Fields(0).Value & "", "'", "''") & "'", conect, 0, 1)
                            d3.IdK = rs.Fields(0).Value
                            Try
                                rs1.Close()
                            Catch : End Try
                            Try
                                rs.Close()
                            Catch : End Try
                            ' Obcy 1 marks the document as copied in, which lets later runs update
                            ' it and keeps it apart from local documents with Obcy 0.
                            d3.Obcy = 1
                            d3.Aktualizacja = d2.Aktualizacja
                            d3.Nowy()

                            ' The new record's id is needed for its line items, so CzyJest is
                            ' called on d3 with the name just stored, and d3.Id then serves as
                            ' ps.NrDok.
                            d3.Nazwa = pref & d2.Nazwa
                            d3.CzyJest()
                            ps2.NrDok = d2.Id
                            ps2.CzyJest()
                            While Not ps2.CzyKoniec

                                ps.Cena = ps2.Cena
                                ps.Gw = ps2.Gw
                                rs1.Open("select indeks from towar where id =" & ps2.IDTow, conn, 0, 1)
                                rs.Open("select id from towar where indeks like '" & Replace(rs1.Fields(0).Value & "", "'", "''") & "'", conect, 0, 1)
                                ps.IDTow = rs.Fields(0).Value
                                Try
                                    rs1.Close()
                                Catch : End Try
                                Try
                                    rs.Close()
                                Catch : End Try
                                ps.Ilosc = ps2.Ilosc
                                ps.NrDok = d3.Id
                                ps.Indeks = ps2.Indeks
                                ps.Jm = ps2.Jm
                                ps.Korekta = ps2.Korekta
                                ps.Nazwa = ps2.Nazwa
                                ps.NazwaVat = ps2.NazwaVat
                                ps.Netto = ps2.Netto
                                ps.Pkwiu = ps2.Pkwiu
                                ps.Rabat = ps2.Rabat
                                ps.Vatw = ps2.Vatw
                                ps.Nowy(0, 0, 0)
                                ps2.Nastepny()
                            End While
                        End If
                    End If

                    ' Nastepny is also reached for skipped documents, so the loop always moves on.
                    d2.Nastepny()

                End While
                ' Shown once after the last document, whether or not anything was copied.
                MsgBox("Zakończono synchronizacje")
            Else
                MsgBox("Niezgodne wersje baz danych. Aktualna to : " & we.Nazwa & " zdalna : " & we2.Nazwa)
            End If

            ' The chosen path is saved and written out, so the next run offers it again.
            oSettings.Items("obcy") = alokacji
            oSettings.SaveWriter()

        Else

            MsgBox("Synchronizacja nie wykonana")
        End If

    End Sub

    ''' <summary>
    ''' Opens frmArchiwum modally on the current database, with this window passed to it.
    ''' </summary>
    Private Sub mnuArchiwizacja_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuArchiwizacja.Click
        Dim b As New frmArchiwum(mBaza, Me)
        b.ShowDialog()
    End Sub


    ''' <summary>
    ''' Starts xdg-open with a fixed web address, leaving it to the desktop's default handler; the
    ''' returned Process is not used further.
    ''' </summary>
    Private Sub menuZakup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuZakup.Click

        Dim p As Process
        p = Process.Start("xdg-open", "http://www.invoice-shop.example/order.html")

    End Sub
    ''' <summary>
    ''' Looks up the id of the document type whose Skrot is FPV and shows the shared mDokument
    ''' window for it. If mDokument is Nothing, reading IsDisposed throws and the Catch builds a new
    ''' window; a disposed window is replaced inside the Try.
    ''' </summary>
    Private Sub MenuItem25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuProforma.Click
        Dim i As Long
        Dim tp As New cTypDok(mBaza)
        tp.Skrot = "FPV"
        tp.CzyJest()
        i = tp.Id
        Try
            ' Only this handler sets Wywolanie on a rebuilt window, and only in the Try branch;
            ' the Catch branch leaves it unset.
            If mDokument.IsDisposed Then
                mDokument = Nothing
                mDokument = New frmDokument(mBaza, Me)
                mDokument.Wywolanie = Me
                mDokument.MdiParent = Me
            End If
            ' MdiParent is set again for a window that is reused, and Typ is set before Show and
            ' Odpal in every branch so the window opens for the chosen type.
            mDokument.MdiParent = Me
            mDokument.Typ = i
            mDokument.Show()
            mDokument.Focus()
            mDokument.Odpal()
        Catch
            mDokument = New frmDokument(mBaza, Me)
            mDokument.Typ = i
            mDokument.MdiParent = Me
            mDokument.Show()
            mDokument.Odpal()

        End Try
    End Sub


    ''' <summary>
    ''' Same reuse pattern as the FPV handler, here for Skrot FVMP and without setting Wywolanie.
    ''' </summary>
    Private Sub MenuItem26_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuFakturaMP.Click
        Dim i As Long
        Dim tp As New cTypDok(mBaza)
        tp.Skrot = "FVMP"
        tp.CzyJest()
        i = tp.Id
        Try
            If mDokument.IsDisposed Then
                mDokument = Nothing
                mDokument = New frmDokument(mBaza, Me)
                mDokument.MdiParent = Me
            End If
            mDokument.MdiParent = Me
            mDokument.Typ = i
            mDokument.Show()
            mDokument.Focus()
            mDokument.Odpal()
        Catch
            mDokument = New frmDokument(mBaza, Me)
            mDokument.Typ = i
            mDokument.MdiParent = Me
            mDokument.Show()
            mDokument.Odpal()

        End Try
    End Sub

    ''' <summary>
    ''' Same reuse pattern as the FPV handler, here for Skrot PAR and without setting Wywolanie.
    ''' </summary>
    Private Sub MenuItem27_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuParagon.Click
        Dim i As Long
        Dim tp As New cTypDok(mBaza)
        tp.Skrot = "PAR"
        tp.CzyJest()
        i = tp.Id
        Try
            If mDokument.IsDisposed Then
                mDokument = Nothing
                mDokument = New frmDokument(mBaza, Me)
                mDokument.MdiParent = Me
            End If
            mDokument.MdiParent = Me
            mDokument.Typ = i
            mDokument.Show()
            mDokument.Focus()
            mDokument.Odpal()
        Catch
            mDokument = New frmDokument(mBaza, Me)
            mDokument.Typ = i
            mDokument.MdiParent = Me
            mDokument.Show()
            mDokument.Odpal()

        End Try
    End Sub

    ''' <summary>
    ''' Same reuse pattern as the FPV handler, here for Skrot WDT and without setting Wywolanie.
    ''' </summary>
    Private Sub MenuItem28_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem28.Click
        Dim i As Long
        Dim tp As New cTypDok(mBaza)
        tp.Skrot = "WDT"
        tp.CzyJest()
        i = tp.Id
        Try
            If mDokument.IsDisposed Then
                mDokument = Nothing
                mDokument = New frmDokument(mBaza, Me)
                mDokument.MdiParent = Me
            End If
            mDokument.MdiParent = Me
            mDokument.Typ = i
            mDokument.Show()
            mDokument.Focus()
            mDokument.Odpal()
        Catch
            mDokument = New frmDokument(mBaza, Me)
            mDokument.Typ = i
            mDokument.MdiParent = Me
            mDokument.Show()
            mDokument.Odpal()

        End Try
    End Sub

    ''' <summary>
    ''' Shows the frmListaNot window held in mListaNot. It creates the window in the Catch when the
    ''' field is Nothing, or in the Try when the form was disposed.
    ''' </summary>
    Private Sub ListaNot()
        Try
            If mListaNot.IsDisposed Then
                mListaNot.Dispose()
                mListaNot = Nothing
                ' A full collection that waits for pending finalizers runs after the disposed form
                ' is released and before the new one is created.
                GC.Collect()
                GC.WaitForPendingFinalizers()
                mListaNot = New frmListaNot(mBaza, Me)
                mListaNot.MdiParent = Me
                mListaNot.Show()
            End If
            mListaNot.Show()
            mListaNot.Focus()
        Catch
            mListaNot = New frmListaNot(mBaza, Me)
            mListaNot.MdiParent = Me
            mListaNot.Show()

        End Try
    End Sub

    ''' <summary>
    ''' Delegates to ListaNot so this menu item shares its reuse logic.
    ''' </summary>
    Private Sub MenuItem29_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem29.Click

        ListaNot()

    End Sub

    ''' <summary>
    ''' A new frmKategorie is created on every click and not kept in a field, so several can be open
    ''' at once.
    ''' </summary>
    Private Sub MenuItem30_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem30.Click
        Dim m As New frmKategorie(mBaza, Me)
        m.MdiParent = Me
        m.Show()
    End Sub

    ''' <summary>
    ''' Same reuse pattern as ListaNot, applied to mListaZamowien and frmListaZamowien.
    ''' </summary>
    Private Sub mnuListaZamowien_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuListaZamowien.Click
        Try
            If mListaZamowien.IsDisposed Then
                mListaZamowien.Dispose()
                mListaZamowien = Nothing
                GC.Collect()
                GC.WaitForPendingFinalizers()
                mListaZamowien = New frmListaZamowien(mBaza, Me)
                mListaZamowien.MdiParent = Me
                mListaZamowien.Show()
            End If
            mListaZamowien.Show()
            mListaZamowien.Focus()
        Catch
            mListaZamowien = New frmListaZamowien(mBaza, Me)
            mListaZamowien.MdiParent = Me
            mListaZamowien.Show()

        End Try
    End Sub

    ''' <summary>
    ''' Shows frmAktywacja modally with the current database and this form.
    ''' </summary>
    Private Sub mnuAktywacja_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAktywacja.Click
        Dim f1 As New frmAktywacja(mBaza, Me)
        f1.ShowDialog()

    End Sub

End Class
