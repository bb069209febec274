' Edits the grid row that is currently selected by loading its cells into a product dialog held in
' the shared Towar field, showing it modally and, if the dialog reports it saved, writing its
' values back into the same row. The dialog class depends on the form's mode: mCzyMarza takes
' precedence, otherwise mCzyWalutowy picks the currency variant, which also gets the rate from
' txtKurs. After a save, Przelicz runs so totals reflect the changed row.
Imports PoleTekstowe
Imports ADODB

Partial Public Class frmDokument
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Every path builds a new dialog before showing it, so no values from an earlier edit carry
    ''' over. Grid columns 2 and 16 are neither read nor written here.
    ''' </summary>
    Protected Overridable Sub ZmienKlik()
        ' A negative CurrentRowIndex means no row is selected, and every grid access below would
        ' fail.
        If grid.CurrentRowIndex < 0 Then
            Exit Sub
        End If

        Dim typDok As cTypDok
        Try
            ' When Towar is Nothing this property access throws, and the Catch filter below
            ' handles that case.
            If Towar.IsDisposed = True Then
                Towar = Nothing
                If mCzyMarza Then
                    Towar = New frmDodajTowar_marza(mBaza, Glo)
                Else
                    If mCzyWalutowy = False Then
                        Towar = New frmDodajTowar(mBaza, Glo)
                    Else
                        Towar = New frmDodajTowar_waluta(mBaza, Glo)
                        ' CType on non-numeric text throws after Towar is already assigned, so the
                        ' Catch filter does not match and the exception leaves this method.
                        Towar.Kurs = CType(txtKurs.Text, Decimal)
                    End If
                End If
            Else
                ' A dialog that is still alive is disposed and replaced rather than reused.
                Towar.Dispose()
                Towar = Nothing
                If mCzyMarza Then
                    Towar = New frmDodajTowar_marza(mBaza, Glo)
                Else
                    If mCzyWalutowy = False Then
                        Towar = New frmDodajTowar(mBaza, Glo)
                    Else
                        Towar = New frmDodajTowar_waluta(mBaza, Glo)
                        Towar.Kurs = CType(txtKurs.Text, Decimal)
                    End If
                End If
            End If
            ' Column numbers here must match the ones written back after a save: for example,
            ' quantity is read from column 5 and later stored back to column 5.
            Towar.mId = grid(grid.CurrentRowIndex, 0)
            Towar.V = grid(grid.CurrentRowIndex, 1)
            Towar.Nazwa = grid(grid.CurrentRowIndex, 3)
            Towar.Kod = grid(grid.CurrentRowIndex, 4)
            Towar.Ilosc = grid(grid.CurrentRowIndex, 5)
            Towar.JM = grid(grid.CurrentRowIndex, 6)
            Towar.Cena = grid(grid.CurrentRowIndex, 7)
            Towar.Cenab = grid(grid.CurrentRowIndex, 8)
            Towar.Vat = grid(grid.CurrentRowIndex, 9)
            Towar.Rabat = grid(grid.CurrentRowIndex, 10)
            Towar.Sprzedaz = grid(grid.CurrentRowIndex, 11)
            Towar.Sprzedazb = grid(grid.CurrentRowIndex, 12)
            Towar.Wartosc = grid(grid.CurrentRowIndex, 13)
            Towar.Wartoscb = grid(grid.CurrentRowIndex, 14)
            Towar.Pkwiu = grid(grid.CurrentRowIndex, 15)
            ' Only the margin dialog uses the purchase price columns 17 and 18.
            If mCzyMarza Then
                Towar.Cenab_zakup = grid(grid.CurrentRowIndex, 17)
                Towar.Brutto_zakup = grid(grid.CurrentRowIndex, 18)
            End If
            ' Stan is called only after mId and the other values are set, so it sees the selected
            ' row's data.
            If mDanePodstawowe.Zakupy = 1 Then
                Towar.Stan()
            End If
            ' Combo index 0 means net prices; any other index means gross prices.
            Towar.czyBrutto = IIf(cbCzyBrutto.SelectedIndex = 0, False, True)
            Towar.ShowDialog(Me)
            Towar.Focus()
        Catch When Towar Is Nothing
            If mCzyMarza Then
                Towar = New frmDodajTowar_marza(mBaza, Glo)
            Else
                If mCzyWalutowy = False Then
                    Towar = New frmDodajTowar(mBaza, Glo)
                Else
                    Towar = New frmDodajTowar_waluta(mBaza, Glo)
                    Towar.Kurs = CType(txtKurs.Text, Decimal)
                End If
            End If
            Towar.mId = grid(grid.CurrentRowIndex, 0)
            Towar.V = grid(grid.CurrentRowIndex, 1)
            Towar.Nazwa = grid(grid.CurrentRowIndex, 3)
            Towar.Kod = grid(grid.CurrentRowIndex, 4)
            Towar.Ilosc = grid(grid.CurrentRowIndex, 5)
            Towar.JM = grid(grid.CurrentRowIndex, 6)
            Towar.Cena = grid(grid.CurrentRowIndex, 7)
            Towar.Cenab = grid(grid.CurrentRowIndex, 8)
            Towar.Vat = grid(grid.CurrentRowIndex, 9)
            Towar.Rabat = grid(grid.CurrentRowIndex, 10)
            Towar.Sprzedaz = grid(grid.CurrentRowIndex, 11)
            Towar.Sprzedazb = grid(grid.CurrentRowIndex, 12)
            Towar.Wartosc = grid(grid.CurrentRowIndex, 13)
            Towar.Wartoscb = grid(grid.CurrentRowIndex, 14)
            Towar.Pkwiu = grid(grid.CurrentRowIndex, 15)
            If mCzyMarza Then
                Towar.Cenab_zakup = grid(grid.CurrentRowIndex, 17)
                Towar.Brutto_zakup = grid(grid.CurrentRowIndex, 18)
            End If
            If mDanePodstawowe.Zakupy = 1 Then
                Towar.Stan()
            End If
            Towar.czyBrutto = IIf(cbCzyBrutto.SelectedIndex = 0, False, True)
            Towar.ShowDialog(Me)
        End Try

        ' Zapisane is read from whichever dialog was last shown; if it is False the row is left
        ' unchanged.
        If Towar.Zapisane = True Then
            grid(grid.CurrentRowIndex, 0) = Towar.mId
            typDok = New cTypDok(mBaza)
            typDok.CzyJest(Typ)
            ' These four document shortcuts force column 1 to 0 and the VAT column to "NP",
            ' whatever the dialog returned.
            If typDok.Skrot = "RAC" Or typDok.Skrot = "PRR" Or typDok.Skrot = "RAW" Or typDok.Skrot = "KRAW" Then
                grid(grid.CurrentRowIndex, 1) = 0
            Else
                grid(grid.CurrentRowIndex, 1) = Towar.V
            End If

            grid(grid.CurrentRowIndex, 3) = Towar.Nazwa
            grid(grid.CurrentRowIndex, 4) = Towar.Kod
            grid(grid.CurrentRowIndex, 5) = Towar.Ilosc
            grid(grid.CurrentRowIndex, 7) = (Towar.Cena)
            grid(grid.CurrentRowIndex, 8) = (Towar.Cenab)
            grid(grid.CurrentRowIndex, 6) = Towar.JM
            ' The discount uses a fixed four-decimal format, while the money columns below use the
            ' configurable mask.
            grid(grid.CurrentRowIndex, 10) = Format((Towar.Rabat), "0.0000")
            If typDok.Skrot = "RAC" Or typDok.Skrot = "PRR" Or typDok.Skrot = "RAW" Or typDok.Skrot = "KRAW" Then
                grid(grid.CurrentRowIndex, 9) = "NP"
            Else
                grid(grid.CurrentRowIndex, 9) = Towar.Vat
            End If
            grid(grid.CurrentRowIndex, 11) = Format(Towar.Sprzedaz, mDanePodstawowe.Maska)
            grid(grid.CurrentRowIndex, 12) = Format((Towar.Sprzedazb), mDanePodstawowe.Maska)
            grid(grid.CurrentRowIndex, 13) = Format(Towar.Wartosc, mDanePodstawowe.Maska)
            grid(grid.CurrentRowIndex, 14) = Format(Towar.Wartoscb, mDanePodstawowe.Maska)
            grid(grid.CurrentRowIndex, 15) = Towar.Pkwiu
            If mCzyMarza Then
                grid(grid.CurrentRowIndex, 17) = Format(Towar.cenab_zakup, mDanePodstawowe.Maska)
                grid(grid.CurrentRowIndex, 18) = Format(Towar.brutto_zakup, mDanePodstawowe.Maska)
            End If
            ' Przelicz runs only after the whole row has been written, so totals use the new
            ' values.
            Przelicz()
        End If

    End Sub


    ''' <summary>
    ''' The button only forwards to ZmienKlik, which derived forms can override.
    ''' </summary>
    Protected Sub btZmien_Click(sender As Object, e As EventArgs) Handles btZmien.Click
        ZmienKlik()
    End Sub
End Class
