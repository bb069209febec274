''' <summary>
''' Loads an existing document and its positions into a grid so that a correction of it can be
''' prepared, and recomputes the totals after each edit. The result is saved either as a new
''' correction document linked to the loaded one (ZapiszNovy path) or as an update of the correction
''' that was loaded (Zapisz path). WpiszDokument fills the grid, the header fields and the kor*
''' baseline totals. ZmienKlik edits one row through a dialog and then calls Przelicz. Przelicz
''' derives the row values and document totals and writes them to the text boxes, which ZapiszNowy
''' and Zapisz parse back when writing records. Odpalk chooses the mode in mK_K before Odpal runs.
''' ZapiszKlik uses idKorekta, set during loading, to pick the save path.
''' </summary>
Public Class frmKorekta

    ''' <summary>
    ''' korNetto, korVat and korBrutto hold the baseline totals that the correction is measured
    ''' against. WpiszDokument seeds them from the loaded header, from its positions or from the
    ''' SumujKorekty chain. Przelicz resets and rebuilds them in its per-rate branch, and in summing
    ''' mode it subtracts them from the displayed totals.
    ''' </summary>
    Dim korNetto As Decimal
    Dim korVat As Decimal
    Dim korBrutto As Decimal
    ''' <summary>
    ''' Holds the Skorygowany value of the loaded document. Zero means the loaded document does not
    ''' point at an earlier one, so ZapiszKlik creates a new correction; above zero, Zapisz rewrites
    ''' the loaded document in place.
    ''' </summary>
    Dim idKorekta As Long
    ''' <summary>
    ''' Set only through Odpalk. When True, the loaded document is treated as the source of a fresh
    ''' correction even if it is itself a correction: dates are reset, position ids go into the
    ''' korekta column, and ZapiszKlik forces idKorekta to 0.
    ''' </summary>
    Dim mK_K As Boolean = False
    ''' <summary>
    ''' Exchange rate captured at load time: 1 for non-currency types, otherwise the document's
    ''' Kurs, or the Kurs of the last document reached by SumujKorekty. Przelicz and ZmienKlik
    ''' compare it with txtKurs to detect a changed rate.
    ''' </summary>
    Dim moldKurs As Decimal

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    ''' <summary>
    ''' Used when correcting. Customer fields are disabled and the list, add and remove buttons are
    ''' hidden, so rows can only be changed through ZmienKlik.
    ''' </summary>
    Public Sub New(ByVal baza As cBaza, ByVal gl As Object)
        MyBase.New(baza, gl)
        InitializeComponent()
        txtNip.Enabled = False
        txtNazwa.Enabled = False
        txtKod.Enabled = False
        btLista.Visible = False
        btDodaj.Visible = False
        btUsun.Visible = False
    End Sub

    ''' <summary>
    ''' Rearranges the header for correction use. It narrows cbPlatnosc to 80 px and shifts the rate
    ''' and date controls 80 px right to fill the gap. It moves the payment and term rows to fixed
    ''' heights, turns btZmien into the "Korekta" button and shows txtZmiana, the reason box that
    ''' ZapiszKlik requires to be filled.
    ''' </summary>
    Sub poPrzepisaniu()
        cbPlatnosc.Anchor = AnchorStyles.Top Or AnchorStyles.Left
        cbPlatnosc.Size = New System.Drawing.Size(80, 21)
        lblkurs.Location = New Point(lblkurs.Location.X + 80, lblkurs.Location.Y)
        txtKurs.Location = New Point(txtKurs.Location.X + 80, txtKurs.Location.Y)
        lblZDnia.Location = New Point(lblZDnia.Location.X + 80, lblZDnia.Location.Y)
        txtZdnia.Location = New Point(txtZdnia.Location.X + 80, txtZdnia.Location.Y)
        cbPlatnosc.Location = New Point(cbPlatnosc.Location.X, 32)
        Label7.Location = New Point(Label7.Location.X, 30)
        txtTermin.Location = New Point(txtTermin.Location.X, 60)
        chbBezTerminu.Location = New Point(chbBezTerminu.Location.X, 60)
        Label8.Location = New Point(Label8.Location.X, 58)
        btZmien.Location = New Point(12, 300)
        btZmien.Text = "Korekta"
        txtZmiana.Visible = True
    End Sub

    ''' <summary>
    ''' tak True starts a correction from the loaded document taken as the source (mK_K), False
    ''' edits it according to its own Skorygowany link.
    ''' </summary>
    Public Sub Odpalk(ByVal tak As Boolean)
        If tak = True Then
            mK_K = True
        Else
            mK_K = False
        End If
        ' mK_K is assigned before Odpal so that whatever Odpal runs already sees the chosen mode;
        ' the margin controls are hidden afterwards.
        Odpal()
        cbMarza.Visible = False
        lblMarza.Visible = False
    End Sub

    ''' <summary>
    ''' Opens the product dialog on the current grid row, copies the edited values back into the row
    ''' and recomputes totals.
    ''' </summary>
    Protected Overrides Sub ZmienKlik()
        ' VB And does not short-circuit, so txtKurs.Text is converted even for non-currency
        ' documents; WpiszDokument sets it to 1 for those. Editing is refused once the rate
        ' differs from moldKurs, because Przelicz's per-rate comparison assumes the load-time
        ' rate.
        If mCzyWalutowy And moldKurs <> CDec(txtKurs.Text) Then
            MessageBox.Show("Nie można wykonać korekty pozycji. Nastąpiła zmiana kursu waluty.")
            Exit Sub
        End If
        ' CurrentRowIndex is -1 when the grid has no current row.
        If grid.CurrentRowIndex < 0 Then
            Exit Sub
        End If
        Dim prD As Object = Nothing
        Dim licznik_marza As Long

        ' The dialog type follows the document: margin variant, plain variant, or currency
        ' variant, which also receives the current rate. prD is Object, so the members below are
        ' late-bound and must exist on all three dialog classes.
        If mCzyMarza = True Then
            prD = New frmDodajTowar_marza(mBaza, Glo)
        ElseIf mCzyWalutowy = False Then
            prD = New frmDodajTowar(mBaza, Glo)
        Else
            prD = New frmDodajTowar_waluta(mBaza, Glo)
            prD.Kurs = CDec(txtKurs.Text)
        End If

        ' Grid column layout used throughout: 0 id, 1 rate as a fraction, 2 display number, 3
        ' name, 4 code, 5 quantity, 6 unit, 7/8 unit price and its gross form, 9 rate name, 10
        ' discount, 11/12 selling prices, 13/14 line values, 15 Pkwiu, 16 korekta, 17/18 purchase
        ' columns, 19 old quantity. Column 2 is not passed because Przelicz renumbers it.
        prD.mId = grid.Item(grid.CurrentRowIndex, 0)
        prD.V = grid.Item(grid.CurrentRowIndex, 1)
        prD.Nazwa = grid.Item(grid.CurrentRowIndex, 3)
        prD.Kod = grid.Item(grid.CurrentRowIndex, 4)
        prD.Ilosc = grid.Item(grid.CurrentRowIndex, 5)
        prD.JM = grid.Item(grid.CurrentRowIndex, 6)
        prD.Cena = grid.Item(grid.CurrentRowIndex, 7)
        prD.Cenab = grid.Item(grid.CurrentRowIndex, 8)
        prD.Vat = grid.Item(grid.CurrentRowIndex, 9)
        prD.Rabat = grid.Item(grid.CurrentRowIndex, 10)
        prD.Sprzedaz = grid.Item(grid.CurrentRowIndex, 11)
        prD.Sprzedazb = grid.Item(grid.CurrentRowIndex, 12)
        prD.Wartosc = grid.Item(grid.CurrentRowIndex, 13)
        prD.Wartoscb = grid.Item(grid.CurrentRowIndex, 14)
        prD.Pkwiu = grid.Item(grid.CurrentRowIndex, 15)

        ' Purchase columns 17 and 18 only carry data for margin documents; elsewhere WpiszDokument
        ' fills them with 0.
        If mCzyMarza = True Then
            prD.Cenab_zakup = grid.Item(grid.CurrentRowIndex, 17)
            prD.Brutto_zakup = grid.Item(grid.CurrentRowIndex, 18)
        End If

        prD.btLista.Visible = False
        prD.txtKod.Enabled = False
        ' Entry mode 0 means prices are entered net, 1 means gross; the dialog gets the same mode
        ' as the grid.
        prD.czyBrutto = IIf(cbCzyBrutto.SelectedIndex = 0, False, True)
        prD.ShowDialog(Me)

        ' Nothing is written back unless the dialog reports Zapisane, so cancelling leaves the row
        ' and totals untouched.
        If prD.Zapisane = True Then
            licznik_marza = grid.CurrentRowIndex
            grid.Item(grid.CurrentRowIndex, 0) = prD.mId
            grid.Item(grid.CurrentRowIndex, 1) = prD.V
            grid.Item(grid.CurrentRowIndex, 3) = prD.Nazwa
            grid.Item(grid.CurrentRowIndex, 4) = prD.Kod
            grid.Item(grid.CurrentRowIndex, 5) = prD.Ilosc
            grid.Item(grid.CurrentRowIndex, 6) = prD.JM
            grid.Item(grid.CurrentRowIndex, 7) = prD.Cena
            grid.Item(grid.CurrentRowIndex, 8) = prD.Cenab

            ' Discount is stored with four decimals and amounts with the configured Maska,
            ' matching how WpiszDokument formats freshly loaded rows.
            grid.Item(grid.CurrentRowIndex, 10) = Format(prD.Rabat, "0.0000")
            grid.Item(grid.CurrentRowIndex, 9) = prD.Vat
            grid.Item(grid.CurrentRowIndex, 11) = Format(prD.Sprzedaz, mDanePodstawowe.Maska)
            grid.Item(grid.CurrentRowIndex, 12) = Format(prD.Sprzedazb, mDanePodstawowe.Maska)
            grid.Item(grid.CurrentRowIndex, 13) = Format(prD.Wartosc, mDanePodstawowe.Maska)
            grid.Item(grid.CurrentRowIndex, 14) = Format(prD.Wartoscb, mDanePodstawowe.Maska)
            grid.Item(grid.CurrentRowIndex, 15) = prD.Pkwiu


            If mCzyMarza = True Then
                grid.Item(grid.CurrentRowIndex, 17) = Format(prD.cenab_zakup, mDanePodstawowe.Maska)
                grid.Item(grid.CurrentRowIndex, 18) = Format(prD.brutto_zakup, mDanePodstawowe.Maska)
            End If

            ' Line values 13 and 14 are not written back from the dialog's derived amounts alone;
            ' Przelicz recomputes them from price and quantity together with the totals.
            Przelicz()
        End If
    End Sub

    ''' <summary>
    ''' Recomputes every row's line values, the document totals, the baseline kor* totals and the
    ''' remaining amount, then writes them to the text boxes. It runs in passes: row loop,
    ''' derivation of the dependent total, optional per-rate comparison with the stored positions,
    ''' advance-payment deduction, display, and rate locking.
    ''' </summary>
    Protected Overrides Sub Przelicz()
        Dim licznik As Long
        Dim licznik_marza As Long

        Dim Netto As Decimal
        Dim Vat As Decimal
        Dim Brutto As Decimal

        Dim cena_zakupu As Decimal
        Dim Brutto_zakup As Decimal

        cena_zakupu = 0
        Brutto_zakup = 0

        licznik_marza = 1

        ' The mask suffix is what the save methods strip with Replace, so net and gross carry the
        ' document currency while VAT is always parsed with " zł".
        If mCzyWalutowy = True Then
            txtNetto.Maska = "0.00 " & txtWaluta.Text
            txtBrutto.Maska = "0.00 " & txtWaluta.Text
        Else
            txtNetto.Maska = "0.00 " & "zł"
            txtBrutto.Maska = "0.00 " & "zł"
        End If

        ' tTabela is the grid's data source, so its row count bounds the grid indices.
        For licznik = 0 To tTabela.Rows.Count - 1
            ' Rows whose column 16 evaluates above zero are numbered 1, 2, ... in column 2 and
            ' added to the totals. Rows where Val gives zero or less (including empty text) get a
            ' blank number and their amounts are subtracted.
            If Val(grid.Item(licznik, 16)) > 0 Then
                grid.Item(licznik, 2) = licznik_marza
                licznik_marza = licznik_marza + 1
                If mCzyWalutowy = True Then
                    ' Currency, gross entry: VAT is worked out in local money and then converted
                    ' back. Example: gross 123.00, rate 0.23, Kurs 4.00 gives local 492.00 -
                    ' 400.00 = 92.00 VAT, back-converted 23.00, so the line net is 100.00 in
                    ' foreign units. Vat accumulates in local money while Netto and Brutto stay in
                    ' foreign units.
                    If cbCzyBrutto.SelectedIndex = 1 Then
                        grid.Item(licznik, 14) = CDec(Format(grid.Item(licznik, 12) * grid.Item(licznik, 5), "0.00"))
                        Vat = Vat + CDec(Format(grid.Item(licznik, 14) * CDec(txtKurs.Text) - (grid.Item(licznik, 14) * CDec(txtKurs.Text)) / (1 + grid.Item(licznik, 1)), "0.00"))
                        Netto = Netto + (grid.Item(licznik, 14) - CDec(Format(CDec(Format(grid.Item(licznik, 14) * CDec(txtKurs.Text) - (grid.Item(licznik, 14) * CDec(txtKurs.Text)) / (1 + grid.Item(licznik, 1)), "0.00")) / CDec(txtKurs.Text), "0.00")))
                        Brutto = Brutto + grid.Item(licznik, 14)
                        grid.Item(licznik, 13) = grid.Item(licznik, 14) - CDec(Format(CDec(Format(grid.Item(licznik, 14) * CDec(txtKurs.Text) - (grid.Item(licznik, 14) * CDec(txtKurs.Text)) / (1 + grid.Item(licznik, 1)), "0.00")) / CDec(txtKurs.Text), "0.00"))
                    Else
                        ' Currency, net entry: line net = round(sprz × qty), local VAT = round(net
                        ' × rate × Kurs), and line gross = net + round(local VAT / Kurs). Example:
                        ' 100.00, 0.23, Kurs 4.50 gives VAT 103.50 local, which back-converts to
                        ' 23.00, so gross is 123.00.
                        grid.Item(licznik, 13) = CDec(Format(grid.Item(licznik, 11) * grid.Item(licznik, 5), "0.00"))
                        Vat = Vat + CDec(Format(grid.Item(licznik, 13) * grid.Item(licznik, 1) * CDec(txtKurs.Text), "0.00"))
                        Netto = Netto + grid.Item(licznik, 13)
                        Brutto = Brutto + (grid.Item(licznik, 13) + CDec(Format(CDec(Format(grid.Item(licznik, 13) * grid.Item(licznik, 1) * CDec(txtKurs.Text), "0.00")) / CDec(txtKurs.Text), "0.00")))
                        grid.Item(licznik, 14) = grid.Item(licznik, 13) + CDec(Format(CDec(Format(grid.Item(licznik, 13) * grid.Item(licznik, 1) * CDec(txtKurs.Text), "0.00")) / CDec(txtKurs.Text), "0.00"))
                    End If
                Else
                    If cbCzyBrutto.SelectedIndex = 1 Then
                        ' Domestic, gross entry: VAT = round(gross - gross / (1 + rate)) and net =
                        ' gross - VAT. Example: sprzb 61.50 × 2 = 123.00 at 0.23 gives VAT 23.00
                        ' and net 100.00. Column 13 is assigned twice with the same value.
                        grid.Item(licznik, 14) = CDec(Format(grid.Item(licznik, 12) * grid.Item(licznik, 5), "0.00"))
                        grid.Item(licznik, 13) = grid.Item(licznik, 14) - CDec(Format(grid.Item(licznik, 14) - (grid.Item(licznik, 14) / (1 + grid.Item(licznik, 1))), "0.00"))
                        Vat = Vat + CDec(Format(grid.Item(licznik, 14) - (grid.Item(licznik, 14) / (1 + grid.Item(licznik, 1))), "0.00"))
                        Netto = Netto + (grid.Item(licznik, 14) - CDec(Format(grid.Item(licznik, 14) - (grid.Item(licznik, 14) / (1 + grid.Item(licznik, 1))), "0.00")))
                        Brutto = Brutto + grid.Item(licznik, 14)
                        grid.Item(licznik, 13) = grid.Item(licznik, 14) - CDec(Format(grid.Item(licznik, 14) - (grid.Item(licznik, 14) / (1 + grid.Item(licznik, 1))), "0.00"))
                    Else
                        ' Domestic, net entry: net = round(sprz × qty) and gross = net + round(net
                        ' × rate). Example: 10.00 × 3 = 30.00 at 0.08 gives VAT 2.40 and gross
                        ' 32.40.
                        grid.Item(licznik, 13) = CDec(Format(grid.Item(licznik, 11) * grid.Item(licznik, 5), "0.00"))
                        grid.Item(licznik, 14) = grid.Item(licznik, 13) + CDec(Format(grid.Item(licznik, 13) * grid.Item(licznik, 1), "0.00"))
                        Vat = Vat + CDec(Format(grid.Item(licznik, 13) * grid.Item(licznik, 1), "0.00"))
                        Netto = Netto + grid.Item(licznik, 13)
                        Brutto = Brutto + (grid.Item(licznik, 13) + CDec(Format(grid.Item(licznik, 13) * grid.Item(licznik, 1), "0.00")))
                        grid.Item(licznik, 14) = grid.Item(licznik, 13) + CDec(Format(grid.Item(licznik, 13) * grid.Item(licznik, 1), "0.00"))
                    End If
                End If
            Else
                ' Mirror of the branch above with identical row formulas; only the sign of the
                ' contribution to Netto, Vat and Brutto is reversed.
                grid.Item(licznik, 2) = " "
                If mCzyWalutowy = True Then
                    If cbCzyBrutto.SelectedIndex = 1 Then
                        grid.Item(licznik, 14) = CDec(Format(grid.Item(licznik, 12) * grid.Item(licznik, 5), "0.00"))
                        grid.Item(licznik, 13) = grid.Item(licznik, 14) - CDec(Format(CDec(Format(grid.Item(licznik, 14) * CDec(txtKurs.Text) - (grid.Item(licznik, 14) * CDec(txtKurs.Text)) / (1 + grid.Item(licznik, 1)), "0.00")) / CDec(txtKurs.Text), "0.00"))
                        Vat = Vat - CDec(Format(grid.Item(licznik, 14) * CDec(txtKurs.Text) - (grid.Item(licznik, 14) * CDec(txtKurs.Text)) / (1 + grid.Item(licznik, 1)), "0.00"))
                        Netto = Netto - (grid.Item(licznik, 14) - CDec(Format(CDec(Format(grid.Item(licznik, 14) * CDec(txtKurs.Text) - (grid.Item(licznik, 14) * CDec(txtKurs.Text)) / (1 + grid.Item(licznik, 1)), "0.00")) / CDec(txtKurs.Text), "0.00")))
                        Brutto = Brutto - grid.Item(licznik, 14)
                        grid.Item(licznik, 13) = grid.Item(licznik, 14) - CDec(Format(CDec(Format(grid.Item(licznik, 14) * CDec(txtKurs.Text) - (grid.Item(licznik, 14) * CDec(txtKurs.Text)) / (1 + grid.Item(licznik, 1)), "0.00")) / CDec(txtKurs.Text), "0.00"))
                    Else
                        grid.Item(licznik, 13) = CDec(Format(grid.Item(licznik, 11) * grid.Item(licznik, 5), "0.00"))
                        grid.Item(licznik, 14) = grid.Item(licznik, 13) + CDec(Format(CDec(Format(grid.Item(licznik, 13) * grid.Item(licznik, 1) * CDec(txtKurs.Text), "0.00")) / CDec(txtKurs.Text), "0.00"))
                        Vat = Vat - CDec(Format(grid.Item(licznik, 13) * grid.Item(licznik, 1) * CDec(txtKurs.Text), "0.00"))
                        Netto = Netto - grid.Item(licznik, 13)
                        Brutto = Brutto - (grid.Item(licznik, 13) + CDec(Format(CDec(Format(grid.Item(licznik, 13) * grid.Item(licznik, 1) * CDec(txtKurs.Text), "0.00")) / CDec(txtKurs.Text), "0.00")))
                        grid.Item(licznik, 14) = grid.Item(licznik, 13) + CDec(Format(CDec(Format(grid.Item(licznik, 13) * grid.Item(licznik, 1) * CDec(txtKurs.Text), "0.00")) / CDec(txtKurs.Text), "0.00"))
                    End If
                Else
                    If cbCzyBrutto.SelectedIndex = 1 Then
                        grid.Item(licznik, 14) = CDec(Format(grid.Item(licznik, 12) * grid.Item(licznik, 5), "0.00"))
                        grid.Item(licznik, 13) = grid.Item(licznik, 14) - CDec(Format(grid.Item(licznik, 14) - (grid.Item(licznik, 14) / (1 + grid.Item(licznik, 1))), "0.00"))
                        Vat = Vat - CDec(Format(grid.Item(licznik, 14) - (grid.Item(licznik, 14) / (1 + grid.Item(licznik, 1))), "0.00"))
                        Netto = Netto - (grid.Item(licznik, 14) - CDec(Format(grid.Item(licznik, 14) - (grid.Item(licznik, 14) / (1 + grid.Item(licznik, 1))), "0.00")))
                        Brutto = Brutto - grid.Item(licznik, 14)
                        grid.Item(licznik, 13) = grid.Item(licznik, 14) - CDec(Format(grid.Item(licznik, 14) - (grid.Item(licznik, 14) / (1 + grid.Item(licznik, 1))), "0.00"))
                    Else
                        grid.Item(licznik, 13) = CDec(Format(grid.Item(licznik, 11) * grid.Item(licznik, 5), "0.00"))
                        grid.Item(licznik, 14) = grid.Item(licznik, 13) + CDec(Format(grid.Item(licznik, 13) * grid.Item(licznik, 1), "0.00"))
                        Vat = Vat - CDec(Format(grid.Item(licznik, 13) * grid.Item(licznik, 1), "0.00"))
                        Netto = Netto - grid.Item(licznik, 13)
                        Brutto = Brutto - (grid.Item(licznik, 13) + CDec(Format(grid.Item(licznik, 13) * grid.Item(licznik, 1), "0.00")))
                        grid.Item(licznik, 14) = grid.Item(licznik, 13) + CDec(Format(grid.Item(licznik, 13) * grid.Item(licznik, 1), "0.00"))
                    End If
                End If
            End If
            ' Margin purchase totals are summed over every row regardless of column 16. The net
            ' purchase value strips round(gross - gross / (1 + rate)) from column 18, and both
            ' results are stored for the save methods.
            If mCzyMarza = True Then
                Brutto_zakup = Brutto_zakup + grid.Item(licznik, 18)
                cena_zakupu = cena_zakupu + (grid.Item(licznik, 18) - CDec(Format(grid.Item(licznik, 18) - (grid.Item(licznik, 18) / (1 + grid.Item(licznik, 1))), "0.00")))
            End If


        Next

        If mCzyMarza = True Then
            mBrutto_zakup = Brutto_zakup
            mNetto_zakup = cena_zakupu
        End If

        ' Only the entered side keeps its summed value; the other total is rebuilt from it and the
        ' rounded VAT. Example, gross mode, domestic: Brutto 246.00 and Vat 46.00 give Netto
        ' 200.00. In currency mode VAT is first divided by Kurs and rounded.
        Vat = Format(Vat, "0.00")
        If cbCzyBrutto.SelectedIndex = 1 Then
            If mCzyWalutowy = True Then
                Netto = Brutto - CDec(Format(Vat / CDec(txtKurs.Text), "0.00"))
            Else
                Netto = Brutto - Vat
            End If
            Netto = Format(Netto, "0.00")
        Else
            If mCzyWalutowy = True Then
                Brutto = Netto + CDec(Format(Vat / CDec(txtKurs.Text), "0.00"))
            Else
                Brutto = Netto + Vat
            End If

            Brutto = Format(Brutto, "0.00")
        End If

        ' Arrays start with two slots (indices 0 and 1) and are indexed by rate slot. nettoN sums
        ' the grid's entered-side values, nettoSN and bruttoSN sum the stored positions, and
        ' vat_KorektN holds the slot's rate.
        Dim nettoN(1) As Decimal
        Dim bruttoN(1) As Decimal
        Dim nettoSN(1) As Decimal
        Dim bruttoSN(1) As Decimal

        Dim vat_KorektN(1) As String

        Dim czy_jest As Boolean

        ' The per-rate comparison runs only when VAT is not summed by document and the rate has
        ' not changed. It discards the row-loop totals and rebuilds them as differences between
        ' grid values and stored positions, grouped by rate.
        If mDanePodstawowe.SumowanieVAT = False And moldKurs = CDec(txtKurs.Text) Then
            Brutto = 0
            Netto = 0
            Vat = 0
            Dim p As New cPozycja(mBaza)            ' Pobieranie pozycji do pokazania
            ' Positions are read from the loaded document when it is the source of a fresh
            ' correction, otherwise from the document its Skorygowany points at.
            If idKorekta = 0 Or mK_K = True Then
                p.NrDok = m_Id
            Else
                p.NrDok = idKorekta
            End If
            p.CzyJest()

            korNetto = 0
            korVat = 0
            korBrutto = 0
            ' Grid row i is paired with the i-th position from p, advanced once per row by
            ' Nastepny, so both must have the same order and count.
            For licznik = 0 To tTabela.Rows.Count - 1
                czy_jest = False

                If licznik = 0 Then
                    vat_KorektN(0) = grid.Item(licznik, 1)
                End If

                ' Searches the rate slots for this row's rate and adds the grid value and the
                ' paired stored Netto/Brutto (or their currency forms) to the first matching slot.
                For licznik_marza = 1 To nettoN.Length

                    If grid.Item(licznik, 1) = vat_KorektN(licznik_marza - 1) Then
                        If cbCzyBrutto.SelectedIndex = 1 Then
                            nettoN(licznik_marza - 1) = nettoN(licznik_marza - 1) + grid.Item(licznik, 14)   'brutto
                        Else
                            nettoN(licznik_marza - 1) = nettoN(licznik_marza - 1) + grid.Item(licznik, 13)    'netto
                        End If
                        If mCzyWalutowy = True Then
                            nettoSN(licznik_marza - 1) = nettoSN(licznik_marza - 1) + p.Netto_waluta
                            bruttoSN(licznik_marza - 1) = bruttoSN(licznik_marza - 1) + p.Brutto_waluta
                        Else
                            nettoSN(licznik_marza - 1) = nettoSN(licznik_marza - 1) + p.Netto
                            bruttoSN(licznik_marza - 1) = bruttoSN(licznik_marza - 1) + p.Brutto
                        End If
                        czy_jest = True
                        Exit For
                    End If
                Next

                ' When no slot matched, the For loop leaves licznik_marza at Length + 1, so ReDim
                ' Preserve to licznik_marza - 1 adds exactly one slot at the end. The row's rate
                ' and values start that slot.
                If czy_jest = False Then
                    ReDim Preserve nettoN(licznik_marza - 1)
                    ReDim Preserve bruttoN(licznik_marza - 1)
                    ReDim Preserve nettoSN(licznik_marza - 1)
                    ReDim Preserve bruttoSN(licznik_marza - 1)
                    ReDim Preserve vat_KorektN(licznik_marza - 1)
                    vat_KorektN(licznik_marza - 1) = grid.Item(licznik, 1)

                    If cbCzyBrutto.SelectedIndex = 1 Then
                        nettoN(licznik_marza - 1) = grid.Item(licznik, 14)
                    Else
                        nettoN(licznik_marza - 1) = grid.Item(licznik, 13)
                    End If


                    If mCzyWalutowy = True Then
                        nettoSN(licznik_marza - 1) = p.Netto_waluta
                        bruttoSN(licznik_marza - 1) = p.Brutto_waluta
                    Else
                        nettoSN(licznik_marza - 1) = p.Netto
                        bruttoSN(licznik_marza - 1) = p.Brutto
                    End If
                End If

                p.Nastepny()

            Next

            ' Per slot, the entered-side total grows by new minus stored, and the stored amount
            ' goes into korBrutto or korNetto. Example, net mode: slot new 80.00 and stored 100.00
            ' add -20.00 to Netto and 100.00 to korNetto.
            For licznik_marza = 1 To nettoN.Length
                If cbCzyBrutto.SelectedIndex = 1 Then
                    Brutto = Brutto + nettoN(licznik_marza - 1) - bruttoSN(licznik_marza - 1)
                    korBrutto = korBrutto + bruttoSN(licznik_marza - 1)
                Else
                    Netto = Netto + nettoN(licznik_marza - 1) - nettoSN(licznik_marza - 1)
                    korNetto = korNetto + nettoSN(licznik_marza - 1)
                End If

                ' In currency mode the new amount is valued at the current rate and the stored one
                ' at moldKurs; this branch only runs when the two are equal.
                If mCzyWalutowy = True Then
                    If cbCzyBrutto.SelectedIndex = 1 Then
                        Vat = Vat + CDec(Format((((nettoN(licznik_marza - 1) * CDec(txtKurs.Text))) - ((bruttoSN(licznik_marza - 1) * moldKurs)) - (((nettoN(licznik_marza - 1) * CDec(txtKurs.Text)) / (1 + vat_KorektN(licznik_marza - 1))) - ((bruttoSN(licznik_marza - 1) * moldKurs) / (1 + vat_KorektN(licznik_marza - 1))))), "0.00"))
                        korVat = korVat + CDec(Format(((bruttoSN(licznik_marza - 1) * CDec(txtKurs.Text)) - ((bruttoSN(licznik_marza - 1) * CDec(txtKurs.Text)) / (1 + vat_KorektN(licznik_marza - 1)))), "0.00"))
                    Else
                        Vat = Vat + CDec(Format(nettoN(licznik_marza - 1) * vat_KorektN(licznik_marza - 1) * CDec(txtKurs.Text) - nettoSN(licznik_marza - 1) * vat_KorektN(licznik_marza - 1) * moldKurs, "0.00"))
                        korVat = korVat + CDec(Format(((nettoSN(licznik_marza - 1) * vat_KorektN(licznik_marza - 1)) * CDec(txtKurs.Text)), "0.00"))
                    End If
                Else

                    If cbCzyBrutto.SelectedIndex = 1 Then
                        Vat = Vat + CDec(Format(((nettoN(licznik_marza - 1) - bruttoSN(licznik_marza - 1)) - ((nettoN(licznik_marza - 1) - bruttoSN(licznik_marza - 1)) / (1 + vat_KorektN(licznik_marza - 1)))), "0.00"))
                        korVat = korVat + CDec(Format((bruttoSN(licznik_marza - 1) - (nettoSN(licznik_marza - 1) / (1 + vat_KorektN(licznik_marza - 1)))), "0.00"))
                    Else
                        ' Domestic net entry: VAT difference = round((new - stored) × rate).
                        ' Example: (80.00 - 100.00) × 0.23 gives -4.60, and korVat gains
                        ' round(100.00 × 0.23) = 23.00.
                        Vat = Vat + CDec(Format(((nettoN(licznik_marza - 1) - nettoSN(licznik_marza - 1)) * vat_KorektN(licznik_marza - 1)), "0.00"))
                        korVat = korVat + CDec(Format((nettoSN(licznik_marza - 1) * vat_KorektN(licznik_marza - 1)), "0.00"))
                    End If

                End If

            Next


            ' As after the row loop, the non-entered side of both the difference totals and the
            ' kor* totals is derived from the entered side and the VAT, with currency VAT divided
            ' by the rate.
            If cbCzyBrutto.SelectedIndex = 1 Then
                If mCzyWalutowy = True Then
                    Netto = Brutto - Format(Vat / CDec(txtKurs.Text), "0.00")
                    korNetto = korBrutto - Format(korVat / CDec(txtKurs.Text), "0.00")
                Else
                    Netto = Brutto - Vat
                    korNetto = korBrutto - korVat
                End If
            Else
                If mCzyWalutowy = True Then
                    Brutto = Netto + Format(Vat / CDec(txtKurs.Text), "0.00")
                    korBrutto = korNetto + Format(korVat / CDec(txtKurs.Text), "0.00")
                Else
                    Brutto = Netto + Vat
                    korBrutto = korNetto + korVat
                End If
            End If
        End If

        ' For a document tied to an order, the summed netto, vat and brutto of that order's dok
        ' records with iszaliczka = 1 are deducted from the totals.
        If IdZamowienie > 0 Then
            Dim sqlS As String
            Dim rsS As cRekord
            sqlS = "select sum(netto) as cnetto, sum(vat) as cvat, sum(brutto) as cbrutto from dok where iszaliczka=1 and idzam=" & IdZamowienie & ""
            rsS = New cRekord(mBaza)
            rsS.otworzRs(sqlS)
            Netto = Netto - rsS.WartoscS("cnetto")
            Vat = Vat - rsS.WartoscS("cvat")
            Brutto = Brutto - rsS.WartoscS("cbrutto")
        End If

        ' The *_cal fields keep the totals after deduction but before any kor* subtraction; both
        ' save methods store them as Netto_cal and Brutto_cal.
        mNetto_cal = Netto
        mVat_cal = Vat
        mBrutto_cal = Brutto

        txtNetto.Text = Netto
        txtVat.Text = Vat
        txtBrutto.Text = Brutto

        ' In summing mode, or after a rate change, the displayed totals become the difference
        ' between the recomputed totals and the kor* baseline. The suffix is stripped before
        ' parsing; VAT always uses " zł".
        If mDanePodstawowe.SumowanieVAT = True Or moldKurs <> CDec(txtKurs.Text) Then
            If mCzyWalutowy = True Then
                txtNetto.Text = CDec(Replace(txtNetto.Text, " " & txtWaluta.Text, "")) - korNetto
                txtVat.Text = CDec(Replace(txtVat.Text, " " & "zł", "")) - korVat
                txtBrutto.Text = CDec(Replace(txtBrutto.Text, " " & txtWaluta.Text, "")) - korBrutto
            Else
                txtNetto.Text = CDec(Replace(txtNetto.Text, " " & "zł", "")) - korNetto
                txtVat.Text = CDec(Replace(txtVat.Text, " " & "zł", "")) - korVat
                txtBrutto.Text = CDec(Replace(txtBrutto.Text, " " & "zł", "")) - korBrutto
            End If
        End If


        ' With the load-time rate still in place, the rate box is locked as soon as the displayed
        ' net is non-zero and unlocked again when it returns to zero.
        If moldKurs = CDec(txtKurs.Text) Then

            If mCzyWalutowy = True Then
                If CDec(Replace(txtNetto.Text, " " & txtWaluta.Text, "")) <> 0 Then
                    txtKurs.Enabled = False
                Else
                    txtKurs.Enabled = True
                End If
            Else
                If CDec(Replace(txtNetto.Text, " " & "zł", "")) <> 0 Then
                    txtKurs.Enabled = False
                Else
                    txtKurs.Enabled = True
                End If
            End If
        End If
        ' An unparsable paid amount counts as 0 instead of stopping the recalculation.
        Dim dZaplacono As Decimal
        Try
            dZaplacono = CDec(txtZaplacono.Text)
        Catch ex As Exception
            dZaplacono = 0
        End Try

        ' Remaining = displayed gross minus paid, with the currency suffix removed before parsing.
        txtPozostalo.Text = Format(CDec(txtBrutto.Text.Replace(" " & txtWaluta.Text, "")) - dZaplacono, "0.00")
    End Sub

    ''' <summary>
    ''' Saves the correction, then closes the form and calls mWywolanie.Odswierz. A non-empty
    ''' txtZmiana is required; otherwise only a message is shown and nothing is saved.
    ''' </summary>
    Protected Overrides Sub ZapiszKlik()
        Dim [To] As Long
        ' In source mode the loaded document is never updated in place; a new correction is always
        ' created.
        If mK_K = True Then idKorekta = 0
        If txtZmiana.Text <> "" Then
            Dim rsTyp As New cTypDok(mBaza)
            ' For a new correction the source type is swapped for its correction type by short
            ' code: FVMP→FKMP, FV→KFV, FM→KFM, WDT→KWDT, FZ→KFZ, FVW→KFVW, RAW→KRAW, RUP→KRU,
            ' RAC→KRA, PAR→KPA. The checks run in sequence, so after a swap the later checks
            ' compare against the new Typ. A type not in the list keeps its id.
            If idKorekta = 0 Then
                rsTyp.Skrot = "FVMP"
                rsTyp.CzyJest()
                [To] = rsTyp.Id
                If Typ = [To] Then
                    rsTyp.Skrot = "FKMP"
                    rsTyp.CzyJest()
                    Typ = rsTyp.Id
                End If


                rsTyp.Skrot = "FV"
                rsTyp.CzyJest()
                [To] = rsTyp.Id
                If Typ = [To] Then
                    rsTyp.Skrot = "KFV"
                    rsTyp.CzyJest()
                    Typ = rsTyp.Id
                End If

                rsTyp.Skrot = "FM"
                rsTyp.CzyJest()
                [To] = rsTyp.Id
                If Typ = [To] Then
                    rsTyp.Skrot = "KFM"
                    rsTyp.CzyJest()
                    Typ = rsTyp.Id
                End If

                rsTyp.Skrot = "WDT"
                rsTyp.CzyJest()
                [To] = rsTyp.Id
                If Typ = [To] Then
                    rsTyp.Skrot = "KWDT"
                    rsTyp.CzyJest()
                    Typ = rsTyp.Id
                End If

                rsTyp.Skrot = "FZ"
                rsTyp.CzyJest()
                [To] = rsTyp.Id
                If Typ = [To] Then
                    rsTyp.Skrot = "KFZ"
                    rsTyp.CzyJest()
                    Typ = rsTyp.Id
                End If

                rsTyp.Skrot = "FVW"
                rsTyp.CzyJest()
                [To] = rsTyp.Id
                If Typ = [To] Then
                    rsTyp.Skrot = "KFVW"
                    rsTyp.CzyJest()
                    Typ = rsTyp.Id
                End If

                rsTyp.Skrot = "RAW"
                rsTyp.CzyJest()
                [To] = rsTyp.Id
                If Typ = [To] Then
                    rsTyp.Skrot = "KRAW"
                    rsTyp.CzyJest()
                    Typ = rsTyp.Id
                End If

                rsTyp.Skrot = "RUP"
                rsTyp.CzyJest()
                [To] = rsTyp.Id
                If Typ = [To] Then
                    rsTyp.Skrot = "KRU"
                    rsTyp.CzyJest()
                    Typ = rsTyp.Id
                End If

                rsTyp.Skrot = "RAC"
                rsTyp.CzyJest()
                [To] = rsTyp.Id
                If Typ = [To] Then
                    rsTyp.Skrot = "KRA"
                    rsTyp.CzyJest()
                    Typ = rsTyp.Id
                End If

                rsTyp.Skrot = "PAR"
                rsTyp.CzyJest()
                [To] = rsTyp.Id
                If Typ = [To] Then
                    rsTyp.Skrot = "KPA"
                    rsTyp.CzyJest()
                    Typ = rsTyp.Id
                End If
            End If

            ' Zapisz rewrites the loaded correction under m_Id; ZapiszNowy inserts a new document
            ' and sets idD.
            If idKorekta > 0 Then
                Call Zapisz()
            Else
                Call ZapiszNowy()
            End If

            Strony = 0
            ' After a new save, every type except KFZ gets the document idD. When PodgladD is
            ' False it is opened as a preview window, shown only if Podglad returns True;
            ' otherwise it is sent straight to Drukuj. Any exception here is swallowed, so a print
            ' failure does not stop the form from closing.
            If idKorekta = 0 Then
                Try
                    rsTyp.Skrot = "KFZ"
                    rsTyp.CzyJest()
                    If Typ <> rsTyp.Id Then
                        If mDanePodstawowe.PodgladD = False Then
                            Dim to2 As Boolean
                            Dim DrukujF As wydrukDokument = New wydrukDokument(mBaza, idD, Glo, False)
                            DrukujF.MdiParent = Glo
                            to2 = DrukujF.Podglad()
                            If to2 = True Then
                                DrukujF.Show()
                            End If
                        Else
                            Dim DrukujF As wydrukDokument = New wydrukDokument(mBaza, idD, Glo, False)
                            DrukujF.MdiParent = Glo
                            DrukujF.Drukuj()
                        End If
                    End If
                Catch
                End Try

            End If
            ' Close runs before Odswierz, so the caller is refreshed after this form is gone.
            Me.Close()
            mWywolanie.Odswierz()
        Else
            MsgBox("Podaj przyczyne korekty.", MsgBoxStyle.Information)
        End If
    End Sub

    ''' <summary>
    ''' Inserts a new correction header linked to m_Id, marks the loaded document with the new id,
    ''' writes one position per grid row and then records VAT. Amounts come from the text boxes
    ''' Przelicz filled, not from the grid sums.
    ''' </summary>
    Public Sub ZapiszNowy()
        Dim rsTyp As New cTypDok(mBaza)
        Dim rsp As New cPozycja(mBaza)                          'Wypełnianie danych w pozycjach
        Dim rsn As New cNumeracja(mBaza)
        Dim rsF As New cFirma(mBaza)
        rsF.Odswierz()
        Dim rsk As New cKontrahent(mBaza)
        Dim rsd As New cDok(mBaza)                              ' baza dokumentow

        ' Generates and reserves a number for Typ and the issue date, repeating while rsd.CzyJest
        ' reports a document with that name. ZapiszNumer runs on each pass, so every attempt
        ' consumes a number.
        Do       ' Ustawianie numeru faktury
            rsn.NumerDokumentu(Typ, txtDataWy.Text)
            rsn.ZapiszNumer()
            rsd.Nazwa = rsn.Nazwa
        Loop While rsd.CzyJest
        rsd.Nr = rsn.Nr
        rsd.Nazwa = rsn.Nazwa
        ' Currency documents store gross in local money (foreign amount × Kurs) and the foreign
        ' amount separately; domestic ones store only the parsed local amount.
        If Me.mCzyWalutowy = True Then
            rsd.Brutto = Replace(txtBrutto.Text, " " & txtWaluta.Text, "") * CDec(txtKurs.Text)
            rsd.Brutto_waluta = CDec(Replace(txtBrutto.Text, " " & txtWaluta.Text, ""))
        Else
            rsd.Brutto = CDec(Replace(txtBrutto.Text, " " & "zł", ""))
        End If

        ' Skorygowany links the new correction to the loaded document; SumujKorekty later walks
        ' these links.
        rsd.Skorygowany = m_Id
        rsd.IdK = idK
        rsk.Id = idK
        rsk.CzyJest()

        rsd.KodK = txtKod.Text
        rsd.KodPoczt = rsk.KodPoczt
        rsd.Miasto = rsk.Miejscowosc
        ' Place of issue falls back to the firm's town when Wystawienie is empty.
        If rsF.Wystawienie = "" Then
            rsd.Miejsce = rsF.Miejscowosc
        Else
            rsd.Miejsce = rsF.Wystawienie
        End If
        ' Loads the type by id so that Skrot, Rodzaj and Stan are available below and for the
        ' position writes.
        rsTyp.CzyJest(Typ)
        If rsTyp.Skrot = "KWDT" Or rsTyp.Skrot = "KFVW" Or rsTyp.Skrot = "KRAW" Then
            rsd.Waluta = txtWaluta.Text
            rsd.Kurs = txtKurs.Text
            rsd.Zdnia = txtZdnia.Text
        End If
        rsd.NazwaK = txtNazwa.Text

        If mCzyWalutowy = True Then
            rsd.Netto = Replace(txtNetto.Text, " " & txtWaluta.Text, "") * CDec(txtKurs.Text)
            rsd.Netto_waluta = CDec(Replace(txtNetto.Text, " " & txtWaluta.Text, ""))
        Else
            rsd.Netto = CDec(Replace(txtNetto.Text, " " & "zł", ""))
        End If

        rsd.Nip = txtNip.Text
        rsd.Pesel = rsk.Pesel
        rsd.Opis = txtOpis.Text
        rsd.Osoba = txtOsoba.Text
        rsd.Platnosc = cbPlatnosc.Text
        rsd.Sprz = txtDataSp.Text
        rsd.Przyczyna = txtZmiana.Text
        rsd.Termin = txtTermin.Text
        rsd.Typ = Typ
        rsd.Aktualizacja = Now
        rsd.Ulica = rsk.Ulica
        ' VAT is parsed with the " zł" suffix in both modes because Przelicz keeps VAT in local
        ' money.
        rsd.Vat = CDec(Replace(txtVat.Text, " " & "zł", ""))
        rsd.Wyst = txtDataWy.Text

        rsd.Wystawil = cbWystawiajacy.Text
        ' The paid box holds foreign units for currency documents, so it is converted to local
        ' money with two decimals; WpiszDokument divides by Kurs on the way back.
        If mCzyWalutowy = True Then
            rsd.Zaplacono = Format(txtZaplacono.Text * txtKurs.Text, "0.00")
        Else
            rsd.Zaplacono = CDec(txtZaplacono.Text)
        End If
        rsd.Zaplacony = cbZaplacone.Checked
        rsd.Aktualizacja = Now
        rsd.BezTerminu = chbBezTerminu.Checked
        rsd.BezKursu = cbBezKursu.Checked
        rsd.Bank = cbBank.SelectedIndex

        If mCzyMarza = True Then
            ' Stored as SelectedIndex + 1; WpiszDokument subtracts 1 when loading.
            rsd.Marza = cbMarza.SelectedIndex + 1
        End If

        If mCzyMarza = True Then
            rsd.Brutto_zakup = mBrutto_zakup
            rsd.Netto_zakup = mNetto_zakup
        Else
            rsd.Brutto_zakup = 0
            rsd.Netto_zakup = 0
        End If

        rsd.Mc = cbxMc.Checked
        rsd.NettoCzyBrutto = cbCzyBrutto.SelectedIndex
        If rsTyp.Rodzaj = 1 Then
            rsd.Otrzymano = txtWplyw.Text
            rsd.NrDokDostawcy = txtDokDostawcy.Text
        End If

        If IdZamowienie > 0 Then
            rsd.IsKoncowa = 1
            rsd.IdZam = IdZamowienie
        End If

        rsd.Netto_cal = mNetto_cal
        rsd.Brutto_cal = mBrutto_cal

        ' After Nowy the header is looked up again by its name to obtain the new Id.
        rsd.Nowy()
        rsd.Nazwa = rsn.Nazwa
        rsd.CzyJest()
        Dim sql As String

        ' Writes the new correction's id into the korekta column of the loaded document.
        sql = "update dok set korekta='" & rsd.Id & "' "
        sql = sql & " where id=" & m_Id
        mBaza.wykonajSQL(sql)
        idD = rsd.Id

        ' Positions are written only when the lookup returned an id above zero.
        If idD > 0 Then
            For i As Long = 0 To tTabela.Rows.Count - 1            'zapisywanie pozycji
                rsp.IDTow = grid.Item(i, 0)
                rsp.Vatw = grid.Item(i, 1)
                rsp.Nazwa = grid.Item(i, 3)
                rsp.Indeks = grid.Item(i, 4)
                rsp.Ilosc = grid.Item(i, 5)
                rsp.JM = grid.Item(i, 6)
                rsp.Rabat = grid.Item(i, 10)
                rsp.NazwaVat = grid.Item(i, 9)

                ' Currency, net entry: foreign net values come from columns 7 and 13, gross is net
                ' × (1 + rate), and the local copies are each multiplied by Kurs and rounded to
                ' two decimals.
                If mCzyWalutowy = True Then
                    If cbCzyBrutto.SelectedIndex = 0 Then
                        rsp.Cena_waluta = grid.Item(i, 7)
                        rsp.Netto_waluta = grid.Item(i, 13)
                        rsp.Cenab_waluta = grid.Item(i, 7) * (1 + grid.Item(i, 1))
                        rsp.Brutto_waluta = grid.Item(i, 13) * (1 + grid.Item(i, 1))

                        rsp.Cena = Format(grid.Item(i, 7) * txtKurs.Text, "0.00")
                        rsp.Netto = Format(grid.Item(i, 13) * txtKurs.Text, "0.00")
                        rsp.Cenab = Format((grid.Item(i, 7) * (1 + grid.Item(i, 1))) * txtKurs.Text, "0.00")
                        rsp.Brutto = Format((grid.Item(i, 13) * (1 + grid.Item(i, 1))) * txtKurs.Text, "0.00")
                    Else
                        ' Currency, gross entry: net is recovered as round(gross / (1 + rate)).
                        ' Example: 123.00 at 0.23 gives 100.00, and with Kurs 4.00 the local gross
                        ' is 492.00.
                        rsp.Cena_waluta = Format(grid.Item(i, 8) / (1 + grid.Item(i, 1)), "0.00")
                        rsp.Netto_waluta = Format(grid.Item(i, 14) / (1 + grid.Item(i, 1)), "0.00")
                        rsp.Cenab_waluta = grid.Item(i, 8)
                        rsp.Brutto_waluta = grid.Item(i, 14)

                        rsp.Cena = Format((grid.Item(i, 8) / (1 + grid.Item(i, 1))) * txtKurs.Text, "0.00")
                        rsp.Netto = Format((grid.Item(i, 14) / (1 + grid.Item(i, 1))) * txtKurs.Text, "0.00")
                        rsp.Cenab = Format(grid.Item(i, 8) * txtKurs.Text, "0.00")
                        rsp.Brutto = Format(grid.Item(i, 14) * txtKurs.Text, "0.00")
                    End If
                Else
                    rsp.Cena_waluta = 0
                    rsp.Netto_waluta = 0
                    rsp.Cenab_waluta = 0
                    rsp.Brutto_waluta = 0

                    If cbCzyBrutto.SelectedIndex = 0 Then
                        rsp.Cena = grid.Item(i, 7)
                        rsp.Netto = grid.Item(i, 13)
                        rsp.Cenab = grid.Item(i, 7) * (1 + grid.Item(i, 1))
                        rsp.Brutto = grid.Item(i, 13) * (1 + grid.Item(i, 1))
                    Else
                        rsp.Cena = Format(grid.Item(i, 8) / (1 + grid.Item(i, 1)), "0.00")
                        rsp.Netto = Format(grid.Item(i, 14) / (1 + grid.Item(i, 1)), "0.00")
                        rsp.Cenab = grid.Item(i, 8)
                        rsp.Brutto = grid.Item(i, 14)
                    End If
                    ' Purchase fields are filled only for domestic documents; the net purchase
                    ' price is round(column 17 / (1 + rate)).
                    If mCzyMarza = True Then
                        rsp.Brutto_zakup = grid.Item(i, 18)
                        rsp.Cenab_zakup = grid.Item(i, 17)
                        rsp.Cena_zakup = Format((grid.Item(i, 17) / (1 + grid.Item(i, 1))), "0.00")

                    Else
                        rsp.Brutto_zakup = 0
                        rsp.Cenab_zakup = 0
                        rsp.Cena_zakup = 0
                    End If

                End If

                rsp.NrDok = idD
                rsp.Pkwiu = grid.Item(i, 15)
                ' Column 16 and the old quantity are carried over so the stored position keeps its
                ' link to the original position and its quantity before correction.
                rsp.Korekta = grid.Item(i, 16)
                rsp.Ilosc_old = grid.Item(i, 19)
                ' Nowy gets the type's Rodzaj and Stan plus the corrected document's id.
                rsp.Nowy(rsTyp.Rodzaj, rsTyp.Stan, m_Id)
            Next
        End If

        ' VAT records are written after all positions exist.
        Dim zapisywanie_vat As New cZapiszVat
        zapisywanie_vat.ZapiszVat(mBaza, idD, Typ)

        ' The order adjustment through PoprawVat applies only to domestic documents tied to an
        ' order; currency documents leave early. Exceptions are ignored.
        Try
            If mCzyWalutowy = True Then Exit Sub
            If IdZamowienie > 0 Then
                zapisywanie_vat.PoprawVat(mBaza, idD, idD, Convert.ToDecimal(txtBrutto.Text.Replace(" " & "zł", "")))
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Rewrites the loaded correction m_Id: the header is updated and all its positions are
    ''' replaced by the current grid rows, followed by VAT recording. It keeps the number, name and
    ''' customer data captured by WpiszDokument instead of reading them again.
    ''' </summary>
    Public Sub Zapisz()
        Dim rsp As New cPozycja(mBaza)                          'Wypełnianie danych w pozycjach
        Dim rsd As New cDok(mBaza)                              ' baza dokumentow
        Dim rsTyp As New cTypDok(mBaza)

        ' Number and name are kept as loaded, so an update never draws a new number.
        rsd.Id = m_Id
        rsd.Nr = mNumeracja
        rsd.Nazwa = txtNrDok.Text
        If Me.mCzyWalutowy = True Then
            rsd.Brutto = Replace(txtBrutto.Text, " " & txtWaluta.Text, "") * CDec(txtKurs.Text)
            rsd.Brutto_waluta = CDec(Replace(txtBrutto.Text, " " & txtWaluta.Text, ""))
        Else
            rsd.Brutto = CDec(Replace(txtBrutto.Text, " " & "zł", ""))
        End If
        rsd.IdK = idK
        rsd.KodK = txtKod.Text
        ' These values come from fields filled by WpiszDokument, so Zapisz depends on it having
        ' run first.
        rsd.KodPoczt = mKodPoczt
        rsd.Miasto = mMiejscowosc
        rsd.Miejsce = mFirmaMiejscowosc
        rsd.NazwaK = txtNazwa.Text

        If mCzyWalutowy = True Then
            rsd.Netto = Replace(txtNetto.Text, " " & txtWaluta.Text, "") * CDec(txtKurs.Text)
            rsd.Netto_waluta = CDec(Replace(txtNetto.Text, " " & txtWaluta.Text, ""))
        Else
            rsd.Netto = CDec(Replace(txtNetto.Text, " " & "zł", ""))
        End If

        rsd.Nip = txtNip.Text
        rsd.Pesel = mPesel
        rsd.Opis = txtOpis.Text
        rsd.Osoba = txtOsoba.Text
        rsd.Platnosc = cbPlatnosc.Text
        rsd.Sprz = txtDataSp.Text
        rsd.Termin = txtTermin.Text
        rsd.Typ = Typ
        rsd.Aktualizacja = Now
        rsd.Przyczyna = txtZmiana.Text
        rsd.Ulica = mUlica

        rsd.Vat = CDec(Replace(txtVat.Text, " " & "zł", ""))
        rsd.Wyst = txtDataWy.Text
        rsd.Wystawil = cbWystawiajacy.Text


        rsTyp.CzyJest(Typ)
        If rsTyp.Skrot = "KWDT" Or rsTyp.Skrot = "KFVW" Or rsTyp.Skrot = "KRAW" Then
            rsd.Kurs = txtKurs.Text
            rsd.Zdnia = txtZdnia.Text
        End If

        If mCzyWalutowy = True Then
            rsd.Zaplacono = Format(txtZaplacono.Text * txtKurs.Text, "0.00")
        Else
            rsd.Zaplacono = CDec(txtZaplacono.Text)
        End If

        rsd.Zaplacony = cbZaplacone.Checked
        ' The link to the corrected document is kept as loaded.
        rsd.Skorygowany = idKorekta
        rsd.Aktualizacja = Now


        rsd.BezTerminu = chbBezTerminu.Checked
        rsd.BezKursu = cbBezKursu.Checked
        rsd.Bank = cbBank.SelectedIndex
        If mCzyMarza = True Then
            rsd.Marza = cbMarza.SelectedIndex + 1
        End If

        If mCzyMarza = True Then
            rsd.Brutto_zakup = mBrutto_zakup
            rsd.Netto_zakup = mNetto_zakup
        Else
            rsd.Brutto_zakup = 0
            rsd.Netto_zakup = 0
        End If

        If rsTyp.Rodzaj = 1 Then
            rsd.Otrzymano = txtWplyw.Text
            rsd.NrDokDostawcy = txtDokDostawcy.Text
        End If

        rsd.Mc = cbxMc.Checked
        rsd.NettoCzyBrutto = cbCzyBrutto.SelectedIndex
        rsd.Netto_cal = mNetto_cal
        rsd.Brutto_cal = mBrutto_cal

        If IdZamowienie > 0 Then
            rsd.IsKoncowa = 1
            rsd.IdZam = IdZamowienie
        End If

        ' Order matters: the header is corrected first, then every stored position of m_Id is
        ' deleted, and the loop below inserts the grid rows again.
        rsd.Popraw(m_Id)
        rsp.Usun(Me.m_Id)            ' Usuwanie pozycji i tworzenie nowych.
        For i As Long = 0 To tTabela.Rows.Count - 1            'zapisywanie pozycji
            rsp.IDTow = grid.Item(i, 0)
            rsp.Vatw = grid.Item(i, 1)
            rsp.Nazwa = grid.Item(i, 3)
            rsp.Indeks = grid.Item(i, 4)
            rsp.Ilosc = grid.Item(i, 5)
            rsp.JM = grid.Item(i, 6)
            rsp.Rabat = grid.Item(i, 10)
            rsp.NazwaVat = grid.Item(i, 9)

            If mCzyWalutowy = True Then
                If cbCzyBrutto.SelectedIndex = 0 Then
                    rsp.Cena_waluta = grid.Item(i, 7)
                    rsp.Netto_waluta = grid.Item(i, 13)
                    rsp.Cenab_waluta = grid.Item(i, 7) * (1 + grid.Item(i, 1))
                    rsp.Brutto_waluta = grid.Item(i, 13) * (1 + grid.Item(i, 1))

                    rsp.Cena = Format(grid.Item(i, 7) * txtKurs.Text, "0.00")
                    rsp.Netto = Format(grid.Item(i, 13) * txtKurs.Text, "0.00")
                    rsp.Cenab = Format((grid.Item(i, 7) * (1 + grid.Item(i, 1))) * txtKurs.Text, "0.00")
                    rsp.Brutto = Format((grid.Item(i, 13) * (1 + grid.Item(i, 1))) * txtKurs.Text, "0.00")
                Else
                    rsp.Cena_waluta = Format(grid.Item(i, 8) / (1 + grid.Item(i, 1)), "0.00")
                    rsp.Netto_waluta = Format(grid.Item(i, 14) / (1 + grid.Item(i, 1)), "0.00")
                    rsp.Cenab_waluta = grid.Item(i, 8)
                    rsp.Brutto_waluta = grid.Item(i, 14)

                    rsp.Cena = Format((grid.Item(i, 8) / (1 + grid.Item(i, 1))) * txtKurs.Text, "0.00")
                    rsp.Netto = Format((grid.Item(i, 14) / (1 + grid.Item(i, 1))) * txtKurs.Text, "0.00")
                    rsp.Cenab = Format(grid.Item(i, 8) * txtKurs.Text, "0.00")
                    rsp.Brutto = Format(grid.Item(i, 14) * txtKurs.Text, "0.00")
                End If
            Else
                rsp.Cena_waluta = 0
                rsp.Netto_waluta = 0
                rsp.Cenab_waluta = 0
                rsp.Brutto_waluta = 0

                If cbCzyBrutto.SelectedIndex = 0 Then
                    rsp.Cena = grid.Item(i, 7)
                    rsp.Netto = grid.Item(i, 13)
                    rsp.Cenab = grid.Item(i, 7) * (1 + grid.Item(i, 1))
                    rsp.Brutto = grid.Item(i, 13) * (1 + grid.Item(i, 1))
                Else
                    rsp.Cena = Format(grid.Item(i, 8) / (1 + grid.Item(i, 1)), "0.00")
                    rsp.Netto = Format(grid.Item(i, 14) / (1 + grid.Item(i, 1)), "0.00")
                    rsp.Cenab = grid.Item(i, 8)
                    rsp.Brutto = grid.Item(i, 14)
                End If
                If mCzyMarza = True Then
                    rsp.Brutto_zakup = grid.Item(i, 18)
                    rsp.Cenab_zakup = grid.Item(i, 17)
                    rsp.Cena_zakup = Format((grid.Item(i, 17) / (1 + grid.Item(i, 1))), "0.00")

                Else
                    rsp.Brutto_zakup = 0
                    rsp.Cenab_zakup = 0
                    rsp.Cena_zakup = 0
                End If

            End If

            rsp.NrDok = m_Id
            rsp.Pkwiu = grid.Item(i, 15)
            rsp.Korekta = grid.Item(i, 16)
            rsp.Ilosc_old = grid.Item(i, 19)
            rsp.Nowy(rsTyp.Rodzaj, rsTyp.Stan, m_Id)
        Next


        Dim zapisywanie_vat As New cZapiszVat
        zapisywanie_vat.ZapiszVat(mBaza, m_Id, Typ)

        Try
            If mCzyWalutowy = True Then Exit Sub
            If IdZamowienie > 0 Then
                zapisywanie_vat.PoprawVat(mBaza, m_Id, m_Id, Convert.ToDecimal(txtBrutto.Text.Replace(" " & "zł", "")))
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Adds up the totals of document id and of every earlier document reached through Skorygowany
    ''' links into the ByRef accumulators. The parameters share names with the class fields and
    ''' shadow them here. Example: for a chain C1 → F, it adds C1's and F's amounts.
    ''' </summary>
    Private Sub SumujKorekty(ByVal id As Long, ByRef korNetto As Decimal, ByRef korBrutto As Decimal, ByRef korVat As Decimal, ByRef moldKurs As Decimal)
        Dim rsd As New cDok(mBaza)
        rsd.CzyJest(id)
        If mCzyWalutowy = False Then
            korNetto = korNetto + rsd.Netto
            korBrutto = korBrutto + rsd.Brutto
            ' moldKurs is overwritten on each step, so it ends holding 1, or the Kurs of the last
            ' document in the chain.
            moldKurs = 1
        Else
            korNetto = korNetto + rsd.Netto_waluta
            korBrutto = korBrutto + rsd.Brutto_waluta
            moldKurs = rsd.Kurs
        End If
        korVat = korVat + rsd.Vat

        ' The recursion stops only at a document whose Skorygowany is not positive.
        If rsd.Skorygowany > 0 Then SumujKorekty(rsd.Skorygowany, korNetto, korBrutto, korVat, moldKurs)
    End Sub

    ''' <summary>
    ''' Fills the form from document m_Id. It sets header fields, the currency, margin and supplier
    ''' layouts, the bank list and the grid rows, then sets the kor* baseline and moldKurs and
    ''' finishes with Przelicz. StylTabeli and NoweDane run first, before the grid styles and rows
    ''' below are used.
    ''' </summary>
    Protected Overrides Sub WpiszDokument()
        StylTabeli()
        NoweDane()
        Dim rsD As cDok                                         'rekord z naglowkiem
        Dim rsp1 As cPozycja                                    'rekord z pozycjami właściwymi
        Dim rsF As cFirma                                       'rekord z firma
        Dim pozycja As Long
        Dim tmp As New DataGridTableStyle
        Dim bruttoL As Decimal = 0
        Dim nettoL As Decimal = 0
        Dim vatL As Decimal = 0

        rsD = New cDok(mBaza)
        rsD.CzyJest(m_Id)
        txtNrDok.Text = rsD.Nazwa
        mNumeracja = rsD.Nr
        ' These branches use mCzyWalutowy as it stands on entry; the type check further down is
        ' what sets it True for currency types.
        If Me.mCzyWalutowy = False Then
            txtBrutto.Text = rsD.Brutto
        Else
            txtBrutto.Text = rsD.Brutto_waluta
        End If
        idK = rsD.IdK
        txtKod.Text = rsD.KodK
        mKodPoczt = rsD.KodPoczt
        mMiejscowosc = rsD.Miasto
        mFirmaMiejscowosc = rsD.Miejsce
        txtNazwa.Text = rsD.NazwaK

        If mCzyWalutowy = False Then
            txtNetto.Text = rsD.Netto
        Else
            txtNetto.Text = rsD.Netto_waluta
        End If

        txtNip.Text = rsD.Nip
        mPesel = rsD.Pesel
        txtOpis.Text = rsD.Opis
        txtOsoba.Text = rsD.Osoba
        cbxMc.Checked = rsD.Mc
        ' An existing correction being edited keeps its dates, payment, paid flag and reason. A
        ' fresh correction gets today's dates, "Gotówka", an unpaid state and an empty reason,
        ' which ZapiszKlik forces the user to fill.
        If rsD.Skorygowany <> 0 And mK_K = False Then
            cbPlatnosc.Text = rsD.Platnosc
            txtDataSp.Text = rsD.Sprz
            txtTermin.Text = rsD.Termin
            txtDataWy.Text = rsD.Wyst
            cbZaplacone.Checked = rsD.Zaplacony
            txtZmiana.Text = rsD.Przyczyna
        Else
            txtDataSp.Text = Now.Date
            txtDataWy.Text = Now.Date
            txtTermin.Text = Now.Date
            cbPlatnosc.Text = "Gotówka"
            cbZaplacone.Checked = False
            txtZmiana.Text = ""

        End If
        ' The entry mode is taken from the document, and cbCzyBrutto is then disabled so Przelicz
        ' and the save methods always work in that mode.
        cbCzyBrutto.SelectedIndex = rsD.NettoCzyBrutto


        tmp = grid.TableStyles(0)
        Dim tmpStyl2 As New DataGridLabelColumn

        Dim tmpL As DataGridLabelColumn
        Dim tmpLN As DataGridLabelColumn
        Dim tmpLZP As DataGridLabelColumn
        ' Net mode shows columns 7 and 11 at width 100 and hides 8 and 12 with width 0; gross mode
        ' does the reverse.
        If cbCzyBrutto.SelectedIndex = 0 Then
            tmpStyl2 = CType(tmp.GridColumnStyles(11), DataGridLabelColumn)
            tmpStyl2.Width = 100
            tmpLN = CType(tmp.GridColumnStyles(12), DataGridLabelColumn)
            tmpLN.Width = 0

            tmpL = CType(tmp.GridColumnStyles(7), DataGridLabelColumn)
            tmpL.Width = 100
            tmpLZP = CType(tmp.GridColumnStyles(8), DataGridLabelColumn)
            tmpLZP.Width = 0
        Else
            tmpStyl2 = CType(tmp.GridColumnStyles(11), DataGridLabelColumn)
            tmpStyl2.Width = 0
            tmpLN = CType(tmp.GridColumnStyles(12), DataGridLabelColumn)
            tmpLN.Width = 100
            tmpL = CType(tmp.GridColumnStyles(7), DataGridLabelColumn)
            tmpL.Width = 0
            tmpLZP = CType(tmp.GridColumnStyles(8), DataGridLabelColumn)
            tmpLZP.Width = 100
        End If

        cbCzyBrutto.Enabled = False
        Typ = rsD.Typ
        Dim rsT As New cTypDok(mBaza)
        rsT.CzyJest(Typ)
        ' Types with Rodzaj 1 show the supplier fields and hide the rate controls; for FZ the
        ' supplier controls are moved to fixed x positions.
        If rsT.Rodzaj = 1 Then
            txtWplyw.Text = rsD.Otrzymano
            txtDokDostawcy.Text = rsD.NrDokDostawcy
            lblkurs.Visible = False
            txtKurs.Visible = False
            lblZDnia.Visible = False
            txtZdnia.Visible = False
            If Typ = JakiTyp("FZ") Then
                lDokDostawcy.Location = New Point(572, lDokDostawcy.Location.Y)
                txtDokDostawcy.Location = New Point(680, txtDokDostawcy.Location.Y)
            End If
        End If
        ' Defaults for every non-currency type: rate 1, so the CDec(txtKurs.Text) calls and
        ' moldKurs comparisons in Przelicz still have a value.
        moldKurs = 1
        txtKurs.Text = 1

        ' Only these short codes switch the form into currency mode and take the rate, date and
        ' currency from the header.
        If rsT.Skrot = "WDT" Or rsT.Skrot = "KWDT" Or rsT.Skrot = "FVW" Or rsT.Skrot = "KFVW" Or rsT.Skrot = "KRAW" Or rsT.Skrot = "RAW" Then
            txtWaluta.Text = rsD.Waluta
            txtKurs.Text = rsD.Kurs
            moldKurs = rsD.Kurs
            txtZdnia.Text = rsD.Zdnia
            mCzyWalutowy = True
            lblkurs.Visible = True
            txtKurs.Visible = True
            lblZDnia.Visible = True
            txtZdnia.Visible = True
        End If

        ' A Marza value that gives an index outside the list is ignored; the margin controls stay
        ' hidden either way.
        If mCzyMarza = True Then
            Try
                cbMarza.SelectedIndex = rsD.Marza - 1
            Catch
            End Try

            lblMarza.Visible = False
            cbMarza.Visible = False
        End If

        cbBezKursu.Visible = False
        mUlica = rsD.Ulica
        txtVat.Text = rsD.Vat
        rsF = New cFirma(mBaza)
        cbWystawiajacy.Text = rsD.Wystawil
        chbBezTerminu.Checked = rsD.BezTerminu
        cbBezKursu.Checked = rsD.BezKursu

        ' Decides the save path later: 0 means a new correction is created on save.
        idKorekta = rsD.Skorygowany

        ' A fresh correction starts with nothing paid. An existing one shows its stored amount,
        ' converted back to foreign units by the header's Kurs for currency documents.
        If idKorekta = 0 Then
            txtZaplacono.Text = 0
        Else
            If mCzyWalutowy = True Then
                txtZaplacono.Text = Format(rsD.Zaplacono / rsD.Kurs, "0.00")
            Else
                txtZaplacono.Text = rsD.Zaplacono
            End If
        End If

        rsF.Odswierz()
        Try
            ' Entry 0 is always added from rsF.Bank; entries 1 to 5 only when their text is
            ' non-empty. Failures while building the list are ignored.
            Dim bankList As New ArrayList
            bankList.Add(New ListValues(rsF.Bank, 0))
            If rsF.Bank1 <> "" Then bankList.Add(New ListValues(rsF.Bank1, 1))
            If rsF.Bank2 <> "" Then bankList.Add(New ListValues(rsF.Bank2, 2))
            If rsF.Bank3 <> "" Then bankList.Add(New ListValues(rsF.Bank3, 3))
            If rsF.Bank4 <> "" Then bankList.Add(New ListValues(rsF.Bank4, 4))
            If rsF.Bank5 <> "" Then bankList.Add(New ListValues(rsF.Bank5, 5))
            cbBank.DataSource = bankList
            cbBank.DisplayMember = "LongName"
            cbBank.ValueMember = "ShortName"
        Catch
        End Try
        ' An index the list cannot accept falls back to the first entry.
        Try
            cbBank.SelectedIndex = rsD.Bank
        Catch
            cbBank.SelectedIndex = 0
        End Try

        ' Only documents flagged IsKoncowa take their order id, which Przelicz and the save
        ' methods use for advance-payment handling.
        If rsD.IsKoncowa = 1 Then
            IdZamowienie = rsD.IdZam
        End If

        ' Reads each stored position of m_Id into a new table row numbered from 1.
        rsp1 = New cPozycja(mBaza)
        rsp1.NrDok = m_Id
        rsp1.CzyJest()
        pozycja = 1
        Do While rsp1.CzyKoniec = False
            Dim VRow As DataRow = tTabela.NewRow
            VRow("lp") = pozycja
            VRow("id") = rsp1.IDTow
            VRow("v") = rsp1.Vatw
            VRow("nazwa") = rsp1.Nazwa
            VRow("kod") = rsp1.Indeks
            VRow("ilosc") = rsp1.Ilosc
            ' In net mode the line value columns are not filled here; Przelicz rebuilds columns 13
            ' and 14 from price and quantity in any case.
            If cbCzyBrutto.SelectedIndex = 0 Then
                If mCzyWalutowy = False Then
                    VRow("cena") = Format(rsp1.Cena, mDanePodstawowe.Maska)
                    VRow("cenab") = Format(rsp1.Cenab, mDanePodstawowe.Maska)
                Else
                    VRow("cena") = Format(rsp1.Cena_waluta, mDanePodstawowe.Maska)
                    VRow("cenab") = Format(rsp1.Cenab_waluta, mDanePodstawowe.Maska)
                End If
                VRow("jm") = rsp1.Jm
                VRow("rabat") = Format(rsp1.Rabat, "0.0000")
                VRow("vat") = rsp1.NazwaVat
                ' Selling price = price × (1 - Rabat / 100). Example: Cena 50.00 with Rabat 10
                ' gives 45.00.
                If rsp1.Rabat <> 0 Then
                    If mCzyWalutowy = False Then
                        VRow("sprz") = Format(rsp1.Cena * (1 - (rsp1.Rabat / 100)), mDanePodstawowe.Maska)
                        VRow("sprzb") = Format(rsp1.Cenab * (1 - (rsp1.Rabat / 100)), mDanePodstawowe.Maska)
                    Else
                        VRow("sprz") = Format(rsp1.Cena_waluta * (1 - (rsp1.Rabat / 100)), mDanePodstawowe.Maska)
                        VRow("sprzb") = Format(rsp1.Cenab_waluta * (1 - (rsp1.Rabat / 100)), mDanePodstawowe.Maska)
                    End If
                Else
                    If mCzyWalutowy = False Then
                        VRow("sprz") = Format(rsp1.Cena, mDanePodstawowe.Maska)
                        VRow("sprzb") = Format(rsp1.Cenab, mDanePodstawowe.Maska)
                    Else
                        VRow("sprz") = Format(rsp1.Cena_waluta, mDanePodstawowe.Maska)
                        VRow("sprzb") = Format(rsp1.Cenab_waluta, mDanePodstawowe.Maska)
                    End If
                End If
                If mCzyWalutowy = False Then
                    VRow("cena") = Format(rsp1.Cena, mDanePodstawowe.Maska)
                    VRow("cenab") = Format(rsp1.Cenab, mDanePodstawowe.Maska)
                Else
                    VRow("cena") = Format(rsp1.Cena_waluta, mDanePodstawowe.Maska)
                    VRow("cenab") = Format(rsp1.Cenab_waluta, mDanePodstawowe.Maska)
                End If
            Else
                If mCzyWalutowy = False Then
                    VRow("cena") = Format(rsp1.Cena, mDanePodstawowe.Maska)
                    VRow("cenab") = Format(rsp1.Cenab, mDanePodstawowe.Maska)
                Else
                    VRow("cena") = Format(rsp1.Cena_waluta, mDanePodstawowe.Maska)
                    VRow("cenab") = Format(rsp1.Cenab_waluta, mDanePodstawowe.Maska)
                End If
                VRow("jm") = rsp1.Jm
                VRow("rabat") = Format(rsp1.Rabat, "0.0000")
                VRow("vat") = rsp1.NazwaVat
                If rsp1.Rabat <> 0 Then
                    If mCzyWalutowy = False Then

                        VRow("sprzb") = Format(rsp1.Cenab * (1 - (rsp1.Rabat / 100)), mDanePodstawowe.Maska)
                        VRow("sprz") = Format(rsp1.Cena * (1 - (rsp1.Rabat / 100)), mDanePodstawowe.Maska)
                    Else
                        VRow("sprz") = Format(rsp1.Cena_waluta * (1 - (rsp1.Rabat / 100)), mDanePodstawowe.Maska)
                        VRow("sprzb") = Format(rsp1.Cenab_waluta * (1 - (rsp1.Rabat / 100)), mDanePodstawowe.Maska)
                    End If
                Else
                    If mCzyWalutowy = False Then
                        VRow("sprzb") = Format(rsp1.Cenab, mDanePodstawowe.Maska)
                        VRow("sprz") = Format(rsp1.Cena, mDanePodstawowe.Maska)
                    Else
                        VRow("sprzb") = Format(rsp1.Cenab_waluta, mDanePodstawowe.Maska)
                        VRow("sprz") = Format(rsp1.Cena_waluta, mDanePodstawowe.Maska)
                    End If

                End If
                ' Gross mode loads the stored line values in the currency that matches the
                ' document.
                If mCzyWalutowy = False Then
                    VRow("wartosc") = Format(rsp1.Netto, mDanePodstawowe.Maska)
                    VRow("wartoscb") = Format(rsp1.Brutto, mDanePodstawowe.Maska)
                Else
                    VRow("wartosc") = Format(rsp1.Netto_waluta, mDanePodstawowe.Maska)
                    VRow("wartoscb") = Format(rsp1.Brutto_waluta, mDanePodstawowe.Maska)
                End If


            End If

            ' Sums the loaded positions, used as the baseline in source mode. Domestic VAT is
            ' gross minus net; currency VAT is net × Kurs × rate in local money.
            If mCzyWalutowy = False Then
                bruttoL = bruttoL + Format(rsp1.Brutto, "0.00")
                nettoL = nettoL + Format(rsp1.Netto, "0.00")
                vatL = vatL + Format(rsp1.Brutto - rsp1.Netto, "0.00")
            Else
                bruttoL = bruttoL + Format(rsp1.Brutto_waluta, "0.00")
                nettoL = nettoL + Format(rsp1.Netto_waluta, "0.00")
                vatL = vatL + CDec(Format(rsp1.Netto_waluta * CDec(txtKurs.Text) * rsp1.Vatw, "0.00"))
            End If


            VRow("pkwiu") = rsp1.Pkwiu
            ' When editing an existing correction, its stored korekta and old quantity are kept.
            ' For a fresh correction, column 16 gets the source position's Id and the old quantity
            ' its current quantity, so Przelicz adds these rows as long as the Id is positive.
            If rsD.Skorygowany <> 0 And mK_K = False Then
                VRow("korekta") = rsp1.Korekta
                VRow("ilosc_old") = rsp1.Ilosc_old
            Else
                VRow("korekta") = rsp1.Id
                VRow("ilosc_old") = rsp1.Ilosc
            End If

            ' Purchase columns are always present; non-margin documents get zeros so the grid
            ' indices 17 and 18 stay valid.
            If mCzyMarza = True Then
                VRow("cenab_zakup") = Format(rsp1.Cenab_zakup, mDanePodstawowe.Maska)
                VRow("brutto_zakup") = Format(rsp1.Brutto_zakup, mDanePodstawowe.Maska)
            Else
                VRow("cenab_zakup") = 0
                VRow("brutto_zakup") = 0
            End If

            tTabela.Rows.Add(VRow)
            rsp1.Nastepny()
            pozycja = pozycja + 1
        Loop

        btUsun.Enabled = True
        btZmien.Enabled = True

        txtDataSp.Enabled = True
        txtDataWy.Enabled = True
        txtTermin.Enabled = True
        cbPlatnosc.Enabled = True
        btDodaj.Enabled = True

        ' Default baseline is the loaded header's totals, in foreign units for currency documents,
        ' with VAT always in local money.
        If Me.mCzyWalutowy = False Then
            korNetto = rsD.Netto
            korBrutto = rsD.Brutto
        Else
            korNetto = rsD.Netto_waluta
            korBrutto = rsD.Brutto_waluta
        End If
        korVat = rsD.Vat

        ' When editing an existing correction, the baseline becomes the SumujKorekty total of the
        ' chain before it, and moldKurs is reset along that chain. In source mode the sums of the
        ' loaded positions are used instead.
        If mK_K = False Then
            If rsD.Skorygowany > 0 Then
                nettoL = 0
                vatL = 0
                bruttoL = 0
                If rsD.Skorygowany > 0 Then Call SumujKorekty(rsD.Skorygowany, nettoL, bruttoL, vatL, moldKurs)
                korNetto = nettoL
                korBrutto = bruttoL
                korVat = vatL
            End If
        Else
            korNetto = nettoL
            korBrutto = bruttoL
            korVat = vatL
        End If

        ' Przelicz runs last, once the grid, moldKurs and the kor* fields are all set.
        Me.Przelicz()
        txtDataSp.Focus()
    End Sub

End Class
