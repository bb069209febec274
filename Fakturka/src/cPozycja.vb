''' <summary>
''' Holds one line item of a document in table dane. The getters read columns of the current row of
''' the inherited record set rs. The setters only stage values in private fields, so a value just
''' set is not visible through its getter until the row is written and read again. Nowy writes the
''' staged fields as a new row, and Popraw writes them over an existing row. Nowy also adjusts stock
''' in table towar according to the document's kind, stan flag and correction state, and Usun makes
''' the opposite stock change for each row of a document before deleting those rows.
''' </summary>
Public Class cPozycja
    Inherits CDane
    Private mIndeks As String
    Private mJm As String
    ''' <summary>
    ''' Staged value for the vatw column, set through Vatw.
    ''' </summary>
    Private sVat As Decimal
    ''' <summary>
    ''' Staged value for the vat column, set through NazwaVat.
    ''' </summary>
    Private nVat As String
    Private mCena As Decimal
    Private mCenab As Decimal
    Private mCena_zakup As Decimal
    Private mCenab_zakup As Decimal
    Private mCena_waluta As Decimal
    Private mCenab_waluta As Decimal
    Private mPkwiu As String
    Private mIdTow As Long
    Private mNrDok As String
    Private mIlosc As Decimal
    ''' <summary>
    ''' Previous quantity of a corrected item. Nowy and Usun use the difference between the new and
    ''' old quantity instead of the full quantity when the document is corrected.
    ''' </summary>
    Private mIlosc_old As Decimal
    Private mRabat As Decimal
    Private mNetto As Decimal
    Private mBrutto As Decimal
    Private mNetto_zakup As Decimal
    Private mBrutto_zakup As Decimal
    Private mNetto_waluta As Decimal
    Private mBrutto_waluta As Decimal
    ''' <summary>
    ''' Full converted name; the value staged for the nazwa column is cut to 255 characters.
    ''' </summary>
    Private mNazwa_dluga As String
    Private mKorekta As Long
    Private mNrseryjny As String
    Private mGw As String
    ''' <summary>
    ''' Written by Popraw only; Nowy always inserts status 0.
    ''' </summary>
    Private mStatus As Long
    Private mFz As Long

    Property Nazwa() As String
        Get
            ' Returns the longer of the two name columns, so a name cut for nazwa comes back whole
            ' from nazwa_dluga. For example, 255 and 300 characters gives the 300-character text;
            ' on equal lengths nazwa wins.
            Dim L As String = rs.Wartosc("nazwa")
            Dim D As String = rs.Wartosc("nazwa_dluga")
            If Len(L) < Len(D) Then Return D Else Return L
        End Get
        Set(ByVal _nazwa As String)
            ' The name goes through KonwersjaSql before Mid cuts it to 255 characters, so the
            ' limit applies to the converted text.
            mNazwa = Mid(KonwersjaSql(_nazwa), 1, 255)
            mNazwa_dluga = KonwersjaSql(_nazwa)
            ' Setting the name resets the staged status, so Status must be set after Nazwa if
            ' Popraw is to write a different status.
            mStatus = 0
        End Set
    End Property


    Property Korekta() As Long
        Get
            Return rs.WartoscI("korekta")
        End Get
        Set(ByVal _Korekta As Long)
            mKorekta = _Korekta
        End Set
    End Property
    Property Status() As Long
        Get
            Return rs.WartoscI("status")
        End Get
        Set(ByVal _Status As Long)
            mStatus = _Status
        End Set
    End Property
    Property Fz() As Long
        Get
            Return rs.WartoscI("fz")
        End Get
        Set(ByVal _fz As Long)
            mFz = _fz
        End Set
    End Property

    Property Netto() As Decimal
        Get
            Return rs.WartoscS("netto")
        End Get
        Set(ByVal _netto As Decimal)
            mNetto = _netto
        End Set
    End Property
    Property Brutto() As Decimal
        Get
            Return rs.WartoscS("brutto")
        End Get
        Set(ByVal _Brutto As Decimal)
            mBrutto = _Brutto
        End Set
    End Property
    Property Netto_zakup() As Decimal
        Get
            Return rs.WartoscS("netto_zakup")
        End Get
        Set(ByVal _netto As Decimal)
            mNetto_zakup = _netto
        End Set
    End Property
    Property Brutto_zakup() As Decimal
        Get
            Return rs.WartoscS("brutto_zakup")
        End Get
        Set(ByVal _Brutto As Decimal)
            mBrutto_zakup = _Brutto
        End Set
    End Property
    Property Netto_waluta() As Decimal
        Get
            Return rs.WartoscS("netto_waluta")
        End Get
        Set(ByVal _netto As Decimal)
            mNetto_waluta = _netto
        End Set
    End Property
    Property Brutto_waluta() As Decimal
        Get
            Return rs.WartoscS("brutto_waluta")
        End Get
        Set(ByVal _Brutto As Decimal)
            mBrutto_waluta = _Brutto
        End Set
    End Property

    Property Rabat() As Decimal
        Get
            Return rs.WartoscS("rabat")
        End Get
        Set(ByVal _Rabat As Decimal)
            mRabat = _Rabat
        End Set
    End Property
    Property Ilosc() As Decimal
        Get
            ' Format returns text that is converted back to Decimal, which rounds the quantity to
            ' three decimals, e.g. 2.34567 becomes 2.346. The round trip relies on the current
            ' culture's decimal separator.
            Return Format(rs.WartoscS("ilosc"), "0.000")
        End Get
        Set(ByVal _Ilosc As Decimal)
            mIlosc = _Ilosc
        End Set
    End Property
    Property Ilosc_old() As Decimal
        Get
            ' Same three-decimal rounding as Ilosc, applied to the previous quantity.
            Return Format(rs.WartoscS("ilosc_old"), "0.000")
        End Get
        Set(ByVal _Ilosc As Decimal)
            mIlosc_old = _Ilosc
        End Set
    End Property
    Property NrDok() As String
        Get
            Return rs.Wartosc("nrdok")
        End Get
        Set(ByVal _NrDok As String)
            ' CzyJest places this staged value into its where clause without quotes, while Nowy
            ' and Popraw quote it.
            mNrDok = KonwersjaSql(_NrDok)
        End Set
    End Property
    Property Gw() As String
        Get
            Return rs.Wartosc("gw")
        End Get
        Set(ByVal _Gw As String)
            mGw = KonwersjaSql(_Gw)
        End Set
    End Property
    Property IDTow() As Long
        Get
            Return rs.WartoscI("idtow")
        End Get
        Set(ByVal _idtow As Long)
            mIdTow = _idtow
        End Set
    End Property
    Property Vatw() As Decimal
        Get
            Return rs.WartoscS("vatw")
        End Get
        Set(ByVal value As Decimal)
            sVat = value
        End Set
    End Property
    Property NazwaVat() As String
        Get
            Return rs.Wartosc("vat")
        End Get
        Set(ByVal _vat As String)
            nVat = KonwersjaSql(_vat)
        End Set
    End Property
    Property nrSeryjny() As String
        Get
            Return rs.Wartosc("nrseryjny")
        End Get
        Set(ByVal _nrseryjny As String)
            mNrseryjny = KonwersjaSql(_nrseryjny)
        End Set
    End Property

    Property Indeks() As String
        Get
            Return rs.Wartosc("indeks")
        End Get
        Set(ByVal _indeks As String)
            mIndeks = KonwersjaSql(_indeks)
        End Set
    End Property
    Property Pkwiu() As String
        Get
            Return rs.Wartosc("pkwiu")
        End Get
        Set(ByVal value As String)
            mPkwiu = KonwersjaSql(value)
        End Set
    End Property
    Property Cena() As Decimal
        Get
            Return rs.WartoscS("cena")
        End Get
        Set(ByVal _cena As Decimal)
            mCena = _cena
        End Set
    End Property
    Property Cenab() As Decimal
        Get
            Return rs.WartoscS("cenab")
        End Get
        Set(ByVal _cena As Decimal)
            mCenab = _cena
        End Set
    End Property


    Property Cena_zakup() As Decimal
        Get
            Return rs.WartoscS("cena_zakup")
        End Get
        Set(ByVal _cena As Decimal)
            mCena_zakup = _cena
        End Set
    End Property
    Property Cenab_zakup() As Decimal
        Get
            Return rs.WartoscS("cenab_zakup")
        End Get
        Set(ByVal _cena As Decimal)
            mCenab_zakup = _cena
        End Set
    End Property


    Property Cena_waluta() As Decimal
        Get
            Return rs.WartoscS("cena_waluta")
        End Get
        Set(ByVal _cena As Decimal)
            mCena_waluta = _cena
        End Set
    End Property
    Property Cenab_waluta() As Decimal
        Get
            Return rs.WartoscS("cenab_waluta")
        End Get
        Set(ByVal _cena As Decimal)
            mCenab_waluta = _cena
        End Set
    End Property


    Property Jm() As String
        Get
            Return rs.Wartosc("jm")
        End Get
        Set(ByVal value As String)
            mJm = KonwersjaSql(value)
        End Set
    End Property

    ''' <summary>
    ''' Passes the database handle to the base class; no query runs until Odswierz, Wykonaj or
    ''' CzyJest is called.
    ''' </summary>
    Sub New(ByVal baza As cBaza)
        MyBase.New(baza)
    End Sub

    Sub Odswierz()
        ' Loads every row of dane with no document filter and no ordering.
        Dim sql As String = "select * from dane "
        rs.otworzRs(sql)
        Poczatek()
    End Sub
    Sub Wykonaj(sql As String)
        ' Runs any caller-supplied query into the shared record set, so afterwards the getters
        ' read the columns that query returns.
        rs.otworzRs(sql)
        Poczatek()
    End Sub
    ''' <summary>
    ''' NrDok must be set first, because the filter uses the staged mNrDok. On return, rs holds that
    ''' document's items ordered by id, so the getters can read them right away.
    ''' </summary>
    Function CzyJest() As Boolean
        Dim sql As String
        CzyJest = False
        sql = "select * from dane where nrdok=" & mNrDok & " order by id"
        rs.otworzRs(sql)
        ' True when at least one row matches; Poczatek is not called here.
        If rs.czyKoniec = False Then CzyJest = True
    End Function
    Sub Usun(Id As String)
        Dim sql As String
        Dim i, stan, skorygowany As Integer
        ' Loads the quantities of every item of the document to be deleted, using a separate
        ' record set so the shared rs is not disturbed.
        sql = "select nrdok,idtow,ilosc,ilosc_old from dane where nrdok=" & Id & " "
        Dim _rs As New cRekord(mBaza)
        _rs.otworzRs(sql)

        ' The document header is looked up through the nrdok of the first item row. rodzaj,
        ' skorygowany and stan come from dok joined with its type in typdok.
        sql = "select typ_dok,rodzaj,skorygowany,stan from dok left join typdok on typdok.id=dok.typ where dok.id=" & _rs.WartoscI("nrdok") & ""
        Dim rsD As New cRekord(mBaza)
        rsD.otworzRs(sql)
        stan = 0
        i = 0
        skorygowany = 0
        ' If the header cannot be read, all three values stay 0; with stan 0 no stock is restored
        ' and the rows are still deleted.
        Try
            i = rsD.WartoscI("rodzaj")
            skorygowany = rsD.WartoscI("skorygowany")
            stan = rsD.WartoscI("stan")
        Catch ex As Exception
        End Try
        Do While Not _rs.czyKoniec

            Try
                ' Stock is touched only for documents whose stan flag is 1, the same condition
                ' Nowy uses when it takes stock.
                If stan = 1 Then

                    ' For rodzaj 0 this adds back what Nowy subtracted. For example, an
                    ' uncorrected item with ilosc 5 gives stan + 5.
                    If i = 0 Then
                        If skorygowany > 0 Then
                            ' For a corrected document only the difference is reversed. With ilosc
                            ' 3 and ilosc_old 5 the difference is -2, giving stan - 2.
                            If _rs.WartoscS("ilosc") - _rs.WartoscS("ilosc_old") < 0 Then
                                ' Math.Abs keeps the number positive and lets the operator carry
                                ' the sign, so the statement never contains "- -2".
                                sql = "update towar set stan=stan - '" & Math.Abs(_rs.WartoscS("ilosc") - _rs.WartoscS("ilosc_old")) & "'"
                            Else
                                sql = "update towar set stan=stan + '" & _rs.WartoscS("ilosc") - _rs.WartoscS("ilosc_old") & "'"
                            End If
                        Else
                            If _rs.WartoscS("ilosc") < 0 Then
                                sql = "update towar set stan=stan - '" & Math.Abs(_rs.WartoscS("ilosc")) & "'"
                            Else
                                sql = "update towar set stan=stan + '" & _rs.WartoscS("ilosc") & "'"
                            End If
                        End If
                    Else
                        ' For any other rodzaj the signs are mirrored. For example, ilosc 4
                        ' uncorrected gives stan - 4, undoing Nowy's stan + 4.
                        If skorygowany > 0 Then
                            If _rs.WartoscS("ilosc") - _rs.WartoscS("ilosc_old") < 0 Then
                                sql = "update towar set stan=stan +'" & Math.Abs(_rs.WartoscS("ilosc") - _rs.WartoscS("ilosc_old")) & "'"
                            Else
                                sql = "update towar set stan=stan - '" & Math.Abs(_rs.WartoscS("ilosc") - _rs.WartoscS("ilosc_old")) & "'"
                            End If
                        Else
                            If _rs.WartoscS("ilosc") < 0 Then
                                sql = "update towar set stan=stan +'" & Math.Abs(_rs.WartoscS("ilosc")) & "'"
                            Else
                                sql = "update towar set stan=stan - '" & Math.Abs(_rs.WartoscS("ilosc")) & "'"
                            End If
                        End If
                    End If
                    ' The update is restricted to the product row named by the item's idtow.
                    sql = sql & " where id = " & _rs.WartoscI("idtow")
                    mBaza.wykonajSQL(sql)
                End If
            Catch
            End Try
            _rs.Nastepny()
        Loop


        ' The item rows are deleted after the stock loop, whether or not every update succeeded.
        sql = " delete from Dane where nrdok=" & Id
        mBaza.wykonajSQL(sql)
    End Sub
    ''' <summary>
    ''' The caller passes the document's kind, stan flag and correction state, which Usun later
    ''' reads from dok. With an empty staged name, nothing is written and stock is unchanged.
    ''' </summary>
    Sub Nowy(Rodzaj As Integer, Stan As Integer, Skorygowany As Integer)
        Dim sql As String
        If mNazwa = "" Then Exit Sub
        If Stan = 1 Then

            ' For rodzaj 0 the quantity is taken out of stock. For example, ilosc 5 uncorrected
            ' gives stan - 5, and a negative quantity such as -2 gives stan + 2.
            If Rodzaj = 0 Then
                ' For a corrected document only the change is applied. ilosc 7 with ilosc_old 5
                ' gives stan - 2, and ilosc 3 with ilosc_old 5 gives stan + 2.
                If Skorygowany > 0 Then
                    If mIlosc - mIlosc_old < 0 Then
                        sql = "update towar set stan=stan +'" & Math.Abs(mIlosc - mIlosc_old) & "'"
                    Else
                        sql = "update towar set stan=stan -'" & mIlosc - mIlosc_old & "'"
                    End If
                Else
                    If mIlosc < 0 Then
                        sql = "update towar set stan=stan +'" & Math.Abs(mIlosc) & "'"
                    Else
                        sql = "update towar set stan=stan - '" & mIlosc & "'"
                    End If
                End If
            Else
                ' For any other rodzaj the quantity is added to stock, with the same difference
                ' rule for corrections.
                If Skorygowany > 0 Then
                    If mIlosc - mIlosc_old < 0 Then
                        sql = "update towar set stan=stan -'" & Math.Abs(mIlosc - mIlosc_old) & "'"
                    Else
                        sql = "update towar set stan=stan  +'" & mIlosc - mIlosc_old & "'"
                    End If
                Else
                    If mIlosc < 0 Then
                        sql = "update towar set stan=stan - '" & Math.Abs(mIlosc) & "'"
                    Else
                        sql = "update towar set stan=stan + '" & mIlosc & "'"
                    End If
                End If
            End If
            ' The stock change is applied to the product staged through IDTow, so IDTow must be
            ' set before Nowy.
            sql = sql & " where id = " & mIdTow
            mBaza.wykonajSQL(sql)
        End If
        ' The column list and the values list are built side by side. Each column added to sql
        ' must be followed by its value in Wart, or the columns and values shift out of line.
        sql = "insert into dane("
        Dim Wart As String = ") values("


        sql = sql & "nazwa"
        Wart = Wart & "'" & mNazwa & "'"

        sql = sql & ",nazwa_dluga"
        Wart = Wart & ",'" & mNazwa_dluga & "'"


        sql = sql & ",indeks"
        Wart = Wart & ",'" & mIndeks & "'"

        sql = sql & ",idtow"
        ' Every value is sent quoted, numbers included, as text produced by the current culture.
        Wart = Wart & ",'" & mIdTow & "'"

        sql = sql & ",jm"
        Wart = Wart & ",'" & mJm & "'"
        sql = sql & ",ilosc"
        Wart = Wart & ",'" & mIlosc & "'"
        sql = sql & ",ilosc_old"
        Wart = Wart & ",'" & mIlosc_old & "'"

        sql = sql & ",nrdok"
        Wart = Wart & ",'" & mNrDok & "'"

        sql = sql & ",vat"
        Wart = Wart & ",'" & nVat & "'"

        sql = sql & ",cena"
        Wart = Wart & ",'" & mCena & "'"
        sql = sql & ",cenab"
        Wart = Wart & ",'" & mCenab & "'"
        'zakup
        sql = sql & ",cena_zakup"
        Wart = Wart & ",'" & mCena_zakup & "'"
        sql = sql & ",cenab_zakup"
        Wart = Wart & ",'" & mCenab_zakup & "'"

        sql = sql & ",brutto"
        Wart = Wart & ",'" & mBrutto & "'"

        sql = sql & ",brutto_zakup"
        Wart = Wart & ",'" & mBrutto_zakup & "'"
        'waluta
        sql = sql & ",cena_waluta"
        Wart = Wart & ",'" & mCena_waluta & "'"
        sql = sql & ",cenab_waluta"
        Wart = Wart & ",'" & mCenab_waluta & "'"

        sql = sql & ",brutto_waluta"
        Wart = Wart & ",'" & mBrutto_waluta & "'"

        sql = sql & ",vatw"
        Wart = Wart & ",'" & sVat & "'"


        sql = sql & ",pkwiu"
        Wart = Wart & ",'" & mPkwiu & "'"
        sql = sql & ",rabat"
        Wart = Wart & ",'" & mRabat & "'"

        sql = sql & ",netto"
        Wart = Wart & ",'" & mNetto & "'"
        'zakup
        sql = sql & ",netto_zakup"
        Wart = Wart & ",'" & mNetto_zakup & "'"

        sql = sql & ",netto_waluta"
        Wart = Wart & ",'" & mNetto_waluta & "'"

        sql = sql & ",korekta"
        Wart = Wart & ",'" & mKorekta & "'"

        sql = sql & ",nrseryjny"
        Wart = Wart & ",'" & mNrseryjny & "'"

        sql = sql & ",gw"
        Wart = Wart & ",'" & mGw & "'"

        sql = sql & ",fz"
        Wart = Wart & ",'" & mFz & "'"
        sql = sql & ",status"
        ' The new row always starts with status 0, whatever Status was set to.
        Wart = Wart & ",'" & 0 & "'"
        sql = sql & Wart & ")"
        mBaza.wykonajSQL(sql)
    End Sub
    ''' <summary>
    ''' Overwrites every column of the row with this id from the staged fields, without changing any
    ''' stock. Fields never set are written as empty text or 0, so all of them must be staged first.
    ''' Nothing happens when the staged name is empty.
    ''' </summary>
    Sub Popraw(Id As Long)
        Dim sql As String
        If mNazwa = "" Then Exit Sub
        sql = "update dane set nazwa='" & mNazwa & "' "
        sql = sql & ",nazwa_dluga='" & mNazwa_dluga & "' "
        sql = sql & ",indeks='" & mIndeks & "' "
        sql = sql & ",idtow='" & mIdTow & "' "

        sql = sql & ",nrdok='" & mNrDok & "' "
        sql = sql & ",ilosc='" & mIlosc & "' "
        sql = sql & ",ilosc_old='" & mIlosc_old & "' "
        sql = sql & ",jm='" & mJm & "' "
        sql = sql & ",vat='" & nVat & "' "
        sql = sql & ",vatw='" & sVat & "' "

        sql = sql & ",cena='" & mCena & "' "
        sql = sql & ",cenab='" & mCenab & "' "
        'zakup
        sql = sql & ",cena_zakup='" & mCena_zakup & "' "
        sql = sql & ",cenab_zakup='" & mCenab_zakup & "' "
        sql = sql & ",cena_waluta='" & mCena_waluta & "' "
        sql = sql & ",cenab_waluta='" & mCenab_waluta & "' "

        sql = sql & ",pkwiu='" & mPkwiu & "' "
        sql = sql & ",rabat='" & mRabat & "' "

        sql = sql & ",netto='" & mNetto & "' "
        sql = sql & ",brutto='" & mBrutto & "' "

        sql = sql & ",netto_zakup='" & mNetto_zakup & "' "
        sql = sql & ",brutto_zakup='" & mBrutto_zakup & "' "

        sql = sql & ",netto_waluta='" & mNetto_waluta & "' "
        sql = sql & ",brutto_waluta='" & mBrutto_waluta & "' "

        sql = sql & ",korekta='" & mKorekta & "' "

        sql = sql & ",nrseryjny='" & mNrseryjny & "' "
        sql = sql & ",gw='" & mGw & "' "
        sql = sql & ",fz='" & mFz & "' "

        ' mStatus is 0 unless Status was set after Nazwa, because the Nazwa setter resets it.
        sql = sql & ",status='" & mStatus & "' "

        sql = sql & " where id=" & Id

        mBaza.wykonajSQL(sql)
    End Sub

End Class
