Imports System.Data.OleDb

Partial Public Class frmListaZamowien
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds one DataGrid table style mapped to "Customers" and installs it as the only style on
    ''' Tabelka. The order of the Add calls fixes the column indices: id is 0, nazwa 1, data 2,
    ''' termin 3, kontrahent 4, nip 5, brutto 6, rozl 7, korekta 8 and skorygowany 9. The click
    ''' handlers below read columns 0 and 7 by these indices.
    ''' </summary>
    Private Sub StylTabeli()
        ' Any error is skipped and the next statement runs, so this method never raises an error
        ' to its caller.
        On Error Resume Next
        Dim st As New DataGridTableStyle
        Dim cs1, cs3, cs4, cs5, cs6, cs7, cs8, cs9, cs10, cs11 As DataGridLabelColumn
        st.MappingName = "Customers"

        ' Rows alternate in light gray only when KolowanieTabeli is True. Otherwise the style
        ' keeps its default back colour.
        If KolowanieTabeli = True Then st.AlternatingBackColor = System.Drawing.Color.LightGray
        st.ReadOnly = False
        ' Row headers are shown only when Zakupy is above zero, so zero and negative values hide
        ' them.
        If mDanePodstawowe.Zakupy > 0 Then
            st.RowHeadersVisible = True
        Else
            st.RowHeadersVisible = False
        End If


        cs3 = New DataGridLabelColumn
        cs3.MappingName = "id"
        cs3.HeaderText = "id"


        ' Width 0 hides the id column, but it stays column 0, so handlers can still read the
        ' document id from it.
        cs3.Width = 0
        st.GridColumnStyles.Add(cs3)

        cs1 = New DataGridLabelColumn
        cs1.MappingName = "nazwa"
        cs1.HeaderText = "Numer"
        cs1.NullText = ""
        ' CzyJest is called twice per column, once to test the stored width for this user and once
        ' to use it. Example: if "ld1" gives 150 the width is 150; if it gives 0 or less the
        ' default of 100 is used. ld2 to ld7 follow the same pattern.
        If mDanePodstawowe.mParametry.CzyJest("ld1", idUzytkownik) > 0 Then
            cs1.Width = mDanePodstawowe.mParametry.CzyJest("ld1", idUzytkownik)
        Else
            cs1.Width = 100
        End If
        st.GridColumnStyles.Add(cs1)

        cs4 = New DataGridLabelColumn
        cs4.MappingName = "data"
        cs4.HeaderText = "Data wyst."
        If mDanePodstawowe.mParametry.CzyJest("ld2", idUzytkownik) > 0 Then
            cs4.Width = mDanePodstawowe.mParametry.CzyJest("ld2", idUzytkownik)
        Else
            cs4.Width = 70
        End If

        cs4.NullText = ""
        st.GridColumnStyles.Add(cs4)

        cs5 = New DataGridLabelColumn
        cs5.MappingName = "termin"
        cs5.HeaderText = "Termin pł."
        If mDanePodstawowe.mParametry.CzyJest("ld3", idUzytkownik) > 0 Then
            cs5.Width = mDanePodstawowe.mParametry.CzyJest("ld3", idUzytkownik)
        Else
            cs5.Width = 70
        End If

        cs5.NullText = ""
        st.GridColumnStyles.Add(cs5)

        cs6 = New DataGridLabelColumn
        cs6.MappingName = "kontrahent"
        cs6.HeaderText = "Kontrahent"

        If mDanePodstawowe.mParametry.CzyJest("ld4", idUzytkownik) > 0 Then
            cs6.Width = mDanePodstawowe.mParametry.CzyJest("ld4", idUzytkownik)
        Else
            cs6.Width = 200
        End If
        cs6.NullText = ""
        st.GridColumnStyles.Add(cs6)

        cs7 = New DataGridLabelColumn
        cs7.MappingName = "nip"
        cs7.HeaderText = "NIP"
        If mDanePodstawowe.mParametry.CzyJest("ld5", idUzytkownik) > 0 Then
            cs7.Width = mDanePodstawowe.mParametry.CzyJest("ld5", idUzytkownik)
        Else
            cs7.Width = 80
        End If
        cs7.NullText = ""
        st.GridColumnStyles.Add(cs7)

        cs8 = New DataGridLabelColumn
        cs8.MappingName = "brutto"
        cs8.HeaderText = "Brutto"
        If mDanePodstawowe.mParametry.CzyJest("ld6", idUzytkownik) > 0 Then
            cs8.Width = mDanePodstawowe.mParametry.CzyJest("ld6", idUzytkownik)
        Else
            cs8.Width = 80
        End If
        ' A null brutto shows "0,00" instead of an empty cell, and values are right-aligned with
        ' two decimals.
        cs8.Format = "0.00"
        cs8.NullText = "0,00"
        cs8.Alignment = HorizontalAlignment.Right
        st.GridColumnStyles.Add(cs8)

        cs9 = New DataGridLabelColumn
        cs9.MappingName = "rozl"
        cs9.HeaderText = "Czy rozl."
        If mDanePodstawowe.mParametry.CzyJest("ld7", idUzytkownik) > 0 Then
            cs9.Width = mDanePodstawowe.mParametry.CzyJest("ld7", idUzytkownik)
        Else
            cs9.Width = 50
        End If

        cs9.NullText = ""
        st.GridColumnStyles.Add(cs9)
        ' korekta and skorygowany get no header and width 0, so they are hidden but remain columns
        ' 8 and 9.
        cs10 = New DataGridLabelColumn
        cs10.MappingName = "korekta"
        cs10.Width = 0
        st.GridColumnStyles.Add(cs10)
        cs11 = New DataGridLabelColumn
        cs11.MappingName = "skorygowany"
        cs11.Width = 0
        st.GridColumnStyles.Add(cs11)
        ' Clearing first means repeated calls replace the style instead of adding a second style
        ' with the same MappingName.
        Tabelka.TableStyles.Clear()
        Tabelka.TableStyles.Add(st)
    End Sub
    Private Sub MenuItem12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' CurrentRowIndex is negative when the grid has no current row, so there is nothing to act
        ' on.
        If Tabelka.CurrentRowIndex < 0 Then
            Exit Sub
        End If
        Dim mDokument As New cDok(mBaza)
        ' The id comes from hidden column 0. Val turns non-numeric text into 0.
        mDokument.CzyJest(CLng(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))))
        Dim sql As String
        ' Flips the paid flag. Example: a paid document gets zaplacony='0' and its "Czy rozl."
        ' cell (column 7) shows 0; an unpaid one gets '1'. The grid cell is set before the update
        ' runs.
        If mDokument.Zaplacony Then
            sql = "update dok set zaplacony='" & CStr(0) & "' "
            Tabelka.Item(Tabelka.CurrentRowIndex, 7) = 0
            sql = sql & " where id=" & mDokument.Id
        Else
            sql = "update dok set zaplacony='" & CStr(1) & "' "
            Tabelka.Item(Tabelka.CurrentRowIndex, 7) = 1
            sql = sql & " where id=" & mDokument.Id
        End If
        mBaza.wykonajSQL(sql)
    End Sub


    Private Sub MenuItem14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem14.Click
        If Tabelka.CurrentRowIndex < 0 Then
            Exit Sub
        End If
        ' An id of 0 means the row holds no saved document, so nothing is printed.
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        Dim Druk As New cHtml(mBaza, CLng(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))), Glo)
        Druk.Drukuj()
    End Sub

    ''' <summary>
    ''' Clears the typed search text and its label, then disables the timer so it fires only once
    ''' until something enables it again.
    ''' </summary>
    Private Sub czas_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles czas.Tick
        mSzukana = ""
        lbSzukaj.Text = ""
        czas.Enabled = False
    End Sub

    ''' <summary>
    ''' For FPV and FV documents, the selected document opens in the shared form Glo.mDokument and
    ''' is passed to Dok_na_FV. Other document types go to DodajC instead. The type ids are looked
    ''' up by short code on every click.
    ''' </summary>
    Private Sub MenuItem15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem15.Click
        If Tabelka.CurrentRowIndex < 0 Then
            Exit Sub
        End If
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        Dim mDokument As New cDok(mBaza)
        mDokument.CzyJest(CLng(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))))
        Dim TypFPV, TypFV As Long
        Dim TypDokumentu As New cTypDok(mBaza)
        TypDokumentu.Skrot = "FPV"
        TypDokumentu.CzyJest()
        TypFPV = TypDokumentu.Id
        TypDokumentu.Skrot = "FV"
        TypDokumentu.CzyJest()
        TypFV = TypDokumentu.Id
        If mDokument.Typ = TypFPV Or mDokument.Typ = TypFV Then
            Try
                ' A form that was closed is disposed, so a new one is built. If Glo.mDokument is
                ' Nothing, reading IsDisposed throws, and the Catch block builds the form instead.
                If Glo.mDokument.IsDisposed = True Then
                    Glo.mDokument = Nothing
                    Glo.mDokument = New frmDokument(mBaza, Glo)
                    Glo.mDokument.Wywolanie = Me
                End If
                Glo.mDokument.Wywolanie = Me
                Glo.mDokument.MdiParent = _MDI
                ' ID is assigned only when it differs from the current id.
                If Glo.mDokument.ID <> Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) Then
                    Glo.mDokument.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
                End If

                Glo.mDokument.Show()
                Glo.mDokument.Odpal()
                Glo.mDokument.Dok_na_FV()
                Glo.mDokument.Focus()
            Catch
                Glo.mDokument = New frmDokument(mBaza, Glo)
                Glo.mDokument.MdiParent = _MDI
                Glo.mDokument.Wywolanie = Me
                Glo.mDokument.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
                Glo.mDokument.Show()
                Glo.mDokument.Odpal()
                Glo.mDokument.Dok_na_FV()
            End Try
            ' Returning here makes sure DodajC runs only for other document types.
            Exit Sub
        End If
        DodajC()

    End Sub

    Private Sub MenuItem16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem16.Click
        DodajP()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click


        ' The context menu opens at this offset relative to the button passed as sender.
        Dim xy As New Point(-20, 42)

        ContextMenu3.Show(sender, xy)
    End Sub


    Private Sub MenuItem17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem17.Click
        DodajMP()
    End Sub

    Private Sub MenuItem18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem18.Click
        If Tabelka.CurrentRowIndex < 0 Then
            Exit Sub
        End If
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub

        ' Loads the selected document, its contractor, the company data and its lines. Drukuj then
        ' writes the HTML file, which is passed to smf.exe as an attachment. dok, Poz, Firma, Dokk
        ' and Pozk are fields read by Drukuj, so they must be loaded before it is called.
        dok = New cDok(mBaza)
        dok.CzyJest(CLng(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))))
        Dim polecenie As String
        Dim tresc As Object
        Dim mydoc As Object
        Dim adresEmail As String

        Dim Kont As New cKontrahent(mBaza)
        Kont.Id = dok.IdK
        Kont.CzyJest()

        Poz = New cPozycja(mBaza)
        Firma = New cFirma(mBaza)
        Firma.Odswierz()
        Poz.NrDok = dok.Id
        Poz.CzyJest()
        Poz.Poczatek()
        ' _Rabat and _Pkwiu are set to True when any line has a discount or a PKWiU code. Drukuj
        ' uses them to count the empty columns before the totals.
        Do Until Poz.CzyKoniec
            If Poz.Rabat > 0 Then _Rabat = True
            If Not Poz.Pkwiu = "" Then _Pkwiu = True
            Poz.Nastepny()
        Loop
        ' Rewinds the lines so Drukuj starts from the first one. Without this, Poz stays at the
        ' end and no lines are printed.
        Poz.Poczatek()
        Dim TypKorekty, TypKorektyMarza, TypKorektyWD As Long
        Dim TypDokumentu As New cTypDok(mBaza)
        TypDokumentu.Skrot = "KFV"
        TypDokumentu.CzyJest()
        TypKorekty = TypDokumentu.Id
        TypDokumentu.Skrot = "FKMP"
        TypDokumentu.CzyJest()
        TypKorektyMarza = TypDokumentu.Id
        TypDokumentu.Skrot = "KWDT"
        TypDokumentu.CzyJest()
        TypKorektyWD = TypDokumentu.Id

        ' Only correction types load the corrected document into Dokk and its lines into Pozk.
        ' Drukuj reads these only for the same types.
        If dok.Typ = TypKorekty Or dok.Typ = TypKorektyMarza Or dok.Typ = TypKorektyWD Then
            Dokk = New cDok(mBaza)
            Pozk = New cPozycja(mBaza)
            Dokk.CzyJest(dok.Skorygowany)
            Pozk.NrDok = Dokk.Id
            Pozk.CzyJest()
        End If


        Html = ""
        Try
            ' MkDir fails when the folder already exists. The empty Catch ignores that case.
            MkDir(Application.StartupPath & "/tmp/")
        Catch
        End Try
        Dim fn As String


        ' Replaces dots and both kinds of slashes in the document number with underscores to get a
        ' usable file name. Example: "FV/12.A" becomes "FV_12_A.html".
        fn = Replace(Replace(Replace(dok.Nazwa, ".", "_"), "/", "_"), "\", "_") & ".html"
        Drukuj(fn)
        ' Reloads TypDokumentu by the document's own type, so Nazwa below is that type's name and
        ' not "KWDT".
        TypDokumentu.CzyJest(dok.Typ)
        adresEmail = Kont.Email
        mydoc = Application.StartupPath & "/tmp/" & fn
        tresc = "Witam. W zalaczniku przesylamy dokument:" & TypDokumentu.Nazwa & ". Pozdrawiam. " & Firma.Nazwa
        ' Builds one command line: the quoted smf.exe path, then #-separated fields. These are
        ' 222, the contractor's email, the file path, the type name as subject, the message body
        ' and 1.
        polecenie = """" & Application.StartupPath & "/smf.exe"" #222#" & adresEmail & "#" & mydoc & "#" & TypDokumentu.Nazwa & "#" & tresc & "#1#"
        Try
            ' Shell returns the started process id, which is stored in Id. If the start fails, a
            ' message box shows the error instead.
            Id = Shell(polecenie, AppWinStyle.NormalFocus)
        Catch ex As Exception
            MsgBox("Nie udało się uruchomić programu pocztowego: " & ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub


End Class
