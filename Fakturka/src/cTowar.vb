Imports PoleTekstowe

''' <summary>
''' Product records work in a similar way to the other wrappers. Odswierz, Szukaj, CzyJest and Usun
''' each open a query through rs, and all getters read whichever query ran last. Setters fill the
''' private fields that Nowy inserts and Popraw updates.
''' </summary>
Public Class cTowar
    Inherits CDane
    Public Sub New(ByVal baza As cBaza)
        MyBase.New(baza)
    End Sub
    Private mTyp As Long
    Private mIndeks As String
    Private mJm As String
    Private mVat As Long

    Private sVat As Decimal
    Private nVat As String
    Private mCena As Decimal
    Private mCena2 As Decimal
    Private mCena3 As Decimal
    Private mCena4 As Decimal
    Private mCenab As Decimal
    Private mCenab2 As Decimal
    Private mCenab3 As Decimal
    Private mCenab4 As Decimal

    Private mStan As Decimal
    Private mPkwiu As String
    Private mNazwa_dluga As String
    Private mGw As String
    Private mRodzaj As Long
    Private mAktualizacja As Date

    ''' <summary>
    ''' Obcy is written by Nowy only, and only when it is greater than 0. Popraw never changes the
    ''' stored obcy.
    ''' </summary>
    Public Property Obcy() As Long
        Get
            Return rs.WartoscI("obcy")
        End Get
        Set(ByVal Value As Long)
            mObcy = Value
        End Set
    End Property
    Private mObcy As Long

    ''' <summary>
    ''' Nowy and Popraw concatenate mAktualizacja with &amp;, so the date is sent as text in the
    ''' current culture's date format.
    ''' </summary>
    Public Property Aktualizacja() As Date
        Get
            Return rs.WartoscD("aktualizacja")
        End Get
        Set(ByVal Value As Date)
            mAktualizacja = Value
        End Set
    End Property
    ''' <summary>
    ''' The wartoscs and kods columns exist only in the queries that join slownik, which are
    ''' Odswierz, Szukaj and the three CzyJest overloads. After Usun opens its query, these two
    ''' getters have no such column to read.
    ''' </summary>
    Public ReadOnly Property StawkaVAT() As Decimal
        Get
            Return rs.WartoscS("wartoscs")
        End Get
    End Property
    Public ReadOnly Property NazwaVat() As String
        Get
            Return rs.Wartosc("kods")
        End Get
    End Property
    ''' <summary>
    ''' The getter returns whichever of nazwa and nazwa_dluga is longer, and nazwa when their
    ''' lengths are equal. For example, "Śruba" against "Śruba M8 ocynk" returns the second one.
    ''' </summary>
    Public Property Nazwa() As String
        Get
            Dim nazwaK As String, nazwaD As String
            nazwaK = rs.Wartosc("nazwa")
            nazwaD = rs.Wartosc("nazwa_dluga")
            If Len(nazwaK) < Len(nazwaD) Then
                Return nazwaD
            Else
                Return nazwaK
            End If
        End Get
        Set(ByVal Value As String)
            ' The value is cut to 255 characters for nazwa, and nazwa_dluga keeps it whole. A
            ' 300-character name stores 255 characters and 300 characters. Setting the name also
            ' resets mStatus to 0, so Status has to be set after Nazwa if it is to survive into
            ' Popraw.
            mNazwa = Mid(KonwersjaSql(Value), 1, 255)
            mNazwa_dluga = KonwersjaSql(Value)
            mStatus = 0
        End Set
    End Property
    Public Property Indeks() As String
        Get
            Return rs.Wartosc("indeks")
        End Get
        Set(ByVal Value As String)
            mIndeks = KonwersjaSql(Value)
        End Set
    End Property

    Public Property Gw() As String
        Get
            Return rs.Wartosc("gw")
        End Get
        Set(ByVal Value As String)
            mGw = KonwersjaSql(Value)
        End Set
    End Property
    Public Property Rodzaj() As Long
        Get
            Return rs.WartoscI("rodzaj")
        End Get
        Set(ByVal Value As Long)
            mRodzaj = Value
        End Set
    End Property
    ''' <summary>
    ''' The stored stan is only written when mDanePodstawowe.Zakupy = 1, both in Nowy and in Popraw.
    ''' </summary>
    Public Property Stan() As Decimal
        Get
            Stan = rs.WartoscS("stan")
        End Get
        Set(ByVal Value As Decimal)
            mStan = Value
        End Set
    End Property
    Private mStatus As Long
    Public Property Status() As Long
        Get
            Return rs.WartoscI("status")
        End Get
        Set(ByVal Value As Long)
            mStatus = Value
        End Set
    End Property
    Public Property Typ() As Long
        Get
            Return rs.WartoscI("typ")
        End Get
        Set(ByVal Value As Long)
            mTyp = Value
        End Set
    End Property
    Public Property Pkwiu() As String
        Get
            Return rs.Wartosc("pkwiu")
        End Get
        Set(ByVal Value As String)
            mPkwiu = KonwersjaSql(Value)
        End Set
    End Property
    Public Property Cena() As Decimal
        Get
            Return rs.WartoscS("cena")
        End Get
        Set(ByVal Value As Decimal)
            mCena = Value
        End Set
    End Property
    Public Property Cena2() As Decimal
        Get
            Return rs.WartoscS("cena2")
        End Get
        Set(ByVal Value As Decimal)
            mCena2 = Value
        End Set
    End Property
    Public Property Cena3() As Decimal
        Get
            Return rs.WartoscS("cena3")
        End Get
        Set(ByVal Value As Decimal)
            mCena3 = Value
        End Set
    End Property
    Public Property Cena4() As Decimal
        Get
            Return rs.WartoscS("cena4")
        End Get
        Set(ByVal Value As Decimal)
            mCena4 = Value
        End Set
    End Property
    Public Property Cenab() As Decimal
        Get
            Return rs.WartoscS("cenab")
        End Get
        Set(ByVal Value As Decimal)
            mCenab = Value
        End Set
    End Property
    Public Property Cenab2() As Decimal
        Get
            Return rs.WartoscS("cenab2")
        End Get
        Set(ByVal Value As Decimal)
            mCenab2 = Value
        End Set
    End Property
    Public Property Cenab3() As Decimal
        Get
            Return rs.WartoscS("cenab3")
        End Get
        Set(ByVal Value As Decimal)
            mCenab3 = Value
        End Set
    End Property
    Public Property Cenab4() As Decimal
        Get
            Return rs.WartoscS("cenab4")
        End Get
        Set(ByVal Value As Decimal)
            mCenab4 = Value
        End Set
    End Property
    Public Property Vat() As Long
        Get
            Return rs.WartoscI("vat")
        End Get
        Set(ByVal Value As Long)
            mVat = Value
        End Set
    End Property
    Public Property Jm() As String
        Get
            Return rs.Wartosc("jm")
        End Get
        Set(ByVal Value As String)
            mJm = KonwersjaSql(Value)
        End Set
    End Property
    ''' <summary>
    ''' Only rows with status = 0 are listed, because Usun hides products by setting status to 1.
    ''' The LEFT JOIN keeps products whose vat has no matching slownik row, and for those kods and
    ''' wartoscs are null.
    ''' </summary>
    Public Sub Odswierz() 'w tablicy towary
        Dim sql As String = "SELECT Towar.*, slownik.kod as kods, slownik.wartosc as wartoscs FROM Towar LEFT JOIN slownik ON Towar.vat = slownik.id where towar.status=0 order by Towar.nazwa;"
        rs.otworzRs(sql)
    End Sub
    ''' <summary>
    ''' Kolumna must be a Towar column name, and it is appended after "Towar." as it stands.
    ''' Kryterium is wrapped in * on both sides for a contains-style match. As in Odswierz, only
    ''' rows with status = 0 are searched.
    ''' </summary>
    Public Sub Szukaj(ByVal Kryterium As String, ByVal Kolumna As String) 'w tablicy
        Dim sql As String
        sql = "select Towar.*, slownik.kod as kods, slownik.wartosc as wartoscs from  Towar LEFT JOIN slownik ON Towar.vat = slownik.id where towar.status=0 and Towar." & Kolumna & " like '*" & KonwersjaSql(Kryterium) & "*' order by Towar.nazwa"
        rs.otworzRs(sql)
    End Sub

    ''' <summary>
    ''' All three CzyJest overloads filter on status = 0, so a product hidden by Usun reports False.
    ''' When a product is found, rs is left on its row so the getters can read it right away.
    ''' </summary>
    Public Function CzyJest(ByVal id As Integer) As Boolean
        Dim czy As Boolean = False
        Dim sql As String
        sql = "SELECT Towar.*, slownik.kod as kods, slownik.wartosc  as wartoscs FROM Towar LEFT JOIN slownik ON Towar.vat = slownik.id where towar.status=0 and Towar.id=" & id & " order by Towar.nazwa;"
        rs.otworzRs(sql)
        'odczyt szukania znaleziony wpis
        If rs.czyKoniec() = False Then
            czy = True
        End If
        Return czy
    End Function
    ''' <summary>
    ''' This overload looks the product up by the inherited _mId instead of by a parameter.
    ''' </summary>
    Public Function CzyJest() As Boolean
        Dim czy As Boolean = False
        Dim sql As String
        sql = "SELECT Towar.*, slownik.kod as kods, slownik.wartosc  as wartoscs FROM Towar LEFT JOIN slownik ON Towar.vat = slownik.id where towar.status=0 and Towar.id=" & _mId & " order by Towar.nazwa;"
        rs.otworzRs(sql)
        'odczyt szukania znaleziony wpis
        If rs.czyKoniec() = False Then
            czy = True
        End If
        Return czy
    End Function
    ''' <summary>
    ''' This overload matches on indeks exactly, after passing the code through KonwersjaSql.
    ''' </summary>
    Public Function CzyJest(ByVal Kod As String) As Boolean
        Dim czy As Boolean = False
        Dim sql As String
        sql = "SELECT Towar.*, slownik.kod as kods, slownik.wartosc  as wartoscs FROM Towar LEFT JOIN slownik ON Towar.vat = slownik.id where towar.status=0 and Towar.indeks='" + KonwersjaSql(Kod) + "' order by Towar.nazwa;"
        rs.otworzRs(sql)
        'odczyt szukania znaleziony wpis
        If rs.czyKoniec() = False Then
            czy = True
        End If
        Return czy
    End Function
    ''' <summary>
    ''' A product that no dane row references through idtow is deleted outright. If it is
    ''' referenced, the user is asked to confirm, and the product is then hidden with status = 1 so
    ''' the dane rows keep their link. False comes back only when the user answers No. In every case
    ''' rs is left on the dane query, which has only an id column.
    ''' </summary>
    Public Function Usun(ByVal Id As Long) As Boolean
        'sprawdz czy juz był sprzedawany
        Dim sql As String = "select id from dane where idtow=" & Id
        rs.otworzRs(sql)
        If rs.czyKoniec = True Then 'jezeli nie był sprzedawany
            sql = " delete from towar where id=" & Id
            mBaza.wykonajSQL(sql)
            Return True
        Else
            If System.Windows.Forms.MessageBox.Show("Czy jesteś pewien? Towar jest powiązany z dokumentem.", "Pytanie", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                sql = " update towar set status=1 where id=" & Id
                mBaza.wykonajSQL(sql)
                Return True
            Else
                Return False
            End If

        End If
    End Function
    ''' <summary>
    ''' Nowy does nothing when mNazwa is empty, which means Nazwa was never set. Numeric values are
    ''' quoted and converted with &amp;, so decimals carry the current culture's separator: 12.5
    ''' becomes '12,5' under a Polish culture.
    ''' </summary>
    Public Sub Nowy()
        If mNazwa = "" Then Exit Sub
        Dim insert As String
        Dim values As String

        insert = "insert into towar("
        values = ") values("

        insert += "nazwa"
        values += "'" + mNazwa + "'"

        insert += ",nazwa_dluga"
        values += ",'" + mNazwa_dluga + "'"

        insert += ",indeks"
        values += ",'" + mIndeks + "'"

        insert += ",jm"
        values += ",'" + mJm + "'"

        insert += ",vat"
        values += ",'" & mVat & "'"

        insert += ",cena"
        values += ",'" & mCena & "'"

        insert += ",cena2"
        values += ",'" & mCena2 & "'"
        insert += ",cena3"
        values += ",'" & mCena3 & "'"
        insert += ",cena4"
        values += ",'" & mCena4 & "'"

        insert += ",cenab"
        values += ",'" & mCenab & "'"
        insert += ",cenab2"
        values += ",'" & mCenab2 & "'"
        insert += ",cenab3"
        values += ",'" & mCenab3 & "'"
        insert += ",cenab4"
        values += ",'" & mCenab4 & "'"

        insert += ",pkwiu"
        values += ",'" + mPkwiu + "'"
        insert += ",gw"
        values += ",'" + mGw + "'"

        ' When mObcy is zero or less, the obcy column is left out of the column list altogether.
        If mObcy > 0 Then
            insert += ",obcy"
            values += ",'" & mObcy & "'"
        End If
        insert += ",aktualizacja"
        values += ",'" & mAktualizacja & "'"
        insert += ",rodzaj"
        values += ",'" & mRodzaj & "'"

        If mDanePodstawowe.Zakupy = 1 Then
            insert += ",stan"
            values += ",'" & mStan & "'"
        End If

        ' A new product always gets status 0, whatever Status was set to.
        insert += ",status"
        values += ",'" & 0 & "'"
        Dim sql As String
        sql = insert + values + ")"
        mBaza.wykonajSQL(sql)
    End Sub
    ''' <summary>
    ''' Popraw overwrites every listed column with the staged field. A field that was never set
    ''' therefore writes '' for strings and 0 for numbers. To keep a column unchanged, copy its
    ''' current value through the setter before calling.
    ''' </summary>
    Public Sub Popraw(ByVal Id As Long)
        If mNazwa = "" Then Exit Sub
        Dim sql As String
        sql = "update towar set nazwa='" + mNazwa + "' "
        sql = sql + ",indeks='" + mIndeks + "' "
        sql = sql + ",nazwa_dluga='" + mNazwa_dluga + "' "
        sql = sql + ",jm='" + mJm + "' "

        sql = sql & ",vat='" & mVat & "' "

        sql = sql & ",cena='" & mCena & "' "
        sql = sql & ",cena2='" & mCena2 & "' "
        sql = sql & ",cena3='" & mCena3 & "' "
        sql = sql & ",cena4='" & mCena4 & "' "

        sql = sql & ",cenab='" & mCenab & "' "
        sql = sql & ",cenab2='" & mCenab2 & "' "
        sql = sql & ",cenab3='" & mCenab3 & "' "
        sql = sql & ",cenab4='" & mCenab4 & "' "


        sql = sql + ",pkwiu='" + mPkwiu + "' "
        sql = sql + ",gw='" + mGw + "' "

        sql = sql & ",aktualizacja='" & mAktualizacja & "' "
        sql = sql & ",rodzaj='" & mRodzaj & "' "
        If mDanePodstawowe.Zakupy = 1 Then
            sql = sql & ",stan='" & mStan & "' "
        End If

        ' Unlike Nowy, Popraw writes mStatus. The Nazwa setter resets mStatus to 0, so updating a
        ' hidden product with a new name makes it visible again unless Status = 1 is set
        ' afterwards.
        sql = sql & ",status='" & mStatus & "' "


        sql = sql & " where id=" & Id
        mBaza.wykonajSQL(sql)
    End Sub
End Class
