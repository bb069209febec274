' Menu, toolbar and button handlers of the main MDI window open the program's other windows, and
' each of them receives the shared database object mBaza and this form. List windows are kept in
' fields of the class and reused. A handler shows and focuses the existing instance, builds a new
' one when the old one was closed and disposed, and falls into its Catch block to build one while
' the field is still Nothing. Editing and settings forms are instead shown modally and then
' disposed. A timer that fires once offers to reset document numbering when the year changes, and
' closing the window stores its size and position for the current user.
Imports System.Net
Partial Public Class frmGlo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the data form modally. Firma.Odswierz runs only after the dialog closes, so later
    ''' reads see any edits, and the form is disposed and its field cleared after that.
    ''' </summary>
    Private Sub mnuDane_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDane.Click
        mDane = New frmDane(mBaza, Me)
        mDane.ShowDialog(Me)
        Firma.Odswierz()
        mDane.Dispose()
        mDane = Nothing
        ' Forcing a collection and waiting for finalizers releases the disposed form at once, not
        ' at the collector's next pass. The same pair follows most disposals in this class.
        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub

    ''' <summary>
    ''' Modal goods editor, created anew on each click. Unlike the other dialogs here, its owner is
    ''' mDanePodstawowe._MDI rather than Me. It is disposed as soon as the dialog returns.
    ''' </summary>
    Private Sub mnuTowar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTowar.Click
        Dim mTowar As frmTowar
        mTowar = New frmTowar(mBaza, Me)
        mTowar.ShowDialog(mDanePodstawowe._MDI)
        mTowar.Dispose()
    End Sub

    ''' <summary>
    ''' Modal contractor editor, created anew on each click and disposed after it closes.
    ''' </summary>
    Private Sub mnuKontrahent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuKontrahent.Click
        Dim mKontrahenci As frmKontrahent
        mKontrahenci = New frmKontrahent(mBaza, Me)
        mKontrahenci.ShowDialog(Me)
        mKontrahenci.Dispose()
    End Sub

    ''' <summary>
    ''' Every list window in this class is handled this way, with three cases. A live form in the
    ''' field is shown and focused. A form the user closed (IsDisposed True) is replaced by a new
    ''' MDI child. On first use the field is Nothing, so reading IsDisposed throws and the Catch
    ''' builds the form. Any other exception inside the Try also replaces the field with a fresh
    ''' instance.
    ''' </summary>
    Private Sub mnuListaKon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuListaKon.Click
        Try
            If mListaKontrahentow.IsDisposed Then
                mListaKontrahentow.Dispose()
                mListaKontrahentow = Nothing
                GC.Collect()
                GC.WaitForPendingFinalizers()
                ' The new form gets MdiParent before Show; otherwise it would open as a separate
                ' top-level window.
                mListaKontrahentow = New frmListKontrahentow(mBaza, Me)
                mListaKontrahentow.MdiParent = Me
                mListaKontrahentow.Show()
            End If
            ' For a form just rebuilt, this second Show has no further effect. For a live form
            ' lying behind others, Show plus Focus bring it forward.
            mListaKontrahentow.Show()
            mListaKontrahentow.Focus()
        Catch
            mListaKontrahentow = New frmListKontrahentow(mBaza, Me)
            mListaKontrahentow.MdiParent = Me
            mListaKontrahentow.Show()
        End Try
    End Sub

    ''' <summary>
    ''' Same singleton pattern, but the class depends on mDanePodstawowe.Sklep. A value of 0 builds
    ''' frmListaTowarow, and any other value builds frmListaTowarow_sklep. Both go into the same
    ''' mListaTowarow field.
    ''' </summary>
    Private Sub mnuListaTow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuListaTow.Click
        Try
            If mListaTowarow.IsDisposed = True Then
                mListaTowarow.Dispose()
                mListaTowarow = Nothing
                GC.Collect()
                GC.WaitForPendingFinalizers()
                ' The Sklep test is repeated in the Catch branch, in the toolbar "Towary" case and
                ' in btTowary_Click. A change to this rule must be made in all of them.
                If mDanePodstawowe.Sklep = 0 Then
                    mListaTowarow = New frmListaTowarow(mBaza, Me)
                Else
                    mListaTowarow = New frmListaTowarow_sklep(mBaza, Me)
                End If
                mListaTowarow.MdiParent = Me
                mListaTowarow.Show()
            End If
            mListaTowarow.Show()
            mListaTowarow.Focus()
        Catch
            If mDanePodstawowe.Sklep = 0 Then
                mListaTowarow = New frmListaTowarow(mBaza, Me)
            Else
                mListaTowarow = New frmListaTowarow_sklep(mBaza, Me)
            End If
            mListaTowarow.MdiParent = Me
            mListaTowarow.Show()
        End Try
    End Sub

    ''' <summary>
    ''' Parameters form shown modally, then disposed and collected like the data form.
    ''' </summary>
    Private Sub mnuParametry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuParametry.Click
        Dim Params As frmParametry
        Params = New frmParametry(mBaza, Me)
        Params.ShowDialog(Me)
        Params.Dispose()
        Params = Nothing
        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub

    ''' <summary>
    ''' Looks up the document type with abbreviation "FV" before touching the form. CzyJest fills
    ''' mTypDok so that its Id can be handed to the document window as Typ.
    ''' </summary>
    Private Sub mnuFaktura_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFaktura.Click
        Dim mTypDok As cTypDok
        mTypDok = New cTypDok(mBaza)
        mTypDok.Skrot = "FV"
        mTypDok.CzyJest()

        Try
            If mDokument.IsDisposed = True Then
                mDokument.Dispose()
                mDokument = Nothing
                GC.Collect()
                GC.WaitForPendingFinalizers()
                mDokument = Nothing
                mDokument = New frmDokument(mBaza, Me)
                mDokument.MdiParent = Me
            End If
            ' MdiParent is set here too, so a reused live form also stays an MDI child.
            mDokument.MdiParent = Me
            ' Typ is set before Show and Odpal, so the window starts with the FV type. The Catch
            ' path keeps the same order.
            mDokument.Typ = mTypDok.Id
            mDokument.Show()
            mDokument.Focus()
            ' Odpal runs on every click, including when an existing window is reused.
            mDokument.Odpal()
        Catch
            mDokument = New frmDokument(mBaza, Me)
            mDokument.Typ = mTypDok.Id
            mDokument.MdiParent = Me
            mDokument.Show()
            mDokument.Odpal()
        End Try
    End Sub

    Private Sub mnuListaDok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuListaDok.Click
        Try
            If mListaDok.IsDisposed Then
                mListaDok.Dispose()
                mListaDok = Nothing
                GC.Collect()
                GC.WaitForPendingFinalizers()
                mListaDok = New frmListaDok(mBaza, Me)
                mListaDok.MdiParent = Me
                mListaDok.Show()
            End If
            mListaDok.Show()
            mListaDok.Focus()
        Catch
            mListaDok = New frmListaDok(mBaza, Me)
            mListaDok.MdiParent = Me
            mListaDok.Show()
        End Try
    End Sub

    ''' <summary>
    ''' Shown modally with this window as owner. The instance is not kept in a field.
    ''' </summary>
    Private Sub mnuOProg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOProg.Click
        Dim OProg As frmO
        OProg = New frmO()
        OProg.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' The three transfer list windows share class frmListaPrzelwow and differ only in the integer
    ''' passed to it: 1 here, 2 in mnuUrzad_Click and 3 in mnuZUS_Click. Each number has its own
    ''' field (mPrzelew1, mPrzelew2, mPrzelew3), so each kind gets its own singleton window.
    ''' </summary>
    Private Sub mnuPrzelew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrzelew.Click
        Try
            If mPrzelew1.IsDisposed Then
                mPrzelew1.Dispose()
                mPrzelew1 = Nothing
                GC.Collect()
                GC.WaitForPendingFinalizers()
                mPrzelew1 = New frmListaPrzelwow(mBaza, 1, Me)
                mPrzelew1.MdiParent = Me
                mPrzelew1.Show()
            End If
            mPrzelew1.Show()
            mPrzelew1.Focus()
        Catch
            mPrzelew1 = New frmListaPrzelwow(mBaza, 1, Me)
            mPrzelew1.MdiParent = Me
            mPrzelew1.Show()
        End Try

    End Sub
    ''' <summary>
    ''' Transfer kind 2, kept in mPrzelew2 and otherwise handled as in mnuPrzelew_Click.
    ''' </summary>
    Private Sub mnuUrzad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUrzad.Click
        Try
            If mPrzelew2.IsDisposed Then
                mPrzelew2.Dispose()
                mPrzelew2 = Nothing
                GC.Collect()
                GC.WaitForPendingFinalizers()
                mPrzelew2 = New frmListaPrzelwow(mBaza, 2, Me)
                mPrzelew2.MdiParent = Me
                mPrzelew2.Show()
            End If
            mPrzelew2.Show()
            mPrzelew2.Focus()
        Catch
            mPrzelew2 = New frmListaPrzelwow(mBaza, 2, Me)
            mPrzelew2.MdiParent = Me
            mPrzelew2.Show()
        End Try
    End Sub
    ''' <summary>
    ''' Transfer kind 3, kept in mPrzelew3.
    ''' </summary>
    Private Sub mnuZUS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuZUS.Click
        Try
            If mPrzelew3.IsDisposed Then
                mPrzelew3.Dispose()
                mPrzelew3 = Nothing
                GC.Collect()
                GC.WaitForPendingFinalizers()
                mPrzelew3 = New frmListaPrzelwow(mBaza, 3, Me)
                mPrzelew3.MdiParent = Me
                mPrzelew3.Show()
            End If
            mPrzelew3.Show()
            mPrzelew3.Focus()
        Catch
            mPrzelew3 = New frmListaPrzelwow(mBaza, 3, Me)
            mPrzelew3.MdiParent = Me
            mPrzelew3.Show()
        End Try

    End Sub


    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If mDanePodstawowe.Licencja = 0 Then
            If mDanePodstawowe.Sieciowa = 0 Then
            End If
        End If

        ' The timer turns itself off on its first tick, so the year check below runs once each
        ' time the timer is started.
        Timer1.Enabled = False
        ' The reset is offered only when rok is less than rok2. Equal values, or rok greater than
        ' rok2, skip it.
        If rok < rok2 Then
            Dim t As cTypDok
            t = New cTypDok(mBaza)
            Dim NN As Long
            ' The FV document type serves as a probe. If its counter Nr is still 0, numbering has
            ' not advanced and no question is asked.
            t.Skrot = "FV"
            t.CzyJest()
            NN = t.Nr
            If NN > 0 Then
                If MsgBox("Wykryto zmianę roku. Czy wyzerować liczniki numeracji dokumentów?", _
                  MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
                    ' The UPDATE has no WHERE clause, so it sets nr to 0 on every row of typdok,
                    ' not only FV. Choosing Cancel leaves all counters unchanged.
                    mBaza.wykonajSQL("update typdok set  nr= 0 ")

                End If
            End If
        End If
        If miesiac < miesiac2 Then 'jeżeli zmieniono miesiac
        End If
    End Sub

    Private Sub picBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picBox.Click
    End Sub

    ''' <summary>
    ''' Dispatches on the clicked button's Text, so renaming a toolbar caption stops its action
    ''' without any error. Captions not listed here do nothing. Each case repeats the singleton
    ''' logic of the matching menu handler, with the same field.
    ''' </summary>
    Private Sub ToolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles Pasek.ButtonClick
        Dim a As String = e.Button.Text
        Select Case a
            Case "Dokumenty"
                Try
                    If mListaDok.IsDisposed Then
                        mListaDok.Dispose()
                        mListaDok = Nothing
                        GC.Collect()
                        GC.WaitForPendingFinalizers()
                        mListaDok = New frmListaDok(mBaza, Me)
                        mListaDok.MdiParent = Me
                        mListaDok.Show()
                    End If
                    mListaDok.Show()
                    mListaDok.Focus()
                Catch
                    mListaDok = New frmListaDok(mBaza, Me)
                    mListaDok.MdiParent = Me
                    mListaDok.Show()
                End Try
            ' Goods case, with the same Sklep choice as mnuListaTow_Click.
            Case "Towary"
                Try
                    If mListaTowarow.IsDisposed = True Then
                        mListaTowarow.Dispose()
                        mListaTowarow = Nothing
                        GC.Collect()
                        GC.WaitForPendingFinalizers()
                        If mDanePodstawowe.Sklep = 0 Then
                            mListaTowarow = New frmListaTowarow(mBaza, Me)
                        Else
                            mListaTowarow = New frmListaTowarow_sklep(mBaza, Me)
                        End If
                        mListaTowarow.MdiParent = Me
                        mListaTowarow.Show()
                    End If
                    mListaTowarow.Show()
                    mListaTowarow.Focus()
                Catch
                    If mDanePodstawowe.Sklep = 0 Then
                        mListaTowarow = New frmListaTowarow(mBaza, Me)
                    Else
                        mListaTowarow = New frmListaTowarow_sklep(mBaza, Me)
                    End If
                    mListaTowarow.MdiParent = Me
                    mListaTowarow.Show()
                End Try
            Case "Kontrahenci"
                Try
                    If mListaKontrahentow.IsDisposed Then
                        mListaKontrahentow.Dispose()
                        mListaKontrahentow = Nothing
                        GC.Collect()
                        GC.WaitForPendingFinalizers()
                        mListaKontrahentow = New frmListKontrahentow(mBaza, Me)
                        mListaKontrahentow.MdiParent = Me
                        mListaKontrahentow.Show()
                    End If
                    mListaKontrahentow.Show()
                    mListaKontrahentow.Focus()
                Catch
                    mListaKontrahentow = New frmListKontrahentow(mBaza, Me)
                    mListaKontrahentow.MdiParent = Me
                    mListaKontrahentow.Show()
                End Try
            ' Opens transfer kind 1 through mPrzelew1, the same field the menu uses, so menu and
            ' toolbar reach one window.
            Case "Przelewy"
                Try
                    If mPrzelew1.IsDisposed Then
                        mPrzelew1.Dispose()
                        mPrzelew1 = Nothing
                        GC.Collect()
                        GC.WaitForPendingFinalizers()
                        mPrzelew1 = New frmListaPrzelwow(mBaza, 1, Me)
                        mPrzelew1.MdiParent = Me
                        mPrzelew1.Show()
                    End If
                    mPrzelew1.Show()
                    mPrzelew1.Focus()
                Catch
                    mPrzelew1 = New frmListaPrzelwow(mBaza, 1, Me)
                    mPrzelew1.MdiParent = Me
                    mPrzelew1.Show()
                    ' Of the Catch branches in this class, only this one also calls Focus.
                    mPrzelew1.Focus()
                End Try
        End Select
    End Sub

    ''' <summary>
    ''' Second menu entry for transfer kind 1. It shares mPrzelew1 with mnuPrzelew_Click and the
    ''' toolbar, so all three reach one window.
    ''' </summary>
    Private Sub mnuCPrzelewy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCPrzelewy.Click
        Try
            If mPrzelew1.IsDisposed Then
                mPrzelew1.Dispose()
                mPrzelew1 = Nothing
                GC.Collect()
                GC.WaitForPendingFinalizers()
                mPrzelew1 = New frmListaPrzelwow(mBaza, 1, Me)
                mPrzelew1.Show()
            End If
            ' MdiParent is assigned here, after the rebuild branch, for both a reused form and a
            ' rebuilt one.
            mPrzelew1.MdiParent = Me
            mPrzelew1.Show()
            mPrzelew1.Focus()
        Catch
            mPrzelew1 = New frmListaPrzelwow(mBaza, 1, Me)
            mPrzelew1.MdiParent = Me
            mPrzelew1.Show()
        End Try
    End Sub

    ''' <summary>
    ''' Second menu entry for transfer kind 2, sharing mPrzelew2 with mnuUrzad_Click.
    ''' </summary>
    Private Sub mnuCUS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCUS.Click
        Try
            If mPrzelew2.IsDisposed Then
                mPrzelew2.Dispose()
                mPrzelew2 = Nothing
                GC.Collect()
                GC.WaitForPendingFinalizers()
                mPrzelew2 = New frmListaPrzelwow(mBaza, 2, Me)
                mPrzelew2.MdiParent = Me
                mPrzelew2.Show()
            End If
            mPrzelew2.Show()
            mPrzelew2.Focus()
        Catch
            mPrzelew2 = New frmListaPrzelwow(mBaza, 2, Me)
            mPrzelew2.MdiParent = Me
            mPrzelew2.Show()
        End Try
    End Sub

    ''' <summary>
    ''' Second menu entry for transfer kind 3, sharing mPrzelew3 with mnuZUS_Click.
    ''' </summary>
    Private Sub mnuCZUS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCZUS.Click
        Try
            If mPrzelew3.IsDisposed Then
                mPrzelew3.Dispose()
                mPrzelew3 = Nothing
                GC.Collect()
                GC.WaitForPendingFinalizers()
                mPrzelew3 = New frmListaPrzelwow(mBaza, 3, Me)
                mPrzelew3.MdiParent = Me
                mPrzelew3.Show()
            End If
            mPrzelew3.Show()
            mPrzelew3.Focus()
        Catch
            mPrzelew3 = New frmListaPrzelwow(mBaza, 3, Me)
            mPrzelew3.MdiParent = Me
            mPrzelew3.Show()
        End Try
    End Sub


    ''' <summary>
    ''' On closing, stores the window's height, width, left and top as strings through
    ''' mParametry.Zapisz, keyed by the current user's id, so each user gets their own layout.
    ''' </summary>
    Private Sub frmGlo_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim d, dd As Date
        If mDanePodstawowe.Licencja = 0 Then
            d = Now.Date.AddDays(-10) 'odejmowanie 10 dni
            dd = mBaza.Wartosc("wyst", "dok", "")
            If dd = "#12:00:00 AM#" Then dd = Now.Date
        End If
        Try
            With Me
                ' Each value is written only above a limit: height over 50, width over 200, left
                ' and top over -100. A minimized window reports large negative coordinates, such
                ' as -32000, so it does not overwrite the saved layout. A failed write is
                ' swallowed, so closing always proceeds.
                If Me.Height > 50 Then mDanePodstawowe.mParametry.Zapisz("height", CStr(.Height), mDanePodstawowe.idUzytkownik)
                If Me.Width > 200 Then mDanePodstawowe.mParametry.Zapisz("width", CStr(.Width), mDanePodstawowe.idUzytkownik)
                If .Left > -100 Then mDanePodstawowe.mParametry.Zapisz("left", CStr(.Left), mDanePodstawowe.idUzytkownik)
                If .Top > -100 Then mDanePodstawowe.mParametry.Zapisz("top", CStr(.Top), mDanePodstawowe.idUzytkownik)
            End With
        Catch
        End Try
        ' Errors from the final forced collection are ignored as well.
        Try
            GC.Collect()
            GC.WaitForPendingFinalizers()
        Catch

        End Try
    End Sub

    ''' <summary>
    ''' Dictionary windows are not kept in fields, so each click opens another MDI child. Typ
    ''' selects the dictionary: 0 for this VAT rates entry.
    ''' </summary>
    Private Sub mnuStawkiVat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuStawkiVat.Click
        Dim nowy As frmSlownik
        nowy = New frmSlownik(mBaza, Me)
        nowy.Typ = 0
        nowy.MdiParent = Me
        nowy.Show()
    End Sub

    ''' <summary>
    ''' Same dictionary form with Typ 2, for the payment forms entry.
    ''' </summary>
    Private Sub mnuFormyPlatnosci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFormyPlatnosci.Click
        Dim nowy As frmSlownik
        nowy = New frmSlownik(mBaza, Me)
        nowy.Typ = 2
        nowy.MdiParent = Me
        nowy.Show()
    End Sub

    ''' <summary>
    ''' Opens a new MDI child on every click; it is not reused.
    ''' </summary>
    Private Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem7.Click
        Dim Przeglad As frmNowosci
        Przeglad = New frmNowosci
        Przeglad.MdiParent = Me
        Przeglad.Show()
    End Sub

    Sub Wczytaj()

    End Sub

    ''' <summary>
    ''' The Boolean result reports only whether GetResponse succeeds for the fixed address given to
    ''' Create. The two arguments do not reach the request.
    ''' </summary>
    Function LoadWebImageToPictureBox(ByVal NazwaPliku As String, ByVal ImageURL As String) As Boolean
        Dim FileURL As String
        Dim LocalStartupPath As String
        Dim Request As Net.HttpWebRequest
        Dim Response As Net.HttpWebResponse = Nothing
        FileURL = Trim(ImageURL)
        LocalStartupPath = Application.StartupPath
        Request = HttpWebRequest.Create("http://www.vendor.example/")

        Try
            ' GetResponse throws both on connection failures and on HTTP error statuses. Either
            ' way a console message is written and False is returned.
            Response = Request.GetResponse
        Catch
            Console.WriteLine("Błąd połączenia!")
            Return (False)
        End Try
        ' On success the request is aborted and the response closed at once, without reading the
        ' body.
        Request.Abort()
        Response.Close()
        Return True

    End Function

    ''' <summary>
    ''' Update form shown modally, with no owner passed.
    ''' </summary>
    Private Sub MenuItem13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem13.Click
        Dim a As New frmAktualizacja(Me, mBaza)
        a.ShowDialog()
    End Sub

    ''' <summary>
    ''' Button counterpart of mnuListaDok_Click. It shares mListaDok, so menu, toolbar and this
    ''' button all bring up the same window.
    ''' </summary>
    Private Sub btDokumenty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDokumenty.Click
        Try
            If mListaDok.IsDisposed Then
                mListaDok.Dispose()
                mListaDok = Nothing
                GC.Collect()
                GC.WaitForPendingFinalizers()
                mListaDok = New frmListaDok(mBaza, Me)
                mListaDok.MdiParent = Me
                mListaDok.Show()
            End If
            mListaDok.Show()
            mListaDok.Focus()
        Catch
            mListaDok = New frmListaDok(mBaza, Me)
            mListaDok.MdiParent = Me
            mListaDok.Show()
        End Try
    End Sub

    ''' <summary>
    ''' Opens the conPrzelewy context menu at offset 0, 58 from the top-left corner of the clicked
    ''' button, which places it below the button.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPrzelewy.Click
        Dim p As New Point(0, 58)
        conPrzelewy.Show(sender, p)
    End Sub

    ''' <summary>
    ''' Button counterpart of mnuListaTow_Click, with the same Sklep rule and the same mListaTowarow
    ''' field.
    ''' </summary>
    Private Sub btTowary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btTowary.Click
        Try
            If mListaTowarow.IsDisposed = True Then
                mListaTowarow.Dispose()
                mListaTowarow = Nothing
                GC.Collect()
                GC.WaitForPendingFinalizers()
                ' mDanePodstawowe.Sklep decides which goods list class this button builds,
                ' as in the menu and toolbar.
                If mDanePodstawowe.Sklep = 0 Then
                    mListaTowarow = New frmListaTowarow(mBaza, Me)
                Else
                    mListaTowarow = New frmListaTowarow_sklep(mBaza, Me)
                End If
                mListaTowarow.MdiParent = Me
                mListaTowarow.Show()
            End If
            mListaTowarow.Show()
            mListaTowarow.Focus()
        Catch
            If mDanePodstawowe.Sklep = 0 Then
                mListaTowarow = New frmListaTowarow(mBaza, Me)
            Else
                mListaTowarow = New frmListaTowarow_sklep(mBaza, Me)
            End If
            mListaTowarow.MdiParent = Me
            mListaTowarow.Show()
        End Try
    End Sub

    ''' <summary>
    ''' Button counterpart of the contractor list menu entry, sharing mListaKontrahentow.
    ''' </summary>
    Private Sub btKontrahenci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btKontrahenci.Click
        Try
            If mListaKontrahentow.IsDisposed Then
                mListaKontrahentow.Dispose()
                mListaKontrahentow = Nothing
                GC.Collect()
                GC.WaitForPendingFinalizers()
                mListaKontrahentow = New frmListKontrahentow(mBaza, Me)
                mListaKontrahentow.MdiParent = Me
                mListaKontrahentow.Show()
            End If
            mListaKontrahentow.Show()
            mListaKontrahentow.Focus()
        Catch
            mListaKontrahentow = New frmListKontrahentow(mBaza, Me)
            mListaKontrahentow.MdiParent = Me
            mListaKontrahentow.Show()
        End Try
    End Sub

    ''' <summary>
    ''' Same singleton pattern for frmListaDokZak, held in mListaDokZak. No other handler here uses
    ''' that field.
    ''' </summary>
    Private Sub btZakupy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btZakupy.Click
        Try
            If mListaDokZak.IsDisposed Then
                mListaDokZak.Dispose()
                mListaDokZak = Nothing
                GC.Collect()
                GC.WaitForPendingFinalizers()
                mListaDokZak = New frmListaDokZak(mBaza, Me)
                mListaDokZak.MdiParent = Me
                mListaDokZak.Show()
            End If
            mListaDokZak.Show()
            mListaDokZak.Focus()
        Catch
            mListaDokZak = New frmListaDokZak(mBaza, Me)
            mListaDokZak.MdiParent = Me
            mListaDokZak.Show()
        End Try
    End Sub

    ''' <summary>
    ''' Same singleton pattern for frmListaDokGw, held in mListaDokGw.
    ''' </summary>
    Private Sub menuGw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuGw.Click
        Try
            If mListaDokGw.IsDisposed Then
                mListaDokGw.Dispose()
                mListaDokGw = Nothing
                GC.Collect()
                GC.WaitForPendingFinalizers()
                mListaDokGw = New frmListaDokGw(mBaza, Me)
                mListaDokGw.MdiParent = Me
                mListaDokGw.Show()
            End If
            mListaDokGw.Show()
            mListaDokGw.Focus()
        Catch
            mListaDokGw = New frmListaDokGw(mBaza, Me)
            mListaDokGw.MdiParent = Me
            mListaDokGw.Show()
        End Try
    End Sub

    ''' <summary>
    ''' Same singleton pattern for frmListaSamochod. It is kept in its own method, so the menu
    ''' handler below only calls it.
    ''' </summary>
    Private Sub ListaSamochod()
        Try
            If mListaSamochod.IsDisposed Then
                mListaSamochod.Dispose()
                mListaSamochod = Nothing
                GC.Collect()
                GC.WaitForPendingFinalizers()
                mListaSamochod = New frmListaSamochod(mBaza, Me)
                mListaSamochod.MdiParent = Me
                mListaSamochod.Show()
            End If
            mListaSamochod.Show()
            mListaSamochod.Focus()
        Catch
            mListaSamochod = New frmListaSamochod(mBaza, Me)
            mListaSamochod.MdiParent = Me
            mListaSamochod.Show()
        End Try
    End Sub

    ''' <summary>
    ''' The handler's name differs from the control it handles, menuKlSamochody; the Handles clause
    ''' decides which click runs it.
    ''' </summary>
    Private Sub MenuItem19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuKlSamochody.Click
        ListaSamochod()
    End Sub

End Class
