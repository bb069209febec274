' Backs up, restores and exports the program's data as zip archives from a form with three
' buttons. Each button asks for an archive path and stores it as the "archiwum" parameter. It then
' closes the cBaza database and the shared ADODB connection in Glo, runs Zip or Unzip, reopens
' cBaza and gives Glo a new Jet OLE DB connection. The Sieciowa flag picks the data folder: when
' it is 1 the folder comes from the "sciezka" setting, otherwise the application startup folder is
' used. Unzip relies on SciezkaWKatalogu to keep each extracted path inside its target folder.
Imports System.IO
Imports ADODB
Imports ICSharpCode.SharpZipLib.Zip

Public Class frmArchiwum
    ''' <summary>
    ''' Supplies the shared connection conect and the settings collection oSettings that hold the
    ''' network database path.
    ''' </summary>
    Friend Glo As frmGlo
    ''' <summary>
    ''' Closed before and reopened after every archive, restore or export.
    ''' </summary>
    Private mBaza As cBaza

    ''' <summary>
    ''' obj is assigned to Glo through an implicit conversion, so it must be a frmGlo or the
    ''' assignment fails at run time.
    ''' </summary>
    Public Sub New(ByVal baza As cBaza, ByVal obj As Object)
        MyBase.New()
        Glo = obj
        mBaza = baza
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Private Sub btAnuluj_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btAnuluj.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Extracts every entry of the archive plik. Each target path is checked by SciezkaWKatalogu,
    ''' and entries that resolve outside their folder are skipped.
    ''' </summary>
    Public Sub Unzip(ByVal plik As String, ByVal sciezka As String)
        Dim licznik As Long = 1
        Dim z As New ZipInputStream(New FileStream(plik, FileMode.Open, FileAccess.Read))
        Dim strmw As FileStream
        Dim e As ZipEntry
        Try
        e = z.GetNextEntry ' do pierwszego wiersza
        ' The target folder is created up front, so even an empty archive leaves it in place.
        Directory.CreateDirectory(sciezka)
        Do Until e Is Nothing
            If e.IsDirectory Then
                Dim katalog As String = SciezkaWKatalogu(sciezka, e.Name)
                If katalog IsNot Nothing Then
                    Directory.CreateDirectory(katalog)
                End If
            Else
                Dim cel As String
                ' Only fakturka.mdb in network mode goes to sciezka; every other file goes to the
                ' startup folder. For example, with sciezka "C:\Dane" and Sieciowa 1 it lands in
                ' "C:\Dane\fakturka.mdb", while lic.txt always lands next to the program.
                If e.Name = "fakturka.mdb" And mDanePodstawowe.Sieciowa = 1 Then
                    cel = SciezkaWKatalogu(sciezka, e.Name)
                Else
                    cel = SciezkaWKatalogu(Application.StartupPath, e.Name)
                End If
                ' Subfolders named inside the entry are created under sciezka, whichever folder
                ' cel points to.
                Dim katalogPliku As String = SciezkaWKatalogu(sciezka, Path.GetDirectoryName(e.Name))

                If cel IsNot Nothing And katalogPliku IsNot Nothing Then
                    If Not Directory.Exists(katalogPliku) Then
                        Directory.CreateDirectory(katalogPliku)
                    End If

                    strmw = New FileStream(cel, FileMode.Create, FileAccess.Write)

                    ' Data is copied in chunks of at most 4096 bytes until Read returns 0 at the
                    ' end of the entry.
                    Dim buffer(4096) As Byte
                    Dim size As Long
                    size = z.Read(buffer, 0, 4096)
                    While (size > 0)
                        strmw.Write(buffer, 0, size)
                        size = z.Read(buffer, 0, 4096)
                    End While
                    strmw.Close()
                End If
            End If

            ' An error while reading the next entry header is treated as the end of the archive
            ' rather than raised.
            Try
                e = z.GetNextEntry
            Catch ex As Exception
                e = Nothing
            End Try
        Loop
        Finally
        ' Runs even when extraction throws, so the archive and the last output file are not left
        ' open.
        If Not z Is Nothing Then
            z.Close()
        End If
        If Not strmw Is Nothing Then
            strmw.Close()
        End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns the full path of nazwa under katalog, or Nothing if it resolves elsewhere. For
    ''' example, katalog "C:\Dane" with "a\b.txt" gives "C:\Dane\a\b.txt", but "..\x.txt" resolves
    ''' to "C:\x.txt" and gives Nothing. Case is ignored.
    ''' </summary>
    Private Function SciezkaWKatalogu(ByVal katalog As String, ByVal nazwa As String) As String
        ' The trailing backslash keeps a sibling such as "C:\DaneX" from passing the prefix test
        ' for "C:\Dane".
        Dim pelnyKatalog As String = Path.GetFullPath(katalog + "\")
        Dim pelnaSciezka As String = Path.GetFullPath(katalog + "\" + nazwa)
        If Not pelnaSciezka.StartsWith(pelnyKatalog, StringComparison.OrdinalIgnoreCase) Then
            Return Nothing
        End If
        Return pelnaSciezka
    End Function

    ''' <summary>
    ''' Writes up to three files into plik as flat entries named by file name only, with compression
    ''' level 2. Files that do not exist are skipped.
    ''' </summary>
    Public Sub Zip(ByVal plik As String, ByVal sciezka As String, Optional ByVal typ As Integer = 0)
        Dim buffer(4096) As Byte
        Dim size As Long
        ' pliki holds the files actually read; pliki3 holds, at the same index, the names used
        ' when typ is 1.
        Dim pliki(2) As String
        Dim pliki3(2) As String
        pliki(0) = Application.StartupPath + "/Fakturka.exe.cfg"
        pliki3(0) = Application.StartupPath + "/datafaktury.exe.cfg"
        If mDanePodstawowe.Sieciowa = 1 Then
            pliki(1) = sciezka + "/fakturka.mdb"
            pliki3(1) = sciezka + "/datafaktury.mdb"
        Else
            pliki(1) = Application.StartupPath + "/fakturka.mdb"
            pliki3(1) = Application.StartupPath + "/datafaktury.mdb"
        End If
        pliki(2) = Application.StartupPath + "/lic.txt"
        pliki3(2) = Application.StartupPath + "/lic.txt"
        Dim strmzip As ZipOutputStream
        strmzip = New ZipOutputStream(File.Create(plik))
        strmzip.SetLevel(2)
        For i As Long = 0 To UBound(pliki)
            If File.Exists(pliki(i)) Then
                Dim strm As FileStream = File.OpenRead(pliki(i))
                Dim entry As ZipEntry
                ' With typ 1 the content of fakturka.mdb and Fakturka.exe.cfg is stored under the
                ' datafaktury names.
                If typ = 1 Then
                    entry = New ZipEntry(Path.GetFileName(pliki3(i)))
                Else
                    entry = New ZipEntry(Path.GetFileName(pliki(i)))

                End If
                strmzip.PutNextEntry(entry)
                size = strm.Read(buffer, 0, 4096)
                While (size > 0)
                    strmzip.Write(buffer, 0, size)
                    size = strm.Read(buffer, 0, 4096)
                End While
                strm.Flush()
                strm.Close()
            End If
        Next
        strmzip.Close()
    End Sub

    ''' <summary>
    ''' Creates a backup archive. The free edition, where Licencja is 0, is refused before any
    ''' dialog opens.
    ''' </summary>
    Private Sub btArchiwum_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btArchiwum.Click
        Dim DIR As Object
        Dim scie As String = mDanePodstawowe.mParametry.CzyJest("archiwum", 0)

        If mDanePodstawowe.Licencja = 0 Then
            MessageBox.Show("Opcja niedostępna w wersji bezpłatnej Lite. Aby skorzystać z archiwizacji zakup licencję na pełną wersje programu.")
            Exit Sub
        End If

        ' Starts the dialog at the last archive path used.
        If scie <> "" Then
            SavePlik.FileName = scie
        End If
        DIR = SavePlik.ShowDialog
        If DIR = DialogResult.OK Then
            scie = SavePlik.FileName
            mDanePodstawowe.mParametry.Zapisz("archiwum", scie, 0)
            ' Both the wrapper and the shared connection are closed before the database file is
            ' read into the archive.
            mBaza.zamknijBaze()
            Glo.conect.Close()
            Dim strsciezka As String = ""
            If mDanePodstawowe.Sieciowa = 1 Then
                strsciezka = Glo.oSettings.Items("sciezka")
                ' Keeps all but the last 13 characters of the stored "sciezka" value, and the
                ' result is passed to Zip as the database folder.
                strsciezka = Mid(strsciezka, 1, Len(strsciezka) - 13)

            End If
            Zip(scie, strsciezka)
            ' The old connection is reopened and then replaced below by a new ConnectionClass
            ' opened on the same database.
            Glo.conect.Open()

            If mDanePodstawowe.Sieciowa = 1 Then
                strsciezka = Glo.oSettings.Items("sciezka")
                mBaza.otworzBaze()
                Try
                    Glo.conect = New ConnectionClass
                    With Glo.conect
                        .Provider = "microsoft.jet.oledb.4.0"
                        ' In network mode the full "sciezka" value is passed to Open.
                        .Open(strsciezka)
                    End With
                Catch
                    MsgBox("blad 1")
                End Try

            Else

                mBaza.otworzBaze()
                Try
                    Glo.conect = New ConnectionClass
                    With Glo.conect
                        .Provider = "microsoft.jet.oledb.4.0"
                        .Open(Application.StartupPath + "/fakturka.mdb")
                    End With
                Catch
                    MsgBox("blad 2")
                End Try

            End If
            MsgBox(" Dane zostały zapisane w archiwum ")
        End If
    End Sub

    ''' <summary>
    ''' Restores files from an archive over the current data, then closes the main window so the
    ''' program has to be started again.
    ''' </summary>
    Private Sub btPrzywroc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPrzywroc.Click
        Dim DIR As Object
        Dim scie As String = mDanePodstawowe.mParametry.CzyJest("archiwum", 0)

        If scie <> "" Then
            OpenPlik.FileName = scie
        End If
        DIR = OpenPlik.ShowDialog
        If DIR = DialogResult.OK Then

            scie = OpenPlik.FileName
            mDanePodstawowe.mParametry.Zapisz("archiwum", scie, 0)
            mBaza.zamknijBaze()
            Glo.conect.Close()
            Dim strsciezka As String = ""
            If mDanePodstawowe.Sieciowa = 1 Then
                strsciezka = Glo.oSettings.Items("sciezka")
                strsciezka = Mid(strsciezka, 1, Len(strsciezka) - 13)
            Else
                ' In local mode the startup folder is the extraction root, so fakturka.mdb and the
                ' other files all go there.
                strsciezka = Application.StartupPath
            End If
            Unzip(scie, strsciezka)

            If mDanePodstawowe.Sieciowa = 1 Then
                strsciezka = Glo.oSettings.Items("sciezka")

                mBaza.otworzBaze()
                ' Errors while reopening are ignored here, because the program is closed straight
                ' after.
                Try
                    Glo.conect = New ConnectionClass
                    With Glo.conect
                        .Provider = "microsoft.jet.oledb.4.0"
                        .Open(strsciezka)
                    End With
                Catch

                End Try
            Else
                mBaza.otworzBaze()
                Try
                    Glo.conect = New ConnectionClass
                    With Glo.conect
                        .Provider = "microsoft.jet.oledb.4.0"
                        .Open(Application.StartupPath + "/fakturka.mdb")
                    End With
                Catch

                End Try

            End If
            MsgBox(" Dane zostały przywrócone z archiwum. Uruchomo ponownie program. ")
            ' Closes the main MDI window, ending the session on the restored data.
            mDanePodstawowe._MDI.Close()
        End If

    End Sub

    ''' <summary>
    ''' Same flow as archiving, but the archive uses the datafaktury entry names and this path has
    ''' no licence check.
    ''' </summary>
    Private Sub btExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btExport.Click
        Dim scie As String
        Dim DIR As Object
        DIR = SaveFileDialog1.ShowDialog
        scie = mDanePodstawowe.mParametry.CzyJest("archiwum", 0)
        If scie <> "" Then
            OpenPlik.FileName = scie
        End If
        If DIR = DialogResult.OK Then
            scie = SaveFileDialog1.FileName
            mDanePodstawowe.mParametry.Zapisz("archiwum", scie, 0)
            mBaza.zamknijBaze()
            Glo.conect.Close()
            Dim strsciezka As String = ""
            If mDanePodstawowe.Sieciowa = 1 Then
                strsciezka = Glo.oSettings.Items("sciezka")
                strsciezka = Mid(strsciezka, 1, Len(strsciezka) - 13)

            End If
            ' typ 1 makes Zip use the names from pliki3.
            Zip(scie, strsciezka, 1)
            Glo.conect.Open()

            If mDanePodstawowe.Sieciowa = 1 Then
                strsciezka = Glo.oSettings.Items("sciezka")
                mBaza.otworzBaze()
                Try
                    Glo.conect = New ConnectionClass
                    With Glo.conect
                        .Provider = "microsoft.jet.oledb.4.0"
                        .Open(strsciezka)
                    End With
                Catch
                    MsgBox("blad 1")
                End Try

            Else

                mBaza.otworzBaze()
                Try
                    Glo.conect = New ConnectionClass
                    With Glo.conect
                        .Provider = "microsoft.jet.oledb.4.0"
                        .Open(Application.StartupPath + "/fakturka.mdb")
                    End With
                Catch
                    MsgBox("blad 2")
                End Try

            End If
            MessageBox.Show("Dane zostały wyeksportowane do progamu Data Faktury 4. W programie Data Faktury 4 przejdz do Archiwum dalej Przywróć z archiwum i wybrać wyeksportowany plik z bazą danych.")
        End If
    End Sub
End Class
