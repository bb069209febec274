Imports System.Security.Cryptography
Imports System.Text
''' <summary>
''' Holds the seller's company record from table firma: address, tax identifiers, contact details, a
''' main bank account plus five numbered ones, description, logo and e-mail/SMTP settings. The
''' getters and setters do not round-trip. Each getter reads a column of the current row of the
''' inherited recordset rs, while each setter only fills a private field, usually after passing the
''' value through KonwersjaSql. Nowy and Popraw then turn those fields into an INSERT or UPDATE run
''' through mBaza, so a value that is set is only seen by a getter after it is saved and Odswierz
''' reloads the table. The SMTP password is stored encrypted: AES_Encrypt runs on set and
''' AES_Decrypt on get.
''' </summary>
Public Class cFirma
    Inherits Fakturka.CDane
    ''' <summary>
    ''' Values waiting to be saved, written only by the setters and read only by Nowy and Popraw.
    ''' Most have already been through KonwersjaSql, so the SQL builders put them between single
    ''' quotes without escaping them again.
    ''' </summary>
    Private mUlica As String
    Private mKodPoczt As String
    Private mMiejscowosc As String
    Private mWystawienie As String
    Private mNip As String
    Private mRegon As String
    Private mOsoba As String
    Private mTel1 As String
    Private mTel2 As String
    Private mFax As String
    Private mNip2 As String
    ''' <summary>
    ''' The main bank account. Bank, adres and nr go to the columns of the same names.
    ''' </summary>
    Private mBank As String
    Private mAdres As String
    Private mNr As String
    ''' <summary>
    ''' Five more account slots. Each bankN/adresN/nrN field maps one-to-one to the columns of the
    ''' same name in both Nowy and Popraw, so a new slot must be added in both places.
    ''' </summary>
    Private mBank1 As String
    Private mAdres1 As String
    Private mNr1 As String
    Private mBank2 As String
    Private mAdres2 As String
    Private mNr2 As String
    Private mBank3 As String
    Private mAdres3 As String
    Private mNr3 As String
    Private mBank4 As String
    Private mAdres4 As String
    Private mNr4 As String
    Private mBank5 As String
    Private mAdres5 As String
    Private mNr5 As String
    ''' <summary>
    ''' Opis takes at most the first 255 characters of the description, while mOpis_dluga keeps the
    ''' whole text. The Opis getter picks between the two columns.
    ''' </summary>
    Private mOpis As String
    Private mOpis_dluga As String
    Private mEmail As String
    Private mWww As String
    Private mGW As String
    Private mLogo As String
    Private mKrs As String
    Private mEmailBody As String
    Private mEmailFrom As String
    Private mEmailSubject As String
    Private mEmailSmtpServer As String
    Private mEmailSmtpUser As String
    ''' <summary>
    ''' Holds the Base64 ciphertext produced by AES_Encrypt, never the plain password. It is written
    ''' to emailsmtppass as is.
    ''' </summary>
    Private mEmailSmtpPass As String
    Private mEmailSmtpPort As String
    ''' <summary>
    ''' Integer flag. It is concatenated into the SQL as quoted text, so 1 is written as '1'.
    ''' </summary>
    Private mEmailSmtpSsl As Integer

    ''' <summary>
    ''' Passphrase whose MD5 digest becomes the AES key in both AES_Encrypt and AES_Decrypt. If it
    ''' changes, passwords stored earlier no longer decrypt correctly.
    ''' </summary>
    Private Shared pass As String = "YOUR_PASSPHRASE"

    ''' <summary>
    ''' Like the other text properties, Get reads the emailbody column of rs's current row, and Set
    ''' only stages the escaped value in mEmailBody for Nowy or Popraw.
    ''' </summary>
    Public Property EmailBody() As String
        Get
            Return rs.Wartosc("emailbody")
        End Get

        Set(ByVal Value As String)
            mEmailBody = KonwersjaSql(Value)
        End Set
    End Property
    Public Property EmailFrom() As String
        Get
            Return rs.Wartosc("emailfrom")
        End Get

        Set(ByVal Value As String)
            mEmailFrom = KonwersjaSql(Value)
        End Set
    End Property
    Public Property EmailSubject() As String
        Get
            Return rs.Wartosc("emailsubject")
        End Get

        Set(ByVal Value As String)
            mEmailSubject = KonwersjaSql(Value)
        End Set
    End Property
    Public Property EmailSmtpServer() As String
        Get
            Return rs.Wartosc("emailsmtpserver")
        End Get

        Set(ByVal Value As String)
            mEmailSmtpServer = KonwersjaSql(Value)
        End Set
    End Property
    Public Property EmailSmtpUser() As String
        Get
            Return rs.Wartosc("emailsmtpuser")
        End Get

        Set(ByVal Value As String)
            mEmailSmtpUser = KonwersjaSql(Value)
        End Set
    End Property
    Public Property EmailSmtpPort() As String
        Get
            Return rs.Wartosc("emailsmtpport")
        End Get

        Set(ByVal Value As String)
            mEmailSmtpPort = KonwersjaSql(Value)
        End Set
    End Property
    ''' <summary>
    ''' Get decrypts the stored column, and Set encrypts the plain password. KonwersjaSql is not
    ''' applied because Base64 output uses only letters, digits, '+', '/' and '='. If either AES
    ''' function fails it returns Nothing. That Nothing is then returned by Get, or concatenated as
    ''' empty text when saving.
    ''' </summary>
    Public Property EmailSmtpPass() As String
        Get
            Return AES_Decrypt(rs.Wartosc("emailsmtppass"))
        End Get

        Set(ByVal Value As String)
            mEmailSmtpPass = AES_Encrypt(Value)
        End Set
    End Property
    ''' <summary>
    ''' Read through WartoscI and stored unescaped, because an Integer cannot contain a quote.
    ''' </summary>
    Public Property EmailSmtpSsl() As Integer
        Get
            Return rs.WartoscI("emailsmtpssl")
        End Get

        Set(ByVal Value As Integer)
            mEmailSmtpSsl = Value
        End Set
    End Property

    ''' <summary>
    ''' Untyped (Object) property. Its field mNazwa is inherited, and Nowy and Popraw do nothing
    ''' while it is empty, so Nazwa must be set before either is called.
    ''' </summary>
    Public Property Nazwa
        Get
            Return rs.Wartosc("nazwa")
        End Get

        Set(ByVal Value)
            mNazwa = KonwersjaSql(Value)
        End Set
    End Property
    Public Property Email() As String
        Get
            Return rs.Wartosc("email")
        End Get

        Set(ByVal Value As String)
            mEmail = KonwersjaSql(Value)
        End Set
    End Property
    Public Property Logo() As String
        Get
            Return rs.Wartosc("logo")
        End Get

        Set(ByVal Value As String)
            mLogo = KonwersjaSql(Value)
        End Set
    End Property


    Public Property Krs() As String
        Get
            Return rs.Wartosc("krs")
        End Get

        Set(ByVal Value As String)
            mKrs = KonwersjaSql(Value)
        End Set
    End Property


    Public Property Gw() As String
        Get
            Return rs.Wartosc("gwarancja")
        End Get

        Set(ByVal Value As String)
            mGW = KonwersjaSql(Value)
        End Set
    End Property
    Public Property WWW() As String
        Get
            Return rs.Wartosc("www")
        End Get

        Set(ByVal Value As String)
            mWww = KonwersjaSql(Value)
        End Set
    End Property
    ''' <summary>
    ''' Returns whichever of opis and opis_dluga is longer. For example, if opis holds the
    ''' 255-character cut of a 400-character text and opis_dluga holds all 400 characters, the full
    ''' 400 come back. If the lengths are equal, opis is returned.
    ''' </summary>
    Public Property Opis() As String
        Get
            Dim Tekst1 As String
            Dim Tekst2 As String
            Tekst1 = rs.Wartosc("opis")
            Tekst2 = rs.Wartosc("opis_dluga")
            If Len(Tekst1) < Len(Tekst2) Then
                Return Tekst2
            End If
            Return Tekst1
        End Get

        Set(ByVal Value As String)
            ' Mid from position 1 with length 255 keeps a string shorter than 255 whole: a
            ' 100-character value is stored unchanged in both fields. The 255 limit is applied
            ' after escaping.
            mOpis = Mid(KonwersjaSql(Value), 1, 255)
            mOpis_dluga = KonwersjaSql(Value)
        End Set
    End Property
    Public Property Regon() As String
        Get
            Return rs.Wartosc("regon")
        End Get

        Set(ByVal Value As String)
            mRegon = KonwersjaSql(Value)
        End Set
    End Property
    Public Property Ulica() As String
        Get
            Return rs.Wartosc("ulica")
        End Get

        Set(ByVal Value As String)
            mUlica = KonwersjaSql(Value)
        End Set
    End Property
    Public Property KodPoczt() As String
        Get
            Return rs.Wartosc("kodpoczt")
        End Get

        Set(ByVal Value As String)
            mKodPoczt = KonwersjaSql(Value)
        End Set
    End Property
    Public Property Miejscowosc() As String
        Get
            Return rs.Wartosc("miejscowosc")
        End Get

        Set(ByVal Value As String)
            mMiejscowosc = KonwersjaSql(Value)
        End Set
    End Property
    Public Property Wystawienie() As String
        Get
            Return rs.Wartosc("wystawienie")
        End Get

        Set(ByVal Value As String)
            mWystawienie = KonwersjaSql(Value)
        End Set
    End Property
    Public Property Nip() As String
        Get
            Return rs.Wartosc("nip")
        End Get

        Set(ByVal Value As String)
            mNip = KonwersjaSql(Value)
        End Set
    End Property
    Public Property Nip2() As String
        Get
            Return rs.Wartosc("nip2")
        End Get

        Set(ByVal Value As String)
            mNip2 = KonwersjaSql(Value)
        End Set
    End Property
    Public Property Osoba() As String
        Get
            Return rs.Wartosc("osoba")
        End Get

        Set(ByVal Value As String)
            mOsoba = KonwersjaSql(Value)
        End Set
    End Property
    Public Property Tel1() As String
        Get
            Return rs.Wartosc("tel1")
        End Get

        Set(ByVal Value As String)
            mTel1 = KonwersjaSql(Value)
        End Set
    End Property
    Public Property Tel2() As String
        Get
            Return rs.Wartosc("tel2")
        End Get

        Set(ByVal Value As String)
            mTel2 = KonwersjaSql(Value)
        End Set
    End Property
    Public Property Fax() As String
        Get
            Return rs.Wartosc("fax")
        End Get

        Set(ByVal Value As String)
            mFax = KonwersjaSql(Value)
        End Set
    End Property
    ''' <summary>
    ''' Bank, Nr and Adres describe the main account. Nr and Adres are set independently, and
    ''' nothing here checks their format.
    ''' </summary>
    Public Property Bank() As String
        Get
            Return rs.Wartosc("bank")
        End Get

        Set(ByVal Value As String)
            mBank = KonwersjaSql(Value)
        End Set
    End Property
    Public Property Nr() As String
        Get
            Return rs.Wartosc("nr")
        End Get

        Set(ByVal Value As String)
            mNr = KonwersjaSql(Value)
        End Set
    End Property
    Public Property Adres() As String
        Get
            Return rs.Wartosc("adres")
        End Get

        Set(ByVal Value As String)
            mAdres = KonwersjaSql(Value)
        End Set
    End Property
    Public Property Bank1() As String
        Get
            Return rs.Wartosc("bank1")
        End Get

        Set(ByVal Value As String)
            mBank1 = KonwersjaSql(Value)
        End Set
    End Property
    Public Property Adres1() As String
        Get
            Return rs.Wartosc("adres1")
        End Get

        Set(ByVal Value As String)
            mAdres1 = KonwersjaSql(Value)
        End Set
    End Property
    Public Property Nr1() As String
        Get
            Return rs.Wartosc("nr1")
        End Get

        Set(ByVal Value As String)
            mNr1 = KonwersjaSql(Value)
        End Set
    End Property

    Public Property Bank2() As String
        Get
            Return rs.Wartosc("bank2")
        End Get

        Set(ByVal Value As String)
            mBank2 = KonwersjaSql(Value)
        End Set
    End Property
    Public Property Adres2() As String
        Get
            Return rs.Wartosc("adres2")
        End Get

        Set(ByVal Value As String)
            mAdres2 = KonwersjaSql(Value)
        End Set
    End Property
    Public Property Nr2() As String
        Get
            Return rs.Wartosc("nr2")
        End Get

        Set(ByVal Value As String)
            mNr2 = KonwersjaSql(Value)
        End Set
    End Property

    Public Property Bank3() As String
        Get
            Return rs.Wartosc("bank3")
        End Get

        Set(ByVal Value As String)
            mBank3 = KonwersjaSql(Value)
        End Set
    End Property
    Public Property Adres3() As String
        Get
            Return rs.Wartosc("adres3")
        End Get

        Set(ByVal Value As String)
            mAdres3 = KonwersjaSql(Value)
        End Set
    End Property
    Public Property Nr3() As String
        Get
            Return rs.Wartosc("nr3")
        End Get

        Set(ByVal Value As String)
            mNr3 = KonwersjaSql(Value)
        End Set
    End Property


    Public Property Bank4() As String
        Get
            Return rs.Wartosc("bank4")
        End Get

        Set(ByVal Value As String)
            mBank4 = KonwersjaSql(Value)
        End Set
    End Property
    Public Property Adres4() As String
        Get
            Return rs.Wartosc("adres4")
        End Get

        Set(ByVal Value As String)
            mAdres4 = KonwersjaSql(Value)
        End Set
    End Property
    Public Property Nr4() As String
        Get
            Return rs.Wartosc("nr4")
        End Get

        Set(ByVal Value As String)
            mNr4 = KonwersjaSql(Value)
        End Set
    End Property

    Public Property Bank5() As String
        Get
            Return rs.Wartosc("bank5")
        End Get

        Set(ByVal Value As String)
            mBank5 = KonwersjaSql(Value)
        End Set
    End Property
    Public Property Adres5() As String
        Get
            Return rs.Wartosc("adres5")
        End Get

        Set(ByVal Value As String)
            mAdres5 = KonwersjaSql(Value)
        End Set
    End Property
    Public Property Nr5() As String
        Get
            Return rs.Wartosc("nr5")
        End Get

        Set(ByVal Value As String)
            mNr5 = KonwersjaSql(Value)
        End Set
    End Property

    ''' <summary>
    ''' The connection is only forwarded to CDane. The rs and mBaza used by every member come from
    ''' the base class.
    ''' </summary>
    Public Sub New(ByVal baza As cBaza)
        MyBase.New(baza)
    End Sub
    ''' <summary>
    ''' Reopens rs on every row of firma, with no ordering, and then calls the inherited Poczatek.
    ''' The getters read whatever row rs currently points to, so they should be used only after this
    ''' call.
    ''' </summary>
    Public Sub Odswierz()
        Dim sql As String
        sql = "select * from firma"
        rs.otworzRs(sql)
        Poczatek()
    End Sub
    ''' <summary>
    ''' Builds the column list in sqlOne and the value list in sqlTwo side by side, so each column
    ''' name and its value must be appended in the same position. For example, Nazwa "ABC" and Ulica
    ''' "Polna" give "insert into firma(nazwa,ulica,...) values('ABC','Polna',...)". The method
    ''' exits silently, inserting nothing, if mNazwa is empty. A field never set is Nothing, which
    ''' VB concatenates as empty text, so its column receives ''.
    ''' </summary>
    Public Sub Nowy()
        If mNazwa = "" Then Exit Sub
        Dim sqlOne As String
        Dim sqlTwo As String
        sqlOne = "insert into firma("
        sqlTwo = ") values("
        sqlOne = sqlOne + "nazwa"
        sqlTwo = sqlTwo + "'" + mNazwa + "'"
        sqlOne = sqlOne + ",ulica"
        sqlTwo = sqlTwo + ",'" + mUlica + "'"
        sqlOne = sqlOne + ",kodpoczt"
        sqlTwo = sqlTwo + ",'" + mKodPoczt + "'"
        sqlOne = sqlOne + ",miejscowosc"
        sqlTwo = sqlTwo + ",'" + mMiejscowosc + "'"
        sqlOne = sqlOne + ",wystawienie"
        sqlTwo = sqlTwo + ",'" + mWystawienie + "'"
        sqlOne = sqlOne + ",nip"
        sqlTwo = sqlTwo + ",'" + mNip + "'"
        sqlOne = sqlOne + ",nip2"
        sqlTwo = sqlTwo + ",'" + mNip2 + "'"
        sqlOne = sqlOne + ",regon"
        sqlTwo = sqlTwo + ",'" + mRegon + "'"
        sqlOne = sqlOne + ",osoba"
        sqlTwo = sqlTwo + ",'" + mOsoba + "'"
        sqlOne = sqlOne + ",tel1"
        sqlTwo = sqlTwo + ",'" + mTel1 + "'"
        sqlOne = sqlOne + ",tel2"
        sqlTwo = sqlTwo + ",'" + mTel2 + "'"
        sqlOne = sqlOne + ",fax"
        sqlTwo = sqlTwo + ",'" + mFax + "'"
        sqlOne = sqlOne + ",bank"
        sqlTwo = sqlTwo + ",'" + mBank + "'"
        sqlOne = sqlOne + ",adres"
        sqlTwo = sqlTwo + ",'" + mAdres + "'"
        sqlOne = sqlOne + ",nr"
        sqlTwo = sqlTwo + ",'" + mNr + "'"
        sqlOne = sqlOne + ",bank1"
        sqlTwo = sqlTwo + ",'" + mBank1 + "'"
        sqlOne = sqlOne + ",adres1"
        sqlTwo = sqlTwo + ",'" + mAdres1 + "'"
        sqlOne = sqlOne + ",nr1"
        sqlTwo = sqlTwo + ",'" + mNr1 + "'"
        sqlOne = sqlOne + ",bank2"
        sqlTwo = sqlTwo + ",'" + mBank2 + "'"
        sqlOne = sqlOne + ",adres2"
        sqlTwo = sqlTwo + ",'" + mAdres2 + "'"
        sqlOne = sqlOne + ",nr2"
        sqlTwo = sqlTwo + ",'" + mNr2 + "'"
        sqlOne = sqlOne + ",bank3"
        sqlTwo = sqlTwo + ",'" + mBank3 + "'"
        sqlOne = sqlOne + ",adres3"
        sqlTwo = sqlTwo + ",'" + mAdres3 + "'"
        sqlOne = sqlOne + ",nr3"
        sqlTwo = sqlTwo + ",'" + mNr3 + "'"
        sqlOne = sqlOne + ",bank4"
        sqlTwo = sqlTwo + ",'" + mBank4 + "'"
        sqlOne = sqlOne + ",adres4"
        sqlTwo = sqlTwo + ",'" + mAdres4 + "'"
        sqlOne = sqlOne + ",nr4"
        sqlTwo = sqlTwo + ",'" + mNr4 + "'"
        sqlOne = sqlOne + ",bank5"
        sqlTwo = sqlTwo + ",'" + mBank5 + "'"
        sqlOne = sqlOne + ",adres5"
        sqlTwo = sqlTwo + ",'" + mAdres5 + "'"
        sqlOne = sqlOne + ",nr5"
        sqlTwo = sqlTwo + ",'" + mNr5 + "'"
        sqlOne = sqlOne + ",opis"
        sqlTwo = sqlTwo + ",'" + mOpis + "'"
        sqlOne = sqlOne + ",opis_dluga"
        sqlTwo = sqlTwo + ",'" + mOpis_dluga + "'"
        sqlOne = sqlOne + ",email"
        sqlTwo = sqlTwo + ",'" + mEmail + "'"
        sqlOne = sqlOne + ",www"
        sqlTwo = sqlTwo + ",'" + mWww + "'"
        sqlOne = sqlOne + ",gwarancja"
        sqlTwo = sqlTwo + ",'" + mGW + "'"
        sqlOne = sqlOne + ",logo"
        sqlTwo = sqlTwo + ",'" + mLogo + "'"
        sqlOne = sqlOne + ",krs"
        sqlTwo = sqlTwo + ",'" + mKrs + "'"
        sqlOne = sqlOne + ",emailbody"
        sqlTwo = sqlTwo + ",'" + mEmailBody + "'"
        sqlOne = sqlOne + ",emailfrom"
        sqlTwo = sqlTwo + ",'" + mEmailFrom + "'"
        sqlOne = sqlOne + ",emailsubject"
        sqlTwo = sqlTwo + ",'" + mEmailSubject + "'"
        sqlOne = sqlOne + ",emailsmtpserver"
        sqlTwo = sqlTwo + ",'" + mEmailSmtpServer + "'"
        sqlOne = sqlOne + ",emailSmtpuser"
        sqlTwo = sqlTwo + ",'" + mEmailSmtpUser + "'"
        sqlOne = sqlOne + ",emailsmtppass"
        ' This is the ciphertext staged by the EmailSmtpPass setter, not the plain password.
        sqlTwo = sqlTwo + ",'" + mEmailSmtpPass + "'"
        sqlOne = sqlOne + ",emailsmtpport"
        sqlTwo = sqlTwo + ",'" + mEmailSmtpPort + "'"
        sqlOne = sqlOne + ",emailsmtpssl"
        ' & turns the Integer into text, so the flag is sent as a quoted value such as '1', the
        ' same way as the text columns.
        sqlTwo = sqlTwo & ",'" & mEmailSmtpSsl & "'"
        mBaza.wykonajSQL(sqlOne + sqlTwo + ")")
    End Sub
    ''' <summary>
    ''' Overwrites every column of the row whose id equals the inherited Id, using the staged
    ''' fields, and does nothing while mNazwa is empty. A field never set is concatenated as empty
    ''' text (or 0 for the SSL flag). A caller must therefore set every property, for example by
    ''' copying the current getter values, or the columns it skipped are blanked.
    ''' </summary>
    Public Sub Popraw()
        If mNazwa = "" Then Exit Sub
        Dim sql As String
        sql = "update firma set nazwa='" + mNazwa + "' "
        sql = sql + ",ulica='" + mUlica + "' "
        sql = sql + ",kodpoczt='" + mKodPoczt + "' "
        sql = sql + ",miejscowosc='" + mMiejscowosc + "' "
        sql = sql + ",wystawienie='" + mWystawienie + "' "
        sql = sql + ",nip='" + mNip + "' "
        sql = sql + ",nip2='" + mNip2 + "' "
        sql = sql + ",regon='" + mRegon + "' "
        sql = sql + ",osoba='" + mOsoba + "' "
        sql = sql + ",tel1='" + mTel1 + "' "
        sql = sql + ",tel2='" + mTel2 + "' "
        sql = sql + ",fax='" + mFax + "' "
        sql = sql + ",bank='" + mBank + "' "
        sql = sql + ",adres='" + mAdres + "' "
        sql = sql + ",nr='" + mNr + "' "
        sql = sql + ",bank1='" + mBank1 + "' "
        sql = sql + ",adres1='" + mAdres1 + "' "
        sql = sql + ",nr1='" + mNr1 + "' "
        sql = sql + ",bank2='" + mBank2 + "' "
        sql = sql + ",adres2='" + mAdres2 + "' "
        sql = sql + ",nr2='" + mNr2 + "' "
        sql = sql + ",bank3='" + mBank3 + "' "
        sql = sql + ",adres3='" + mAdres3 + "' "
        sql = sql + ",nr3='" + mNr3 + "' "
        sql = sql + ",bank4='" + mBank4 + "' "
        sql = sql + ",adres4='" + mAdres4 + "' "
        sql = sql + ",nr4='" + mNr4 + "' "
        sql = sql + ",bank5='" + mBank5 + "' "
        sql = sql + ",adres5='" + mAdres5 + "' "
        sql = sql + ",nr5='" + mNr5 + "' "
        sql = sql + ",opis='" + mOpis + "' "
        sql = sql + ",opis_dluga='" + mOpis_dluga + "' "
        sql = sql + ",email='" + mEmail + "' "
        sql = sql + ",www='" + mWww + "' "
        sql = sql + ",gwarancja='" + mGW + "' "
        sql = sql + ",logo='" + mLogo + "' "
        sql = sql + ",krs='" + mKrs + "' "
        ' From here on the fragments lack a trailing space, but each begins with a comma, so the
        ' statement remains well formed.
        sql = sql + ",emailbody='" + mEmailBody + "'"
        sql = sql + ",emailfrom='" + mEmailFrom + "'"
        sql = sql + ",emailsubject='" + mEmailSubject + "'"
        sql = sql + ",emailsmtpserver='" + mEmailSmtpServer + "'"
        sql = sql + ",emailsmtpuser='" + mEmailSmtpUser + "'"
        sql = sql + ",emailsmtppass='" + mEmailSmtpPass + "'"
        sql = sql + ",emailsmtpport='" + mEmailSmtpPort + "'"
        sql = sql & ",emailsmtpssl='" & mEmailSmtpSsl & "'"
        ' Id is numeric and is appended without quotes, so the WHERE clause matches exactly one
        ' id.
        sql = sql & " where id=" & Id
        mBaza.wykonajSQL(sql)
    End Sub
    ''' <summary>
    ''' Derives a 32-byte AES key from pass, encrypts the UTF-8 bytes of input in ECB mode with the
    ''' default PKCS7 padding, and returns Base64. For example, a 5-character ASCII password is 5
    ''' bytes, padded to one 16-byte block, which becomes 24 Base64 characters. Any exception is
    ''' swallowed and Nothing is returned.
    ''' </summary>
    Public Shared Function AES_Encrypt(ByVal input As String) As String
        Dim aes As New RijndaelManaged

        'Note: 'aes.Key' is the encryption key

        Dim hash As New MD5CryptoServiceProvider
        Dim hash_value As String = ""

        Try
            Dim encrypt_value() As Byte
            Dim encrypted As ICryptoTransform

            'Create a key from the string 'pass'
            Dim aes_key(31) As Byte
            ' The 16-byte MD5 digest of the ASCII bytes of pass is copied into the 32-byte buffer,
            ' so the key depends only on pass and is identical on every call. AES_Decrypt repeats
            ' these exact steps, and the two must be kept the same or stored passwords stop
            ' decrypting.
            Dim aes_key_from_pass() As Byte = hash.ComputeHash(Encoding.ASCII.GetBytes(pass))
            Array.Copy(aes_key_from_pass, 0, aes_key, 0, 16)
            Array.Copy(aes_key_from_pass, 0, aes_key, 15, 16)
            aes.Key = aes_key

            ' ECB uses no IV, so only the key is needed to reverse the operation and nothing else
            ' has to be stored with the ciphertext. AES_Decrypt sets the same mode.
            aes.Mode = CipherMode.ECB
            encrypted = aes.CreateEncryptor

            'Encrypt the string 'input'
            encrypt_value = Encoding.UTF8.GetBytes(input)
            hash_value = Convert.ToBase64String(encrypted.TransformFinalBlock(encrypt_value, 0, encrypt_value.Length))

            Return hash_value

        Catch ex As Exception

            ' Callers receive Nothing rather than an exception. In the EmailSmtpPass setter this
            ' ends up stored as an empty password.
            Return Nothing

        End Try

    End Function
    ''' <summary>
    ''' Reverses AES_Encrypt. It Base64-decodes the input, decrypts it with the same pass-derived
    ''' key in ECB mode, and decodes the result as UTF-8. Any failure returns Nothing. For example,
    ''' "abcd" is valid Base64 but decodes to 3 bytes, which is not a multiple of the 16-byte block,
    ''' so the decryptor throws and Nothing comes back. Null input also throws inside the Try and
    ''' gives Nothing.
    ''' </summary>
    Public Shared Function AES_Decrypt(ByVal input As String) As String
        Dim aes As New RijndaelManaged

        'Note: 'aes.Key' is the decryption key

        Dim hash As New MD5CryptoServiceProvider
        Dim hash_value As String = ""

        Try
            Dim decrypt_value() As Byte
            Dim decrypted As ICryptoTransform

            'Create a key from 'pass'
            Dim aes_key(31) As Byte
            ' The key must be built exactly as in AES_Encrypt, from the same pass and the same
            ' copy steps.
            Dim aes_key_from_pass() As Byte = hash.ComputeHash(Encoding.ASCII.GetBytes(pass))
            Array.Copy(aes_key_from_pass, 0, aes_key, 0, 16)
            Array.Copy(aes_key_from_pass, 0, aes_key, 15, 16)
            aes.Key = aes_key

            aes.Mode = CipherMode.ECB
            decrypted = aes.CreateDecryptor

            'Decrypt the string 'input'
            decrypt_value = Convert.FromBase64String(input)
            ' TransformFinalBlock also strips the PKCS7 padding added during encryption, so the
            ' decoded text has the original length.
            hash_value = Encoding.UTF8.GetString(decrypted.TransformFinalBlock(decrypt_value, 0, decrypt_value.Length))

            Return hash_value

        Catch ex As Exception

            Return Nothing

        End Try
    End Function
End Class
