' Holds the program's shared settings as module-level fields that other code reads and sets, with
' licence state, user-rights indices and printout widths among them. GetProcesorSerialNumber reads
' the Windows installation's serial number through WMI. The two Rijndael helpers turn a string
' into cipher bytes and back. They share no state, so decryption works only when given the same
' key and IV as encryption, with the 256-bit block size that both set.
Imports System.Management
Imports System.Security.Cryptography
Imports System.IO

Module mDanePodstawowe
    ''' <summary>
    ''' Read once, when the module is first used, so a later change of the thread culture is not
    ''' reflected here.
    ''' </summary>
    Public Przecinek As String = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
    Public VatBezPodpisu As Boolean
    Public DomyslnyDokument As String = "FV"
    Public Szary As Boolean
    Public Zaplacono As Boolean
    Public Odbiorca As Boolean
    Public cBrutto As Boolean
    Public Const Demo As Integer = 0
    Public PodgladD As Boolean
    Public MetodaKasowa As Boolean
    Public PrzedRabatem As Boolean

    Public _MDI As frmGlo

    Public Const wersjaProgramu As Integer = 2

    Public LicFirma As String
    Public licUlica As String
    Public licMiasto As String
    Public licIlosc As String
    Public licKlucz As String
    Public Miejsc_po_przecinku As Integer
    Public PrzecinkiNaWydruku As Boolean
    Public mParametry As cParametry

    Public szLp As Integer = 25
    Public szWartosc As Integer = 65
    Public szPkwiu As Integer = 90
    Public Maska As String
    Public szIlosc As Integer = 60
    Public szVat As Integer = 30
    Public szRabat As Integer = 50
    Public szJm As Integer = 40
    Public szData As Integer = 80
    Public szNip As Integer = 80

    Public nUzytkownik As String
    Public pUzytkownik As String



    Public BezOryginal As Boolean = True
    Public KolowaniePrzeterminowane As Boolean = True
    Public KolowanieTabeli As Boolean = False
    Public Sieciowa As Integer = 0   'MUSI BYC ZERO DO WYDANIA
    Public Sklep As Integer = 0   'MUSI BYC ZERO DO WYDANIA
    Public Licencja As Integer = 0
    Public Zakupy As Integer = 0
    Public Magazyn As Integer = 0

    ''' <summary>
    ''' Licence levels held in Licencja: 0 is the unlicensed (demo) program, the activation sets 1.
    ''' </summary>
    Public Enum TypeLicencji
        Demo = 0
    End Enum

    ''' <summary>
    ''' Values of Zakupy: the activation sets 1 for the purchases module, whose payments are kept
    ''' as finance documents.
    ''' </summary>
    Public Enum enum_Zakupy
        Ksiegowosc = 1
    End Enum


    'VERSIA DO WERBOWANIE
    Public Demo2 As Integer = 0
    '-----------------------------------------------------------

    Public DataDostawy As Boolean = True
    Public idUzytkownik As Long = 0
    Public WyborDrukarki As Boolean = True
    Public PokazMarze As Boolean = True
    Public SprawdzanieNoweWersji As Boolean = True
    Public AutomatycznieUL As Boolean = True
    Public IleLatWyswietalc As Integer = 0
    Public SumowanieVAT As Boolean = True
    Public CzyArchiwizowac As Boolean = True
    Public Serwer As Integer = 0
    ''' <summary>
    ''' An upper bound of 12 gives indices 0 to 12. The p_ constants below hold 1 to 12, matching
    ''' indices 1 to 12, and none of them names element 0.
    ''' </summary>
    Public prawaUzytkownika(12) As Integer
    Public p_ADMIN As Integer = 1
    Public p_OPERACJE As Integer = 2
    Public p_SPRZEDARZ As Integer = 3
    Public p_TOWARY As Integer = 4
    Public p_KONTRAHENCI As Integer = 5
    Public p_KASA As Integer = 6
    Public p_NOTA As Integer = 7
    Public p_HANDLOWCY As Integer = 8
    Public p_KLIMETROWKA As Integer = 9
    Public p_PRZELEWY As Integer = 10
    Public p_SLOWNIKI As Integer = 11
    Public p_ZAKUPY As Integer = 12

    ''' <summary>
    ''' Returns the SerialNumber property of the first win32_OperatingSystem instance that WMI
    ''' reports, or an empty string when there is none. The Exit For means at most one instance is
    ''' ever read.
    ''' </summary>
    Public Function GetProcesorSerialNumber() As String

        Dim objwmi As New ManagementClass("win32_OperatingSystem")
        Dim objwmicollection As ManagementObjectCollection = objwmi.GetInstances()
        Dim str As String = String.Empty
        For Each mobject As ManagementObject In objwmicollection
            If str = "" Then
                str = mobject.Properties("SerialNumber").Value.ToString()
                Exit For
            End If
        Next
        Return str

    End Function

    ''' <summary>
    ''' Writes the text as UTF-8 through a CryptoStream into memory and returns the cipher bytes,
    ''' padded to whole 32-byte blocks. For example, 40 bytes of text become 64 bytes, and exactly
    ''' 32 bytes also become 64, since a full padding block is added.
    ''' </summary>
    Public Function EncryptStringToBytes(ByVal plainText As String, ByVal Key() As Byte, ByVal IV() As Byte) As Byte()
        Dim encrypted() As Byte
        Using _algorithm As SymmetricAlgorithm = SymmetricAlgorithm.Create("Rijndael")
            ' A 256-bit block means the IV passed in must be 32 bytes. DecryptStringFromBytes sets
            ' the same size, so the two stay compatible.
            _algorithm.BlockSize = 256
            _algorithm.KeySize = 256

            Dim encryptor As ICryptoTransform = _algorithm.CreateEncryptor(Key, IV)

            Using msEncrypt As MemoryStream = New MemoryStream()

                Using csEncrypt As CryptoStream = New CryptoStream(msEncrypt, encryptor, CryptoStreamMode.Write)

                    Using swEncrypt As StreamWriter = New StreamWriter(csEncrypt)
                        swEncrypt.Write(plainText)
                    End Using
                    ' ToArray runs only after the writer's Using has ended. Disposing the writer
                    ' closes the CryptoStream, which writes the final padded block, so reading any
                    ' earlier would miss that block.
                    encrypted = msEncrypt.ToArray()
                End Using
            End Using
        End Using
        Return encrypted
    End Function

    ''' <summary> 
    ''' Deszyfruje za pomocą podanego klucza i wskaźnika IV(Initialization Vector) 
    ''' </summary> 
    ''' <param name="cipherText">Zaszyfrowane dane</param> 
    ''' <param name="Key">Klucz symetryczny</param> 
    ''' <param name="IV">Wektor inicjujący</param> 
    ''' <returns>Odszyfrowany tekst</returns> 
    Public Function DecryptStringFromBytes(ByVal cipherText() As Byte, ByVal Key() As Byte, ByVal IV() As Byte) As String
        Dim decipheredtext As String = Nothing
        Using _algorithm As SymmetricAlgorithm = SymmetricAlgorithm.Create("Rijndael")
            _algorithm.BlockSize = 256
            _algorithm.KeySize = 256
            Dim decryptor As ICryptoTransform = _algorithm.CreateDecryptor(Key, IV)

            ' Create the streams used for decryption.   
            Using msEncrypt As MemoryStream = New MemoryStream(cipherText)

                Using csEncrypt As CryptoStream = New CryptoStream(msEncrypt, decryptor, CryptoStreamMode.Read)

                    ' Read the decrypted bytes from the decrypting stream   
                    ' and place them in a string.   

                    Using srEncrypt As StreamReader = New StreamReader(csEncrypt)
                        ' ReadToEnd decodes the bytes as UTF-8 by default, which matches how the
                        ' StreamWriter in EncryptStringToBytes encoded them.
                        decipheredtext = srEncrypt.ReadToEnd
                    End Using

                End Using
            End Using

        End Using
        Return decipheredtext
    End Function
End Module
