Imports System.Web.Mail
Imports System.Net
Imports System.IO
Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.Core

Friend Class WatekZip

    ''' <summary>
    ''' Holds the late-bound form object; its members such as btWyscie, pic1 and Imag are resolved
    ''' only at run time, so Obj must be set before Wczytaj runs, or the first line of Wczytaj
    ''' fails.
    ''' </summary>
    Private m_obj As Object

    Public Property Obj() As Object
        Get
            Return m_obj
        End Get
        Set(ByVal value As Object)
            m_obj = value
        End Set
    End Property

    ''' <summary>
    ''' Downloads the installer into the TEMP folder, then copies any existing fakturka.exe there to
    ''' fakturka.old. pic1, pic2 and pic3 track each step: they show image 0 when the step starts,
    ''' image 2 when it succeeds and image 1 when it fails.
    ''' </summary>
    Sub Wczytaj()

        m_obj.btWyscie.Enabled = False
        m_obj.btStart.Enabled = False
        m_obj.pic1.Image = m_obj.Imag.Images(0)

        Dim url As String
        Dim sdir1 As String
        Dim wers As String
        Dim conf As String
        url = "http://www.updates.example/downloadnew/"
        sdir1 = Environment.GetEnvironmentVariable("TEMP") & "/"
        wers = Application.ProductVersion
        conf = ""

        Try

            url = url + Trim("plik.php")

            Dim Client As New System.Net.WebClient
            ' Any earlier installer copy is deleted first, so the downloaded file is always a
            ' fresh one.
            If Dir(sdir1 & "MegaFakturka_setup.exe") <> "" Then Kill(sdir1 & "MegaFakturka_setup.exe")
            Client.DownloadFile(url, sdir1 & "MegaFakturka_setup.exe")
            m_obj.pic1.Image = m_obj.Imag.Images(2)
            m_obj.pic2.Image = m_obj.Imag.Images(0)

            Try
                ' The old backup is removed only when a new fakturka.exe exists to take its place,
                ' so a backup is never lost without a replacement.
                If (Dir(sdir1 & "fakturka.exe") <> "" AndAlso Dir(sdir1 & "fakturka.old") <> "") Then Kill(sdir1 & "fakturka.old")
                If Dir(sdir1 & "fakturka.exe") <> "" Then FileCopy(sdir1 & "fakturka.exe", sdir1 & "fakturka.old")
                m_obj.pic2.Image = m_obj.Imag.Images(2)
                m_obj.pic3.Image = m_obj.Imag.Images(0)

                Try
                    m_obj.pic3.Image = m_obj.Imag.Images(2)
                    m_obj.label9.text = "1"
                Catch
                    MsgBox(Err.Description)
                    m_obj.pic3.Image = m_obj.Imag.Images(1)
                End Try
            Catch
                m_obj.pic2.Image = m_obj.Imag.Images(1)
            End Try


        Catch ex As System.Exception
            ' A failure in the delete or the download lands here and skips the backup steps, but
            ' execution continues below.
            m_obj.pic1.Image = m_obj.Imag.Images(1)
        End Try

        ' Runs after success or failure alike, so the user can always leave or go on to install.
        m_obj.btWyscie.Enabled = True
        m_obj.btWyscie.text = "Zainstaluj"
        m_obj.btZatrzymaj.Visible = False

    End Sub

    ''' <summary>
    ''' Reads the zip entries one by one, creates each entry's folder under sciezka and streams each
    ''' file out in 2048-byte chunks.
    ''' </summary>
    Sub Unzip(ByVal plik As String, ByVal sciezka As String)
        ' DeCompress the File
        Dim s As New ZipInputStream(File.OpenRead(plik))
        ' The Finally closes the zip stream even when an entry fails, for example on a path
        ' rejected by SciezkaDocelowa.
        Try

        Dim theEntry As ZipEntry
        Dim nazwaPliku As String
        Dim size As Long
        size = 2048
        ' Define working variables 
        Dim data() As Byte
        ' Loop through items in Zip 

        theEntry = s.GetNextEntry()

        ' GetNextEntry returns Nothing after the last entry, which ends the loop.
        Do Until IsNothing(theEntry)

            ' Read uncompressed size 
            size = theEntry.Size
            ' Define working data array 
            ReDim data(2047)

            ' Get File and Directory Names from Archive 
            nazwaPliku = theEntry.Name.ToString()

            Dim un As Long
            ' Both separators are checked, and "/" wins when both occur: for "a\b/c.txt", un is 3,
            ' so the folder is "a\b".
            un = nazwaPliku.LastIndexOf("/")

            Dim un2 As Long
            un2 = nazwaPliku.LastIndexOf("\")

            If un <> -1 Or un2 <> -1 Then
                Dim directory2 As String
                directory2 = ""

                If un <> -1 Then
                    directory2 = nazwaPliku.Substring(0, CInt(un))
                Else
                    directory2 = nazwaPliku.Substring(0, CInt(un2))
                End If

                Dim katalogDocelowy As String = SciezkaDocelowa(sciezka, directory2)
                If Directory.Exists(katalogDocelowy) = False Then
                    Directory.CreateDirectory(katalogDocelowy)
                End If

            End If

            ' A directory entry only needs the folder created above, so no file is written for it.
            If theEntry.IsDirectory = False Then
                ' Write the data to the pathname 
                Dim strmWriter As FileStream = File.Create(SciezkaDocelowa(sciezka, nazwaPliku))
                Dim binaryWriter As New BinaryWriter(strmWriter)
                Try
                    ' Read from zip into data array and write each chunk 
                    size = s.Read(data, 0, data.Length)
                    ' Read returns 0 at the end of the current entry, so the loop stops on the
                    ' data actually read, not on the entry's declared size.
                    Do While size > 0
                        binaryWriter.Write(data, 0, CInt(size))
                        size = s.Read(data, 0, data.Length)
                    Loop
                Finally
                    ' Close the Writer object and output stream
                    binaryWriter.Close()
                    strmWriter.Close()
                End Try
            End If

            theEntry = s.GetNextEntry()
        Loop
        Finally
            s.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Resolves the entry against the target folder and throws if the result leaves it. For sciezka
    ''' "C:\x" and nazwa "..\y.txt", pelna is "C:\y.txt" and does not start with "C:\x\", so it
    ''' throws. The trailing separator keeps "C:\xy" from passing as a match.
    ''' </summary>
    Private Shared Function SciezkaDocelowa(ByVal sciezka As String, ByVal nazwa As String) As String
        Dim baza As String = Path.GetFullPath(sciezka & "/")
        Dim pelna As String = Path.GetFullPath(sciezka & "/" & nazwa)
        If Not pelna.StartsWith(baza, StringComparison.OrdinalIgnoreCase) Then
            Throw New IOException("Nieprawidłowa ścieżka w archiwum: " & nazwa)
        End If
        Return pelna
    End Function

    ''' <summary>
    ''' Scans file number 1 until a text containing klucz appears after the "[aplikacja]" header,
    ''' and returns what follows the first "=". For "port=8080" it returns "8080".
    ''' </summary>
    Private Function OdczytIni(ByVal aplikacja As String, ByVal klucz As String, ByVal plik As String) As String
        Dim Doczytania As String
        Dim SekcjaOK As Boolean
        Try
            'Otwarcie pliku INI do odczytu
            FileOpen(1, plik, OpenMode.Input)
            SekcjaOK = False
            Do
                'Pobranie wiersza
                Input(1, Doczytania)
                ' SekcjaOK is never reset, so keys in later sections also match.
                If Doczytania = "[" & aplikacja & "]" Then SekcjaOK = True
                If SekcjaOK = True Then
                    'Sprawdzenie czy w pobranym wierszu jest szukany klucz
                    If InStr(Doczytania, klucz) > 0 Then
                        FileClose(1)
                        'Odczytanie szukanego klucza
                        Return Mid(Doczytania, InStr(Doczytania, "=") + 1)
                    End If
                End If
            Loop
        Catch
        End Try
        ' The loop ends only by Return or an exception, such as reaching end of file. This path
        ' closes the file and returns an empty string.
        Try
            FileClose(1)
        Catch
        End Try
        Return ""
    End Function


End Class
