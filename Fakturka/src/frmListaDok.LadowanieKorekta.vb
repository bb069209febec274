' Handles the document list window's actions on the selected grid row, along with its setup and
' teardown. Each row action reads the document id from column 0 of Tabelka's current row and stops
' when no row is selected or that id is 0. It then either prints through a wydrukDokument instance
' or passes the id to a shared editor window: frmKorekta held in korekta, or frmDokument held in
' Glo.mDokument. An editor window is reused while it is alive; when it is disposed, or when
' reusing it throws, a new instance is created, linked back through Wywolanie, parented to _MDI,
' given the ID and loaded. On load the form restores its geometry from per-user parameters, sets
' menu items from Licencja, Zakupy and BezOryginal, and builds the category tree; on close it
' writes the geometry and grid column widths back under the same keys.
Partial Public Class frmListaDok
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Chooses the editor from the selected row: column 11 holds a document type id, which cTypDok
    ''' resolves to Skrot. "ZAL" goes to EdytujZAL, "KZAL" to KorygujZAL(1), and any other type is
    ''' loaded through cDok and opened in the correction window or the document window.
    ''' </summary>
    Private Sub Tabelka_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tabelka.DoubleClick
        If Tabelka.CurrentRowIndex < 0 Then Return
        ' Val yields 0 for an empty or non-numeric cell, so rows without a numeric id in column 0
        ' are ignored.
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        If Tabelka.CurrentRowIndex < 0 Then Return
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        Dim mTypDok As New cTypDok(mBaza)
        ' Convert.ToInt32 throws on a cell it cannot convert, unlike the Val reads of column 0.
        mTypDok.CzyJest(Convert.ToInt32(Tabelka.Item(Tabelka.CurrentRowIndex, 11)))
        If mTypDok.Skrot = "ZAL" Then
            EdytujZAL()
        ElseIf mTypDok.Skrot = "KZAL" Then
            KorygujZAL(1)
        Else
            Dim mdok As New cDok(mBaza)
            mdok.CzyJest(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)))
            ' A document with Skorygowany above zero opens in frmKorekta; every other document
            ' opens in the shared frmDokument.
            If mdok.Skorygowany > 0 Then
                Try
                    ' When korekta is Nothing, reading IsDisposed throws NullReferenceException,
                    ' so the Catch branch covers both a first use and a failed reuse by building a
                    ' fresh window.
                    If korekta.IsDisposed Then
                        korekta = Nothing
                        korekta = New frmKorekta(mBaza, Glo)
                        korekta.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
                    End If
                    korekta.Wywolanie = Me

                    korekta.MdiParent = _MDI
                    ' ID is assigned on every pass, so a reused window switches to the selected
                    ' row's document before Odpal runs.
                    korekta.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
                    korekta.Show()
                    korekta.Odpal()
                    korekta.Focus()
                Catch
                    korekta = New frmKorekta(mBaza, Glo)
                    korekta.Wywolanie = Me

                    korekta.MdiParent = _MDI
                    korekta.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
                    korekta.Odpal()
                    korekta.Show()

                End Try
            Else
                Try
                    ' Same reuse pattern as above, applied to the shared document window kept in
                    ' Glo.mDokument, which other code holding Glo can also reach.
                    If Glo.mDokument.IsDisposed = True Then
                        Glo.mDokument = Nothing
                        Glo.mDokument = New frmDokument(mBaza, Glo)
                        Glo.mDokument.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))

                    End If
                    Glo.mDokument.Wywolanie = Me

                    Glo.mDokument.MdiParent = _MDI
                    Glo.mDokument.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))

                    Glo.mDokument.Show()
                    Glo.mDokument.Focus()
                    Glo.mdokument.odpal()
                Catch
                    ' Any exception in the reuse path replaces Glo.mDokument with a new window, so
                    ' the shared reference always ends up pointing at the window just opened.
                    Glo.mDokument = New frmDokument(mBaza, Glo)

                    Glo.mDokument.Wywolanie = Me

                    Glo.mDokument.MdiParent = _MDI
                    Glo.mDokument.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
                    Glo.mDokument.Show()
                    Glo.mdokument.odpal()
                End Try
            End If
        End If 'Zaliczki
    End Sub



    ''' <summary>
    ''' Prints a copy of the selected document through DrukujKopie. menuKopia is shown only when
    ''' BezOryginal is False (set in frmListaDok_Load).
    ''' </summary>
    Private Sub MenuItem8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menuKopia.Click
        If Tabelka.CurrentRowIndex < 0 Then Return
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        Dim wyd As New wydrukDokument(mBaza, Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)), Glo, False)
        wyd.MdiParent = Glo
        wyd.DrukujKopie()
    End Sub
    ''' <summary>
    ''' Prints a duplicate through DrukujDuplikat and then shows the printout window, unlike the
    ''' copy and original-plus-copy handlers.
    ''' </summary>
    Private Sub MenuItem9_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem9.Click
        If Tabelka.CurrentRowIndex < 0 Then Return
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        Dim wyd As New wydrukDokument(mBaza, Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)), Glo, False)
        wyd.MdiParent = Glo
        wyd.DrukujDuplikat()
        wyd.Show()
    End Sub
    Private Sub btKorekta_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btKorekta.Click
        KorektaC()
    End Sub

    ''' <summary>
    ''' Validates the selected document before opening a correction. Types FZ, FPV, PFW, PRR and ZAM
    ''' (mapped to ids by JakiTyp) are refused with a message, and so is a document whose Korekta
    ''' already points at a correcting document. ZAL and KZAL documents go to KorygujZAL(0); all
    ''' others open in frmKorekta through Odpalk.
    ''' </summary>
    Private Sub KorektaC()
        If Tabelka.CurrentRowIndex < 0 Then Return

        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        Dim MKorekta As New cDok(mBaza)
        MKorekta.CzyJest(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)))
        If MKorekta.Typ = JakiTyp("FZ") Then
            MsgBox("Dokumentu nie można korygować.")
            Exit Sub
        End If
        If MKorekta.Typ = JakiTyp("FPV") Then
            MsgBox("Dokumentu nie można korygować.")
            Exit Sub
        End If
        If MKorekta.Typ = JakiTyp("PFW") Then
            MsgBox("Dokumentu nie można korygować.")
            Exit Sub
        End If
        If MKorekta.Typ = JakiTyp("PRR") Then
            MsgBox("Dokumentu nie można korygować.")
            Exit Sub
        End If
        If MKorekta.Typ = JakiTyp("ZAM") Then
            MsgBox("Dokumentu nie można korygować.")
            Exit Sub
        End If
        If MKorekta.Korekta <> 0 Then
            ' MKorekta is reloaded with the correcting document so its Nazwa can appear in the
            ' message; the original document's data is not needed after this because the method
            ' exits.
            MKorekta.CzyJest(MKorekta.Korekta)
            MsgBox("Dokument jest korygowany dokumentem:" & MKorekta.Nazwa & Chr(13) & "Nie można go ponownie korygować")
            Exit Sub
        End If

        Try
            ' This check sits inside the Try, so an exception thrown by KorygujZAL falls into the
            ' Catch below, which opens frmKorekta for the selected row.
            If MKorekta.Typ = JakiTyp("ZAL") OrElse MKorekta.Typ = JakiTyp("KZAL") Then
                KorygujZAL(0)
                Exit Sub
            End If
            If korekta.IsDisposed Then
                korekta = Nothing
                korekta = New frmKorekta(mBaza, Glo)
                korekta.Wywolanie = Me

            End If
            korekta.Wywolanie = Me

            korekta.MdiParent = _MDI
            ' The ID is always set from the selected row, so a reused correction window loads the
            ' selected document. The Catch path also sets it from the selected row.
            korekta.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
            korekta.Show()
            ' Odpalk gets True when Skorygowany converts to True, meaning any non-zero value if it
            ' is numeric, matching the > 0 test used in the double-click handler.
            If MKorekta.Skorygowany Then
                korekta.Odpalk(True)
            Else
                korekta.Odpalk(False)
            End If


            korekta.Focus()
        Catch
            ' Fallback for a Nothing or failing korekta reference: a new window is fully wired,
            ' with MdiParent, Wywolanie and ID, before Show and Odpalk.
            korekta = New frmKorekta(mBaza, Glo)
            korekta.MdiParent = _MDI
            korekta.Wywolanie = Me
            korekta.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
            korekta.Show()
            If MKorekta.Skorygowany Then
                korekta.Odpalk(True)
            Else
                korekta.Odpalk(False)
            End If

        End Try
    End Sub



    ''' <summary>
    ''' Restores window geometry saved per user by frmListaDok_Closed. Width and Height have lower
    ''' bounds: a stored width of 0 (for example, before any save) becomes 600 and a height of 0
    ''' becomes 500. Left and Top are used as stored.
    ''' </summary>
    Private Sub frmListaDok_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        With Me
            .Height = mDanePodstawowe.mParametry.CzyJest("heightLD", idUzytkownik)
            .Width = mDanePodstawowe.mParametry.CzyJest("widthLD", idUzytkownik)
            .Left = mDanePodstawowe.mParametry.CzyJest("leftLD", idUzytkownik)
            .Top = mDanePodstawowe.mParametry.CzyJest("topLD", idUzytkownik)
            If Width <= 200 Then .Width = 600
            If Height <= 50 Then .Height = 500
        End With
        If BezOryginal = False Then
            menuKopia.Visible = True
        Else
            menuKopia.Visible = False
        End If

        ' Licencja = 1 enables the extended document menus; any other value disables them and
        ' hides mnuOplac.
        If Licencja = 1 Then
            mnuGwarancja.Enabled = True
            mnuWDT.Enabled = True
            mnuFVW.Enabled = True
            menuFVWnaPodstawie.Enabled = True
            menuWDTnaPodstawie.Enabled = True
            mnuWyslij.Enabled = True
            mnuDoPdf.Enabled = True

            menuFakturaMP.Enabled = True
            menuFakturaVatNaPodstawie.Enabled = True
            menuProformaNaPodstawie.Enabled = True
            menuParagon.Enabled = True
            menuRachunek.Enabled = True
            menuRachuneknapodstawie.Enabled = True
            menuRachunekUproszczony.Enabled = True
            mnuRachunekwWalucie.Enabled = True
            menuRUPnaPodstawie.Enabled = True
            menuMarza.Enabled = True
            menuFMnaPodstawie.Enabled = True
            mnuProformaRachunek.Enabled = True
            mnuProfromawWalucie.Enabled = True
            menuZestawieniProform.Enabled = True
            MenuItem13.Enabled = True
            mnuNierozliczoneDokumenty.Enabled = True
            mnuRejestry.Enabled = True
            mnuProforma.Enabled = True
            mnuOplac.Visible = True
            ' mnuProwizje is hidden here in both branches, but the Zakupy block below runs later
            ' and makes it visible when Zakupy > 0, whatever Licencja is.
            mnuProwizje.Visible = False

        Else
            mnuGwarancja.Enabled = False
            mnuWDT.Enabled = False
            mnuDoPdf.Enabled = False
            mnuFVW.Enabled = False
            menuFVWnaPodstawie.Enabled = False
            menuWDTnaPodstawie.Enabled = False
            mnuWyslij.Enabled = False
            menuFakturaMP.Enabled = False
            menuFakturaVatNaPodstawie.Enabled = False
            menuProformaNaPodstawie.Enabled = False
            menuParagon.Enabled = False
            menuRachunek.Enabled = False
            menuRachuneknapodstawie.Enabled = False
            menuRachunekUproszczony.Enabled = False
            mnuRachunekwWalucie.Enabled = False
            menuRUPnaPodstawie.Enabled = False
            menuMarza.Enabled = False
            menuFMnaPodstawie.Enabled = False
            mnuProformaRachunek.Enabled = False
            mnuProfromawWalucie.Enabled = False
            menuZestawieniProform.Enabled = False
            MenuItem13.Enabled = False
            mnuNierozliczoneDokumenty.Enabled = False
            mnuRejestry.Enabled = False
            mnuProforma.Enabled = False
            mnuOplac.Visible = False

        End If

        ' mnuPasek is only ever made visible here; when Zakupy is 0 it keeps whatever visibility
        ' it had.
        If Zakupy > 0 Then
            mnuPasek.Visible = True
            mnuDrukSer.Enabled = True
            mnuKopertySer.Enabled = True
            mnuNadanie.Enabled = True
            menuNieProformy.Enabled = True
            menuZPrzelewem.Enabled = True
            mnuEtykieta.Enabled = True
            mnuProwizje.Visible = True
            mnuZamowienie.Enabled = True
            mnuZamowienienaPostawie.Enabled = True
            mnuFakturaZaliczkowa.Enabled = True

        Else
            mnuDrukSer.Enabled = False
            mnuKopertySer.Enabled = False
            mnuNadanie.Enabled = False
            menuNieProformy.Enabled = False
            menuZPrzelewem.Enabled = False
            mnuEtykieta.Enabled = False
            mnuProwizje.Visible = False
            mnuZamowienie.Enabled = False
            mnuZamowienienaPostawie.Enabled = False
            mnuFakturaZaliczkowa.Enabled = False
        End If

        ' Temp is the upper bound of tabL, sized to fit exactly. With Licencja = 1 there are 3
        ' fixed nodes, 15 licensed ones and "Nierozliczone", so 19 nodes at indexes 0..18.
        ' Otherwise there are the 3 fixed nodes and "Nierozliczone" at index 3, so bound 3.
        Dim Temp As Integer
        If Licencja = 1 Then
            Temp = 18
        Else
            Temp = 3
        End If
        Dim tabL(Temp) As TreeNode
        tabL(0) = New TreeNode("Faktury")
        tabL(1) = New TreeNode("Korekty faktur")
        tabL(2) = New TreeNode("Proformy")
        ' Temp is reset to 3, the first free index after the three fixed nodes, and then advances
        ' once per licensed node.
        Temp = 3
        If Licencja = 1 Then
            tabL(Temp) = New TreeNode("Faktury marża")
            Temp += 1
            tabL(Temp) = New TreeNode("Korety Faktur marża")
            Temp += 1
            tabL(Temp) = New TreeNode("Paragony")
            Temp += 1
            tabL(Temp) = New TreeNode("Rachunki uproszczone")
            Temp += 1
            tabL(Temp) = New TreeNode("Korekty rach. upr.")
            Temp += 1
            tabL(Temp) = New TreeNode("Rachunki")
            Temp += 1
            tabL(Temp) = New TreeNode("Korekty rachunków")
            Temp += 1
            tabL(Temp) = New TreeNode("Rachunki walutowe")
            Temp += 1
            tabL(Temp) = New TreeNode("Korekty rachunków walutowych")
            Temp += 1
            tabL(Temp) = New TreeNode("Proformy bez VAT")
            Temp += 1
            tabL(Temp) = New TreeNode("Wewnątrzwspólnotowe")
            Temp += 1
            tabL(Temp) = New TreeNode("Korekty Wewnątrzwspólnotowe")
            Temp += 1
            tabL(Temp) = New TreeNode("Faktury walutowe")
            Temp += 1
            tabL(Temp) = New TreeNode("Korekty faktur walutowych")
            Temp += 1
            tabL(Temp) = New TreeNode("Proformy walutowe")
            Temp += 1
        End If
        ' At this point Temp is 18 or 3, the last index of tabL, so every slot holds a node when
        ' the array goes to AddRange.
        tabL(Temp) = New TreeNode("Nierozliczone")
        trDrzewoKategorii.Nodes.AddRange(tabL)
        ' Eight period nodes become children of a single "Okresy" root, appended after the
        ' category nodes.
        Dim tabO(7) As TreeNode
        tabO(0) = New TreeNode("Dzisiaj")
        tabO(1) = New TreeNode("Wczoraj")
        tabO(2) = New TreeNode("Bieżący miesiąc")
        tabO(3) = New TreeNode("Poprzedni miesiąc")
        tabO(4) = New TreeNode("Bieżący kwartał")
        tabO(5) = New TreeNode("Poprzedni kwartał")
        tabO(6) = New TreeNode("Bieżący rok")
        tabO(7) = New TreeNode("Poprzedni rok")
        ' ReDim discards the old array contents, but the category nodes are already in
        ' trDrzewoKategorii.Nodes, so the tree keeps them.
        ReDim tabL(0)
        tabL(0) = New TreeNode("Okresy", tabO)


        trDrzewoKategorii.Nodes.AddRange(tabL)
    End Sub


    ''' <summary>
    ''' Geometry is saved only in the Normal window state, so minimized or maximized bounds never
    ''' overwrite the stored size and position that frmListaDok_Load reads.
    ''' </summary>
    Private Sub frmListaDok_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        If WindowState = FormWindowState.Normal Then
            With Me
                mDanePodstawowe.mParametry.Zapisz("heightLD", .Height, idUzytkownik)
                mDanePodstawowe.mParametry.Zapisz("widthLD", .Width, idUzytkownik)
                mDanePodstawowe.mParametry.Zapisz("leftLD", .Left, idUzytkownik)
                mDanePodstawowe.mParametry.Zapisz("topLD", .Top, idUzytkownik)
            End With
            ' Saves the widths of grid columns 1..8 of the first table style, which therefore
            ' needs at least nine column styles. Column 0 is not saved. Keys follow the column
            ' number up to 4 (ld4a); from column 5 the key number is one lower (column 5 is ld4,
            ' column 8 is ld7).
            mDanePodstawowe.mParametry.Zapisz("ld1", Tabelka.TableStyles(0).GridColumnStyles(1).Width, idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("ld2", Tabelka.TableStyles(0).GridColumnStyles(2).Width, idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("ld3", Tabelka.TableStyles(0).GridColumnStyles(3).Width, idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("ld4a", Tabelka.TableStyles(0).GridColumnStyles(4).Width, idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("ld4", Tabelka.TableStyles(0).GridColumnStyles(5).Width, idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("ld5", Tabelka.TableStyles(0).GridColumnStyles(6).Width, idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("ld6", Tabelka.TableStyles(0).GridColumnStyles(7).Width, idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("ld7", Tabelka.TableStyles(0).GridColumnStyles(8).Width, idUzytkownik)
        End If
    End Sub


    ''' <summary>
    ''' Prints the original together with a copy of the selected document through
    ''' DrukujOryginalKopie, using the same row checks as the other print handlers.
    ''' </summary>
    Private Sub MenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem10.Click
        If Tabelka.CurrentRowIndex < 0 Then Return

        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        Dim wyd As New wydrukDokument(mBaza, Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)), Glo, False)
        wyd.MdiParent = Glo
        wyd.DrukujOryginalKopie()
    End Sub


End Class
