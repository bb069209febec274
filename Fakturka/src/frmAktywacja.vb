Imports System.Security.Cryptography
Imports System.IO
Imports System.Text

Public Class frmAktywacja

#Region " Deklaracje obiektów "

    ''' <summary>
    ''' Database handle passed in by the caller; the load handler builds the company record from it
    ''' and the network-licence branch builds its seat record from it.
    ''' </summary>
    Private mBaza As cBaza
    ''' <summary>
    ''' Late-bound object supplied by the caller; a successful activation calls its Close method
    ''' just before this form closes.
    ''' </summary>
    Private Glo As Object
    Private Firma As cFirma

    Private Const B2Map As String = "RSTVWXYZ56789"
    Private Const B23Map As String = "01234ABC"
    Private Const B3Map As String = "DEFGHJKLMNP"

#End Region

#Region " Konstruktory i destruktory "

    Public Sub New(ByVal baza As cBaza, ByVal gl As Object)

        mBaza = baza
        Glo = gl

        ' Initialise the form.
        Me.InitializeComponent()

    End Sub

#End Region

#Region " Form "

    Private Sub btAnuluj_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btAnuluj.Click

        Me.Close()

    End Sub

    #Region "rozkodowane"

    ''' <summary>
    ''' Checks the key in txtKlucz against the name in txtNazwa, decides which modules it unlocks
    ''' through Kod, stores the result and updates the module flags. An empty name or key, a wrong
    ''' checksum or any exception all lead to the same "blad" message.
    ''' </summary>
    Private Sub btAktywuj_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btAktywuj.Click
        Dim Wynik As String
        Dim LicStr As String
        Dim Kod As Integer = 0
        Dim Lit_A, Lit_B, Lit_C, Lit_D, Lit_E, Lit_F, Lit_G As String
        Dim Pom, Num_A, Num_B, MaxLen As Integer
        Dim Lic_Num() As String
        Dim A1, A2, A3, A4, A5, A6, A7 As Object
        Dim Dict As String
        Dim Znalazlem As Integer

        'Kod(0)=na sztywno, Kod(1)=Zakupy, Kod(7)=Sieciowa, Kod(9)=Sieciowa i Zakupy
        'Kod(6)=Zakupy,Magazyn, Kod(5)=Zakupy,Magazyn i Sieciowa 
        '------Kod licencji stary i nowy --------
        If txtNazwa.Text <> "" And txtKlucz.Text <> "" Then
            Try

                ' The alphabet has 32 characters, and the checksum letters below are read from it
                ' with 1-based positions from 1 to 32.
                Dict = "01234ABCDEFGHJKLMNPRSTVWXYZ56789"
                LicStr = UCase(txtKlucz.Text)
                ' Dashes are removed first, so a dashed key and the same key without dashes
                ' validate the same way.
                LicStr = Replace(LicStr, "-", "")
                ReDim Lic_Num(8 + 12)
                ' A 20-character key uses all 20 positions. Any other length uses only the first
                ' 16, so extra characters beyond 16 are ignored. A key shorter than 16 gives Mid
                ' an empty string, Asc then throws, and the Catch reports "blad".
                If Len(LicStr) = 20 Then
                    MaxLen = 8 + 12 - 1
                Else
                    MaxLen = 8 + 8 - 1
                End If
                For Pom = 0 To MaxLen
                    Lic_Num(Pom) = Mid(LicStr, Pom + 1, 1)
                Next

                ' Each table holds 20 weights. Position n of the key is multiplied by its
                ' character code times entry n.
                Dim Num_1() As Integer = {3, 1, 5, 0, 8, 2, 9, 3, 4, 7, 2, 5, 7, 0, 9, 8, 1, 3, 8, 6}
                Dim Num_2() As Integer = {2, 5, 7, 0, 2, 1, 6, 4, 8, 9, 2, 4, 1, 5, 9, 5, 3, 4, 8, 5}

                Pom = 0
                For Num_A = 0 To MaxLen
                    Pom = Pom + Asc(Lic_Num(Num_A)) * Num_2(Num_A)
                Next
                ' Pom Mod 25 lies between 0 and 24, so A1 lies between 1 and 25 and is always a
                ' valid 1-based index into Dict.
                A1 = Pom Mod 25
                A1 = 25 - A1

                Pom = 0
                For Num_B = 0 To MaxLen
                    Pom = Pom + Asc(Lic_Num(Num_B)) * Num_1(Num_B)
                Next
                ' A weighted sum of 70 gives 70 Mod 32 = 6 and A2 = 26, which selects "Y", the
                ' 26th character of Dict. A sum divisible by 32 gives A2 = 32, the last character.
                A2 = Pom Mod 32
                A2 = 32 - A2
                Pom = 0
                For Num_B = 0 To MaxLen
                    ' A3 to A7 repeat the A2 sum but change only the weight at position 7, which
                    ' the short key format uses as the module code.
                    If Num_B = 7 Then
                        Pom = Pom + Asc(Lic_Num(Num_B)) * 1
                    Else
                        Pom = Pom + Asc(Lic_Num(Num_B)) * Num_1(Num_B)
                    End If
                Next
                A3 = Pom Mod 32
                A3 = 32 - A3
                Pom = 0
                For Num_B = 0 To MaxLen
                    If Num_B = 7 Then
                        Pom = Pom + Asc(Lic_Num(Num_B)) * 7
                    Else
                        Pom = Pom + Asc(Lic_Num(Num_B)) * Num_1(Num_B)
                    End If
                Next
                A4 = Pom Mod 32
                A4 = 32 - A4
                Pom = 0
                For Num_B = 0 To MaxLen
                    If Num_B = 7 Then
                        Pom = Pom + Asc(Lic_Num(Num_B)) * 9
                    Else
                        Pom = Pom + Asc(Lic_Num(Num_B)) * Num_1(Num_B)
                    End If
                Next
                A5 = Pom Mod 32
                A5 = 32 - A5
                Pom = 0
                For Num_B = 0 To MaxLen
                    If Num_B = 7 Then
                        Pom = Pom + Asc(Lic_Num(Num_B)) * 6
                    Else
                        Pom = Pom + Asc(Lic_Num(Num_B)) * Num_1(Num_B)
                    End If
                Next
                A6 = Pom Mod 32
                A6 = 32 - A6
                Pom = 0
                For Num_B = 0 To MaxLen
                    If Num_B = 7 Then
                        Pom = Pom + Asc(Lic_Num(Num_B)) * 5
                    Else
                        Pom = Pom + Asc(Lic_Num(Num_B)) * Num_1(Num_B)
                    End If
                Next
                A7 = Pom Mod 32
                A7 = 32 - A7

                Lit_A = Mid(Dict, A2, 1)
                Lit_B = Mid(Dict, A3, 1)
                Lit_C = Mid(Dict, A4, 1)
                Lit_D = Mid(Dict, A5, 1)
                Lit_E = Mid(Dict, A6, 1)
                Lit_F = Mid(Dict, A7, 1)
                Lit_G = Mid(Dict, A1, 1)

                Znalazlem = 0
                ' Only 16-character keys carry a module code. Each match overwrites Kod, and a
                ' character outside the six listed positions leaves Kod at 0, which fails the
                ' check below.
                If MaxLen = 15 Then
                    If Lic_Num(7) = Mid(Dict, 3, 1) Then Kod = 3
                    If Lic_Num(7) = Mid(Dict, 1, 1) Then Kod = 1

                    If Lic_Num(7) = Mid(Dict, 7, 1) Then Kod = 7
                    If Lic_Num(7) = Mid(Dict, 9, 1) Then Kod = 9
                    If Lic_Num(7) = Mid(Dict, 6, 1) Then Kod = 6
                    If Lic_Num(7) = Mid(Dict, 5, 1) Then Kod = 5

                    ' The character at position 10 must sit exactly Kod + 2 places into Dict. For
                    ' Kod 7 it must be the 9th character, "D", so that Znalazlem becomes 2.
                    For Pom = 1 To 32
                        If Mid(Dict, Pom, 1) = Lic_Num(10) Then
                            Znalazlem = Pom - Kod
                            Exit For
                        End If
                    Next
                End If

                ' Both formats require position 13 to equal the letter picked by A2 and position 3
                ' to equal the letter picked by A1. The 16-character format also requires the
                ' module code and the offset test to pass.
                If (MaxLen = 19 And Lic_Num(13) = Lit_A And Lic_Num(3) = Mid(Dict, A1, 1)) Or _
                    (MaxLen = 15 And Lic_Num(13) = Lit_A And Lic_Num(3) = Mid(Dict, A1, 1) And Kod > 0 And Znalazlem = 2) Then

                    Wynik = "tak"

                Else
                    Wynik = "blad"
                End If

            Catch
                Wynik = "blad"
            End Try
        Else
            Wynik = "blad"
        End If

        If Wynik = "blad" Then
            If Licencja = 0 Then
                Licencja = 0
                LicFirma = ""
            End If
            MsgBox("Błędny klucz licencyjny. Wpisz poprawny.")
            Exit Sub
        End If

        Dim SQLstr As String
        Dim enc2 As String = ""

        Licencja = 1
        LicFirma = txtNazwa.Text
        ' The stored string is the upper-cased company name, a semicolon, then the key exactly as
        ' typed.
        SQLstr = UCase(txtNazwa.Text)
        SQLstr = SQLstr & ";"
        SQLstr = SQLstr & txtKlucz.Text
        ' Polish letters are mapped to plain ASCII because Encrypting encodes the text with
        ' Encoding.ASCII, which would turn them into "?".
        SQLstr = Replace(SQLstr, "ą", "a")
        SQLstr = Replace(SQLstr, "ę", "e")
        SQLstr = Replace(SQLstr, "ś", "s")
        SQLstr = Replace(SQLstr, "ż", "z")
        SQLstr = Replace(SQLstr, "ź", "z")
        SQLstr = Replace(SQLstr, "ć", "c")
        SQLstr = Replace(SQLstr, "ń", "n")
        SQLstr = Replace(SQLstr, "ó", "o")
        SQLstr = Replace(SQLstr, "ł", "l")
        SQLstr = Replace(SQLstr, "Ą", "A")
        SQLstr = Replace(SQLstr, "Ę", "E")
        SQLstr = Replace(SQLstr, "Ś", "S")
        SQLstr = Replace(SQLstr, "Ż", "Z")
        SQLstr = Replace(SQLstr, "Ź", "Z")
        SQLstr = Replace(SQLstr, "Ć", "C")
        SQLstr = Replace(SQLstr, "Ń", "N")
        SQLstr = Replace(SQLstr, "Ó", "O")
        SQLstr = Replace(SQLstr, "Ł", "L")

        ' The seat check runs only for the codes listed, and only when Sieciowa was already above
        ' zero before this activation.
        If Sieciowa > 0 AndAlso (Kod = 7 Or Kod = 5 Or Kod = 9 Or Kod = 8) Then
            ' The upper-cased key is encrypted with the same key and IV as the licence file. Each
            ' byte is written as hex without padding, and the result enc2 is the lookup value for
            ' the seat record.
            Dim guidKeyA() As Byte = EncryptStringToBytes(UCase(txtKlucz.Text), GetKey(), GetIV())
            Dim sb As New System.Text.StringBuilder(guidKeyA.Length * 2)
            For Each byteA As Byte In guidKeyA
                sb.Append(Hex(byteA))
            Next
            enc2 = sb.ToString()
            Dim sn As String = GetProcesorSerialNumber()

            Dim tc As New cSiec(mBaza)
            ' A record holding this key that carries a different processor serial number blocks
            ' activation. A record for this same machine is refreshed instead.
            If tc.CzyJestKod(enc2) = True Then
                If tc.Nazwa <> sn Then
                    MsgBox("Nie można wprowadzić klucz licencyjnego. Licencja jest już przypisana do innego komputera. " & _
                            "Wprowadz inny klucz licencyjny lub deaktywuj licencje z innego komputera.", MsgBoxStyle.Critical)
                    Exit Sub
                Else
                    tc.Nazwa2 = enc2
                    tc.Id = tc.Id
                    tc.Odswierz()

                End If
            ElseIf tc.CzyJest(sn) = True Then
                tc.Nazwa2 = enc2
                tc.Nazwa = sn
                tc.Id = tc.Id
                tc.Popraw(tc.Id)
            Else
                tc.Nazwa2 = enc2
                tc.Nazwa = sn
                tc.Nowy()
            End If

        End If

        Dim encrypti As String
        ' Encrypting writes the licence file as a side effect; the returned string is not used.
        encrypti = Encrypting(SQLstr)
        MsgBox("Klucz wpisany poprawnie." & vbCr & "Pełna aktywacja nastąpi po ponownym uruchomieniu programu.")
        Licencja = 1
        ' Kod 3 and Kod 8 have no case here, so they set only Licencja.
        Select Case Kod
            Case 0 : Licencja = 1
            Case 1 : Licencja = 1 : Zakupy = 1
            Case 7 : Licencja = 1 : Sieciowa = 1
            Case 9 : Licencja = 1 : Zakupy = 1 : Sieciowa = 1
            Case 6 : Licencja = 1 : Zakupy = 1 : Magazyn = 1
            Case 5 : Licencja = 1 : Zakupy = 1 : Magazyn = 1 : Sieciowa = 1
        End Select
        Glo.Close()
        Me.Close()
    End Sub

    #End Region

    #Region " Algorytm szyfrowania "

    Private mCryptProv As SymmetricAlgorithm
    Private mMemStr As MemoryStream

    ''' <summary>
    ''' Writes Source as ASCII to l.txt, reads it back, encrypts it into lic.txt with Rijndael using
    ''' 256-bit blocks and keys, then deletes l.txt.
    ''' </summary>
    Public Function Encrypting(ByVal Source As String) As String
        mCryptProv = SymmetricAlgorithm.Create("Rijndael")

        Dim DestByte As Byte()

        Dim ss As New FileStream(Application.StartupPath & "/l.txt", FileMode.Create, FileAccess.Write)
        DestByte = Encoding.ASCII.GetBytes(Source)

        ss.Write(DestByte, 0, DestByte.Length)
        ss.Close()

        ' Block and key sizes must be set before CreateEncryptor, because GetKey and GetIV each
        ' return 32 bytes, which matches 256 bits.
        mCryptProv.BlockSize = 256
        mCryptProv.KeySize = 256

        Dim cryptor As ICryptoTransform = mCryptProv.CreateEncryptor( _
            GetKey, GetIV)

        Dim m As New FileStream(Application.StartupPath & "/lic.txt", FileMode.Create)
        Dim c As New CryptoStream(m, cryptor, CryptoStreamMode.Write)
        Dim sw As New StreamWriter(c)
        Dim sfp As StreamReader
        sfp = New StreamReader(Application.StartupPath & "/l.txt")
        sw.Write(sfp.ReadToEnd)

        sw.Flush()
        ' FlushFinalBlock adds the padded last block; without it lic.txt would be missing its
        ' final block.
        c.FlushFinalBlock()


        sw.Close()
        c.Close()
        sfp.Close()
        cryptor.Dispose()

        Kill(Application.StartupPath & "/l.txt")
    End Function

    ''' <summary>
    ''' Builds a 32-byte array by copying at most 31 characters of the string into it, one byte per
    ''' character, so byte 31 is always zero. Convert.ToByte throws for any character above 255.
    ''' </summary>
    Private ReadOnly Property GetIV() As Byte()
        Get
            Dim Key As String
            Key = "IV_PLACEHOLDER"
            Dim KeyByte(&H1F) As Byte
            Dim ByteLength, i As Int64
            If Key.Length < 1 Then
                Return KeyByte
            Else
                ByteLength = Key.Length
                If ByteLength > &H1F Then
                    ByteLength = &H1F
                End If

                For i = 0 To ByteLength - 1

                    KeyByte(i) = Convert.ToByte(Key(i))
                Next

                Return KeyByte
            End If
        End Get
    End Property

    ''' <summary>
    ''' Builds the key the same way GetIV builds the IV: a zero-filled 32-byte array that receives
    ''' at most 31 characters of the string.
    ''' </summary>
    Private ReadOnly Property GetKey() As Byte()
        Get
            Dim Key As String
            Key = "KEY_PLACEHOLDER"
            Dim KeyByte(&H1F) As Byte
            Dim ByteLength, i As Int64

            If Key.Length < 1 Then
                Return KeyByte
            Else
                ByteLength = Key.Length
                If ByteLength > &H1F Then
                    ByteLength = &H1F
                End If

                For i = 0 To ByteLength - 1
                    KeyByte(i) = Convert.ToByte(Key(i))
                Next
                Return KeyByte
            End If
        End Get
    End Property

    #End Region

#End Region

#Region " Availble constructors "

    ''' <summary>
    ''' Pre-fills the name field with the previously licensed name, or with the company name from
    ''' the database when no licence name is stored.
    ''' </summary>
    Private Sub frmAktywacja_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Firma = New cFirma(mBaza)
        Firma.Odswierz()
        If LicFirma = "" Then
            txtNazwa.Text = Firma.Nazwa
        Else
            txtNazwa.Text = LicFirma
        End If


    End Sub

    ''' <summary>
    ''' Trims the key when the field loses focus; dashes stay until validation removes them.
    ''' </summary>
    Private Sub txtKlucz_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtKlucz.Leave
        txtKlucz.Text = Trim(txtKlucz.Text)
    End Sub

#End Region

End Class
