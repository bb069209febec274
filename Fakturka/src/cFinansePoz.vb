''' <summary>
''' Keeps rows of finanse_poz, each tying a finanse entry (poz_f_id) to a dok row through dok_id,
''' koszt_id or both, with the amount settled in poz_rozliczono. The property getters read the
''' current row of the inherited recordset rs, while the setters only stage values in private fields
''' that Nowy and Popraw write out, so callers set every property first and then call one of those.
''' Nowy, Popraw and Usun keep dok.zaplacono, the dok.zaplacony flag and, for dok_id, dokhand.datazp
''' in step by adding, swapping or removing a line's poz_rozliczono. UsunDokumentSprzedazy and
''' UsunDokumentZakupu delete one document's lines and recompute the finanse entry's rozliczono and
''' dorozliczenia from the lines left. LinieDokumentu and Przywroc take a snapshot of a dok_id
''' document's lines and replay it through Nowy.
''' </summary>
Public Class cFinansePoz
    Inherits CDane

    ''' <summary>
    ''' Like every property here, the getter and setter do not meet: Get reads the row rs is on, Set
    ''' fills the staged field, so a value just set is not what Get returns.
    ''' </summary>
    Public Property Nazwa() As String
        Get
            Dim i As String
            i = rs.Wartosc("nazwa")
            Return i
        End Get
        Set(ByVal value As String)
            ' The staged name is passed through KonwersjaSql and then cut to its first 255
            ' characters, because Nowy and Popraw paste it between quotes into their SQL.
            mNazwa = Mid(KonwersjaSql(value), 1, 255)
        End Set
    End Property
    Property Termin() As Date
        Get
            Return rs.WartoscD("poz_termin")
        End Get
        Set(ByVal Value As Date)
            mTermin = Value
        End Set
    End Property
    Property Data() As Date
        Get
            Return rs.WartoscD("poz_data")
        End Get
        Set(ByVal Value As Date)
            mData = Value
        End Set
    End Property

    Property Poz_F_id() As Long
        Get
            Return rs.WartoscI("poz_f_id")
        End Get
        Set(ByVal Value As Long)
            mPoz_f_id = Value
        End Set
    End Property
    Property Dok_id() As Long
        Get
            Return rs.WartoscI("dok_id")
        End Get
        Set(ByVal Value As Long)
            mDok_id = Value
        End Set
    End Property

    Property Kwota() As Decimal
        Get
            ' WartoscS is turned into Decimal on return, so the column's value must convert to a
            ' number.
            Return rs.WartoscS("poz_kwota")
        End Get
        Set(ByVal value As Decimal)
            mKwota = value
        End Set
    End Property

    Property Kwota_Waluta() As Decimal
        Get
            Return rs.WartoscS("poz_kwota_waluta")
        End Get
        Set(ByVal value As Decimal)
            mKwota_waluta = value
        End Set
    End Property


    Property Suma_odsetek_Waluta() As Decimal
        Get
            Return rs.WartoscS("poz_suma_odsetek_waluta")
        End Get
        Set(ByVal value As Decimal)
            mSumaOdsetek_waluta = value
        End Set
    End Property

    Property Suma_odsetek() As Decimal
        Get
            Return rs.WartoscS("poz_suma_odsetek")
        End Get
        Set(ByVal value As Decimal)
            mSumaOdsetek = value
        End Set
    End Property

    Property Rozliczono() As Decimal
        Get
            Return rs.WartoscS("poz_rozliczono")
        End Get
        Set(ByVal value As Decimal)
            mRozliczono = value
        End Set
    End Property

    Property Rozliczono_Waluta() As Decimal
        Get
            Return rs.WartoscS("poz_rozliczono_waluta")
        End Get
        Set(ByVal value As Decimal)
            mRozliczono_waluta = value
        End Set
    End Property
    Property Koszt_id() As Long
        Get
            Return rs.WartoscI("koszt_id")
        End Get
        Set(ByVal Value As Long)
            mKoszt_id = Value
        End Set
    End Property
    ''' <summary>
    ''' Staged values for Nowy and Popraw; they keep whatever was last set and are not cleared after
    ''' a write, so a second Nowy without new values inserts the same line again.
    ''' </summary>
    Private mPoz_f_id, mDok_id, mKoszt_id As Long
    Private mKwota As Decimal
    Private mKwota_waluta As Decimal

    Private mTermin As Date
    Private mData As Date
    Private mSumaOdsetek As Decimal
    Private mSumaOdsetek_waluta As Decimal
    Private mRozliczono As Decimal
    Private mRozliczono_waluta As Decimal
    Public Sub New(ByVal baza As cBaza)
        MyBase.New(baza)
    End Sub
    ''' <summary>
    ''' Loads every finanse_poz row into rs and goes back to its start, so the getters then read the
    ''' first row.
    ''' </summary>
    Public Sub Odswierz()
        Dim sSQL As String
        sSQL = "select * from finanse_poz "
        rs.otworzRs(sSQL)
        Poczatek()
    End Sub
    ''' <summary>
    ''' Opens any caller-supplied query in rs in the same way as Odswierz; the getters only work if
    ''' the query returns the columns they name.
    ''' </summary>
    Public Sub Wykonaj(ByVal sql As String)
        rs.otworzRs(sql)
        Poczatek()
    End Sub
    ''' <summary>
    ''' Relies on mPoz_f_id, so Poz_F_id must be set first; rs is left holding the matching rows
    ''' ordered by id.
    ''' </summary>
    Public Function CzyJest() As Boolean
        Dim sSQL As String
        CzyJest = False
        sSQL = "select * from finanse_poz where poz_f_id=" & mPoz_f_id & " order by id"
        rs.otworzRs(sSQL)
        If Not rs.czyKoniec Then CzyJest = True
    End Function

    Public Sub Usun(ByVal Id As String)

        Dim RsPoz As New cRekord(mBaza)
        Dim RsDok As New cRekord(mBaza)
        ' Id is the finanse entry's id, not a line id; Val then CLng turn a non-numeric string
        ' into 0.
        Dim sSQL As String = "select poz_rozliczono, dok_id,koszt_id from finanse_poz where poz_f_id=" & CLng(Val(Id)) & ""
        RsPoz.otworzRs(sSQL)
        Dim Iddok As Long = 0
        Iddok = RsPoz.WartoscI("id_dok")
        ' Each line's settled amount is taken back out of the documents it touched before any line
        ' is deleted, since the delete below would lose poz_rozliczono.
        While Not RsPoz.czyKoniec
            If RsPoz.WartoscI("dok_id") > 0 Then
                sSQL = "select zaplacono from dok where id=" & RsPoz.WartoscI("dok_id") & ""
                RsDok.otworzRs(sSQL)
                ' Takes the line's amount off the document; for example zaplacono 150.00 and
                ' poz_rozliczono 50.00 give 100.
                sSQL = "update dok set zaplacono= '" & CDec(Format(RsDok.WartoscS("zaplacono"), "0.00")) - CDec(Format(RsPoz.WartoscS("poz_rozliczono"), "0.00")) & "'"
                sSQL = sSQL & " where id = " & RsPoz.WartoscI("dok_id")
                mBaza.wykonajSQL(sSQL)
                sSQL = "select brutto-zaplacono as rozliczono from dok where id=" & RsPoz.WartoscI("dok_id") & ""
                RsDok.otworzRs(sSQL)
                ' The flag is recomputed from brutto minus zaplacono: 0 left to pay sets zaplacony
                ' to 1, anything else, including an overpayment, sets 0.
                If RsDok.WartoscS("rozliczono") = 0 Then
                    sSQL = "update dok set zaplacony=1"
                Else
                    sSQL = "update dok set zaplacony=0"
                End If
                sSQL = sSQL & " where id = " & RsPoz.WartoscI("dok_id")
                mBaza.wykonajSQL(sSQL)
                ' This test still reads the same RsDok row as the flag step above, so both follow
                ' the same brutto minus zaplacono value.
                If RsDok.WartoscS("rozliczono") = 0 Then
                    sSQL = "update dokhand set datazp='00:00:00'"
                    sSQL = sSQL & " where iddok = " & RsPoz.WartoscI("dok_id")
                    mBaza.wykonajSQL(sSQL)
                End If
            End If
            ' For koszt_id the amount is added to zaplacono rather than subtracted, e.g. 100.00
            ' plus 50.00 gives 150.
            If RsPoz.WartoscI("koszt_id") > 0 Then
                sSQL = "select zaplacono from dok where id=" & RsPoz.WartoscI("koszt_id") & ""
                RsDok.otworzRs(sSQL)
                sSQL = "update dok set zaplacono= '" & CDec(Format(RsDok.WartoscS("zaplacono"), "0.00")) + CDec(Format(RsPoz.WartoscS("poz_rozliczono"), "0.00")) & "'"
                sSQL = sSQL & " where id = " & RsPoz.WartoscI("koszt_id")
                mBaza.wykonajSQL(sSQL)
                sSQL = "select brutto-zaplacono as rozliczono from dok where id=" & RsPoz.WartoscI("koszt_id") & ""
                RsDok.otworzRs(sSQL)
                If RsDok.WartoscS("rozliczono") = 0 Then
                    sSQL = "update dok set zaplacony=1"
                Else
                    sSQL = "update dok set zaplacony=0"
                End If
                sSQL = sSQL & " where id = " & RsPoz.WartoscI("koszt_id")
                mBaza.wykonajSQL(sSQL)

            End If

            RsPoz.Nastepny()

        End While

        ' All lines of the finanse entry go in a single delete once the loop has used them.
        sSQL = " delete from finanse_poz where poz_f_id=" & CLng(Val(Id))
        mBaza.wykonajSQL(sSQL)

    End Sub

    ''' <summary>
    ''' The lines of the sales document with the settled state of their finance entries, read before
    ''' UsunDokumentSprzedazy so that Przywroc can put both back once the document is rewritten.
    ''' </summary>
    Public Function LinieDokumentu(ByVal Id As Long) As DataTable
        ' The dok_id value goes in as a positional parameter for the "?" placeholder instead of
        ' being pasted into the text.
        Dim czytaj As New ADODB.Command
        czytaj.ActiveConnection = mBaza.podajBaze()
        czytaj.CommandText = "select finanse_poz.*, finanse.rozlicz, finanse.rozliczono, finanse.dorozliczenia from finanse_poz inner join finanse on finanse_poz.poz_f_id = finanse.id where finanse_poz.dok_id = ?"
        czytaj.Parameters.Append(czytaj.CreateParameter("dok_id", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, , Id))
        LinieDokumentu = New DataTable
        Dim wczytaj As New System.Data.OleDb.OleDbDataAdapter
        ' The OleDb adapter can fill a DataTable straight from the ADODB recordset that Execute
        ' returns, so the rows outlive the command.
        wczytaj.Fill(LinieDokumentu, czytaj.Execute())
    End Function
    ''' <summary>
    ''' Makes each line read by LinieDokumentu again, which adds its amount to the document's
    ''' zaplacono, and gives its finance entry back the settled state it had.
    ''' </summary>
    Public Sub Przywroc(ByVal linie As DataTable)
        For Each linia As DataRow In linie.Rows
            ' Each column is sent through the property setters, so Nazwa is cut to 255 characters
            ' again and the other values are staged for Nowy.
            Poz_F_id = linia("poz_f_id")
            Dok_id = linia("dok_id")
            Koszt_id = linia("koszt_id")
            Nazwa = linia("nazwa")
            Kwota = linia("poz_kwota")
            Kwota_Waluta = linia("poz_kwota_waluta")
            Termin = linia("poz_termin")
            Data = linia("poz_data")
            Suma_odsetek = linia("poz_suma_odsetek")
            Suma_odsetek_Waluta = linia("poz_suma_odsetek_waluta")
            Rozliczono = linia("poz_rozliczono")
            Rozliczono_Waluta = linia("poz_rozliczono_waluta")
            ' Inserts the line as a new row with a new id and adds its poz_rozliczono back to the
            ' document's zaplacono; if nazwa is empty Nowy returns early, yet the finanse update
            ' below still runs.
            Nowy()
            ' Puts back the rozlicz, rozliczono and dorozliczenia read with the line, overwriting
            ' what UsunDokumentSprzedazy recomputed; a finanse entry with several lines is written
            ' once for each of them.
            Dim przywroc As New ADODB.Command
            przywroc.ActiveConnection = mBaza.podajBaze()
            przywroc.CommandText = "update finanse set rozlicz = ?, rozliczono = ?, dorozliczenia = ? where id = ?"
            przywroc.Parameters.Append(przywroc.CreateParameter("rozlicz", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, , linia("rozlicz")))
            przywroc.Parameters.Append(przywroc.CreateParameter("rozliczono", ADODB.DataTypeEnum.adCurrency, ADODB.ParameterDirectionEnum.adParamInput, , linia("rozliczono")))
            przywroc.Parameters.Append(przywroc.CreateParameter("dorozliczenia", ADODB.DataTypeEnum.adCurrency, ADODB.ParameterDirectionEnum.adParamInput, , linia("dorozliczenia")))
            przywroc.Parameters.Append(przywroc.CreateParameter("id", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, , linia("poz_f_id")))
            przywroc.Execute()
        Next
    End Sub
    Public Sub UsunDokumentSprzedazy(ByVal Id As String)
        Dim idfin As Integer
        Dim RsPoz As New cRekord(mBaza)
        Dim RsDok As New cRekord(mBaza)
        ' Selects every line whose dok_id is the given document; Id goes through Val and CLng, so
        ' text that is not a number becomes 0.
        Dim sSQL As String = "select poz_rozliczono, dok_id,koszt_id,poz_f_id,id from finanse_poz where dok_id=" & CLng(Val(Id)) & ""
        RsPoz.otworzRs(sSQL)
        While Not RsPoz.czyKoniec
            idfin = RsPoz.WartoscI("poz_f_id")
            'usucm z dokhand
            sSQL = " delete from dokhand where iddok=" & RsPoz.WartoscI("dok_id")
            mBaza.wykonajSQL(sSQL)
            sSQL = " delete from finanse_poz where id=" & RsPoz.WartoscI("id")
            mBaza.wykonajSQL(sSQL)

            ' After the line is gone the entry's settled total is summed again from its remaining
            ' lines; dok.zaplacono is not changed here.
            sSQL = "select sum(poz_rozliczono) as rozliczono from finanse_poz where poz_f_id=" & idfin & ""
            RsDok.otworzRs(sSQL)
            ' rozlicz is reset to 0 and rozliczono takes the fresh sum, quoted as text.
            sSQL = "update finanse set rozlicz=0, rozliczono='" & RsDok.WartoscS("rozliczono").ToString & "'"
            sSQL = sSQL & " where id = " & idfin
            mBaza.wykonajSQL(sSQL)
            ' Run as a second statement so it reads the rozliczono just written: kwota 300 with
            ' 100 left on other lines gives dorozliczenia 200.
            sSQL = "update finanse set dorozliczenia=(kwota-rozliczono) "
            sSQL = sSQL & " where id = " & idfin
            mBaza.wykonajSQL(sSQL)
            RsPoz.Nastepny()
        End While
    End Sub
    Public Sub UsunDokumentZakupu(ByVal Id As String)
        Dim idfin As Integer
        Dim RsPoz As New cRekord(mBaza)
        Dim RsDok As New cRekord(mBaza)
        ' Same steps as UsunDokumentSprzedazy but matched on koszt_id, and dokhand is left alone.
        Dim sSQL As String = "select poz_rozliczono, dok_id,koszt_id,poz_f_id,id from finanse_poz where koszt_id=" & CLng(Val(Id)) & ""
        RsPoz.otworzRs(sSQL)
        While Not RsPoz.czyKoniec
            idfin = RsPoz.WartoscI("poz_f_id")
            sSQL = " delete from finanse_poz where id=" & RsPoz.WartoscI("id")
            mBaza.wykonajSQL(sSQL)

            sSQL = "select sum(poz_rozliczono) as rozliczono from finanse_poz where poz_f_id=" & idfin & ""
            RsDok.otworzRs(sSQL)
            sSQL = "update finanse set rozlicz=0, rozliczono='" & RsDok.WartoscS("rozliczono").ToString & "'"
            sSQL = sSQL & " where id = " & idfin
            mBaza.wykonajSQL(sSQL)
            sSQL = "update finanse set dorozliczenia=(kwota-rozliczono) "
            sSQL = sSQL & " where id = " & idfin
            mBaza.wykonajSQL(sSQL)
            RsPoz.Nastepny()
        End While
    End Sub

    Public Sub Nowy()
        ' An empty staged name means nothing is inserted and no document total changes.
        If mNazwa = "" Then Exit Sub
        Dim sSQL, sSQL2 As String
        ' The column list and the values list grow in two strings side by side and are joined at
        ' the end, so a new column needs an entry in both in the same order.
        sSQL = "insert into finanse_poz("
        sSQL2 = ") values("
        sSQL = sSQL & "nazwa"
        sSQL2 = sSQL2 & "'" & mNazwa & "'"
        sSQL = sSQL & ",poz_f_id"
        sSQL2 = sSQL2 & ",'" & mPoz_f_id & "'"
        sSQL = sSQL & ",dok_id"
        sSQL2 = sSQL2 & ",'" & mDok_id & "'"
        sSQL = sSQL & ",koszt_id"
        sSQL2 = sSQL2 & ",'" & mKoszt_id & "'"
        sSQL = sSQL & ",poz_kwota"
        ' Every value, numbers and dates included, is quoted and written in the text form VB gives
        ' it, which the database has to accept.
        sSQL2 = sSQL2 & ",'" & mKwota & "'"
        sSQL = sSQL & ",poz_kwota_waluta"
        sSQL2 = sSQL2 & ",'" & mKwota_waluta & "'"
        sSQL = sSQL & ",poz_termin"
        sSQL2 = sSQL2 & ",'" & mTermin & "'"
        sSQL = sSQL & ",poz_data"
        sSQL2 = sSQL2 & ",'" & mData & "'"
        sSQL = sSQL & ",poz_suma_odsetek"
        sSQL2 = sSQL2 & ",'" & mSumaOdsetek & "'"
        sSQL = sSQL & ",poz_suma_odsetek_waluta"
        sSQL2 = sSQL2 & ",'" & mSumaOdsetek_waluta & "'"
        sSQL = sSQL & ",poz_rozliczono"
        sSQL2 = sSQL2 & ",'" & mRozliczono & "'"
        sSQL = sSQL & ",poz_rozliczono_waluta"
        sSQL2 = sSQL2 & ",'" & mRozliczono_waluta & "'"


        ''aktualizacja dok:zaplacono
        sSQL = sSQL & sSQL2 & ")"

        mBaza.wykonajSQL(sSQL)
        Dim RsPoz As New cRekord(mBaza)
        ' With a dok_id the line's amount is added to zaplacono, e.g. 100.00 plus 50.00 gives 150;
        ' if brutto is 150 the remainder is 0 and zaplacony becomes 1.
        If mDok_id > 0 Then

            sSQL = "select zaplacono from dok where id=" & mDok_id & ""
            RsPoz.otworzRs(sSQL)
            sSQL = "update dok set zaplacono= '" & CDec(Format(RsPoz.WartoscS("zaplacono"), "0.00")) + (mRozliczono) & "'"
            sSQL = sSQL & " where id = " & mDok_id
            mBaza.wykonajSQL(sSQL)
            sSQL = "select brutto-zaplacono as rozliczono from dok where id=" & mDok_id & ""
            RsPoz.otworzRs(sSQL)
            If RsPoz.WartoscS("rozliczono") = 0 Then
                sSQL = "update dok set zaplacony=1"
            Else
                sSQL = "update dok set zaplacony=0"
            End If
            sSQL = sSQL & " where id = " & mDok_id
            mBaza.wykonajSQL(sSQL)
            ' When nothing is left to pay datazp gets '00:00:00'; otherwise it gets the date of
            ' the finanse entry in mPoz_f_id.
            If RsPoz.WartoscS("rozliczono") = 0 Then
                sSQL = "update dokhand set datazp='00:00:00'"
                sSQL = sSQL & " where iddok = " & mDok_id
                mBaza.wykonajSQL(sSQL)
            Else
                sSQL = "select data from finanse where id=" & mPoz_f_id & ""
                RsPoz.otworzRs(sSQL)
                sSQL = "update dokhand set datazp='" & RsPoz.WartoscD("data") & "'"
                sSQL = sSQL & " where iddok = " & mDok_id
                mBaza.wykonajSQL(sSQL)
            End If
        End If
        ''aktualizacja koszt:zaplacono
        If mKoszt_id > 0 Then
            sSQL = "select zaplacono,brutto from dok where id=" & mKoszt_id & ""
            RsPoz.otworzRs(sSQL)
            ' The sign of brutto picks the direction: for brutto above 0 the amount's absolute
            ' value is added, otherwise subtracted, so zaplacono -20 with poz_rozliczono 30 and
            ' brutto -50 becomes -50.
            If CDec(Format(RsPoz.WartoscS("brutto"), "0.00")) > 0 Then
                sSQL = "update dok set zaplacono= '" & CDec(Format(RsPoz.WartoscS("zaplacono"), "0.00")) + Math.Abs(mRozliczono) & "'"
                sSQL = sSQL & " where id = " & mKoszt_id
            Else
                sSQL = "update dok set zaplacono= '" & CDec(Format(RsPoz.WartoscS("zaplacono"), "0.00")) - Math.Abs(mRozliczono) & "'"
                sSQL = sSQL & " where id = " & mKoszt_id
            End If

            mBaza.wykonajSQL(sSQL)

            ' zaplacony is then recomputed in the same way as for dok_id, with no dokhand step.
            sSQL = "select brutto-zaplacono as rozliczono from dok where id=" & mKoszt_id & ""
            RsPoz.otworzRs(sSQL)
            If RsPoz.WartoscS("rozliczono") = 0 Then
                sSQL = "update dok set zaplacony=1"
            Else
                sSQL = "update dok set zaplacony=0"
            End If
            sSQL = sSQL & " where id = " & mKoszt_id
            mBaza.wykonajSQL(sSQL)
        End If

    End Sub
    ''' <summary>
    ''' Same staged-field rule and empty-name exit as Nowy; Id is the finanse_poz row to overwrite.
    ''' </summary>
    Public Sub Popraw(ByVal Id As Long)
        If mNazwa = "" Then Exit Sub
        Dim sSQL As String
        Dim RsStara As New cRekord(mBaza)
        ' The old settled amount is read before the update, since it is needed to take the line's
        ' earlier effect off the documents.
        RsStara.otworzRs("select poz_rozliczono from finanse_poz where id=" & Id)
        Dim staraRozliczono As Decimal = CDec(Format(RsStara.WartoscS("poz_rozliczono"), "0.00"))
        sSQL = "update finanse_poz set nazwa='" & mNazwa & "' "
        sSQL = sSQL & ",poz_f_id='" & mPoz_f_id & "'"
        sSQL = sSQL & ",dok_id='" & mDok_id & "'"
        sSQL = sSQL & ",koszt_id='" & mKoszt_id & "'"
        sSQL = sSQL & ",poz_kwota='" & mKwota & "'"
        sSQL = sSQL & ",poz_kwota_waluta='" & mKwota_waluta & "'"
        sSQL = sSQL & ",poz_termin='" & mTermin & "'"
        sSQL = sSQL & ",poz_data='" & mData & "'"
        sSQL = sSQL & ",poz_suma_odsetek='" & mSumaOdsetek & "'"

        sSQL = sSQL & ",poz_suma_odsetek_waluta='" & mSumaOdsetek_waluta & "'"
        sSQL = sSQL & ",poz_rozliczono='" & mRozliczono & "'"
        sSQL = sSQL & ",poz_rozliczono_waluta='" & mRozliczono_waluta & "'"
        sSQL = sSQL & " where id=" & Id

        mBaza.wykonajSQL(sSQL)
        Dim RsPoz As New cRekord(mBaza)
        If mDok_id > 0 Then
            sSQL = "select zaplacono from dok where id=" & mDok_id & ""
            RsPoz.otworzRs(sSQL)
            ' Swaps the old amount for the new one: zaplacono 150, old 50 and new 80 give 180. The
            ' dok_id read is the new one, so a line moved to another document changes only that
            ' one.
            sSQL = "update dok set zaplacono= '" & CDec(Format(RsPoz.WartoscS("zaplacono"), "0.00")) - staraRozliczono + (mRozliczono) & "'"
            sSQL = sSQL & " where id = " & mDok_id
            mBaza.wykonajSQL(sSQL)
            sSQL = "select brutto-zaplacono as rozliczono from dok where id=" & mDok_id & ""
            RsPoz.otworzRs(sSQL)
            If RsPoz.WartoscS("rozliczono") = 0 Then
                sSQL = "update dok set zaplacony=1"
            Else
                sSQL = "update dok set zaplacony=0"
            End If
            sSQL = sSQL & " where id = " & mDok_id
            mBaza.wykonajSQL(sSQL)
            ' datazp follows the same rule as in Nowy, using the newly staged finanse id.
            If RsPoz.WartoscS("rozliczono") = 0 Then
                sSQL = "update dokhand set datazp='00:00:00'"
                sSQL = sSQL & " where iddok = " & mDok_id
                mBaza.wykonajSQL(sSQL)
            Else
                sSQL = "select data from finanse where id=" & mPoz_f_id & ""
                RsPoz.otworzRs(sSQL)
                sSQL = "update dokhand set datazp='" & RsPoz.WartoscD("data") & "'"
                sSQL = sSQL & " where iddok = " & mDok_id
                mBaza.wykonajSQL(sSQL)
            End If
        End If
        ''aktualizacja koszt:zaplacono
        If mKoszt_id > 0 Then
            sSQL = "select zaplacono,brutto from dok where id=" & mKoszt_id & ""
            RsPoz.otworzRs(sSQL)
            ' Absolute values again: for brutto above 0 the old amount is taken off and the new
            ' one added, for brutto 0 or below the reverse, so the sign of poz_rozliczono does not
            ' matter.
            If CDec(Format(RsPoz.WartoscS("brutto"), "0.00")) > 0 Then
                sSQL = "update dok set zaplacono= '" & CDec(Format(RsPoz.WartoscS("zaplacono"), "0.00")) - Math.Abs(staraRozliczono) + Math.Abs(mRozliczono) & "'"
            Else
                sSQL = "update dok set zaplacono= '" & CDec(Format(RsPoz.WartoscS("zaplacono"), "0.00")) + Math.Abs(staraRozliczono) - Math.Abs(mRozliczono) & "'"
            End If
            sSQL = sSQL & " where id = " & mKoszt_id
            mBaza.wykonajSQL(sSQL)
            sSQL = "select brutto-zaplacono as rozliczono from dok where id=" & mKoszt_id & ""
            RsPoz.otworzRs(sSQL)
            If RsPoz.WartoscS("rozliczono") = 0 Then
                sSQL = "update dok set zaplacony=1 "
            Else
                sSQL = "update dok set zaplacony=0"
            End If
            sSQL = sSQL & " where id = " & mKoszt_id
            mBaza.wykonajSQL(sSQL)
        End If

    End Sub
End Class
