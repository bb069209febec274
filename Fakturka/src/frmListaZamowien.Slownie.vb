' Spells a money amount in Polish words and handles the order list's menu, keyboard and
' incremental-search events. Slownie turns the amount into a fixed-width string and picks one
' digit per position. It fills ten word slots, which are joined from the highest order down. The
' menu handlers read the document ID from column 0 of the current Tabelka row and pass it to a
' document object or to a child window, either reused or new. Search text is kept in mSzukana, Sz
' marks whether lbSzukaj has focus, and the czas timer is restarted on every key press.
Imports FastReport

Partial Public Class frmListaZamowien
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the words for r from ten-millions down to cents. When typ equals dok.Typ, the
    ''' currency name comes from dok.Waluta and cents are spelled as bare numbers. Otherwise złoty
    ''' and grosz forms with their Polish endings are used.
    ''' </summary>
    Private Function Slownie(ByVal r As Decimal, ByVal typ As Long) As String
        Dim DodWaluta As Boolean
        Dim napis, dlugosc
        ' napis1 holds one word group per position: slot 1 is cent units and slot 10 is
        ' ten-millions. Every table is indexed by a single digit 0 to 9.
        Dim napis1(10), jednosci(10), zl1(10), zl10(10), zl10s(10), nascie(10), setki(10), tys1s(10), mln1s(10) As String
        Dim r_tekst As Decimal
        Dim a, cyfra1, cyfra10, zlJ, zlD, tys1, tys10, tys100, mln1, mln10, mln100 As Long

        DodWaluta = False
        ' Rounds to whole cents before any digit is read; a negative amount is then spelled by its
        ' absolute value.
        r = Format(r, "0.00")
        If r < 0 Then
            DodWaluta = True
            r = -r
        End If
        ' Every slot starts empty, so a position that is skipped or has a zero digit adds nothing
        ' to the joined result.
        For a = 1 To 10 : napis1(a) = "" : Next a

        'cyfry
        jednosci(0) = ""
        ' The branches differ only in unit words. The currency path appends dok.Waluta to each
        ' units word and leaves cents unitless. The złoty path builds the grosz and złoty endings
        ' into the tables.
        If dok.Typ = typ Then
            jednosci(1) = "jeden " : jednosci(2) = "dwa "
            jednosci(3) = "trzy " : jednosci(4) = "cztery "
            jednosci(5) = "pięć " : jednosci(6) = "sześć "
            jednosci(7) = "siedem " : jednosci(8) = "osiem " : jednosci(9) = "dziewięć "

            ' Teen words for cents, used when the cents tens digit is 1.
            zl10s(0) = "dziesięć "
            zl10s(1) = "jedenaście " : zl10s(2) = "dwanaście "
            zl10s(3) = "trzynaście " : zl10s(4) = "czternaście "
            zl10s(5) = "piętnaście " : zl10s(6) = "szesnaście "
            zl10s(7) = "siedemnaście " : zl10s(8) = "osiemnaście "
            zl10s(9) = "dziewiętnaście "

            zl1(0) = ""
            zl1(1) = "jeden " & dok.Waluta & " "
            zl1(2) = "dwa " & dok.Waluta & " "
            zl1(3) = "trzy " & dok.Waluta & " "
            zl1(4) = "cztery " & dok.Waluta & " "
            zl1(5) = "pięć " & dok.Waluta & " "
            zl1(6) = "sześć " & dok.Waluta & " "
            zl1(7) = "siedem " & dok.Waluta & " "
            zl1(8) = "osiem " & dok.Waluta & " "
            zl1(9) = "dziewięć " & dok.Waluta & " "
        Else
            jednosci(1) = "jeden grosz"
            jednosci(2) = "dwa grosze"
            jednosci(3) = "trzy grosze"
            jednosci(4) = "cztery grosze"
            jednosci(5) = "pięć groszy"
            jednosci(6) = "sześć groszy"
            jednosci(7) = "siedem groszy"
            jednosci(8) = "osiem groszy"
            jednosci(9) = "dziewięć groszy"

            zl10s(0) = "dziesięć groszy"
            zl10s(1) = "jedenaście groszy"
            zl10s(2) = "dwanaście groszy"
            zl10s(3) = "trzynaście groszy"
            zl10s(4) = "czternaście groszy"
            zl10s(5) = "piętnaście groszy"
            zl10s(6) = "szesnaście groszy"
            zl10s(7) = "siedemnaście groszy"
            zl10s(8) = "osiemnaście groszy"
            zl10s(9) = "dziewiętnaście groszy"

            zl1(0) = ""
            zl1(1) = "jeden złoty "
            zl1(2) = "dwa złote "
            zl1(3) = "trzy złote "
            zl1(4) = "cztery złote "
            zl1(5) = "pięć złotych "
            zl1(6) = "sześć złotych "
            zl1(7) = "siedem złotych "
            zl1(8) = "osiem złotych "
            zl1(9) = "dziewięć złotych "
        End If


        'dziesiatki
        zl10(0) = ""
        ' Index 1 is empty because teens come from nascie or zl10s instead.
        zl10(1) = ""
        zl10(2) = "dwadzieścia "
        zl10(3) = "trzydzieści "
        zl10(4) = "czterdzieści "
        zl10(5) = "pięćdziesiąt "
        zl10(6) = "sześćdziesiąt "
        zl10(7) = "siedemdziesiąt "
        zl10(8) = "osiemdziesiąt "
        zl10(9) = "dziewięćdziesiąt "

        'nastki
        nascie(0) = "dziesięć "
        nascie(1) = "jedenaście "
        nascie(2) = "dwanaście "
        nascie(3) = "trzynaście "
        nascie(4) = "czternaście "
        nascie(5) = "piętnaście "
        nascie(6) = "szesnaście "
        nascie(7) = "siedemnaście "
        nascie(8) = "osiemnaście "
        nascie(9) = "dziewiętnaście "

        'setki
        setki(0) = ""
        setki(1) = "sto "
        setki(2) = "dwieście "
        setki(3) = "trzysta "
        setki(4) = "czterysta "
        setki(5) = "pięćset "
        setki(6) = "sześćset "
        setki(7) = "siedemset "
        setki(8) = "osiemset "
        setki(9) = "dziewięćset "

        'tysiące
        tys1s(0) = ""
        tys1s(1) = "jeden tysiąc "
        tys1s(2) = "dwa tysiące "
        tys1s(3) = "trzy tysiące "
        tys1s(4) = "cztery tysiące "
        tys1s(5) = "pięć tysięcy "
        tys1s(6) = "sześć tysięcy "
        tys1s(7) = "siedem tysięcy "
        tys1s(8) = "osiem tysięcy "
        tys1s(9) = "dziewięć tysięcy "

        'miliony
        mln1s(0) = ""
        mln1s(1) = "jeden milion "
        mln1s(2) = "dwa miliony "
        mln1s(3) = "trzy miliony "
        mln1s(4) = "cztery miliony "
        mln1s(5) = "pięć milionów "
        mln1s(6) = "sześć milionów "
        mln1s(7) = "siedem milionów "
        mln1s(8) = "osiem milionów "
        mln1s(9) = "dziewięć milionów "

        'obłe kwoty
        napis = Str(r + 1.000000000001E+08)
        napis = Strings.Left(napis, 13)
        r_tekst = (Val(napis) \ 1) - 100000000
        ' Str puts a leading space before r_tekst, so for 1234.25 dlugosc is Len(" 1234") + 3 = 8.
        dlugosc = Len(Str(r_tekst)) + 3
        ' Digit names are offset from their positions: tys1 holds the hundreds digit, tys10
        ' thousands, tys100 ten-thousands, mln1 hundred-thousands, mln10 millions and mln100
        ' ten-millions. For 1234.25 this gives cyfra1=5, cyfra10=2, zlJ=4, zlD=3, tys1=2 and
        ' tys10=1.
        cyfra1 = Mid(napis, 13, 1)
        cyfra10 = Mid(napis, 12, 1)
        zlJ = Mid(napis, 10, 1)
        zlD = Mid(napis, 9, 1)
        tys1 = Mid(napis, 8, 1)
        tys10 = Mid(napis, 7, 1)
        tys100 = Mid(napis, 6, 1)
        mln1 = Mid(napis, 5, 1)
        mln10 = Mid(napis, 4, 1)
        mln100 = Mid(napis, 3, 1)
        cyfra1 = Val(cyfra1)
        napis1(1) = jednosci(cyfra1)

        'dziesiatki
        cyfra10 = Val(cyfra10)
        ' A tens digit of 1 replaces the cents units with a teen word, so 0.15 becomes "piętnaście
        ' groszy" and slot 2 stays empty. Zero cents put "zero" or "zero groszy" in slot 2.
        If cyfra10 = 1 Then
            napis1(1) = zl10s(cyfra1)
        ElseIf cyfra1 = 0 Then
            If cyfra10 = 0 Then
                If dok.Typ = typ Then
                    napis1(2) = "zero "
                Else
                    napis1(2) = "zero groszy"
                End If
            Else
                napis1(2) = zl10(cyfra10)
            End If
        ElseIf cyfra10 <> 0 Then
            napis1(2) = zl10(cyfra10)
        End If

        ' With no cents units, the tens word takes the unit ending itself: 0.20 in złoty gives
        ' "dwadzieścia groszy".
        If dok.Typ = typ Then
            If cyfra1 = 0 Then
                If cyfra10 > 1 Then napis1(2) = zl10(cyfra10) + " "
            End If
        Else
            If cyfra1 = 0 Then
                If cyfra10 > 1 Then napis1(2) = zl10(cyfra10) + "groszy"
            End If
            ' "jeden grosz" takes "y" after tens of 2 to 9: 0.21 gives "dwadzieścia jeden groszy".
            If cyfra1 = 1 And cyfra10 > 1 Then napis1(1) = napis1(1) + "y"
        End If

        zlJ = Val(zlJ)
        ' Slot 3 holds the whole units with the currency word; 4 in złoty gives "cztery złote ".
        napis1(3) = zl1(zlJ)

        If dok.Typ = typ Then
            ' A final one takes the plural after a nonzero hundreds digit, and in złoty in any
            ' whole amount above 1: the 6-character "złoty " is cut off, so 21 reads "dwadzieścia
            ' jeden złotych".
            If zlJ = 1 And Val(tys1) > 0 Then napis1(3) = Strings.Left(napis1(3), Len(napis1(3)) - Len(dok.Waluta) - 1) & dok.Waluta & " "
        Else
            If zlJ = 1 And Int(r) > 1 Then napis1(3) = Strings.Left(napis1(3), Len(napis1(3)) - 6) & "złotych "
        End If

        ' A dlugosc of 5 means a one-digit r_tekst. Each later check (6 to 11) stops after the
        ' next higher position, so no words are built beyond the highest digit.
        If dlugosc = 5 Then
            GoTo PoNapisach
        End If

        'dziesiatki
        zlD = Val(zlD)
        ' A tens digit of 1 overwrites slot 3 with a teen word plus the plural currency, so 15
        ' gives "piętnaście złotych " and slot 4 stays empty.
        If zlD = 1 Then
            If dok.Typ = typ Then
                napis1(3) = nascie(zlJ) & dok.Waluta & " "
            Else
                napis1(3) = nascie(zlJ) & "złotych "
            End If
        Else
            napis1(4) = zl10(zlD)
        End If

        ' When the units digit is zero, slot 3 is empty and the currency word moves onto the tens
        ' word: 20 gives "dwadzieścia złotych ".
        If dok.Typ = typ Then
            If zlJ = 0 Then
                If zlD > 1 Then napis1(4) = zl10(zlD) + dok.Waluta + " "
            End If
        Else
            If zlJ = 0 Then
                If zlD > 1 Then napis1(4) = zl10(zlD) + "złotych "
            End If
        End If

        If dlugosc = 6 Then
            GoTo PoNapisach
        End If

        'setki
        tys1 = Val(tys1)

        ' For three or more digits with units and tens both zero, slot 4 carries only the currency
        ' word, so 300 reads "trzysta złotych ".
        If dok.Typ = typ Then
            If zlJ = 0 And zlD = 0 Then napis1(4) = dok.Waluta & " "
        Else
            If zlJ = 0 And zlD = 0 Then napis1(4) = "złotych "
        End If

        napis1(5) = setki(tys1)

        If dlugosc = 7 Then
            GoTo PoNapisach
        End If

        'tys1

        tys10 = Val(tys10)
        ' For 1234, slot 6 gets "jeden tysiąc ", left uncut because the ten-thousands and
        ' hundred-thousands digits are zero.
        napis1(6) = tys1s(tys10)
        ' Cuts the 7-character "tysiąc " so that 21 000 reads "dwadzieścia jeden tysięcy".
        If tys10 = 1 And Val(mln1 & tys100) > 0 Then
            napis1(6) = Strings.Left(napis1(6), Len(napis1(6)) - 7) + "tysięcy "
        End If

        If dlugosc = 8 Then
            GoTo PoNapisach
        End If

        'tys10
        tys100 = Val(tys100)
        ' A ten-thousands digit of 1 forms a teen with the thousands digit and overwrites slot 6,
        ' so 15 000 reads "piętnaście tysięcy ". This also replaces any cut form made just above.
        If tys100 = 1 Then
            napis1(6) = nascie(tys10) + "tysięcy "
        Else
            napis1(7) = zl10(tys100)
        End If

        ' With no thousands digit, the tens word carries "tysięcy" itself: 20 000 gives
        ' "dwadzieścia tysięcy ".
        If tys10 = 0 And tys100 > 1 Then
            napis1(7) = zl10(tys100) + "tysięcy "
        End If

        If dlugosc = 9 Then
            GoTo PoNapisach
        End If

        'tys100
        mln1 = Val(mln1)

        'gdy tysiąc
        If tys100 = 0 And tys10 = 0 And mln1 <> 0 Then napis1(7) = "tysięcy "


        'setki tys100
        napis1(8) = setki(mln1)

        If dlugosc = 10 Then
            GoTo PoNapisach
        End If

        'miliony
        mln10 = Val(mln10)
        ' Slot 9 gets the millions word with its plural, for example "dwa miliony ".
        napis1(9) = mln1s(mln10)

        If dlugosc = 11 Then
            GoTo PoNapisach
        End If

        'mln10
        mln100 = Val(mln100)
        ' A ten-millions digit of 1 forms a teen with the millions digit, so 15 000 000 reads
        ' "piętnaście milionów ". Otherwise slot 10 gets the tens word, which takes "milionów"
        ' itself when the millions digit is zero.
        If mln100 = 1 Then
            napis1(9) = nascie(mln10) + "milionów "
        Else
            napis1(10) = zl10(mln100)
        End If

        If mln10 = 0 And mln100 > 1 Then
            napis1(10) = zl10(mln100) + "milionów "
        End If

PoNapisach:
        ' For 1234.25 in złoty the join gives "jeden tysiąc dwieście trzydzieści cztery złote
        ' dwadzieścia pięć groszy".
        Slownie = napis1(10) + napis1(9) + napis1(8) + napis1(7) + napis1(6) + napis1(5) + napis1(4) + napis1(3) + napis1(2) + napis1(1)
    End Function

    Private Sub MenuItem19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem19.Click
        DodajParagon()
    End Sub

    Private Sub mnuGwarancja_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuGwarancja.Click
        ' Column 0 of the current row holds the document ID. Having no selected row, or an ID of
        ' 0, ends the handler before any window is touched.
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        Dim d As cDok
        d = New cDok(mBaza)
        d.CzyJest(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)))

        ' One warranty window is shared through Glo. A closed window is replaced.
        Try
            ' Reading IsDisposed on a window that was never created throws. The Catch branch then
            ' builds a fresh window and shows it with the same ID and the same order of calls.
            If Glo.mDokumentGw.IsDisposed = True Then
                Glo.mDokumentGw = Nothing
                Glo.mDokumentGw = New frmDokumentGw(mBaza, Glo)
                Glo.mDokumentGw.Wywolanie = Me
            End If
            Glo.mDokumentGw.Wywolanie = Me
            Glo.mDokumentGw.MdiParent = mDanePodstawowe._MDI
            ' The ID is assigned before Show, Odpal and ZPRO are called, in the same order in both
            ' branches.
            Glo.mDokumentGw.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
            Glo.mDokumentGw.Show()
            Glo.mDokumentGw.Odpal()
            Glo.mDokumentGw.ZPRO()
            Glo.mDokumentGw.Focus()

        Catch
            Glo.mDokumentGw = New frmDokumentGw(mBaza, Glo)
            Glo.mDokumentGw.MdiParent = mDanePodstawowe._MDI
            Glo.mDokumentGw.Wywolanie = Me
            Glo.mDokumentGw.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
            Glo.mDokumentGw.Show()
            Glo.mDokumentGw.Odpal()
            Glo.mDokumentGw.ZPRO()
        End Try

    End Sub

    Private Sub MenuItem22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        Dim koperta As New frmKoperta(mBaza, Glo)
        Dim dokument As New cDok(mBaza)

        dokument.CzyJest(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)))

        ' Both address sets are copied to the form's properties, whichever one is displayed.
        koperta.Odbiorca = dokument.Odbiorca
        koperta.Odbiorca2 = dokument.Odbiorca2
        koperta.UlicaOd = dokument.UlicaOd
        koperta.KodPocztowyOd = dokument.KodPocztowyOd
        koperta.MiejscowoscOd = dokument.MiejscowoscOd

        koperta.Kontrahent = dokument.NazwaK
        koperta.Ulica = dokument.Ulica
        koperta.KodPocztowy = dokument.KodPoczt
        koperta.Miejscowosc = dokument.Miasto

        ' The boxes show the Odbiorca address when one is set and fall back to the NazwaK address;
        ' txtOdbiorca2 is filled only in the first branch.
        If dokument.Odbiorca <> "" Then
            koperta.txtOdbiorca.Text = dokument.Odbiorca
            koperta.txtOdbiorca2.Text = dokument.Odbiorca2
            koperta.txtUlO.Text = dokument.UlicaOd
            koperta.txtKodPocztowyO.Text = dokument.KodPocztowyOd
            koperta.txtMiastoO.Text = dokument.MiejscowoscOd
        Else
            koperta.txtOdbiorca.Text = dokument.NazwaK
            koperta.txtUlO.Text = dokument.Ulica
            koperta.txtKodPocztowyO.Text = dokument.KodPoczt
            koperta.txtMiastoO.Text = dokument.Miasto

        End If
        ' The form opens as an MDI child of Glo, and the handler returns without waiting for it.
        koperta.MdiParent = Glo
        koperta.Show()

    End Sub

    Private Sub MenuItem23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        Try
            ' mDokHand is reused while it is open, and a disposed one is recreated. A Nothing
            ' reference makes IsDisposed throw, so the Catch branch creates the window.
            If mDokHand.IsDisposed = True Then
                mDokHand = Nothing
                mDokHand = New frmDokHand(mBaza, Glo, 0)
                mDokHand.MdiParent = Glo
                mDokHand.odpal(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)))
            End If
            mDokHand.MdiParent = Glo
            mDokHand.Show()
            mDokHand.Focus()
            mDokHand.odpal(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)))

        Catch
            mDokHand = New frmDokHand(mBaza, Glo, 0)
            mDokHand.MdiParent = Glo
            mDokHand.Show()
            mDokHand.odpal(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)))

        End Try
    End Sub

    Private Sub frmListaZamowien_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' F4, F5 and F8 act only once myDataSet holds at least one table; F2 runs regardless.
        Select Case e.KeyCode
            Case Keys.F2
                DodajC()

            Case Keys.F5 ' - KOREKTA
                If Not (myDataSet.Tables.Count >= 1) Then Exit Sub
                KorektaC()

            Case Keys.F4 '- EDYCJA
                If Not (myDataSet.Tables.Count >= 1) Then Exit Sub
                EdytujC()

            Case Keys.F8 'USUWANIE
                If Not (myDataSet.Tables.Count >= 1) Then Exit Sub
                UsunC()

            Case Keys.F12
                Dim p As Point
                p = New Point(-20, 42)
                ' F12 opens the print context menu at a fixed offset from btDrukuj.
                ContextMenu1.Show(btDrukuj, p)
        End Select
    End Sub

    Private Sub frmListaZamowien_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' Switching czas off and on restarts its interval on every key press.
        czas.Enabled = False
        czas.Enabled = True
        ' While lbSzukaj has focus, Sz is set by its Enter handler, so form-level typing is
        ' ignored and lbSzukaj_KeyUp drives the search instead.
        If Sz = True Then Exit Sub
        ' Backspace drops the last character; an empty string stays empty, but Szukaj still runs.
        ' Enter changes nothing, and any other character is appended before searching again.
        If Asc(e.KeyChar) = 8 Then ' bksp
            If Len(mSzukana) > 0 Then
                mSzukana = Mid(mSzukana, 1, Len(mSzukana) - 1)
            End If
            lbSzukaj.Text = mSzukana
            Szukaj()
        ElseIf Asc(e.KeyChar) = 13 Then  'enter
        Else
            mSzukana = mSzukana & e.KeyChar
            lbSzukaj.Text = mSzukana
            Szukaj()
        End If
    End Sub

    Private Sub lbSzukaj_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbSzukaj.Leave
        Sz = False
    End Sub

    Private Sub lbSzukaj_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbSzukaj.Enter
        Sz = True
    End Sub

    Private Sub lbSzukaj_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lbSzukaj.KeyUp
        If Asc(e.KeyCode) = 13 Then Exit Sub
        ' The box's whole text replaces mSzukana, so edits in the box override what form-level
        ' typing built.
        mSzukana = lbSzukaj.Text
        Szukaj()
    End Sub

    Private Sub mnuWDT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWDT.Click
        DodajWDT()
    End Sub

    Private Sub MenuItem24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        ' frmEtykieta is filled with the same field copying and the same display fallback as the
        ' frmKoperta handler above.
        Dim koperta As New frmEtykieta(mBaza, Glo)
        Dim dokument As New cDok(mBaza)

        dokument.CzyJest(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)))

        koperta.Odbiorca = dokument.Odbiorca
        koperta.Odbiorca2 = dokument.Odbiorca2
        koperta.UlicaOd = dokument.UlicaOd
        koperta.KodPocztowyOd = dokument.KodPocztowyOd
        koperta.MiejscowoscOd = dokument.MiejscowoscOd

        koperta.Kontrahent = dokument.NazwaK
        koperta.Ulica = dokument.Ulica
        koperta.KodPocztowy = dokument.KodPoczt
        koperta.Miejscowosc = dokument.Miasto

        If dokument.Odbiorca <> "" Then
            koperta.txtOdbiorca.Text = dokument.Odbiorca
            koperta.txtOdbiorca2.Text = dokument.Odbiorca2
            koperta.txtUlO.Text = dokument.UlicaOd
            koperta.txtKodPocztowyO.Text = dokument.KodPocztowyOd
            koperta.txtMiastoO.Text = dokument.MiejscowoscOd
        Else
            koperta.txtOdbiorca.Text = dokument.NazwaK
            koperta.txtUlO.Text = dokument.Ulica
            koperta.txtKodPocztowyO.Text = dokument.KodPoczt
            koperta.txtMiastoO.Text = dokument.Miasto

        End If
        koperta.MdiParent = Glo
        koperta.Show()
    End Sub
End Class
