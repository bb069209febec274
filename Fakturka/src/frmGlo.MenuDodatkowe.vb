Partial Public Class frmGlo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Points the HelpProvider at the compiled help file beside the executable, sets this form's
    ''' navigator to Topic, then opens that file's default page through Help.ShowHelp.
    ''' </summary>
    Private Sub mnuPomoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPomoc.Click
        HelpPro.HelpNamespace = Application.StartupPath & "/fakturka.chm"
        HelpPro.SetHelpNavigator(Me, HelpNavigator.Topic)
        Help.ShowHelp(Me, HelpPro.HelpNamespace)
    End Sub

    ''' <summary>
    ''' Every document menu item follows this pattern: it resolves a document type id from its short
    ''' code, then drives one shared editor window, mDokument, setting Typ before Show and Odpal.
    ''' Here the code is FVW, and Wywolanie is set on every path.
    ''' </summary>
    Private Sub mnuFaktwwalucie_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFaktwwalucie.Click
        ' The type is found by setting Skrot and calling CzyJest, then reading Id. The id is
        ' copied into ii so the Try and Catch paths apply the same value.
        Dim mTyp As cTypDok = New cTypDok(mBaza)
        Dim ii As Int64
        mTyp.Skrot = "FVW"
        mTyp.CzyJest()
        ii = mTyp.Id
        Try
            ' Closing the editor disposes it, so a disposed instance is dropped and rebuilt. If
            ' mDokument has never been created, reading IsDisposed on Nothing throws and control
            ' goes to the Catch below.
            If mDokument.IsDisposed = True Then
                mDokument = Nothing
                mDokument = New frmDokument(mBaza, Me)
                mDokument.Wywolanie = Me
                mDokument.MdiParent = Me
            End If
            ' These are reassigned on the reuse path too, so an editor left open from another menu
            ' item gets this form as caller and parent again before its type is switched.
            mDokument.Wywolanie = Me
            mDokument.MdiParent = Me
            mDokument.Typ = ii
            mDokument.Show()
            mDokument.Focus()
            mDokument.Odpal()
        Catch
            mDokument = New frmDokument(mBaza, Me)
            mDokument.Wywolanie = Me
            mDokument.Typ = ii
            mDokument.MdiParent = Me
            mDokument.Show()
            mDokument.Odpal()
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the FVW handler, for the RUP code. This handler does not assign Wywolanie on
    ''' any path.
    ''' </summary>
    Private Sub menuRachunekUproszczony_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuRachunekUproszczony.Click
        Dim mTyp As cTypDok = New cTypDok(mBaza)
        Dim ii As Int64
        mTyp.Skrot = "RUP"
        mTyp.CzyJest()
        ii = mTyp.Id
        Try
            If mDokument.IsDisposed = True Then
                mDokument = Nothing
                mDokument = New frmDokument(mBaza, Me)
                mDokument.MdiParent = Me
            End If
            mDokument.MdiParent = Me
            mDokument.Typ = ii
            mDokument.Show()
            mDokument.Focus()
            mDokument.Odpal()
        Catch
            mDokument = New frmDokument(mBaza, Me)
            mDokument.Typ = ii
            mDokument.MdiParent = Me
            mDokument.Show()
            mDokument.Odpal()
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the RUP handler, for the RAC code. Wywolanie is not assigned here either.
    ''' </summary>
    Private Sub menuRachunek_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuRachunek.Click
        Dim mTyp As cTypDok = New cTypDok(mBaza)
        Dim ii As Int64
        mTyp.Skrot = "RAC"
        mTyp.CzyJest()
        ii = mTyp.Id
        Try
            If mDokument.IsDisposed = True Then
                mDokument = Nothing
                mDokument = New frmDokument(mBaza, Me)
                mDokument.MdiParent = Me
            End If
            mDokument.MdiParent = Me
            mDokument.Typ = ii
            mDokument.Show()
            mDokument.Focus()
            mDokument.Odpal()
        Catch
            mDokument = New frmDokument(mBaza, Me)
            mDokument.Typ = ii
            mDokument.MdiParent = Me
            mDokument.Show()
            mDokument.Odpal()
        End Try
    End Sub

    Private Sub btKasa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btKasa.Click
        ListaFinanse()
    End Sub

    Private Sub BtNoty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtNoty.Click
        ListaNot()
    End Sub

    Private Sub mnuSamochodyP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSamochodyP.Click
        ListaSamochod()
    End Sub

    Private Sub mnuTrasyP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTrasyP.Click
        ListaTrasy()
    End Sub

    Private Sub mnuKosztyP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuKosztyP.Click
        ListaPaliwo()
    End Sub

    Private Sub mnuKilometrowkaP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuKilometrowkaP.Click
        ListaKilometry()
    End Sub

    Private Sub btKilometrowka_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btKilometrowka.Click
        ' The point is in the clicked button's coordinates, so the kilometre menu opens at its
        ' left edge, 58 pixels below its top.
        Dim symbolMenu As System.Drawing.Point = New Point(0, 58)
        Me.conKilometrowka.Show(sender, symbolMenu)
    End Sub

    ''' <summary>
    ''' Each toolbar button shows a pressed look by swapping to its "2" image on MouseDown. The
    ''' matching MouseUp handler restores the normal image.
    ''' </summary>
    Private Sub btDokumenty_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btDokumenty.MouseDown
        btDokumenty.Image = My.Resources.icon_sprzedaz2
    End Sub

    Private Sub btDokumenty_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btDokumenty.MouseUp
        btDokumenty.Image = My.Resources.icon_sprzedaz
    End Sub

    Private Sub btTowary_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btTowary.MouseDown
        btTowary.Image = My.Resources.icon_towary2
    End Sub

    Private Sub btTowary_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btTowary.MouseUp
        btTowary.Image = My.Resources.icon_towary
    End Sub

    Private Sub btKontrahenci_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btKontrahenci.MouseDown
        btKontrahenci.Image = My.Resources.icon_kontrahenci2
    End Sub

    Private Sub btKontrahenci_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btKontrahenci.MouseUp
        btKontrahenci.Image = My.Resources.icon_kontrahenci
    End Sub

    Private Sub btKasa_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btKasa.MouseDown
        btKasa.Image = My.Resources.icon_kasa2
    End Sub

    Private Sub btKasa_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btKasa.MouseUp
        btKasa.Image = My.Resources.icon_kasa
    End Sub

    Private Sub btKilometrowka_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btKilometrowka.MouseDown
        btKilometrowka.Image = My.Resources.icon_kilometrowka2
    End Sub

    Private Sub btKilometrowka_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btKilometrowka.MouseUp
        btKilometrowka.Image = My.Resources.icon_kilometrowka
    End Sub

    Private Sub BtNoty_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles BtNoty.MouseDown
        BtNoty.Image = My.Resources.icon_noty2
    End Sub

    Private Sub BtNoty_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles BtNoty.MouseUp
        BtNoty.Image = My.Resources.icon_noty
    End Sub

    Private Sub btPrzelewy_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btPrzelewy.MouseDown
        btPrzelewy.Image = My.Resources.icon_przelewy2
    End Sub

    Private Sub btPrzelewy_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btPrzelewy.MouseUp
        btPrzelewy.Image = My.Resources.icon_przelewy
    End Sub

    ''' <summary>
    ''' The timer is used as a one-shot delay after start-up. It starts the background version check
    ''' and then disables itself, so a later tick cannot call RunWorkerAsync while the worker is
    ''' still busy, which would throw InvalidOperationException.
    ''' </summary>
    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        'tu jest zegar
        Me.BackgroundWorker1.WorkerReportsProgress = True
        Me.BackgroundWorker1.WorkerSupportsCancellation = True
        Me.BackgroundWorker1.RunWorkerAsync()

        Timer3.Enabled = False

    End Sub

    ''' <summary>
    ''' Runs on the UI thread, so the label can be touched here. Cancelled and Error are tested
    ''' first because reading e.Result throws when either is set. DoWork sets Cancel whenever no
    ''' newer version was found.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted

        If e.Cancelled = True Then
            lblWersja.Visible = False
        ElseIf e.Error IsNot Nothing Then
            lblWersja.Visible = False
        Else
            lblWersja.Visible = True
            lblWersja.Text = "Dostępna jest nowa wersja " & e.Result.ToString
        End If

    End Sub

    ''' <summary>
    ''' Runs on a thread-pool thread. It downloads a version file into TEMP, may send a report
    ''' request, reads the first field of that file, deletes it, and compares the field with the
    ''' running version. Every network and file error is caught, so the comparison step decides the
    ''' outcome.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork

        Dim Plik As String = "http://www.invoice-updates.example/downloadnew/"
        ' TEMP directory with a trailing slash. The downloaded version file always lands here as
        ' new.txt.
        Dim Sciezka As String = Environment.GetEnvironmentVariable("TEMP") & "/"
        Dim objwebClient As System.Net.WebClient

        Try

            'pobieram plik z wersja

            Dim wDane As Byte()

            objwebClient = New System.Net.WebClient

            ' When Licencja is 0, an image file is also fetched. If the version download or the
            ' image fails, the image is fetched again under a ".jpg2" name. An exception from that
            ' retry goes to the outer Catch.
            If mDanePodstawowe.Licencja = 0 Then

                'programy demo

                Try
                    ' The old new.txt is removed before downloading. If the download then fails,
                    ' no stale version number is left to be read below; the missing file leaves gg
                    ' empty and the check ends as cancelled.
                    If Dir(Sciezka & "new.txt") <> "" Then Kill(Sciezka & "new.txt")
                    objwebClient.DownloadFile(Plik & Trim("new.php"), Sciezka & "new.txt")
                    objwebClient.DownloadFile(Plik & "elvetor2.jpg", Sciezka & "elvetor2.jpg")
                Catch ex As Exception
                    objwebClient.DownloadFile(Plik & "elvetor2.jpg", Sciezka & "elvetor2.jpg2")
                End Try

            Else
                ' Licensed branch: only the version file is fetched, and a failed download is
                ' ignored.
                Try
                    If Dir(Sciezka & "new.txt") <> "" Then Kill(Sciezka & "new.txt")
                    objwebClient.DownloadFile(Plik & Trim("new.php"), Sciezka & "new.txt")
                Catch ex As Exception
                End Try

            End If
            ' Sends the firm's Nip and the license fields in the query string. Groups are
            ' separated by ";;" and values inside a group by commas, with a literal 0 in the third
            ' slot of the middle group, followed by the running product version. This happens when
            ' checking is enabled or Licencja is 0.
            If mDanePodstawowe.SprawdzanieNoweWersji = True Or mDanePodstawowe.Licencja = 0 Then
                Dim mFirma As New cFirma(mBaza)
                mFirma.Odswierz()
                wDane = objwebClient.DownloadData(Plik & "fakt.php?l=" & mFirma.Nip & "-" & mDanePodstawowe.LicFirma & " - " & mDanePodstawowe.licKlucz & ";;" & mDanePodstawowe.Licencja & "," & mDanePodstawowe.Sieciowa & "," & 0 & "," & mDanePodstawowe.Sklep & ";;" & System.Windows.Forms.Application.ProductVersion)
            End If
        Catch ex As Exception
        End Try

        Dim s As String = Application.ProductVersion
        Dim gg As String = ""
        Dim p As String = ""

        Dim aktualna_wersja, aktualna As Long

        Try

            Dim Sciezka2 As String = Environment.GetEnvironmentVariable("TEMP") & "/new.txt"
            ' Legacy VB file I/O: file number 1 is opened for input, and Input reads one comma- or
            ' line-delimited field into gg. The Finally releases number 1 whether or not the read
            ' succeeded.
            FileOpen(1, Sciezka2, OpenMode.Input)
            Input(1, gg)
        Catch ex As Exception
        Finally
            FileClose(1)

        End Try

        ' The version file is deleted after reading, so the next check starts without it.
        If Dir(Sciezka & "new.txt") <> "" Then Kill(Sciezka & "new.txt")
        gg = Trim(gg)

        Dim worker As System.ComponentModel.BackgroundWorker _
            = CType(sender, System.ComponentModel.BackgroundWorker)

        Try
            If New Version(s).CompareTo(New Version(gg)) < 0 Then
                e.Result = gg
            Else
                e.Cancel = True
            End If

        Catch ex As Exception
            ' wystapil blad przy sprawdzani nowej wersji
            Console.WriteLine(ex.Message)
            ' Setting Cancel makes RunWorkerCompleted see Cancelled = True, which keeps the update
            ' label hidden.
            e.Cancel = True
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Same flow as the FVW handler, for the FM code, with Wywolanie set on the Try paths.
    ''' </summary>
    Private Sub mnuMarza_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMarza.Click
        Dim mTyp As cTypDok = New cTypDok(mBaza)
        Dim ii As Int64

        mTyp.Skrot = "FM"
        mTyp.CzyJest()
        ii = mTyp.Id
        Try
            If mDokument.IsDisposed = True Then
                mDokument = Nothing
                mDokument = New frmDokument(mBaza, Me)
                mDokument.Wywolanie = Me
                mDokument.MdiParent = Me
            End If
            mDokument.Wywolanie = Me
            mDokument.MdiParent = Me
            mDokument.Typ = ii
            mDokument.Show()
            mDokument.Focus()
            mDokument.Odpal()
        Catch
            mDokument = New frmDokument(mBaza, Me)
            mDokument.Wywolanie = Me
            mDokument.Typ = ii
            mDokument.MdiParent = Me
            mDokument.Show()
            mDokument.Odpal()
        End Try

    End Sub

    ''' <summary>
    ''' Opens a new, non-modal password-change window on each click. Nothing prevents several from
    ''' being open.
    ''' </summary>
    Private Sub mnuZamianaHasla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuZamianaHasla.Click
        Dim zmiana As New frmZmianaHasla(mBaza)
        zmiana.Show()
    End Sub

    ''' <summary>
    ''' The stored path pre-fills the file dialog. Cancelling leaves the settings untouched. A
    ''' chosen path is only written to the settings file, so it takes effect on the next start,
    ''' which is why the form closes after the message.
    ''' </summary>
    Private Sub mnuZnajdzBaze_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuZnajdzBaze.Click
        Dim CScierzka As String
        'Zmien Baze Danych---------------------
        'Odczytanie sciezki do bazy danych z pliku xml-------------
        CScierzka = Trim(oSettings.Items("sciezka"))
        'Zmiana połacenia z bazą
        openMDB.FileName = CScierzka
        If openMDB.ShowDialog() = DialogResult.OK Then
            CScierzka = openMDB.FileName
        Else
            Exit Sub
        End If
        ' Guards against an OK result with an empty file name, so a blank path is never saved.
        If CScierzka = "" Then Exit Sub
        oSettings.Items("sciezka") = CScierzka
        oSettings.SaveWriter()
        MsgBox("Zmieniono bazę danych. Program należy ponownie uruchomić.", MsgBoxStyle.Critical)
        Me.Close()
    End Sub

    ''' <summary>
    ''' The users list is kept as a single MDI child. A disposed instance is released and garbage
    ''' collection is forced before a new one is created. If the field is Nothing, the Catch creates
    ''' the first instance.
    ''' </summary>
    Private Sub mnuUzytkownicy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUzytkownicy.Click
        Try
            If mListaUytkownikow.IsDisposed = True Then
                mListaUytkownikow.Dispose()
                mListaUytkownikow = Nothing
                GC.Collect()
                GC.WaitForPendingFinalizers()
                mListaUytkownikow = New frmListaUzytkownikow(mBaza, Me)
                mListaUytkownikow.MdiParent = Me
                mListaUytkownikow.Show()
            End If

            mListaUytkownikow.Show()
            mListaUytkownikow.Focus()
        Catch
            mListaUytkownikow = New frmListaUzytkownikow(mBaza, Me)
            mListaUytkownikow.MdiParent = Me
            mListaUytkownikow.Show()
        End Try

    End Sub

    ''' <summary>
    ''' Shown modally, so the main window is blocked until deactivation finishes.
    ''' </summary>
    Private Sub mnuDeaktywacja_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDeaktywacja.Click
        Dim deaktywacja As New frmDeAktywacja(mBaza, Me)
        deaktywacja.ShowDialog()
    End Sub

    ''' <summary>
    ''' Same single-instance handling as the users list, for the purchase documents list.
    ''' </summary>
    Private Sub mnuListaZakupów_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuListaZakupów.Click
        Try
            If mListaDokZak.IsDisposed = True Then
                mListaDokZak.Dispose()
                mListaDokZak = Nothing
                GC.Collect()
                GC.WaitForPendingFinalizers()
                mListaDokZak = New frmListaDokZak(mBaza, Me)
                mListaDokZak.MdiParent = Me
                mListaDokZak.Show()
            End If

            mListaDokZak.Show()
            mListaDokZak.Focus()
        Catch
            mListaDokZak = New frmListaDokZak(mBaza, Me)
            mListaDokZak.MdiParent = Me
            mListaDokZak.Show()
        End Try
    End Sub

    ''' <summary>
    ''' Same editor flow for the FZ code. It reads mTyp.Id directly instead of a local copy, and the
    ''' disposed path also forces garbage collection before rebuilding.
    ''' </summary>
    Private Sub mnuNowyZakup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNowyZakup.Click
        Dim mTyp As cTypDok = New cTypDok(mBaza)

        mTyp.Skrot = "FZ"
        mTyp.CzyJest()

        Try
            If mDokument.IsDisposed = True Then
                mDokument.Dispose()
                mDokument = Nothing
                GC.Collect()
                GC.WaitForPendingFinalizers()

                mDokument = Nothing
                mDokument = New frmDokument(mBaza, Me)
                mDokument.MdiParent = Me
            End If
            mDokument.MdiParent = Me
            mDokument.Typ = mTyp.Id
            mDokument.Show()
            mDokument.Focus()

            mDokument.Odpal()
        Catch
            mDokument = New frmDokument(mBaza, Me)
            mDokument.Typ = mTyp.Id
            mDokument.MdiParent = Me
            mDokument.Show()
            mDokument.Odpal()
        End Try

    End Sub

    ''' <summary>
    ''' Tiles the MDI children vertically, so they sit side by side.
    ''' </summary>
    Private Sub menuSasiadujaco_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuSasiadujaco.Click
        'Sasiadujaco
        Me.LayoutMdi(System.Windows.Forms.MdiLayout.TileVertical)
    End Sub

    Private Sub MenuKaskada_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuKaskada.Click
        Me.LayoutMdi(System.Windows.Forms.MdiLayout.Cascade)
    End Sub

    ''' <summary>
    ''' Bound to mnuListaKP through its Handles clause, whatever the method's name.
    ''' </summary>
    Private Sub MenuItem20_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuListaKP.Click
        Me.frmListaKP()
    End Sub

    ''' <summary>
    ''' Same flow for the PRR code. Wywolanie is set only when a disposed editor is rebuilt inside
    ''' the Try, not on reuse or in the Catch.
    ''' </summary>
    Private Sub mnuProformaRachunek_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuProformaRachunek.Click
        Dim mTyp As cTypDok = New cTypDok(mBaza)
        Dim ii As Int64
        mTyp.Skrot = "PRR"
        mTyp.CzyJest()
        ii = mTyp.Id

        Try
            If mDokument.IsDisposed = True Then
                mDokument = Nothing
                mDokument = New frmDokument(mBaza, Me)
                mDokument.Wywolanie = Me
                mDokument.MdiParent = Me
            End If

            mDokument.MdiParent = Me
            mDokument.Typ = ii
            mDokument.Show()
            mDokument.Focus()

            mDokument.Odpal()
        Catch
            mDokument = New frmDokument(mBaza, Me)
            mDokument.Typ = ii
            mDokument.MdiParent = Me
            mDokument.Show()
            mDokument.Odpal()
        End Try

    End Sub

    ''' <summary>
    ''' Same flow for the PFW code, with Wywolanie handled as in the PRR handler.
    ''' </summary>
    Private Sub mnuProformawWalucie_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuProformawWalucie.Click
        Dim mTyp As cTypDok = New cTypDok(mBaza)
        Dim ii As Int64
        mTyp.Skrot = "PFW"
        mTyp.CzyJest()
        ii = mTyp.Id

        Try
            If mDokument.IsDisposed = True Then
                mDokument = Nothing
                mDokument = New frmDokument(mBaza, Me)
                mDokument.Wywolanie = Me
                mDokument.MdiParent = Me
            End If

            mDokument.MdiParent = Me
            mDokument.Typ = ii
            mDokument.Show()
            mDokument.Focus()

            mDokument.Odpal()
        Catch
            mDokument = New frmDokument(mBaza, Me)
            mDokument.Typ = ii
            mDokument.MdiParent = Me
            mDokument.Show()
            mDokument.Odpal()
        End Try

    End Sub

    ''' <summary>
    ''' Same flow for the RAW code. Wywolanie is not assigned on any path.
    ''' </summary>
    Private Sub mnuRachunekWWalucie_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRachunekWWalucie.Click
        Dim mTyp As cTypDok = New cTypDok(mBaza)
        Dim ii As Int64
        mTyp.Skrot = "RAW"
        mTyp.CzyJest()
        ii = mTyp.Id

        Try
            If mDokument.IsDisposed = True Then
                mDokument = Nothing
                mDokument = New frmDokument(mBaza, Me)

                mDokument.MdiParent = Me
            End If
            mDokument.MdiParent = Me
            mDokument.Typ = ii
            mDokument.Show()
            mDokument.Focus()

            mDokument.Odpal()
        Catch
            mDokument = New frmDokument(mBaza, Me)
            mDokument.Typ = ii
            mDokument.MdiParent = Me
            mDokument.Show()
            mDokument.Odpal()
        End Try

    End Sub

    ''' <summary>
    ''' The modal frmSerwer dialog runs first, and mDanePodstawowe.Serwer is read after it closes.
    ''' When Serwer is 0, the user must pick a database file, and no choice aborts before anything
    ''' is saved. Otherwise the path is reset to fakturka.mdb beside the executable. The serwer mode
    ''' is saved last, and the form closes so the change applies on restart.
    ''' </summary>
    Private Sub mnuZmian_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuZmian.Click
        Dim CScierzka As String
        'Odczytanie sciezki do bazy danych z pliku xml-------------
        CScierzka = Trim(oSettings.Items("sciezka"))
        Dim frm2 As New frmSerwer
        frm2.ShowDialog()
        If mDanePodstawowe.Serwer = 0 Then
            openMDB.FileName = ""
            CScierzka = ""
            If openMDB.ShowDialog() = DialogResult.OK Then
                CScierzka = openMDB.FileName
            End If
            If CScierzka = "" Then
                MsgBox("Nie znaleziono bazy danych. Nie można wykonać zmianu klient/serwer.", MsgBoxStyle.Critical)
                Exit Sub
            End If

            oSettings.Items("sciezka") = CScierzka
            oSettings.SaveWriter()
        Else
            oSettings.Items("sciezka") = Application.StartupPath & "\fakturka.mdb"
            oSettings.SaveWriter()
        End If
        oSettings.Items("serwer") = mDanePodstawowe.Serwer
        oSettings.SaveWriter()
        MsgBox("Zmieniono typ programu. Program należy ponownie uruchomić.", MsgBoxStyle.Critical)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Same flow for the ZAM code. Wywolanie is set only when a disposed editor is rebuilt.
    ''' </summary>
    Private Sub mnuZamowienie_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuZamowienie.Click
        Dim mTyp As cTypDok = New cTypDok(mBaza)
        Dim ii As Int64
        mTyp.Skrot = "ZAM"
        mTyp.CzyJest()
        ii = mTyp.Id
        Try
            If mDokument.IsDisposed = True Then
                mDokument = Nothing
                mDokument = New frmDokument(mBaza, Me)
                mDokument.Wywolanie = Me
                mDokument.MdiParent = Me
            End If
            mDokument.MdiParent = Me
            mDokument.Typ = ii
            mDokument.Show()
            mDokument.Focus()
            mDokument.Odpal()
        Catch
            mDokument = New frmDokument(mBaza, Me)
            mDokument.Typ = ii
            mDokument.MdiParent = Me
            mDokument.Show()
            mDokument.Odpal()
        End Try

    End Sub


    ''' <summary>
    ''' This item does not open an editor. It opens the help file's keyword index at the entry for
    ''' issuing an advance invoice.
    ''' </summary>
    Private Sub mnuFaktZaliczkowa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFaktZaliczkowa.Click
        'Pomoc
        HelpPro.HelpNamespace = Application.StartupPath & "/fakturka.chm"
        Help.ShowHelp(Me, HelpPro.HelpNamespace, HelpNavigator.KeywordIndex, "Wystawienie faktury zaliczkowej")

    End Sub

    ''' <summary>
    ''' Runs whenever the main window closes, including the closes requested by the database and
    ''' client/server change handlers. When archiving is enabled, the user is asked whether to
    ''' archive, and a Yes opens the archive dialog modally.
    ''' </summary>
    Private Sub frmGlo_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        If mDanePodstawowe.CzyArchiwizowac = True Then
            Dim result As DialogResult

            result = MessageBox.Show("Czy chcesz wykonać archiwizację teraz?", "Archiwizacja", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If result = Windows.Forms.DialogResult.Yes Then
                Dim mfrmArchiwum As New frmArchiwum(mBaza, Me)
                mfrmArchiwum.ShowDialog()
            End If
        End If
    End Sub


    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' The address is passed to the external xdg-open command, so whether a browser opens
        ' depends on that command being available.
        Dim link As System.Diagnostics.Process = System.Diagnostics.Process.Start("xdg-open", "http://www.vendor-home.example")
    End Sub

End Class

''' <summary>
''' Helper with a public WebClient field and a routine that checks whether the update host answers.
''' </summary>
Friend Class Watek

    Public objwebClient As System.Net.WebClient

    Sub Wczytaj()

    End Sub

    ''' <summary>
    ''' Sends a request to the update host only to see whether it responds. A failed GetResponse
    ''' logs a message and returns False. On success, the request is aborted and the response closed
    ''' at once to release the connection. Reaching End Function returns Boolean's default, False.
    ''' </summary>
    Public Function LoadWebImageToPictureBox(ByVal NazwaPliku As String, ByVal ImageURL As String) As Boolean

        Dim myWebRequest As System.Net.HttpWebRequest = System.Net.HttpWebRequest.Create("http://www.invoice-updates.example/")
        Dim myWebResponse As System.Net.HttpWebResponse = Nothing

        Try
            myWebResponse = myWebRequest.GetResponse
        Catch
            Console.WriteLine("Błąd połączenia!")
            Return False
        End Try
        myWebRequest.Abort()
        myWebResponse.Close()

        Dim sciezkatext, sciezka As String

        sciezkatext = Trim(ImageURL)
        sciezka = Application.StartupPath

    End Function
End Class
