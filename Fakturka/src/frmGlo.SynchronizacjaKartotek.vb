' Opens this MDI form's list windows and imports contractor and goods records from a second
' database file that the user picks. Each list opener keeps one child form in a field of this
' class. It rebuilds the form when the field is Nothing or disposed, and otherwise just shows and
' focuses it. Both synchronisation handlers follow one flow. They choose the file, remembering the
' last path under the settings key "obcy", and open it through cBaza. They compare the version
' Nazwa of both databases. Then they walk the remote records and insert or update local copies
' through a writer object kept apart from the lookup object.
Imports System.Data.OleDb
Imports ADODB
Imports Fakturka.mSql
Imports Fakturka.DataTypes
Imports System.Windows.Forms


Partial Public Class frmGlo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Single-instance opener for the frmListaHandlowcow list, run on MenuItem17.Click; the list
    ''' openers below repeat this Try/Catch pattern for their own fields.
    ''' </summary>
    Private Sub MenuItem17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem17.Click
        Try
            ' If the field is Nothing, reading IsDisposed throws and the Catch below builds the
            ' form; if the user closed the window, the disposed instance is replaced here.
            If mListaHandlowcow.IsDisposed Then
                mListaHandlowcow.Dispose()
                mListaHandlowcow = Nothing
                System.GC.Collect()
                System.GC.WaitForPendingFinalizers()
                ' The new child gets the shared mBaza connection and this form, and becoming
                ' MdiChild keeps it inside this window.
                mListaHandlowcow = New frmListaHandlowcow(mBaza, Me)
                mListaHandlowcow.MdiParent = Me
                mListaHandlowcow.Show()
            End If
            ' Also runs right after a rebuild, so both the existing and the fresh instance are
            ' shown and given focus.
            mListaHandlowcow.Show()
            mListaHandlowcow.Focus()
        Catch
            ' Any exception raised in the Try, including the Nothing case, lands here and leaves
            ' the field holding a newly shown child form.
            mListaHandlowcow = New frmListaHandlowcow(mBaza, Me)
            mListaHandlowcow.MdiParent = Me
            mListaHandlowcow.Show()
        End Try
    End Sub

    ''' <summary>
    ''' Same single-instance pattern, for the frmListaPaliwo list held in mListaPaliwo.
    ''' </summary>
    Private Sub ListaPaliwo()
        Try
            If mListaPaliwo.IsDisposed Then
                mListaPaliwo.Dispose()
                mListaPaliwo = Nothing
                System.GC.Collect()
                System.GC.WaitForPendingFinalizers()
                mListaPaliwo = New frmListaPaliwo(mBaza, Me)
                mListaPaliwo.MdiParent = Me
                mListaPaliwo.Show()
            End If
            mListaPaliwo.Show()
            mListaPaliwo.Focus()
        Catch
            mListaPaliwo = New frmListaPaliwo(mBaza, Me)
            mListaPaliwo.MdiParent = Me
            mListaPaliwo.Show()
        End Try
    End Sub

    ''' <summary>
    ''' Wired to menuKlKoszty.Click through Handles, whatever the method name suggests.
    ''' </summary>
    Private Sub MenuItem21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuKlKoszty.Click
        ListaPaliwo()
    End Sub

    ''' <summary>
    ''' Same single-instance pattern, for the frmListaTrasy list held in mListaTrasy.
    ''' </summary>
    Private Sub ListaTrasy()
        Try
            If mListaTrasy.IsDisposed Then
                mListaTrasy.Dispose()
                mListaTrasy = Nothing
                System.GC.Collect()
                System.GC.WaitForPendingFinalizers()
                mListaTrasy = New frmListaTrasy(mBaza, Me)
                mListaTrasy.MdiParent = Me
                mListaTrasy.Show()
            End If
            mListaTrasy.Show()
            mListaTrasy.Focus()
        Catch
            mListaTrasy = New frmListaTrasy(mBaza, Me)
            mListaTrasy.MdiParent = Me
            mListaTrasy.Show()
        End Try
    End Sub

    ''' <summary>
    ''' Wired to menuKlTrasy.Click.
    ''' </summary>
    Private Sub MenuItem20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuKlTrasy.Click
        ListaTrasy()
    End Sub

    ''' <summary>
    ''' Same single-instance pattern, for the frmListaKilometry list held in mListaKilometry.
    ''' </summary>
    Private Sub ListaKilometry()
        Try
            If mListaKilometry.IsDisposed Then
                mListaKilometry.Dispose()
                mListaKilometry = Nothing
                System.GC.Collect()
                System.GC.WaitForPendingFinalizers()
                mListaKilometry = New frmListaKilometry(mBaza, Me)
                mListaKilometry.MdiParent = Me
                mListaKilometry.Show()
            End If
            mListaKilometry.Show()
            mListaKilometry.Focus()
        Catch
            mListaKilometry = New frmListaKilometry(mBaza, Me)
            mListaKilometry.MdiParent = Me
            mListaKilometry.Show()
        End Try
    End Sub

    ''' <summary>
    ''' Wired to menuKlKilometrowka.Click.
    ''' </summary>
    Private Sub MenuItem22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuKlKilometrowka.Click
        ListaKilometry()
    End Sub

#Region "Kasowe i finansowe"


    ''' <summary>
    ''' Same single-instance pattern, for the KP document list held in mListaDokKp; it is called
    ''' from ListaFinanse when the purchase mode is not accounting.
    ''' </summary>
    Private Sub frmListaKP()
        Try
            If mListaDokKp.IsDisposed Then

                mListaDokKp.Dispose()
                mListaDokKp = Nothing
                System.GC.Collect()
                System.GC.WaitForPendingFinalizers()
                mListaDokKp = New frmListaKP(mBaza, Me)
                mListaDokKp.MdiParent = Me
                mListaDokKp.Show()
            End If
            mListaDokKp.Show()
            mListaDokKp.Focus()
        Catch
            mListaDokKp = New frmListaKP(mBaza, Me)
            mListaDokKp.MdiParent = Me
            mListaDokKp.Show()
        End Try
    End Sub

    ''' <summary>
    ''' The finance list exists only in accounting mode: when mDanePodstawowe.Zakupy is
    ''' enum_Zakupy.Ksiegowosc, the frmListaFinanse child is opened; any other setting shows the KP
    ''' list instead.
    ''' </summary>
    Private Sub ListaFinanse()
        If mDanePodstawowe.Zakupy = enum_Zakupy.Ksiegowosc Then
            Try
                If Me.mListaDokFinsnowe.IsDisposed Then
                    Me.mListaDokFinsnowe.Dispose()
                    Me.mListaDokFinsnowe = Nothing
                    System.GC.Collect()
                    System.GC.WaitForPendingFinalizers()
                    Me.mListaDokFinsnowe = New frmListaFinanse(Me.mBaza, Me)
                    Me.mListaDokFinsnowe.MdiParent = Me
                    Me.mListaDokFinsnowe.Show()
                End If
                Me.mListaDokFinsnowe.Show()
                Me.mListaDokFinsnowe.Focus()
            Catch
                Me.mListaDokFinsnowe = New frmListaFinanse(Me.mBaza, Me)
                Me.mListaDokFinsnowe.MdiParent = Me
                Me.mListaDokFinsnowe.Show()
            End Try
        Else
            frmListaKP()
        End If
    End Sub

    ''' <summary>
    ''' Wired to mnuListaFinanse.Click.
    ''' </summary>
    Private Sub MenuItem24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuListaFinanse.Click
        ListaFinanse()
    End Sub
#End Region

    ''' <summary>
    ''' Imports contractors from a user-chosen database into mBaza, run from mnuSynchronizacja.
    ''' </summary>
    Private Sub mnuSynchronizacja_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSynchronizacja.Click
        Dim ret As Object
        Dim oBazaObca As cBaza
        ' The last path used is stored under "obcy" and preloaded into the dialog, so repeated
        ' imports from the same file need only a confirmation.
        Dim sPrzypomnij As String = CStr(oSettings.Items.Item("obcy"))
        If "" <> sPrzypomnij Then
            openMDB.FileName = sPrzypomnij
        End If
        ' If showing the dialog with the remembered name throws, the name is cleared and the
        ' dialog is shown once more; an exception on that second attempt is not caught here.
        Try
            ret = openMDB.ShowDialog
        Catch
            openMDB.FileName = ""
            ret = openMDB.ShowDialog
        End Try

        ' ShowDialog returns DialogResult.OK, which equals 1, when the user accepts a file; any
        ' other result skips the import and only shows the "not performed" message.
        If ret = 1 Then
            sPrzypomnij = openMDB.FileName
            Dim lBladInfo As Long = 0
            ' The picked file is opened as a separate cBaza, while the local side keeps using
            ' mBaza.
            oBazaObca = New cBaza(sPrzypomnij, "admin", "")
            oBazaObca.otworzBaze()
            Dim oWersjaZdalna As cWer
            Dim oWersjaMoja As cWer
            oWersjaZdalna = New cWer(oBazaObca)

            ' Both sides load their version record, and records are copied only when the two Nazwa
            ' values are identical; otherwise neither database is touched.
            oWersjaZdalna.Odswierz()
            oWersjaMoja = New cWer(Me.mBaza)
            oWersjaMoja.Odswierz()

            If oWersjaMoja.Nazwa = oWersjaZdalna.Nazwa Then

                Dim oKontrahentObcy As cKontrahent
                Dim oKontrahentMoj As cKontrahent
                Dim oKontrahentMojInsert As cKontrahent
                ' Three cursors are used: the remote reader, a local lookup object filled by
                ' CzyJest, and a separate local writer, so assigning fields before Popraw cannot
                ' overwrite the Id just found by the lookup.
                oKontrahentObcy = New cKontrahent(oBazaObca)
                oKontrahentObcy.Odswierz()
                oKontrahentMoj = New cKontrahent(Me.mBaza)
                oKontrahentMojInsert = New cKontrahent(Me.mBaza)
                Dim oSlownik As cSlownik
                oSlownik = New cSlownik(mBaza, 0)

                oKontrahentObcy.Poczatek()
                ' Only remote records with Obcy = 0 are copied, and records the remote side
                ' imported itself are skipped. Example with remote Indeks "A1": no local "A1"
                ' means it is inserted with Obcy = 1; a local "A1" with Obcy 0 is left alone; a
                ' local "A1" with nonzero Obcy is updated when Aktualizacja differs in either
                ' direction.
                Do While Not oKontrahentObcy.CzyKoniec
                    'czy oryginl?
                    If oKontrahentObcy.Obcy = 0 Then
                        'czy jest pytanie czy jest we mnie?
                        If oKontrahentMoj.CzyJest(oKontrahentObcy.Indeks) Then
                            'jest , ale czy to obcy?
                            If oKontrahentMoj.Obcy <> 0 Then
                                'jest obcy, czy wymaga zmiany?
                                If oKontrahentObcy.Aktualizacja <> oKontrahentMoj.Aktualizacja Then
                                    'wymaga zmiany
                                    oKontrahentMojInsert.Nazwa = oKontrahentObcy.Nazwa
                                    ' The Indeks is copied too, so the match key stays the same
                                    ' after the update.
                                    oKontrahentMojInsert.Indeks = oKontrahentObcy.Indeks
                                    oKontrahentMojInsert.Bank = oKontrahentObcy.Bank
                                    oKontrahentMojInsert.Email = oKontrahentObcy.Email
                                    oKontrahentMojInsert.KodPoczt = oKontrahentObcy.KodPoczt
                                    oKontrahentMojInsert.KodPocztowyOd = oKontrahentObcy.KodPocztowyOd
                                    oKontrahentMojInsert.Kontakt = oKontrahentObcy.Kontakt
                                    oKontrahentMojInsert.Miejscowosc = oKontrahentObcy.Miejscowosc
                                    oKontrahentMojInsert.MiejscowoscOd = oKontrahentObcy.MiejscowoscOd
                                    oKontrahentMojInsert.Nip = oKontrahentObcy.Nip
                                    oKontrahentMojInsert.Pesel = oKontrahentObcy.Pesel
                                    oKontrahentMojInsert.Nip2 = oKontrahentObcy.Nip2
                                    oKontrahentMojInsert.Nr = oKontrahentObcy.Nr
                                    oKontrahentMojInsert.Odbiorca = oKontrahentObcy.Odbiorca
                                    oKontrahentMojInsert.Odbiorca2 = oKontrahentObcy.Odbiorca2
                                    oKontrahentMojInsert.Osoba = oKontrahentObcy.Osoba
                                    oKontrahentMojInsert.Regon = oKontrahentObcy.Regon
                                    oKontrahentMojInsert.Tel = oKontrahentObcy.Tel
                                    oKontrahentMojInsert.Ulica = oKontrahentObcy.Ulica
                                    oKontrahentMojInsert.UlicaOd = oKontrahentObcy.UlicaOd
                                    oKontrahentMojInsert.Aktualizacja = oKontrahentObcy.Aktualizacja
                                    ' The update targets the row found by CzyJest; Obcy is not
                                    ' reassigned on this path, and only the match on a nonzero
                                    ' local Obcy led here.
                                    oKontrahentMojInsert.Popraw(oKontrahentMoj.Id)
                                End If
                            End If
                        Else
                            'nie ma trzeba dodac
                            oKontrahentMojInsert.Nazwa = oKontrahentObcy.Nazwa
                            ' The insert path fills the same fields as the update and also marks
                            ' the new row as foreign.
                            oKontrahentMojInsert.Indeks = oKontrahentObcy.Indeks
                            oKontrahentMojInsert.Bank = oKontrahentObcy.Bank
                            oKontrahentMojInsert.Email = oKontrahentObcy.Email
                            oKontrahentMojInsert.KodPoczt = oKontrahentObcy.KodPoczt
                            oKontrahentMojInsert.KodPocztowyOd = oKontrahentObcy.KodPocztowyOd
                            oKontrahentMojInsert.Kontakt = oKontrahentObcy.Kontakt
                            oKontrahentMojInsert.Miejscowosc = oKontrahentObcy.Miejscowosc
                            oKontrahentMojInsert.MiejscowoscOd = oKontrahentObcy.MiejscowoscOd
                            oKontrahentMojInsert.Nip = oKontrahentObcy.Nip
                            oKontrahentMojInsert.Pesel = oKontrahentObcy.Pesel
                            oKontrahentMojInsert.Nip2 = oKontrahentObcy.Nip2
                            oKontrahentMojInsert.Nr = oKontrahentObcy.Nr
                            ' A value of 1 flags the row as imported, which later runs use to
                            ' allow updates and which the Obcy = 0 test on the remote side uses to
                            ' avoid copying it onward.
                            oKontrahentMojInsert.Obcy = 1
                            oKontrahentMojInsert.Odbiorca = oKontrahentObcy.Odbiorca
                            oKontrahentMojInsert.Odbiorca2 = oKontrahentObcy.Odbiorca2
                            oKontrahentMojInsert.Osoba = oKontrahentObcy.Osoba
                            oKontrahentMojInsert.Regon = oKontrahentObcy.Regon
                            oKontrahentMojInsert.Tel = oKontrahentObcy.Tel
                            oKontrahentMojInsert.Ulica = oKontrahentObcy.Ulica
                            oKontrahentMojInsert.UlicaOd = oKontrahentObcy.UlicaOd
                            oKontrahentMojInsert.Aktualizacja = oKontrahentObcy.Aktualizacja
                            ' The writer object is reused for every record, so each iteration
                            ' overwrites its fields before saving.
                            oKontrahentMojInsert.Nowy()
                        End If
                    End If
                    ' Advancing runs on every branch, including skipped records, so the loop
                    ' always ends at CzyKoniec.
                    oKontrahentObcy.Nastepny()
                Loop
                ' The writer, lookup and remote cursors are closed; oBazaObca itself is not closed
                ' here.
                oKontrahentMojInsert.Close()
                oKontrahentMoj.Close()
                oKontrahentObcy.Close()
                MsgBox("Zakończono synchronizacje")
            Else
                MsgBox("Niezgodne wersje baz danych. Aktualna to : " & oWersjaMoja.Nazwa & " zdalna : " & oWersjaZdalna.Nazwa)
            End If

            ' The path is saved whenever the dialog was accepted, even after a version mismatch,
            ' so the next run offers the same file.
            oSettings.Items.Item("obcy") = sPrzypomnij
            oSettings.SaveWriter()
        Else
            MsgBox("Synchronizacja nie wykonana")
        End If
    End Sub

    ''' <summary>
    ''' Imports goods from a user-chosen database into mBaza, run from mnuSyncht, with the same file
    ''' choice, version check and Obcy/Indeks/Aktualizacja rules as the contractor import above.
    ''' </summary>
    Private Sub mnuSyncht_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSyncht.Click
        Dim ret As Object


        Dim oBazaObca As cBaza
        Dim sPrzypomnij As String = CStr(oSettings.Items.Item("obcy"))
        If "" <> sPrzypomnij Then
            openMDB.FileName = sPrzypomnij
        End If
        Try
            ret = openMDB.ShowDialog
        Catch
            openMDB.FileName = ""
            ret = openMDB.ShowDialog
        End Try

        If ret = 1 Then
            sPrzypomnij = openMDB.FileName
            Dim lBladInfo As Long = 0
            oBazaObca = New cBaza(sPrzypomnij, "admin", "")
            oBazaObca.otworzBaze()
            Dim oWersjaZdalna As cWer
            Dim oWersjaMoja As cWer
            oWersjaZdalna = New cWer(oBazaObca)

            oWersjaZdalna.Odswierz()
            oWersjaMoja = New cWer(Me.mBaza)
            oWersjaMoja.Odswierz()

            If oWersjaMoja.Nazwa = oWersjaZdalna.Nazwa Then

                Dim oTowarObcy As cTowar
                Dim oTowarMoj As cTowar
                Dim oTowarMojInsert As cTowar
                oTowarObcy = New cTowar(oBazaObca)
                oTowarObcy.Odswierz()
                oTowarMoj = New cTowar(Me.mBaza)
                oTowarMojInsert = New cTowar(Me.mBaza)
                ' The remote cursor is rewound before the loop so that the walk starts at its
                ' first record.
                oTowarObcy.Poczatek()
                Dim oSlownik As cSlownik

                ' The dictionary looks up local VAT rates by code, because the numeric VAT key of
                ' the remote goods need not match the local one.
                oSlownik = New cSlownik(mBaza, 0)
                Do While Not oTowarObcy.CzyKoniec
                    'czy oryginl?
                    If oTowarObcy.Obcy = 0 Then
                        'czy jest pytanie czy jest we mnie?
                        If oTowarMoj.CzyJest(oTowarObcy.Indeks) Then
                            'jest , ale czy to obcy?
                            If oTowarMoj.Obcy <> 0 Then
                                'jest obcy, czy wymaga zmiany?
                                If oTowarObcy.Aktualizacja <> oTowarMoj.Aktualizacja Then
                                    'wymaga zmiany
                                    oTowarMojInsert.Nazwa = oTowarObcy.Nazwa
                                    ' Prices Cena through Cena4 are copied unchanged; no currency
                                    ' or rate conversion is applied.
                                    oTowarMojInsert.Indeks = oTowarObcy.Indeks
                                    oTowarMojInsert.Cena = oTowarObcy.Cena
                                    oTowarMojInsert.Cena2 = oTowarObcy.Cena2
                                    oTowarMojInsert.Cena3 = oTowarObcy.Cena3
                                    oTowarMojInsert.Cena4 = oTowarObcy.Cena4
                                    oTowarMojInsert.Gw = oTowarObcy.Gw
                                    oTowarMojInsert.Jm = oTowarObcy.Jm
                                    ' The remote rate's code NazwaVat is looked up in the local
                                    ' dictionary, and the local Id it returns becomes the goods'
                                    ' Vat.
                                    oSlownik.CzyJest(oTowarObcy.NazwaVat, 0)
                                    ' An Id below 1 means the local dictionary has no rate with
                                    ' that code, and the message shows both the code and the
                                    ' numeric rate.
                                    If oSlownik.Id < 1 Then
                                        MsgBox("Brak w słowniku stawki VAT o kodzie " & oTowarObcy.NazwaVat & " i wartości " & CStr(oTowarObcy.StawkaVAT))
                                        lBladInfo = 1
                                        ' Exit Do stops the whole import at the first goods item
                                        ' whose rate is missing, while records written before it
                                        ' stay saved. The Close calls after the loop still run.
                                        Exit Do
                                    End If
                                    oTowarMojInsert.Pkwiu = oTowarObcy.Pkwiu
                                    oTowarMojInsert.Rodzaj = oTowarObcy.Rodzaj
                                    oTowarMojInsert.Typ = oTowarObcy.Typ
                                    ' Vat receives the local dictionary Id, not the remote one.
                                    oTowarMojInsert.Vat = oSlownik.Id
                                    oTowarMojInsert.Aktualizacja = oTowarObcy.Aktualizacja
                                    ' The update targets the Id found by the lookup cursor, as in
                                    ' the contractor import.
                                    oTowarMojInsert.Popraw(oTowarMoj.Id)
                                End If
                            End If
                        Else
                            'nie ma trzeba dodac
                            oTowarMojInsert.Nazwa = oTowarObcy.Nazwa
                            oTowarMojInsert.Indeks = oTowarObcy.Indeks
                            oTowarMojInsert.Cena = oTowarObcy.Cena
                            oTowarMojInsert.Cena2 = oTowarObcy.Cena2
                            oTowarMojInsert.Cena3 = oTowarObcy.Cena3
                            oTowarMojInsert.Cena4 = oTowarObcy.Cena4
                            oTowarMojInsert.Gw = oTowarObcy.Gw
                            oTowarMojInsert.Jm = oTowarObcy.Jm
                            ' The rate is resolved before insertion, so goods without a matching
                            ' local rate are never added.
                            oSlownik.CzyJest(oTowarObcy.NazwaVat, 0)
                            If oSlownik.Id < 1 Then
                                MsgBox(" Brak w słowniku stawki VAT o kodzie " & oTowarObcy.NazwaVat & " i wartości " & CStr(oTowarObcy.StawkaVAT))
                                lBladInfo = 1
                                ' This ends the loop the same way as on the update path.
                                Exit Do
                            End If
                            oTowarMojInsert.Pkwiu = oTowarObcy.Pkwiu
                            oTowarMojInsert.Rodzaj = oTowarObcy.Rodzaj
                            oTowarMojInsert.Typ = oTowarObcy.Typ
                            oTowarMojInsert.Vat = oSlownik.Id
                            ' The inserted goods are flagged as foreign so that later imports may
                            ' update them.
                            oTowarMojInsert.Obcy = 1
                            oTowarMojInsert.Aktualizacja = oTowarObcy.Aktualizacja
                            oTowarMojInsert.Nowy()
                        End If
                    End If
                    ' Advancing runs for skipped and written records alike, but not after an Exit
                    ' Do.
                    oTowarObcy.Nastepny()
                Loop
                ' The cursors are released in the same order as in the contractor import.
                oTowarMojInsert.Close()
                oTowarMoj.Close()
                oTowarObcy.Close()

                MsgBox("Zakończono synchronizacje")
            Else
                MsgBox("Niezgodne wersje baz danych. Aktualna to : " & oWersjaMoja.Nazwa & " zdalna : " & oWersjaZdalna.Nazwa)
            End If
            ' The file path is remembered only when the dialog was accepted.
            oSettings.Items.Item("obcy") = sPrzypomnij
            oSettings.SaveWriter()
        Else
            MsgBox("Synchronizacja nie wykonana")
        End If


    End Sub
End Class
