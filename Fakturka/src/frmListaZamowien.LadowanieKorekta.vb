' Drives the document list grid: the selected row's column 0 holds the document id, and every
' handler starts from that cell. Double-clicking opens the document either in the correction
' editor (Me.korekta) or in the shared document editor (Glo.mDokument), depending on its type.
' Menu items print the document, start a correction after eligibility checks, or fill a postal
' transfer form. Window size, position and column widths are restored on Load from per-user
' parameters and written back on Closed.
Option Strict Off
Option Explicit On
Partial Public Class frmListaZamowien
    Inherits System.Windows.Forms.Form


    Private Sub Tabelka_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tabelka.DoubleClick
        ' With no row selected CurrentRowIndex is -1. Val returns 0 for empty or non-numeric text,
        ' so rows without a real id are ignored.
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub

        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        ' CzyJest with the row id fills cDok; its Typ is then compared against the correction type
        ' ids resolved below.
        Dim cDok As New cDok(mBaza)
        cDok.CzyJest(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)))
        Dim cTypDok As New cTypDok(mBaza)
        Dim korekta, korektaWDT, korektaFVW As Long
        ' The same cTypDok object is reused for each lookup. Each Id must be read right after its
        ' CzyJest, before the next Skrot overwrites the lookup.
        cTypDok.Skrot = "KFV"
        cTypDok.CzyJest()
        korekta = cTypDok.Id
        cTypDok.Skrot = "KWDT"
        cTypDok.CzyJest()
        korektaWDT = cTypDok.Id
        cTypDok.Skrot = "KFVW"
        cTypDok.CzyJest()
        korektaFVW = cTypDok.Id

        ' A document whose type matches any of the three correction types opens in frmKorekta;
        ' every other type goes to frmDokument.
        If cDok.Typ = korekta Or cDok.Typ = korektaWDT Or cDok.Typ = korektaFVW Then
            Try
                ' If Me.korekta is Nothing, reading IsDisposed throws. The Catch block then builds
                ' a fresh form, so one Try covers first use, a closed form and a live form.
                If Me.korekta.IsDisposed Then
                    Me.korekta = Nothing
                    Me.korekta = New frmKorekta(mBaza, Glo)
                    Me.korekta.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
                End If
                Me.korekta.Wywolanie = Me
                Me.korekta.MdiParent = _MDI
                ' ID is set again even on a reused, still open form, so that form switches to the
                ' row just clicked.
                Me.korekta.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
                Me.korekta.Show()
                Me.korekta.Odpal()
                Me.korekta.Focus()
            Catch
                ' Reached when the field was Nothing or any step above threw. The form is rebuilt
                ' from scratch and Odpal runs here before Show, without a Focus call.
                Me.korekta = New frmKorekta(mBaza, Glo)
                Me.korekta.Wywolanie = Me
                Me.korekta.MdiParent = _MDI
                Me.korekta.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
                Me.korekta.Odpal()
                Me.korekta.Show()
            End Try
        Else
            Try
                ' Same reuse pattern as the correction branch, but the editor instance lives on
                ' Glo, so every caller that uses Glo.mDokument shares it.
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
                ' In this branch Odpal runs after Show and Focus, with ID already set for the
                ' current row.
                Glo.mdokument.odpal
            Catch
                Glo.mDokument = New frmDokument(mBaza, Glo)
                Glo.mDokument.Wywolanie = Me
                Glo.mDokument.MdiParent = _MDI
                Glo.mDokument.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
                Glo.mDokument.Show()
                Glo.mdokument.odpal
            End Try
        End If
    End Sub

    Private Sub MenuItem8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        ' Val yields a Double; CLng turns it into the Long document id that cDrukuj expects.
        Dim cDrukuj As New cDrukuj(mBaza, CLng(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))), Glo)
        cDrukuj.DrukujKopie()
    End Sub

    Private Sub MenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem9.Click
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        Dim cDrukuj As New cDrukuj(mBaza, CLng(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))), Glo)
        cDrukuj.DrukujDuplikat()
    End Sub

    Private Sub btKorekta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Delegates to KorektaC, which holds all the eligibility checks.
        KorektaC()
    End Sub
    ''' <summary>
    ''' Refuses a correction when the document's type matches the FZ abbreviation, when it already
    ''' has a correcting document (Korekta &lt;&gt; 0), or when Skorygowany is non-zero. Only then
    ''' does it open frmKorekta with the original document id.
    ''' </summary>
    Private Sub KorektaC()
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        Dim cDok As New cDok(mBaza)
        cDok.CzyJest(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)))
        Dim cTypDok As New cTypDok(mBaza)
        Dim faktuazalicznkowa As Long
        cTypDok.Skrot = "FZ"
        cTypDok.CzyJest()
        faktuazalicznkowa = cTypDok.Id
        If cDok.Typ = faktuazalicznkowa Then
            MsgBox("Dokumentu nie można korygować.")
            Exit Sub
        End If
        If cDok.Korekta <> 0 Then
            ' cDok is reloaded with the correcting document only to show its Nazwa in the message.
            ' From here on it no longer describes the selected row, which is why the method exits
            ' right after.
            cDok.CzyJest(cDok.Korekta)
            MsgBox("Dokument jest korygowany dokumentem:" & cDok.Nazwa & Chr(13) & "Nie można go ponownie korygować")
            Exit Sub
        End If
        If cDok.Skorygowany <> 0 Then
            MsgBox("Dokumentu nie można korygować.")
            Exit Sub
        End If
        ' Same Nothing/disposed handling as in Tabelka_DoubleClick: a missing form makes
        ' IsDisposed throw, and the Catch builds a new one.
        Try
            If Me.korekta.IsDisposed Then
                Me.korekta = Nothing
                Me.korekta = New frmKorekta(mBaza, Glo)
                Me.korekta.Wywolanie = Me
            End If
            Me.korekta.Wywolanie = Me
            Me.korekta.MdiParent = _MDI
            Me.korekta.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
            Me.korekta.Show()
            Me.korekta.Odpal()
            Me.korekta.Focus()
        Catch
            Me.korekta = New frmKorekta(mBaza, Glo)
            Me.korekta.MdiParent = _MDI
            Me.korekta.Wywolanie = Me
            Me.korekta.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
            korekta.Show()
            Me.korekta.Odpal()
        End Try
    End Sub

    Private Sub frmListaZamowien_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With Me
            ' Geometry comes from per-user parameters under the keys heightLD, widthLD, leftLD and
            ' topLD, which frmListaZamowien_Closed writes back.
            .Height = mDanePodstawowe.mParametry.CzyJest("heightLD", idUzytkownik)
            .Width = mDanePodstawowe.mParametry.CzyJest("widthLD", idUzytkownik)
            .Left = mDanePodstawowe.mParametry.CzyJest("leftLD", idUzytkownik)
            .Top = mDanePodstawowe.mParametry.CzyJest("topLD", idUzytkownik)
        End With
        ' Fallback for unusable stored values: for example, a stored width of 0 becomes 600 and a
        ' height of 0 becomes 500.
        If Me.Width <= 200 Then Me.Width = 600
        If Me.Height <= 50 Then Me.Height = 500
        ' A Licencja value of exactly 1 shows mnuGwarancja and enables the WDT, FVW and MenuItem18
        ' entries; any other value hides or disables them.
        If mDanePodstawowe.Licencja = 1 Then
            Me.mnuGwarancja.Visible = True
            Me.mnuWDT.Enabled = True
            Me.mnuFVW.Enabled = True
            Me.MenuItem18.Enabled = True
        Else
            Me.mnuGwarancja.Visible = False
            Me.mnuWDT.Enabled = False
            Me.mnuFVW.Enabled = False
            Me.MenuItem18.Enabled = False
        End If
        'Tree View------------------------------------------------------------------------------------------
        Dim ChildNodesList As TreeNode() = New TreeNode() {New TreeNode("Faktury VAT"),
                                                           New TreeNode("Korekty"),
                                                           New TreeNode("Proformy"),
                                                           New TreeNode("Faktury VAT MP"),
                                                           New TreeNode("Paragony"),
                                                           New TreeNode("Wewnątrzwspólnotowe"),
                                                           New TreeNode("Nierozliczone")}
        ' Adds seven top-level category nodes to the tree.
        Me.trDrzewoKategorii.Nodes.AddRange(ChildNodesList)
        ' A single "Okresy" node is appended after the categories, with eight period children from
        ' "Dzisiaj" to "Poprzedni rok".
        Dim okresy As TreeNode() = New TreeNode() {New TreeNode("Okresy", New TreeNode() {New TreeNode("Dzisiaj"),
                                                                                          New TreeNode("Wczoraj"),
                                                                                          New TreeNode("Bieżący miesiąc"),
                                                                                          New TreeNode("Poprzedni miesiąc"),
                                                                                          New TreeNode("Bieżący kwartał"),
                                                                                          New TreeNode("Poprzedni kwartał"),
                                                                                          New TreeNode("Bieżący rok"),
                                                                                          New TreeNode("Poprzedni rok")
                                                                                         })}
        Me.trDrzewoKategorii.Nodes.AddRange(okresy)
    End Sub
    Private Sub frmListaZamowien_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        ' When the window is minimized or maximized, the Exit Sub skips saving both the geometry
        ' and the column widths below. This keeps a maximized size from being stored as the normal
        ' one.
        If Me.WindowState <> FormWindowState.Normal Then Exit Sub
        With Me
            mDanePodstawowe.mParametry.Zapisz("heightLD", .Height, idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("widthLD", .Width, idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("leftLD", .Left, idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("topLD", .Top, idUzytkownik)
        End With
        ' Widths of column styles 1 to 7 are stored as ld1 to ld7; column 0 is not saved. This
        ' needs TableStyles(0) to exist with at least eight column styles.
        mDanePodstawowe.mParametry.Zapisz("ld1", Tabelka.TableStyles(0).GridColumnStyles(1).Width, idUzytkownik)
        mDanePodstawowe.mParametry.Zapisz("ld2", Tabelka.TableStyles(0).GridColumnStyles(2).Width, idUzytkownik)
        mDanePodstawowe.mParametry.Zapisz("ld3", Tabelka.TableStyles(0).GridColumnStyles(3).Width, idUzytkownik)
        mDanePodstawowe.mParametry.Zapisz("ld4", Tabelka.TableStyles(0).GridColumnStyles(4).Width, idUzytkownik)
        mDanePodstawowe.mParametry.Zapisz("ld5", Tabelka.TableStyles(0).GridColumnStyles(5).Width, idUzytkownik)
        mDanePodstawowe.mParametry.Zapisz("ld6", Tabelka.TableStyles(0).GridColumnStyles(6).Width, idUzytkownik)
        mDanePodstawowe.mParametry.Zapisz("ld7", Tabelka.TableStyles(0).GridColumnStyles(7).Width, idUzytkownik)
    End Sub

    Private Sub MenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem10.Click
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        Dim cDrukuj As New cDrukuj(mBaza, CLng(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))), Glo)
        ' Same id extraction as the other print items, but prints the original together with a
        ' copy.
        cDrukuj.DrukujOryginalKopie()
    End Sub

    Private Sub MenuItem13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem13.Click
        ' Unlike the other handlers, only the row index is checked here, not whether the id is
        ' zero.
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        ' A new transfer form is built on every click, replacing the previous reference in
        ' Przelew.
        Przelew = Nothing
        Przelew = New wydrukPrzelewunaPaczke(mBaza, Tabelka, Glo)
        Dim cDok As New cDok(mBaza)
        cDok.CzyJest(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)))
        Dim cFirma As New cFirma(mBaza)
        ' Odswierz loads the seller company, whose name, address and account number fill the
        ' sender and account fields. The recipient fields come from the document.
        cFirma.Odswierz()
        Dim a, b As Decimal
        Przelew.txtKwota.Text = cDok.Brutto
        Przelew.txtNadawca.Text = cFirma.Nazwa
        Przelew.txtNadawca_ulica.Text = cFirma.Ulica
        Przelew.txtNadawca_Kod.Text = cFirma.KodPoczt
        Przelew.txtNadawca_Miasto.Text = cFirma.Miejscowosc
        Przelew.txtRachunek.Text = cFirma.Nr
        Przelew.txtAdresat.Text = cDok.NazwaK
        Przelew.txtAdresat_ul.Text = cDok.Ulica
        Przelew.txtAdresat_kod.Text = cDok.KodPoczt
        Przelew.txtAdresat_miasto.Text = cDok.Miasto
        Przelew.txtTytulem.Text = "pobranie pocztowe faktura nr:" & cDok.Nazwa
        Przelew.Adresat = cDok.NazwaK
        Przelew.AdresatOd = cDok.Odbiorca
        Przelew.Adresat2Od = cDok.Odbiorca2
        Przelew.KodPocztowy = cDok.KodPoczt
        Przelew.KodPocztowyOd = cDok.KodPocztowyOd
        Przelew.Miejscowosc = cDok.Miasto
        Przelew.MiejscowoscOd = cDok.MiejscowoscOd
        Przelew.Ulica = cDok.Ulica
        Przelew.UlicaOd = cDok.UlicaOd
        ' A non-empty Odbiorca on the document pre-selects the separate-recipient option instead
        ' of the contractor.
        If cDok.Odbiorca <> "" Then
            Przelew.rbOdbiorca.Checked = True
            Przelew.rbkontrahent.Checked = False
        End If
        ' With Option Strict Off the text converts implicitly to Decimal, and text that fails to
        ' convert counts as 0. For example, amount 100 with an empty fee field shows 100.00 in
        ' lblRazem.
        Try
            a = Przelew.txtKwota.Text
        Catch
            a = 0
        End Try
        Try
            b = Przelew.txtOplata.Text
        Catch
            b = 0
        End Try
        Przelew.lblRazem.Text = Format(a + b, "0.00")
        ' The transfer form is parented to Glo, while the editors above use _MDI.
        Przelew.MdiParent = Glo
        Przelew.Show()
        Przelew.txtOplata.Focus()
    End Sub

End Class
