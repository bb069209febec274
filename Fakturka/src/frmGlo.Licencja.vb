Imports System.Threading
Imports System.Security.Cryptography
Imports System.IO
Imports System.Runtime.CompilerServices

Partial Public Class frmGlo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Keeps the instance mutex in a field so the object stays reachable and this process keeps
    ''' owning the name while the form lives; a local would go out of scope when the check returns.
    ''' </summary>
    Private mMutexInstancji As Mutex

    'zapobiega uruchomieniu wielu instancji programu
    <MethodImpl(MethodImplOptions.NoInlining Or MethodImplOptions.NoOptimization)>
    Public Function CzyJestUruchomiony(ByVal NazwaZosiSamosi_ As String, Optional ByVal CzyInformowac_ As Boolean = False) As Boolean
        Dim MutexTytul As String
        Dim MogaUzyc As Boolean
        MutexTytul = Trim(Application.ProductName) & " - " & NazwaZosiSamosi_
        mMutexInstancji = New Mutex(True, MutexTytul, MogaUzyc)
        If MogaUzyc = False Then
            If CzyInformowac_ = True Then
                ' The quoted name is the message text, and the warning sentence is the caption.
                MessageBox.Show("""" + NazwaZosiSamosi_ + """", "Uwaga! Program """ & Application.ProductName & """ jest już uruchomiony!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Decrypts licencja.key from the startup folder with Rijndael, using a 256-bit block and a
    ''' 256-bit key from GetKey and GetIV. It returns the whole plaintext, or "blad" if any step
    ''' throws. The enkrypt method tests the first field for that value.
    ''' </summary>
    Public Function Decrypting() As String
        Dim fs As FileStream
        mCryptProv = SymmetricAlgorithm.Create("Rijndael")

        Try
            ' Block size must be set before CreateDecryptor, and the IV must then be 32 bytes,
            ' which GetIV supplies.
            mCryptProv.BlockSize = 256
            mCryptProv.KeySize = 256
            Dim CryptoTransform As ICryptoTransform = mCryptProv.CreateDecryptor(Me.GetKey, Me.GetIV)

            fs = New FileStream(Application.StartupPath & "/licencja.key", FileMode.Open)
            Dim cs As CryptoStream
            cs = New CryptoStream(fs, CryptoTransform, CryptoStreamMode.Read)

            Dim sw As StreamReader
            sw = New StreamReader(cs)
            'wszystko!
            Decrypting = sw.ReadToEnd
            'koniec
            sw.Close()
            cs.Close()
            fs.Close()

        Catch ex As Exception
            ' A missing file, a wrong key or bad padding all end here, so callers see one sentinel
            ' value.
            Decrypting = "blad"
        End Try

    End Function

    ''' <summary>
    ''' Decrypts lic.txt with the same key and IV and expects "company;key". It validates the key's
    ''' checksum characters and sets the licence, module flags, company and key in mDanePodstawowe.
    ''' licKlucz is cleared first, so it is only filled on success.
    ''' </summary>
    Public Sub enkrypt2()
        Dim stosik() As String
        Dim Akarty As Integer
        Dim dane2 As String
        Dim item As String
        mDanePodstawowe.licKlucz = ""

        Try
            mCryptProv = SymmetricAlgorithm.Create("Rijndael")
            mCryptProv.BlockSize = 256
            mCryptProv.KeySize = 256
            Dim fs As FileStream
            Dim cs As CryptoStream
            Dim CryptoTransform As ICryptoTransform = mCryptProv.CreateDecryptor(Me.GetKey, Me.GetIV)
            fs = New FileStream(Application.StartupPath & "/lic.txt", FileMode.Open)
            cs = New CryptoStream(fs, CryptoTransform, CryptoStreamMode.Read)

            Dim sw As StreamReader
            sw = New StreamReader(cs)

            dane2 = sw.ReadToEnd

            sw.Close()
            cs.Close()
            fs.Close()

        Catch ex As Exception
            ' Any read or decrypt failure leaves an empty string, which leads to Licencja = 0 at
            ' the Else branch.
            dane2 = ""
        End Try

        If dane2 <> "" Then
            Dim klucz As String 'klucz licencji
            Try
                ' tablica tokenów
                stosik = Split(dane2, ";")
                ' Text with no ";" makes stosik(1) throw; the outer Catch then sets Licencja to 0.
                KodProgramu = UCase(stosik(1))

                'klucze, na których nie można zarejestrować licencji
                Dim nielicencjonowanePrograms(3) As String
                nielicencjonowanePrograms(0) = "TXEP-2V90-HS2X-BWGL"
                nielicencjonowanePrograms(1) = "29N2-4GN0-4K2P-HN4D"
                nielicencjonowanePrograms(2) = "6TDE-06Y8-B0WY-2J2A-7C24"
                nielicencjonowanePrograms(3) = "S63X-23N0-7V2R-GTCW"

                ' The match is exact, on the uppercased key with its dashes. On a match the method
                ' leaves early, and licKlucz stays empty.
                For Each item In nielicencjonowanePrograms
                    If KodProgramu = item Then
                        mDanePodstawowe.Licencja = 0
                        mDanePodstawowe.LicFirma = ""
                        Exit Sub
                    End If
                Next item

                Dim ARRAY() As Integer
                Dim ARRAY2() As Integer
                Dim SUMA As Integer
                Dim HashKey0, HASHKEY1, HASHKEY2, HASHKEY3, HASHKEY4, HASHKEY5, HASHKEY6 As Object
                Dim HmakDb, XXOkno, TheAnswer, ZnakHash4, ZnakHash5, ZnakHash6, ZnakHash0 As String
                Dim tab As String
                Dim hash2, A12 As Integer
                Dim KarkowyOkno() As String
                Dim Iloscznakow As Integer
                tab = "01234ABCDEFGHJKLMNPRSTVWXYZ56789"
                klucz = UCase(stosik(1))

                ' After the dashes are removed, a 20-character key uses positions 0 to 19 and any
                ' other length uses 0 to 15. A key shorter than 16 makes Mid return "", and
                ' Asc("") throws into the Catch.
                klucz = Replace(klucz, "-", "")

                hash2 = 0
                ReDim KarkowyOkno(20)
                If Len(klucz) = 20 Then
                    Iloscznakow = 19
                Else
                    Iloscznakow = 15
                End If

                For Akarty = 0 To Iloscznakow
                    KarkowyOkno(Akarty) = Mid(klucz, Akarty + 1, 1)
                Next

                ' Each array holds 20 weights, one per key position; ARRAY2 feeds only HashKey0.
                ARRAY = New Integer() {3, 1, 5, 0, 8, 2, 9, 3, 4, 7, 2, 5, 7, 0, 9, 8, 1, 3, 8, 6}

                ARRAY2 = New Integer() {2, 5, 7, 0, 2, 1, 6, 4, 8, 9, 2, 4, 1, 5, 9, 5, 3, 4, 8, 5}

                SUMA = 0
                For Akarty = 0 To Iloscznakow
                    SUMA = SUMA + Asc(KarkowyOkno(Akarty)) * ARRAY2(Akarty)
                Next
                ' SUMA Mod 25 is 0 to 24, so HashKey0 is 1 to 25, a valid 1-based index into tab.
                HashKey0 = SUMA Mod 25
                HashKey0 = 25 - HashKey0

                SUMA = 0
                For Akarty = 0 To Iloscznakow
                    SUMA = SUMA + Asc(KarkowyOkno(Akarty)) * ARRAY(Akarty)
                Next
                ' This gives 1 to 32, covering all 32 characters of tab. For example, SUMA = 100
                ' gives 100 Mod 32 = 4, then 28, which is tab's 28th character, "5".
                HASHKEY1 = SUMA Mod 32
                HASHKEY1 = 32 - HASHKEY1
                SUMA = 0
                For Akarty = 0 To Iloscznakow
                    ' HASHKEY2 to HASHKEY6 repeat the HASHKEY1 sum but replace the weight at
                    ' position 7 with 1, 7, 9, 6 and 5 respectively.
                    If Akarty = 7 Then
                        SUMA = SUMA + Asc(KarkowyOkno(Akarty)) * 1
                    Else
                        SUMA = SUMA + Asc(KarkowyOkno(Akarty)) * ARRAY(Akarty)
                    End If
                Next
                HASHKEY2 = SUMA Mod 32
                HASHKEY2 = 32 - HASHKEY2

                SUMA = 0
                For Akarty = 0 To Iloscznakow
                    If Akarty = 7 Then
                        SUMA = SUMA + Asc(KarkowyOkno(Akarty)) * 7
                    Else
                        SUMA = SUMA + Asc(KarkowyOkno(Akarty)) * ARRAY(Akarty)
                    End If
                Next
                HASHKEY3 = SUMA Mod 32
                HASHKEY3 = 32 - HASHKEY3

                SUMA = 0
                For Akarty = 0 To Iloscznakow
                    If Akarty = 7 Then
                        SUMA = SUMA + Asc(KarkowyOkno(Akarty)) * 9
                    Else
                        SUMA = SUMA + Asc(KarkowyOkno(Akarty)) * ARRAY(Akarty)
                    End If
                Next
                HASHKEY4 = SUMA Mod 32
                HASHKEY4 = 32 - HASHKEY4

                SUMA = 0
                For Akarty = 0 To Iloscznakow
                    If Akarty = 7 Then
                        SUMA = SUMA + Asc(KarkowyOkno(Akarty)) * 6
                    Else
                        SUMA = SUMA + Asc(KarkowyOkno(Akarty)) * ARRAY(Akarty)
                    End If
                Next
                HASHKEY5 = SUMA Mod 32
                HASHKEY5 = 32 - HASHKEY5

                SUMA = 0
                For Akarty = 0 To Iloscznakow
                    If Akarty = 7 Then
                        SUMA = SUMA + Asc(KarkowyOkno(Akarty)) * 5
                    Else
                        SUMA = SUMA + Asc(KarkowyOkno(Akarty)) * ARRAY(Akarty)
                    End If
                Next
                HASHKEY6 = SUMA Mod 32
                HASHKEY6 = 32 - HASHKEY6

                HmakDb = Mid(tab, HASHKEY1, 1)
                XXOkno = Mid(tab, HASHKEY2, 1)
                TheAnswer = Mid(tab, HASHKEY3, 1)
                ZnakHash4 = Mid(tab, HASHKEY4, 1)
                ZnakHash5 = Mid(tab, HASHKEY5, 1)
                ZnakHash6 = Mid(tab, HASHKEY6, 1)
                ZnakHash0 = Mid(tab, HashKey0, 1)

                A12 = 0

                ' For a 16-character key, the character at position 7 sets hash2 to its 1-based
                ' tab index when that index is 3, 1, 7, 9, 6 or 5. The characters of tab are
                ' distinct, so at most one test matches; any other character leaves hash2 at 0.
                If Iloscznakow = 15 Then
                    If KarkowyOkno(7) = Mid(tab, 3, 1) Then
                        hash2 = 3
                    End If
                    If KarkowyOkno(7) = Mid(tab, 1, 1) Then
                        hash2 = 1
                    End If
                    If KarkowyOkno(7) = Mid(tab, 7, 1) Then
                        hash2 = 7
                    End If
                    If KarkowyOkno(7) = Mid(tab, 9, 1) Then
                        hash2 = 9
                    End If
                    If KarkowyOkno(7) = Mid(tab, 6, 1) Then
                        hash2 = 6
                    End If
                    If KarkowyOkno(7) = Mid(tab, 5, 1) Then
                        hash2 = 5
                    End If

                    ' A12 is the tab index of the character at position 10 minus hash2. For
                    ' example, hash2 = 7 needs tab's 9th character at position 10 to give A12 = 2.
                    ' A character not in tab leaves A12 at 0.
                    For Akarty = 1 To 32
                        If Mid(tab, Akarty, 1) = KarkowyOkno(10) Then
                            A12 = (Akarty - hash2)
                            Exit For
                        End If
                    Next
                End If

                ' And binds tighter than Or. A 20-character key passes if position 13 equals
                ' HmakDb and position 3 equals tab(HashKey0). A 16-character key must pass those
                ' same two checks and also have hash2 > 0 and A12 = 2.
                If Iloscznakow = 19 And KarkowyOkno(13) = HmakDb And KarkowyOkno(3) = Mid(tab, HashKey0, 1) Or Iloscznakow = 15 And KarkowyOkno(13) = HmakDb And KarkowyOkno(3) = Mid(tab, HashKey0, 1) And hash2 > 0 And A12 = 2 Then
                    dane2 = "tak"
                Else
                    dane2 = "blad"
                End If
                ' TypProgramu gets hash2 even when validation fails. A 20-character key always
                ' leaves it at 0.
                TypProgramu = hash2

                If dane2 <> "blad" Then
                    mDanePodstawowe.Licencja = 1

                    ' Each case sets only the flags it names. Flags not named keep whatever values
                    ' mDanePodstawowe already held.
                    Select Case hash2
                        Case 0
                            mDanePodstawowe.Licencja = 1
                        Case 1
                            mDanePodstawowe.Licencja = 1
                            mDanePodstawowe.Zakupy = 1
                        Case 7
                            mDanePodstawowe.Licencja = 1
                            mDanePodstawowe.Sieciowa = 1
                        Case 9
                            mDanePodstawowe.Licencja = 1
                            mDanePodstawowe.Zakupy = 1
                            mDanePodstawowe.Sieciowa = 1
                        Case 6
                            mDanePodstawowe.Licencja = 1
                            mDanePodstawowe.Zakupy = 1
                            mDanePodstawowe.Magazyn = 1
                        Case 5
                            mDanePodstawowe.Licencja = 1
                            mDanePodstawowe.Zakupy = 1
                            mDanePodstawowe.Magazyn = 1
                            mDanePodstawowe.Sieciowa = 1
                    End Select
                    ' The company and the key are stored as read, with the key's original dashes
                    ' and case.
                    mDanePodstawowe.LicFirma = stosik(0)
                    mDanePodstawowe.licKlucz = stosik(1)
                Else
                    mDanePodstawowe.Licencja = 0
                End If

            Catch ex As Exception
                mDanePodstawowe.Licencja = 0
                mDanePodstawowe.LicFirma = ""
            End Try
        Else
            mDanePodstawowe.Licencja = 0
            mDanePodstawowe.LicFirma = ""
        End If
    End Sub

    ''' <summary>
    ''' Builds a 32-byte array (ReDim to index 31) and copies the literal's characters into the
    ''' first bytes, at most 31, leaving the rest zero. That length matches the 256-bit block size.
    ''' Convert.ToByte throws for a character above 255.
    ''' </summary>
    Private ReadOnly Property GetIV() As Byte()
        Get
            Dim tempstring As String
            Dim arraySize As Long
            Dim tempbyte() As Byte
            Dim count As Long

            tempstring = "pol222"
            arraySize = 31

            ReDim tempbyte(arraySize)
            If tempstring.Length >= 1 Then
                arraySize = tempstring.Length
                If arraySize > 31 Then
                    arraySize = 31
                End If
                For count = 0 To arraySize - 1
                    tempbyte(count) = Convert.ToByte(tempstring.Chars(count))
                Next
            End If
            GetIV = tempbyte
        End Get
    End Property

    ''' <summary>
    ''' Uses the decrypted licencja.key text as semicolon fields: company, street, city, count, then
    ''' a comma list of flags. A result whose first field is "blad" turns the licence off. Otherwise
    ''' the text needs at least five fields.
    ''' </summary>
    Public Sub enkrypt()

        Dim dane As String
        Dim sp() As String

        dane = Me.Decrypting

        sp = Split(dane, ";")
        If sp(0) <> "blad" Then
            'zapisuję dane
            mDanePodstawowe.LicFirma = sp(0)
            mDanePodstawowe.licUlica = sp(1)
            mDanePodstawowe.licMiasto = sp(2)
            mDanePodstawowe.licIlosc = sp(3)
            Dim fg() As String
            fg = Split(sp(4), ",")
            Try
                mDanePodstawowe.Sieciowa = fg(0)
                mDanePodstawowe.Zakupy = fg(0)

            Catch

                ' Split always returns at least one element, so this Catch is reached only when
                ' fg(0) cannot be converted to the field's type.
                mDanePodstawowe.Sieciowa = 0
            End Try

            Try
                ' A flag list with fewer than three items throws here, and Sklep falls back to 0.
                mDanePodstawowe.Sklep = fg(2)
            Catch
                mDanePodstawowe.Sklep = 0
            End Try
            mDanePodstawowe.Licencja = 1

        Else
            mDanePodstawowe.Licencja = 0
        End If
    End Sub

    ''' <summary>
    ''' Built the same way as GetIV, giving 32 bytes to match KeySize = 256.
    ''' </summary>
    Private ReadOnly Property GetKey() As Byte()
        Get
            Dim tempstring As String
            Dim arraySize As Long
            Dim tempbyte() As Byte
            Dim count As Long

            tempstring = "222pol"
            arraySize = 31

            ReDim tempbyte(arraySize)
            If tempstring.Length >= 1 Then
                arraySize = tempstring.Length
                If arraySize > 31 Then
                    arraySize = 31
                End If
                For count = 0 To arraySize - 1
                    tempbyte(count) = Convert.ToByte(tempstring.Chars(count))
                Next
            End If
            GetKey = tempbyte
        End Get
    End Property

    ''' <summary>
    ''' The exit menu item closes this form.
    ''' </summary>
    Private Sub mnuWyjscie_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWyjscie.Click
        Me.Close()
    End Sub

End Class
