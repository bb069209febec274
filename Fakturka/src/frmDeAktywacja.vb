Imports System.IO
Imports System.Security.Cryptography
Imports System.Xml.Serialization
''' <summary>
''' Form that removes this machine's license when the user re-enters the license key. Encrypting
''' writes an encrypted license file using the same 32-byte key and IV that GetKey and GetIV build.
''' </summary>
Public Class frmDeAktywacja
    Private mBaza As cBaza, Glo As Object
    Private Firma As cFirma
    Private mCryptProv As SymmetricAlgorithm
    Private mMemStr As MemoryStream
    Public Sub New(ByVal baza As cBaza, ByVal gl As Object)
        mBaza = baza
        Glo = gl

        InitializeComponent()
    End Sub



    Private Sub btAnuluj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAnuluj.Click
        Me.Close()

    End Sub

    ''' <summary>
    ''' The license is removed only when all of these hold: the key is non-empty, Sieciowa is above
    ''' zero, cSiec.CzyJestKod finds the uppercased encrypted key, and that record's Nazwa equals
    ''' this processor's serial number. Every other path, including Sieciowa of zero, ends in the
    ''' invalid-key message.
    ''' </summary>
    Private Sub btAktywuj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAktywuj.Click
        Dim i As Integer = 0
        If txtKlucz.Text = "" Then Exit Sub

        If Sieciowa > 0 Then
            Dim encrypted As Byte() = EncryptStringToBytes(UCase(txtKlucz.Text), GetKey, GetIV)
            Dim returnvalue As String
            Dim sb As New System.Text.StringBuilder(encrypted.Length * 2)
            For Each b As Byte In encrypted
                ' Hex does not pad, so a byte of 10 adds "A" rather than "0A"; the lookup matches
                ' only codes built the same way.
                sb.Append(Hex(b))
            Next

            returnvalue = sb.ToString()
            Dim naz As String
            naz = GetProcesorSerialNumber()

            Dim x As cSiec

            x = New cSiec(mBaza)

            If x.CzyJestKod(returnvalue) = True Then
                If x.Nazwa = naz Then
                    MsgBox("Licencja została usunięta. Program będzie działał jako wersja nielicencjonowana.", MsgBoxStyle.Critical)

                    x.Id = x.Id
                    Call x.Usun(x.Id)
                    ' Kill raises an error if lic.txt is absent.
                    Kill(Application.StartupPath & "/lic.txt")
                    Glo.Close()
                    Close()
                    Exit Sub

                End If
            End If

        End If
        MsgBox("Błędny klucz licencyjny. Wpisz poprawny.")
    End Sub

    ''' <summary>
    ''' Writes Source as ASCII to a temporary l.txt, reads it back through a Rijndael encryptor into
    ''' lic.txt, then deletes l.txt. Characters outside ASCII become question marks.
    ''' </summary>
    Public Function Encrypting(ByVal Source As String) As String
        mCryptProv = SymmetricAlgorithm.Create("Rijndael")
        Dim bytes() As Byte
        Dim fs As FileStream
        fs = New FileStream(Application.StartupPath & "/l.txt", FileMode.Create, FileAccess.Write)
        bytes = System.Text.Encoding.ASCII.GetBytes(Source)
        fs.Write(bytes, 0, bytes.Length)
        fs.Close()

        ' Both sizes are 256 bits, which matches the 32-byte arrays from GetKey and GetIV; the IV
        ' length must equal the block size.
        mCryptProv.BlockSize = 256
        mCryptProv.KeySize = 256

        Dim encr As ICryptoTransform
        Dim cs As CryptoStream
        Dim sw As StreamWriter
        Dim fss As StreamReader
        Dim f As FileStream

        encr = mCryptProv.CreateEncryptor(GetKey(), GetIV())
        f = New FileStream(Application.StartupPath & "/lic.txt", FileMode.Create)

        cs = New CryptoStream(f, encr, CryptoStreamMode.Write)

        sw = New StreamWriter(cs)
        fss = New StreamReader(Application.StartupPath & "/l.txt")
        sw.Write(fss.ReadToEnd)

        sw.Flush()
        cs.FlushFinalBlock()

        sw.Close()
        cs.Close()
        fss.Close()
        encr.Dispose()
        Kill(Application.StartupPath & "/l.txt")

    End Function

    ''' <summary>
    ''' Builds a 32-byte array (indices 0 to 31) from the character codes of a fixed string, copying
    ''' at most 31 characters so the last byte stays zero. A 40-character string fills bytes 0 to
    ''' 30, and a 5-character one fills bytes 0 to 4. A character above code 255 makes
    ''' Convert.ToByte throw.
    ''' </summary>
    Private ReadOnly Property GetIV() As Byte()
        Get
            Dim StringPtr As String
            StringPtr = "IV_PLACEHOLDER"
            Dim LenX As Long

            Dim i As Long
            Dim VectorSize As Long = 31
            Dim VectorX(VectorSize) As Byte

            If StringPtr.Length < 1 Then
                GetIV = VectorX
                Exit Property
            Else
                LenX = StringPtr.Length
                If LenX > VectorSize Then LenX = VectorSize
            End If
            For i = 0 To LenX - 1
                VectorX(i) = Convert.ToByte(StringPtr(i))
            Next
            GetIV = VectorX
        End Get
    End Property
    ''' <summary>
    ''' Built the same way as GetIV from a different string, giving the 32 bytes that the 256-bit
    ''' KeySize needs.
    ''' </summary>
    Private ReadOnly Property GetKey() As Byte()
        Get
            Dim StringPtr As String = "KEY_PLACEHOLDER"
            Dim LenX As Long

            Dim i As Long

            Dim VectorSize As Long = 31
            Dim VectorX(VectorSize) As Byte

            If StringPtr.Length < 1 Then
                GetKey = VectorX
                Exit Property
            Else
                LenX = StringPtr.Length
                If LenX > VectorSize Then LenX = VectorSize
            End If
            For i = 0 To LenX - 1
                VectorX(i) = Convert.ToByte(StringPtr(i))
            Next
            GetKey = VectorX
        End Get
    End Property

    Private Sub txtKlucz_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtKlucz.Leave
        ' Trimming on leave keeps surrounding spaces out of the key that gets encrypted.
        txtKlucz.Text = Trim(txtKlucz.Text)
    End Sub
End Class
