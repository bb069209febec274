' Adds a line item to the document through a modal item dialog. DodajC builds a new dialog that
' matches the document mode: the margin variant when mCzyMarza is set, the plain one for
' non-currency documents, and otherwise the currency one, which takes its exchange rate from
' txtKurs. If the user saves, the dialog's values become a new formatted row in tTabela. Przelicz
' then runs, and the change and delete buttons are enabled.
Partial Public Class frmDokument
    Inherits System.Windows.Forms.Form

#Region " declarations "

#End Region

#Region " inny "

    Private Sub DodajC()
        Dim r As DataRow
        Dim t As cTypDok
        Try
            ' Either way, any earlier dialog is dropped and a fresh one is built in the current
            ' mode. Only the not-yet-disposed path calls Wyczysc before showing it.
            If Towar.IsDisposed = True Then
                Towar = Nothing
                If mCzyMarza Then
                    Towar = New frmDodajTowar_marza(mBaza, Glo)
                    Towar.DomyslnyRabat = mRabat
                ElseIf mCzyWalutowy = False Then
                    Towar = New frmDodajTowar(mBaza, Glo)
                    Towar.DomyslnyRabat = mRabat
                Else
                    Towar = New frmDodajTowar_waluta(mBaza, Glo)
                    Towar.Kurs = CDec(txtKurs.Text)
                    Towar.DomyslnyRabat = mRabat
                End If
            Else
                Towar.Dispose()
                Towar = Nothing
                If mCzyMarza Then
                    Towar = New frmDodajTowar_marza(mBaza, Glo)
                    Towar.DomyslnyRabat = mRabat
                ElseIf mCzyWalutowy = False Then
                    Towar = New frmDodajTowar(mBaza, Glo)
                    Towar.DomyslnyRabat = mRabat
                Else
                    Towar = New frmDodajTowar_waluta(mBaza, Glo)
                    Towar.Kurs = CDec(txtKurs.Text)
                    Towar.DomyslnyRabat = mRabat
                End If
                Towar.Wyczysc()
            End If
            ' Index 0 of cbCzyBrutto means net entry, and any other index means gross.
            Towar.czyBrutto = IIf(cbCzyBrutto.SelectedIndex = 0, False, True)
            Towar.ShowDialog(Me)
            Towar.Focus()
        Catch When Towar Is Nothing
            If mCzyMarza Then
                Towar = New frmDodajTowar_marza(mBaza, Glo)
                Towar.DomyslnyRabat = mRabat
            ElseIf mCzyWalutowy = False Then
                Towar = New frmDodajTowar(mBaza, Glo)
                Towar.DomyslnyRabat = mRabat
            Else
                Towar = New frmDodajTowar_waluta(mBaza, Glo)
                Towar.Kurs = CDec(txtKurs.Text)
                Towar.DomyslnyRabat = mRabat
            End If
            Towar.czyBrutto = IIf(cbCzyBrutto.SelectedIndex = 0, False, True)
            Towar.Wyczysc()
            Towar.ShowDialog(Me)
        End Try
        ' A cancelled dialog leaves tTabela unchanged.
        If Towar.Zapisane = True Then
            r = tTabela.NewRow
            r("id") = Towar.mId
            t = New cTypDok(mBaza)
            Call t.CzyJest(Typ)
            ' For RAC, PRR, RAW and KRAW documents, the row gets rate 0 and VAT "NP" instead of
            ' the dialog's values.
            If t.Skrot = "RAC" Or t.Skrot = "PRR" Or t.Skrot = "RAW" Or t.Skrot = "KRAW" Then
                r("v") = 0
            Else
                r("v") = Towar.V
            End If
            r("nazwa") = Towar.Nazwa
            r("kod") = Towar.Kod
            r("ilosc") = Towar.Ilosc
            r("cena") = Towar.Cena
            r("cenab") = Towar.Cenab
            r("jm") = Towar.JM
            ' The discount is stored as text with exactly four decimal places, so 5 gets four zero
            ' decimals.
            r("rabat") = Format(Towar.Rabat, "0.0000")
            If t.Skrot = "RAC" Or t.Skrot = "PRR" Or t.Skrot = "RAW" Or t.Skrot = "KRAW" Then
                r("vat") = "NP"
            Else
                r("vat") = Towar.Vat
            End If
            r("sprz") = Format(Towar.Sprzedaz, mDanePodstawowe.Maska)
            r("sprzb") = Format(Towar.Sprzedazb, mDanePodstawowe.Maska)
            r("wartosc") = Format(Towar.Wartosc, mDanePodstawowe.Maska)
            r("wartoscb") = Format(Towar.Wartoscb, mDanePodstawowe.Maska)

            ' Purchase price columns are filled only for margin documents.
            If mCzyMarza Then
                r("cenab_zakup") = Format(Towar.Cenab_zakup, mDanePodstawowe.Maska)
                r("brutto_zakup") = Format(Towar.Brutto_zakup, mDanePodstawowe.Maska)

            End If

            r("pkwiu") = Towar.Pkwiu
            tTabela.Rows.Add(r)
            ' Przelicz runs after Rows.Add so that it sees the new row.
            Przelicz()
            btUsun.Enabled = True
            btZmien.Enabled = True
        End If
    End Sub

#End Region
End Class
