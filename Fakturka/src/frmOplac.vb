''' <summary>
''' Records a payment against the single document whose id is passed in, showing its outstanding
''' amount in lDo and the amount left after the entered payment in lPo. Load reads the document and
''' its type, and decides which buttons and fields to show. The text-box events and lDo_Click redo
''' the same lDo minus entry calculation. btKasa either adds the payment to the document's paid
''' total through a direct SQL update, or, like btBank, creates a numbered cash or bank finance
''' record plus a position that links it to the document. Each button handler ends by closing the
''' form, and a zero or non-numeric entry closes it without writing anything.
''' </summary>
Public Class frmOplac
    ''' <summary>
    ''' Database handle passed to every business object this form constructs.
    ''' </summary>
    Friend mBaza As cBaza
    ''' <summary>
    ''' Id of the document being paid. Load closes the form when it is 0.
    ''' </summary>
    Private iddok As Integer
    ''' <summary>
    ''' True only when the document's Kurs is neither 0 nor 1. Set in Load together with kurs.
    ''' </summary>
    Private czyWalutowy As Boolean
    Private kurs As Decimal
    ''' <summary>
    ''' Document gross cached in Load. btKasa compares the new paid total against it to decide
    ''' whether the document is fully paid.
    ''' </summary>
    Private Brutto As Decimal
  
    Private mZaplacono As Decimal
    Friend Glo

    ''' <summary>
    ''' The string id is converted to Integer when it is assigned to iddok, so a non-numeric id
    ''' raises an error here.
    ''' </summary>
    Public Sub New(ByVal baza As cBaza, ByVal id As String, ByVal gl As Object)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Glo = gl
        iddok = id

        mBaza = baza

        ' Add any initialization after the InitializeComponent() call.
    End Sub

    ''' <summary>
    ''' Unparsable text on either side counts as 0. Example: lDo 150.00 and an entry of 40 give lPo
    ''' 110.00.
    ''' </summary>
    Private Sub txtZaplacono_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtZaplacono.TextChanged
        Dim pozostalo, wplata As Decimal

        Try
            wplata = CDec(txtZaplacono.Text)
        Catch
            wplata = 0
        End Try

        Try
            pozostalo = CDec(lDo.Text)
        Catch
            pozostalo = 0
        End Try
        lPo.Text = Format(pozostalo - wplata, "0.00")
    End Sub

    ''' <summary>
    ''' Repeats the TextChanged calculation when focus leaves the box.
    ''' </summary>
    Private Sub txtZaplacono_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtZaplacono.Leave
        Dim pozostalo, wplata As Decimal

        Try
            wplata = CDec(txtZaplacono.Text)
        Catch
            wplata = 0
        End Try

        Try
            pozostalo = CDec(lDo.Text)
        Catch
            pozostalo = 0
        End Try
        lPo.Text = Format(pozostalo - wplata, "0.00")
    End Sub

    ''' <summary>
    ''' Accepts only digits, minus, the Przecinek separator and backspace (8), and rejects a second
    ''' separator or a second minus. Enter (13) is swallowed and moves focus to btKasa. A minus can
    ''' be typed at any position, and text such as 5- then fails CDec and counts as 0.
    ''' </summary>
    Private Sub txtZaplacono_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtZaplacono.KeyPress
        If (e.KeyChar = "-" Or e.KeyChar >= "0" And e.KeyChar <= "9" Or e.KeyChar = Przecinek Or Asc(e.KeyChar) = 8) Then
            ' InStr returns the match position, which is nonzero when the character is already
            ' present. A bitwise And with True (-1) keeps that nonzero, so the test acts as a
            ' Boolean.
            If InStr(txtZaplacono.Text, Przecinek) And (e.KeyChar = Przecinek) Then e.Handled = True
            If InStr(txtZaplacono.Text, "-") And (e.KeyChar = "-") Then e.Handled = True
        ElseIf Asc(e.KeyChar) = 13 Then
            e.Handled = True
            btKasa.Focus()
        Else
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Same recalculation again after each key is released.
    ''' </summary>
    Private Sub txtZaplacono_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtZaplacono.KeyUp
        Dim pozostalo, wplata As Decimal

        Try
            wplata = CDec(txtZaplacono.Text)
        Catch
            wplata = 0
        End Try

        Try
            pozostalo = CDec(lDo.Text)
        Catch
            pozostalo = 0
        End Try
        lPo.Text = Format(pozostalo - wplata, "0.00")
    End Sub

    ''' <summary>
    ''' Writes only when Zakupy is 1. In every case the form closes at Dalej.
    ''' </summary>
    Private Sub btBank_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btBank.Click
        If Not IsNumeric(Me.txtZaplacono.Text) OrElse CDec(Me.txtZaplacono.Text) = 0 Then
            GoTo Dalej
        End If


        If Zakupy = 1 Then  'nie pisz w bazie dla sprzedaży
            Dim objDok As New cDok(Me.mBaza)
            objDok.CzyJest(CLng(Me.iddok))


            Dim objFin As cFinanse
            Dim objFPoz As cFinansePoz
            Dim objFir As cFirma
            Dim objKontrahent As cKontrahent
            Dim objNum As cNumeracja

            Dim ListaRod, FS As Integer
            Dim rodzaj As String
            Dim typBW, typBP As cTypDok

            typBP = New cTypDok(Me.mBaza)
            typBP.CzyJest(objDok.Typ)

            typBW = New cTypDok(Me.mBaza)
            typBW.CzyJest(objDok.Typ)

            ListaRod = typBW.Rodzaj

            ' Type Rodzaj 0 maps a negative entry to BW and anything else to BP, and any other
            ' Rodzaj reverses this. Example: Rodzaj 1 with an entry of 50 gives BW.
            If typBW.Rodzaj = 0 Then
                If CDbl(txtZaplacono.Text) < 0 Then
                    rodzaj = "BW"
                Else
                    rodzaj = "BP"
                End If
            Else
                If CDbl(txtZaplacono.Text) < 0 Then
                    rodzaj = "BP"
                Else
                    rodzaj = "BW"
                End If
            End If


            objFPoz = New cFinansePoz(Me.mBaza)
            objFin = New cFinanse(Me.mBaza)

            ' Rounded to two decimals. Under Rodzaj 1 the sign is dropped, because the direction
            ' is now carried by rodzaj.
            Dim Zaplacono As Decimal = CDec(Format(CDec(txtZaplacono.Text), "0.00"))
            If ListaRod = 1 Then
                Zaplacono = Math.Abs(Zaplacono)
            End If

            ' Looking typBP up again by its short name makes typBP.Id the BP or BW type used for
            ' numbering and for objFin.Typ.
            typBP.Skrot = rodzaj
            typBP.CzyJest()


            objNum = New cNumeracja(mBaza)


            ' Takes the next number for the date in txtData and stores it, then repeats while a
            ' finance record with that name already exists (CzyJest nonzero). A date that does not
            ' parse raises an error here.
            Do
                objNum.NumerDokumentu(typBP.Id, CDate(txtData.Text))
                objNum.ZapiszNumer()

                objFin.Nazwa = objNum.Nazwa

            Loop While objFin.CzyJest <> 0


            objFin.Nr = objNum.Nr
            objFin.Nazwa = objNum.Nazwa

            objFin.IdK = objDok.IdK

            'dodawanie z kontrahenta
            objKontrahent = New cKontrahent(Me.mBaza)
            objKontrahent.Id = objDok.IdK
            objKontrahent.CzyJest()

            ' Both KodK and KodPoczt receive the contractor's postal code.
            objFin.KodK = objKontrahent.KodPoczt
            objFin.KodPoczt = objKontrahent.KodPoczt
            objFin.Miasto = objKontrahent.Miejscowosc
            objFin.Nip = objKontrahent.Nip
            objFin.Pesel = objKontrahent.Pesel
            objFin.Regon = objKontrahent.Regon
            objFin.Ulica = objKontrahent.Ulica
            objFin.Nip2 = objKontrahent.Nip2
            objFin.Krs = objKontrahent.Krs
            objFin.NazwaK = objKontrahent.Nazwa


            'dodawanie miejsca
            objFir = New cFirma(Me.mBaza)
            objFir.Odswierz()

            ' Falls back to the company's town when no place of issue is set.
            If objFir.Wystawienie = "" Then
                objFin.Miejsce = objFir.Miejscowosc
            Else
                objFin.Miejsce = objFir.Wystawienie
            End If

            ' Kwota and Rozliczono start equal, so the new record opens with nothing left to
            ' settle (Dorozliczenia 0).
            objFin.Kwota = Zaplacono
            objFin.Rozliczono = Zaplacono
            objFin.Dorozliczenia = 0
            objFin.Rozlicz = -1
            objFin.Opis = IIf(objDok.NrDokDostawcy <> "", objDok.NrDokDostawcy & " (" & objDok.Nazwa & ")", objDok.Nazwa)


            objFin.Data = CDate(txtData.Text)
            ' For a BW under Rodzaj 1 the amounts are stored negative. Example: an entry of 50
            ' becomes Kwota -50 and Rozliczono -50.
            If rodzaj = "BW" Then
                objFin.SubTyp = 1
                If ListaRod = 1 Then
                    objFin.Kwota = 0 - Zaplacono
                    objFin.Rozliczono = 0 - Zaplacono
                    objFin.Dorozliczenia = 0
                End If

            End If
            objFin.Typ = typBP.Id

            objFin.Wystawil = objDok.Wystawil

            ' FS takes objFin.Id only after the record has been inserted and looked up again, and
            ' the position below needs that id.
            objFin.Nowy()
            objFin.CzyJest()

            FS = objFin.Id

            objFPoz.Poz_F_id = FS
            ' Under Rodzaj 1 the document is linked through Koszt_id, otherwise through Dok_id,
            ' and the unused link is set to 0.
            If ListaRod = 1 Then
                objFPoz.Koszt_id = objDok.Id
                objFPoz.Dok_id = 0
            Else
                objFPoz.Dok_id = objDok.Id
                objFPoz.Koszt_id = 0
            End If
            objFPoz.Nazwa = IIf(objDok.NrDokDostawcy <> "", objDok.NrDokDostawcy & " (" & objDok.Nazwa & ")", objDok.Nazwa)
            objFPoz.Termin = objDok.Termin
            objFPoz.Data = objDok.Wyst

            ' Kwota is derived from the document's gross and its already paid amount, while
            ' Rozliczono is this payment. Example for Rodzaj 0: Brutto 100 and Zaplacono 30 give
            ' Kwota 70. With Brutto -100 and Zaplacono 30 the second branch gives -70. Example for
            ' Rodzaj 1 with BW: Brutto 200 and Zaplacono 50 give Kwota -150.
            If ListaRod = 1 Then
                If rodzaj = "BW" Then

                    objFPoz.Kwota = -(objDok.Brutto - CDec(Format(objDok.Zaplacono, "0.00")))
                    objFPoz.Rozliczono = -Zaplacono
                Else
                    objFPoz.Kwota = Math.Abs(objDok.Brutto) + CDec(Format(objDok.Zaplacono, "0.00"))
                    objFPoz.Rozliczono = Zaplacono
                End If
            Else
                If objDok.Brutto >= 0 Then
                    objFPoz.Kwota = objDok.Brutto - CDec(Format(objDok.Zaplacono, "0.00"))
                Else
                    objFPoz.Kwota = objDok.Brutto + CDec(Format(objDok.Zaplacono, "0.00"))
                End If
                objFPoz.Rozliczono = Zaplacono
            End If


            objFPoz.Nowy()

        End If

Dalej:

        Me.Close()
    End Sub

    ''' <summary>
    ''' The first block chooses the layout. When Zakupy is 1 and the type's Finanse is 1, btKasa
    ''' reads Kasa and the bank button and date are shown. Otherwise only Opłać is shown.
    ''' </summary>
    Private Sub frmOplac_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If iddok <> 0 Then
            Dim obj As New cDok(Me.mBaza)
            obj.CzyJest(CLng(Me.iddok))
            Dim objT As New cTypDok(Me.mBaza)
            objT.CzyJest(obj.Typ)
            txtZaplacono.Focus()
            If Zakupy = 1 And objT.Finanse = 1 Then
                btKasa.Text = "Kasa"
                btBank.Visible = True
                lblData.Visible = True
                txtData.Visible = True
            Else
                btKasa.Text = "Opłać"
                btBank.Visible = False
                lblData.Visible = False
                txtData.Visible = False
            End If
        End If

        If iddok <> 0 Then
            Dim obj As New cDok(Me.mBaza)
            obj.CzyJest(CLng(Me.iddok))


            ' Outstanding amount. Example: Brutto 123.45 with 23.45 already paid shows 100.00.
            lDo.Text = Format(obj.Brutto - obj.Zaplacono, "0.00")
            Brutto = obj.Brutto

            ' The integer 0 is converted to the text "0", so lPo starts equal to lDo.
            txtZaplacono.Text = 0
            kurs = obj.Kurs

            If Not (obj.Kurs = 1) And Not (obj.Kurs = 0) Then
                czyWalutowy = True
            Else
                czyWalutowy = False
            End If

            Dim pozostalo, wplata As Decimal

            Try
                wplata = CDec(txtZaplacono.Text)
            Catch
                wplata = 0
            End Try

            Try
                pozostalo = CDec(lDo.Text)
            Catch
                pozostalo = 0
            End Try
            lPo.Text = Format(pozostalo - wplata, "0.00")
        Else
            ' Without a document id there is nothing to pay, so the form closes.
            Me.Close()
        End If
    End Sub

    Private Sub btAnuluj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAnuluj.Click
        Me.Close()

    End Sub

    ''' <summary>
    ''' The direct update is used when Zakupy is 0 or the document type has Finanse 0. Otherwise a
    ''' cash finance record is built the same way btBank builds a bank one.
    ''' </summary>
    Private Sub btKasa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btKasa.Click
        Dim obj As New cDok(Me.mBaza)
        If Not IsNumeric(Me.txtZaplacono.Text) OrElse CDec(Me.txtZaplacono.Text) = 0 Then GoTo wyj

        obj.CzyJest(CLng(Me.iddok))
        Dim objT As New cTypDok(Me.mBaza)
        objT.CzyJest(obj.Typ)

        If Zakupy = 0 Or objT.Finanse = 0 Then


            Dim zaplacono As Decimal
            ' New paid total is the stored paid amount plus the entry, rounded to two decimals.
            zaplacono = CDec(Format(obj.Zaplacono + CDec(txtZaplacono.Text), "0.00"))

            Dim zaplacony As Integer
            Dim zapisz As String
            zaplacony = 0
            ' Only an exact match with the Brutto cached at Load marks the document as paid.
            ' Example: Brutto 100 and paid 60 with an entry of 40 give 100 and flag 1. An entry of
            ' 30 gives 90 and flag 0, and an entry of 50 gives 110 and flag 0.
            If zaplacono = Brutto Then
                zaplacony = 1
            End If

            zapisz = "update dok set zaplacony='" & zaplacony & "', zaplacono='" & zaplacono & "'"
            zapisz &= " where id=" & iddok

            Me.mBaza.wykonajSQL(zapisz)
        Else
            Dim objFin As cFinanse
            Dim objFPoz As cFinansePoz
            Dim objFir As cFirma
            Dim objKontrahent As cKontrahent
            Dim objNum As cNumeracja

            Dim ListaRod, FS As Integer
            Dim rodzaj As String
            Dim typBW As cTypDok

            typBW = New cTypDok(Me.mBaza)
            typBW.CzyJest(obj.Typ)

            ListaRod = typBW.Rodzaj

            ' Same sign rule as btBank, but with KW for outgoing and KP for incoming.
            If ListaRod = 0 Then
                If CDbl(txtZaplacono.Text) < 0 Then
                    rodzaj = "KW"
                Else
                    rodzaj = "KP"
                End If
            Else
                If CDbl(txtZaplacono.Text) < 0 Then
                    rodzaj = "KP"
                Else
                    rodzaj = "KW"
                End If
            End If


            objFPoz = New cFinansePoz(Me.mBaza)
            objFin = New cFinanse(Me.mBaza)

            Dim Zaplacono As Decimal = CDec(Format(CDec(txtZaplacono.Text), "0.00"))
            If ListaRod = 1 Then
                Zaplacono = Math.Abs(Zaplacono)
            End If

            ' objT is reused here: looking it up by its short name replaces the document's type
            ' with the KP or KW type, whose Id drives numbering and objFin.Typ.
            objT.Skrot = rodzaj
            objT.CzyJest()

            objNum = New cNumeracja(mBaza)


            ' Needs a date in txtData, which Load shows only on this path.
            Do
                objNum.NumerDokumentu(objT.Id, CDate(txtData.Text))
                objNum.ZapiszNumer()

                objFin.Nazwa = objNum.Nazwa

            Loop While objFin.CzyJest <> 0


            objFin.Nr = objNum.Nr
            objFin.Nazwa = objNum.Nazwa

            objFin.IdK = obj.IdK

            'dodawanie z kontrahenta
            objKontrahent = New cKontrahent(Me.mBaza)
            objKontrahent.Id = obj.IdK
            objKontrahent.CzyJest()

            objFin.KodK = objKontrahent.KodPoczt
            objFin.KodPoczt = objKontrahent.KodPoczt
            objFin.Miasto = objKontrahent.Miejscowosc
            objFin.Nip = objKontrahent.Nip
            objFin.Pesel = objKontrahent.Pesel
            objFin.Regon = objKontrahent.Regon
            objFin.Ulica = objKontrahent.Ulica
            objFin.Nip2 = objKontrahent.Nip2
            objFin.Krs = objKontrahent.Krs
            objFin.NazwaK = objKontrahent.Nazwa


            'dodawanie miejsca
            objFir = New cFirma(Me.mBaza)
            objFir.Odswierz()

            If objFir.Wystawienie = "" Then
                objFin.Miejsce = objFir.Miejscowosc
            Else
                objFin.Miejsce = objFir.Wystawienie
            End If

            objFin.Kwota = Zaplacono
            objFin.Rozliczono = Zaplacono
            objFin.Dorozliczenia = 0
            objFin.Rozlicz = -1
            objFin.Opis = IIf(obj.NrDokDostawcy <> "", obj.NrDokDostawcy & " (" & obj.Nazwa & ")", obj.Nazwa)


            objFin.Data = CDate(txtData.Text)
            ' A KW under Rodzaj 1 stores negative amounts, matching the BW handling in btBank.
            If rodzaj = "KW" Then
                objFin.SubTyp = 1
                If ListaRod = 1 Then
                    objFin.Kwota = 0 - Zaplacono
                    objFin.Rozliczono = 0 - Zaplacono
                    objFin.Dorozliczenia = 0
                End If

            End If
            objFin.Typ = objT.Id

            objFin.Wystawil = obj.Wystawil

            objFin.Nowy()
            objFin.CzyJest()

            FS = objFin.Id

            objFPoz.Poz_F_id = FS
            If ListaRod = 1 Then
                objFPoz.Koszt_id = obj.Id
                objFPoz.Dok_id = 0
            Else
                objFPoz.Dok_id = obj.Id
                objFPoz.Koszt_id = 0
            End If
            objFPoz.Nazwa = IIf(obj.NrDokDostawcy <> "", obj.NrDokDostawcy & " (" & obj.Nazwa & ")", obj.Nazwa)
            objFPoz.Termin = obj.Termin
            objFPoz.Data = obj.Wyst

            ' Position amounts follow the same formulas as in btBank.
            If ListaRod = 1 Then
                If rodzaj = "KW" Then

                    objFPoz.Kwota = -(obj.Brutto - CDec(Format(obj.Zaplacono, "0.00")))
                    objFPoz.Rozliczono = -Zaplacono
                Else
                    objFPoz.Kwota = Math.Abs(obj.Brutto) + CDec(Format(obj.Zaplacono, "0.00"))
                    objFPoz.Rozliczono = Zaplacono
                End If
            Else
                If obj.Brutto >= 0 Then
                    objFPoz.Kwota = obj.Brutto - CDec(Format(obj.Zaplacono, "0.00"))
                Else
                    objFPoz.Kwota = obj.Brutto + CDec(Format(obj.Zaplacono, "0.00"))
                End If
                objFPoz.Rozliczono = Zaplacono
            End If


            objFPoz.Nowy()

        End If


wyj:
        Me.Close()
    End Sub


    ''' <summary>
    ''' Copying the outstanding amount into the entry pays it in full. Example: lDo 100.00 gives lPo
    ''' 0.00.
    ''' </summary>
    Private Sub lDo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lDo.Click
        txtZaplacono.Text = lDo.Text

        Dim pozostalo, wplata As Decimal

        Try
            wplata = CDec(txtZaplacono.Text)
        Catch
            wplata = 0
        End Try

        Try
            pozostalo = CDec(lDo.Text)
        Catch
            pozostalo = 0
        End Try
        lPo.Text = Format(pozostalo - wplata, "0.00")
    End Sub


End Class
