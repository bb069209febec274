' Shows a grid of documents whose type has rodzaj 1 in typdok, lets the user filter it by typing,
' and starts add, edit, delete, correction, payment, print and e-mail actions for the selected
' row. NoweDane loads the rows into the table Customers of myDataSet, StylTabeli maps grid columns
' onto that table by column name, and each row action reads the document id from column 0 of the
' current row. The editing forms are reused through Glo.mDokument and the korekta field, and are
' rebuilt when they are disposed or when touching them throws. The e-mail path first fills the
' fields dok, Poz, Firma, Dokk and Pozk and then calls Drukuj, which appends HTML to the Html
' field and sets Tytul, while Pozycje and Pozycjek sum net and VAT per rate into suma, sumavat and
' nazwavat. Window size, position and column widths are read from per-user parameters on load and
' written back on close.
Option Explicit On

#Region " Imports "
Imports ADODB
Imports System.Web.Mail
#End Region

Public Class frmListaDokZak
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Database wrapper passed to every cDok, cTypDok, cDrukuj, cFirma and other helper object this
    ''' form creates.
    ''' </summary>
    Dim mBaza As cBaza
    ''' <summary>
    ''' True while the search box lbSzukaj has focus; the form-level KeyPress handler then leaves
    ''' the typing to the box's own KeyUp handler.
    ''' </summary>
    Dim Sz As Boolean
    ''' <summary>
    ''' Main window object, used late-bound: it holds the shared document form mDokument and the
    ''' connection conect, and it is the MDI parent in DodajC.
    ''' </summary>
    Dim Glo As Object
    ''' <summary>
    ''' Holds the table Customers; NoweDane replaces the whole DataSet on each reload, so a row
    ''' filter set on the old table's view does not carry over.
    ''' </summary>
    Dim myDataSet As DataSet
    ''' <summary>
    ''' Search text typed while the grid has focus; the czas timer clears it after a pause in
    ''' typing.
    ''' </summary>
    Dim mSzukana As String
    ''' <summary>
    ''' Document that Drukuj renders; MenuItem18 must load it before calling Drukuj.
    ''' </summary>
    Dim dok As cDok
    Dim mSzukana2 As String
    Dim strony As Byte

    ''' <summary>
    ''' Reused correction form; it starts as Nothing, so its first use goes through the Catch
    ''' branches that create it.
    ''' </summary>
    Dim korekta As frmKorekta
    ''' <summary>
    ''' HTML that Drukuj builds by appending; the caller empties it before each build.
    ''' </summary>
    Dim Html As String
    ''' <summary>
    ''' Heading text set by Drukuj and used as the e-mail subject.
    ''' </summary>
    Dim Tytul As String

    Dim mTyp As Long
    Dim Id As Long
    Dim _currentPageK As Long
    ''' <summary>
    ''' Parallel arrays of per-VAT-rate net sums, VAT sums and rate names, kept at equal length;
    ''' Drukuj resets them to one empty slot, and Pozycje and Pozycjek grow them by one slot for
    ''' each new rate.
    ''' </summary>
    Dim suma(1) As Decimal
    Dim sumavat(1) As Decimal
    Dim nazwavat(1) As String
    ''' <summary>
    ''' Corrected document and its items, loaded by MenuItem18 only when the document is a KFZ
    ''' correction; Drukuj reads them only in that case.
    ''' </summary>
    Dim Dokk As cDok
    Dim Poz As cPozycja
    Dim Pozk As cPozycja
    Dim Firma As cFirma
    ''' <summary>
    ''' Item counters printed in the Lp column for the current and the corrected items; Drukuj sets
    ''' both back to 0 at its start.
    ''' </summary>
    Dim Lp As Long = 0
    Dim Lpk As Long = 0
    Dim _Podpis As Boolean
    Dim _Opis As Boolean
    Dim _Razem As Boolean
    Dim _WtymVat As Boolean
    Dim _Oryginal As Long
    Dim _Przesuniecie As Long
    Dim currentLine As Long
    ''' <summary>
    ''' Set to True by MenuItem18 when an item of the document has a discount or a PKWiU code.
    ''' </summary>
    Dim _Rabat As Boolean
    Dim _Pkwiu As Boolean

    ''' <summary>
    ''' Builds the form, then fills the grid with NoweDane and applies StylTabeli, whose MappingName
    ''' must match the table name NoweDane uses.
    ''' </summary>
    Public Sub New(ByVal baza As cBaza, ByVal gl As Object)
        MyBase.New()
        mBaza = baza
        Glo = gl
        myDataSet = New DataSet("myDataSet")
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        NoweDane()
        StylTabeli()
        ' Lets the form's KeyDown and KeyPress handlers see keys first, so function keys and
        ' type-to-search work while the grid has focus.
        KeyPreview = True
    End Sub

    ''' <summary>
    ''' Postal transfer printout form, replaced by a new one on each MenuItem13 call.
    ''' </summary>
    Private Przelew As wydrukPrzelewunaPaczke

    ''' <summary>
    ''' Reloads the list from the database and rebinds the grid; UsunC calls it after a successful
    ''' delete, and Odswierz calls it too.
    ''' </summary>
    Public Sub NoweDane()
        Dim rsDok As New Recordset
        Dim DaDok As OleDb.OleDbDataAdapter
        Dim param As String = ""

        ' With IleLatWyswietalc = N above 0, only documents issued on or after 1 January of the
        ' year N-1 years back are listed: N=1 keeps the current year, N=2 adds the previous one.
        ' Zero or less lists every document.
        If mDanePodstawowe.IleLatWyswietalc > 0 Then
            ' The date is moved to the first of the month, then to January, then back N-1 years;
            ' dots in its text are replaced by slashes to fit the #...# date literal of the query.
            param = " and wyst>=#" & Replace(Now.Date.AddDays(-Now.Date.Day + 1).AddMonths(-Now.Date.Month + 1).AddYears(-mDanePodstawowe.IleLatWyswietalc + 1), ".", "/") & "#"
        End If

        DaDok = New OleDb.OleDbDataAdapter
        ' rozl shows Tak only when zaplacony is 1 and Nie for null or any other value; rows come
        ' newest first by issue date, then by number. The column order here fixes the grid indexes
        ' used elsewhere, with id at 0.
        rsDok.Open("select id,nazwa,nrdokdos,sprz as data,termin,nazwak as kontrahent,nip,brutto,IIf(IsNull([zaplacony]), 'Nie',IIf(([zaplacony]=1), 'Tak','Nie' ) ) as rozl,korekta,skorygowany from dok " & _
           "where typ in (select id from typdok where rodzaj=1) " & param & " order by wyst desc, nr desc ", Glo.conect, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
        Try
            myDataSet = New DataSet()
        Catch
        End Try

        ' Copies the ADO recordset into a DataTable named Customers, the name that StylTabeli and
        ' Szukaj rely on.
        DaDok.Fill(myDataSet, rsDok, "Customers")
        Tabelka.Focus()
        Tabelka.SetDataBinding(myDataSet, "Customers")
    End Sub
    Private Sub btDrukuj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDrukuj.Click
        ' Places the menu 20 pixels left of the button and 42 pixels below its top, so it opens
        ' under the button; F12 uses the same offset.
        Dim Lokacja As New Drawing.Point(-20, 42)
        ContextMenu1.Show(sender, Lokacja)
    End Sub
    Private Sub btDodaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDodaj.Click
        DodajC()
    End Sub
    ''' <summary>
    ''' Opens the shared document form for a new document of the type whose short name is FZ.
    ''' </summary>
    Private Sub DodajC()
        Dim TypId As Long
        Dim mTypDok As New cTypDok(mBaza)
        mTypDok.Skrot = "FZ"
        ' CzyJest looks the type up by Skrot and fills Id, which becomes the new document's Typ.
        mTypDok.CzyJest()
        TypId = mTypDok.Id

        Try
            ' A disposed form is rebuilt here; when Glo.mDokument is Nothing, the late-bound
            ' IsDisposed call throws and the Catch below creates the form instead.
            If Glo.mDokument.IsDisposed = True Then
                Glo.mDokument = Nothing
                Glo.mDokument = New frmDokument(mBaza, Glo)
                Glo.mDokument.Wywolanie = Me     '(new kontruktor) > Me
                Glo.mDokument.MdiParent = Glo
            End If
            Glo.mDokument.Wywolanie = Me     '(new kontruktor) > Me
            Glo.mDokument.MdiParent = Glo
            Glo.mDokument.Typ = TypId
            Glo.mDokument.Show()
            Glo.mDokument.Focus()


            Glo.mdokument.odpal()
        Catch
            ' Fallback after any failure above: a fresh form gets the same settings and is started
            ' the same way.
            Glo.mDokument = New frmDokument(mBaza, Glo)
            Glo.mDokument.Wywolanie = Me     '(new kontruktor) > Me
            Glo.mDokument.Typ = TypId
            Glo.mDokument.MdiParent = Glo
            Glo.mDokument.Show()
            Glo.mdokument.odpal()
        End Try
    End Sub
    Private Sub btUsun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btUsun.Click
        UsunC()
    End Sub
    ''' <summary>
    ''' Deletes the selected document after a yes/no prompt, then reloads the list when Usun reports
    ''' success.
    ''' </summary>
    Private Sub UsunC()
        ' No current row, or an id of 0 such as an empty cell gives through Val, means there is
        ' nothing to act on; most row actions in this form start with these two checks.
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        Beep()
        If MessageBox.Show("Czy jesteś pewien, że chcesz usunąć wybrany dokument " & Tabelka(Tabelka.CurrentRowIndex, 1) & "?", "Pytanie", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = vbYes Then
            Dim dok As New cDok(mBaza)

            dok.CzyJest(Val(Tabelka(Tabelka.CurrentRowIndex, 0)))
            ' A document with Skorygowany set is a correction; the korekta link of the document it
            ' corrects is set back to 0, so KorektaC accepts that document again.
            If dok.Skorygowany <> 0 Then
                Dim zapytanie As String = "update dok set korekta='" & 0 & "' "
                zapytanie = zapytanie & " where id=" & dok.Skorygowany
                mBaza.wykonajSQL(zapytanie)
                If dok.Usun(Val(Tabelka(Tabelka.CurrentRowIndex, 0))) = True Then
                    NoweDane()
                End If
            Else
                If dok.Usun(Val(Tabelka(Tabelka.CurrentRowIndex, 0))) = True Then
                    NoweDane()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Public entry point that reloads the rows and rebuilds the grid style.
    ''' </summary>
    Public Sub Odswierz()
        NoweDane()
        StylTabeli()
    End Sub

    Private Sub Tabelka_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tabelka.CurrentCellChanged
        ' Selecting any cell highlights its whole row.
        Me.Tabelka.Select(Me.Tabelka.CurrentRowIndex)
    End Sub

    Private Sub btEdycja_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btEdycja.Click
        EdytujC()
    End Sub

    ''' <summary>
    ''' Opens the selected document for editing: a correction of type KFZ goes to frmKorekta, any
    ''' other type to the shared frmDokument.
    ''' </summary>
    Private Sub EdytujC()
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        Dim mDok As New cDok(mBaza)
        mDok.CzyJest(Val(Tabelka(Tabelka.CurrentRowIndex, 0)))

        Dim TypId As Long

        Dim mTypDok As New cTypDok(mBaza)
        mTypDok.Skrot = "KFZ"
        mTypDok.CzyJest()
        TypId = mTypDok.Id

        If mDok.Typ = TypId Then
            Try
                ' korekta is Nothing on first use, so IsDisposed throws and the Catch builds the
                ' form; a disposed form is rebuilt here.
                If korekta.IsDisposed = True Then
                    korekta = Nothing
                    korekta = New frmKorekta(mBaza, Glo)
                End If
                korekta.Wywolanie = Me     '(new kontruktor) > Me
                korekta.MdiParent = mDanePodstawowe._MDI
                ' On every path ID is set before Show and Odpal.
                korekta.ID = Val(Tabelka(Tabelka.CurrentRowIndex, 0))
                korekta.Show()
                korekta.Odpal()
                korekta.Focus()
            Catch
                korekta = New frmKorekta(mBaza, Glo)
                korekta.Wywolanie = Me     '(new kontruktor) > Me
                korekta.MdiParent = mDanePodstawowe._MDI
                korekta.ID = Val(Tabelka(Tabelka.CurrentRowIndex, 0))
                korekta.Show()
                korekta.Odpal()
            End Try
        Else
            Try
                ' Same reuse-or-rebuild pattern for the shared document form held by Glo.
                If Glo.mDokument.IsDisposed = True Then
                    Glo.mDokument = Nothing
                    Glo.mDokument = New frmDokument(mBaza, Glo)
                    Glo.mDokument.ID = Val(Tabelka(Tabelka.CurrentRowIndex, 0))
                End If
                Glo.mDokument.Wywolanie = Me     '(new kontruktor) > Me
                Glo.mDokument.MdiParent = mDanePodstawowe._MDI
                Glo.mDokument.ID = Val(Tabelka(Tabelka.CurrentRowIndex, 0))
                Glo.mDokument.Show()
                Glo.mdokument.odpal()
                Glo.mDokument.Focus()

            Catch
                Glo.mDokument = New frmDokument(mBaza, Glo)
                Glo.mDokument.Wywolanie = Me     '(new kontruktor) > Me
                Glo.mDokument.MdiParent = mDanePodstawowe._MDI
                Glo.mDokument.ID = Val(Tabelka(Tabelka.CurrentRowIndex, 0))

                Glo.mDokument.Show()
                Glo.mdokument.odpal()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Print preview; the global parameter orginal (user 0) picks a plain preview for 0 or an
    ''' original-and-copy preview for 1, and any other value shows nothing.
    ''' </summary>
    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        Dim drk As New cDrukuj(mBaza, CLng(Val(Tabelka(Tabelka.CurrentRowIndex, 0))), Glo)
        Dim ret As Object = mDanePodstawowe.mParametry.CzyJest("orginal", 0)
        If ret = 0 Then
            drk.Podglad()
        ElseIf ret = 1 Then
            drk.PodgladOryginalKopie()
        End If
    End Sub
    ''' <summary>
    ''' Opens a sales report form as an MDI child, passing 1 as its third argument.
    ''' </summary>
    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        Dim WSp As frmWSprzedaz

        WSp = New frmWSprzedaz(mBaza, Glo, 1)
        WSp.MdiParent = mDanePodstawowe._MDI
        WSp.Show()
    End Sub
    ''' <summary>
    ''' Opens the unsettled-sales report form as an MDI child, passing 1 as its third argument.
    ''' </summary>
    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        Dim WSp As frmWNieRozliczonaSprzedaz

        WSp = New frmWNieRozliczonaSprzedaz(mBaza, Glo, 1)
        WSp.MdiParent = mDanePodstawowe._MDI
        WSp.Show()
    End Sub
    ''' <summary>
    ''' Opens the sales register form as an MDI child, passing 1 as its third argument.
    ''' </summary>
    Private Sub mnuRejestry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRejestry.Click
        Dim WSp As frmRejestSprzedazy
        WSp = New frmRejestSprzedazy(mBaza, Glo, 1)

        WSp.MdiParent = mDanePodstawowe._MDI
        WSp.Show()
    End Sub
    ''' <summary>
    ''' Prints the selected document straight away through cDrukuj, without a preview.
    ''' </summary>
    Private Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem7.Click
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        Dim drk As New cDrukuj(mBaza, CLng(Val(Tabelka(Tabelka.CurrentRowIndex, 0))), Glo)
        drk.Drukuj()
    End Sub
    ''' <summary>
    ''' Does nothing before any table is loaded; pressing Up on the top row selects that row again,
    ''' so its highlight stays.
    ''' </summary>
    Private Sub Tabelka_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Tabelka.KeyUp
        If myDataSet.Tables.Count < 1 Then Exit Sub
        If e.KeyCode = Keys.Up Then
            If Tabelka.CurrentRowIndex = 0 Then
                Tabelka.Select(0)
            End If
        End If
        If e.KeyCode = Keys.Down Then
            If Tabelka.CurrentRowIndex = myDataSet.Tables.Count - 1 Then
                Tabelka.Select(myDataSet.Tables.Count - 1)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Filters the grid's view of Customers by the search text: NIP and nrdokdos must start with
    ''' it, while the counterparty name may contain it anywhere. Typing 52 keeps rows whose NIP or
    ''' nrdokdos begins with 52 or whose kontrahent contains 52.
    ''' </summary>
    Private Sub Szukaj()
        Dim kolumna As String = "nrdokdos"
        ' Single quotes are doubled so the text stays inside the RowFilter string literal: a'b
        ' becomes a''b. LIKE wildcards and brackets match literally.
        Dim tekst As String = frmListaTowarow.EscapeLike(lbSzukaj.Text)
        mSzukana2 = mSzukana
        myDataSet.Tables("Customers").DefaultView.RowFilter = "nip like '" & tekst & "%' or nrdokdos like '" & tekst & "%' or kontrahent like '%" & tekst & "%'"
        ' Rebinds the grid to the filtered view so the filter becomes visible.
        Tabelka.DataSource = myDataSet.Tables("Customers").DefaultView

    End Sub
    
    ''' <summary>
    ''' Same routing as EdytujC: KFZ corrections open in frmKorekta, other documents open in the
    ''' shared frmDokument.
    ''' </summary>
    Private Sub Tabelka_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tabelka.DoubleClick
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        Dim mDok As New cDok(mBaza)
        mDok.CzyJest(Val(Tabelka(Tabelka.CurrentRowIndex, 0)))

        Dim TypId As Long

        Dim mTypDok As New cTypDok(mBaza)
        mTypDok.Skrot = "KFZ"
        mTypDok.CzyJest()
        TypId = mTypDok.Id

        If mDok.Typ = TypId Then
            Try
                If korekta.IsDisposed = True Then
                    korekta = Nothing
                    korekta = New frmKorekta(mBaza, Glo)
                    korekta.ID = Val(Tabelka(Tabelka.CurrentRowIndex, 0))
                End If
                korekta.Wywolanie = Me     '(new kontruktor) > Me
                korekta.MdiParent = mDanePodstawowe._MDI
                korekta.ID = Val(Tabelka(Tabelka.CurrentRowIndex, 0))
                korekta.Show()
                korekta.Odpal()
                korekta.Focus()
            Catch
                korekta = New frmKorekta(mBaza, Glo)
                korekta.Wywolanie = Me     '(new kontruktor) > Me
                korekta.MdiParent = mDanePodstawowe._MDI
                korekta.ID = Val(Tabelka(Tabelka.CurrentRowIndex, 0))
                korekta.Odpal()
                korekta.Show()
            End Try
        Else

            Try
                If Glo.mDokument.IsDisposed = True Then
                    Glo.mDokument = Nothing
                    Glo.mDokument = New frmDokument(mBaza, Glo)
                    Glo.mDokument.ID = Val(Tabelka(Tabelka.CurrentRowIndex, 0))
                End If
                Glo.mDokument.Wywolanie = Me     '(new kontruktor) > Me
                Glo.mDokument.MdiParent = mDanePodstawowe._MDI
                Glo.mDokument.ID = Val(Tabelka(Tabelka.CurrentRowIndex, 0))
                Glo.mDokument.Show()
                Glo.mDokument.Focus()
                Glo.mdokument.odpal()
            Catch
                Glo.mDokument = New frmDokument(mBaza, Glo)
                Glo.mDokument.Wywolanie = Me     '(new kontruktor) > Me
                Glo.mDokument.MdiParent = mDanePodstawowe._MDI
                Glo.mDokument.ID = Val(Tabelka(Tabelka.CurrentRowIndex, 0))
                Glo.mDokument.Show()
                Glo.mdokument.odpal()
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Prints a copy of the selected document.
    ''' </summary>
    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        Dim drk As New cDrukuj(mBaza, CLng(Val(Tabelka(Tabelka.CurrentRowIndex, 0))), Glo)
        drk.DrukujKopie()
    End Sub
    ''' <summary>
    ''' Prints a duplicate of the selected document.
    ''' </summary>
    Private Sub MenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem9.Click
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        Dim drk As New cDrukuj(mBaza, CLng(Val(Tabelka(Tabelka.CurrentRowIndex, 0))), Glo)
        drk.DrukujDuplikat()
    End Sub
    Private Sub btKorekta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btKorekta.Click
        KorektaC()

    End Sub
    ''' <summary>
    ''' Opens frmKorekta to create a correction of the selected document, refusing a document that
    ''' already has a correction or that is a correction itself.
    ''' </summary>
    Private Sub KorektaC()
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        Dim mDok As New cDok(mBaza)
        mDok.CzyJest(Val(Tabelka(Tabelka.CurrentRowIndex, 0)))

        ' Korekta holds the id of the correcting document; mDok is reloaded with it only to show
        ' that document's name in the message.
        If mDok.Korekta <> 0 Then
            mDok.CzyJest(mDok.Korekta)
            MsgBox("Dokument jest korygowany dokumentem:" & mDok.Nazwa & Chr(13) & "Nie można go ponownie korygować")
            Exit Sub
        ElseIf mDok.Skorygowany <> 0 Then
            MsgBox("Dokumentu nie można korygować.")
            Exit Sub
        End If

        Try
            ' Same reuse-or-rebuild pattern as EdytujC; Odpalk receives whether the document is a
            ' correction.
            If korekta.IsDisposed = True Then
                korekta = Nothing
                korekta = New frmKorekta(mBaza, Glo)
                korekta.Wywolanie = Me
            End If
            korekta.Wywolanie = Me     '(new kontruktor) > Me
            korekta.MdiParent = mDanePodstawowe._MDI
            korekta.ID = Val(Tabelka(Tabelka.CurrentRowIndex, 0))
            korekta.Show()
            If mDok.Skorygowany <> 0 Then
                korekta.Odpalk(True)
            Else
                korekta.Odpalk(False)
            End If
            korekta.Focus()
        Catch
            korekta = New frmKorekta(mBaza, Glo)
            korekta.MdiParent = mDanePodstawowe._MDI
            korekta.Wywolanie = Me
            korekta.ID = Val(Tabelka(Tabelka.CurrentRowIndex, 0))
            korekta.Show()
            If mDok.Skorygowany <> 0 Then
                korekta.Odpalk(True)
            Else
                korekta.Odpalk(False)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Restores size and position from per-user parameters; a width of 200 or less falls back to
    ''' 600 and a height of 50 or less falls back to 500, so a stored zero or tiny size still gives
    ''' a usable window.
    ''' </summary>
    Private Sub frmListaDokZak_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With Me
            .Height = mDanePodstawowe.mParametry.CzyJest("heightLDZ", mDanePodstawowe.idUzytkownik)
            .Width = mDanePodstawowe.mParametry.CzyJest("widthLDZ", mDanePodstawowe.idUzytkownik)
            .Left = mDanePodstawowe.mParametry.CzyJest("leftLDZ", mDanePodstawowe.idUzytkownik)
            .Top = mDanePodstawowe.mParametry.CzyJest("topLDZ", mDanePodstawowe.idUzytkownik)
            If Me.Width <= 200 Then .Width = 600
            If Me.Height <= 50 Then .Height = 500
        End With
    End Sub
    Private Sub frmListaDokZak_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' A maximized or minimized window stores nothing, neither its size and position nor the
        ' column widths, so the last normal values stay.
        If Me.WindowState <> FormWindowState.Normal Then Exit Sub
        With Me
            mDanePodstawowe.mParametry.Zapisz("heightLDZ", .Height, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("widthLDZ", .Width, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("leftLDZ", .Left, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("topLDZ", .Top, mDanePodstawowe.idUzytkownik)
        End With

        ' Keys ldz1 to ldz8 hold the widths of grid columns 1 to 8, in the order StylTabeli adds
        ' them (Numer through Czy rozl.); the hidden id column 0 is not stored.
        mDanePodstawowe.mParametry.Zapisz("ldz1", Tabelka.TableStyles(0).GridColumnStyles(1).Width, mDanePodstawowe.idUzytkownik)
        mDanePodstawowe.mParametry.Zapisz("ldz2", Tabelka.TableStyles(0).GridColumnStyles(2).Width, mDanePodstawowe.idUzytkownik)
        mDanePodstawowe.mParametry.Zapisz("ldz3", Tabelka.TableStyles(0).GridColumnStyles(3).Width, mDanePodstawowe.idUzytkownik)
        mDanePodstawowe.mParametry.Zapisz("ldz4", Tabelka.TableStyles(0).GridColumnStyles(4).Width, mDanePodstawowe.idUzytkownik)
        mDanePodstawowe.mParametry.Zapisz("ldz5", Tabelka.TableStyles(0).GridColumnStyles(5).Width, mDanePodstawowe.idUzytkownik)
        mDanePodstawowe.mParametry.Zapisz("ldz6", Tabelka.TableStyles(0).GridColumnStyles(6).Width, mDanePodstawowe.idUzytkownik)
        mDanePodstawowe.mParametry.Zapisz("ldz7", Tabelka.TableStyles(0).GridColumnStyles(7).Width, mDanePodstawowe.idUzytkownik)
        mDanePodstawowe.mParametry.Zapisz("ldz8", Tabelka.TableStyles(0).GridColumnStyles(8).Width, mDanePodstawowe.idUzytkownik)
    End Sub
    ''' <summary>
    ''' Prints the original and a copy of the selected document.
    ''' </summary>
    Private Sub MenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem10.Click
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        Dim drk As New cDrukuj(mBaza, CLng(Val(Tabelka(Tabelka.CurrentRowIndex, 0))), Glo)
        drk.DrukujOryginalKopie()

    End Sub
    ''' <summary>
    ''' Fills the postal transfer form with the document's gross amount, the company as sender and
    ''' the document's counterparty as addressee, then puts the cursor on the fee field.
    ''' </summary>
    Private Sub MenuItem13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem13.Click
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        Przelew = Nothing
        Przelew = New wydrukPrzelewunaPaczke(mBaza, Tabelka, Glo)
        Dim mDok As New cDok(mBaza)
        mDok.CzyJest(Val(Tabelka(Tabelka.CurrentRowIndex, 0)))
        Dim mFirma As New cFirma(mBaza)
        mFirma.Odswierz()
        Przelew.txtKwota.Text = mDok.Brutto
        Przelew.txtNadawca.Text = mFirma.Nazwa
        Przelew.txtNadawca_ulica.Text = mFirma.Ulica
        Przelew.txtNadawca_Kod.Text = mFirma.KodPoczt
        Przelew.txtNadawca_Miasto.Text = mFirma.Miejscowosc
        Przelew.txtRachunek.Text = mFirma.Nr
        Przelew.txtAdresat.Text = mDok.NazwaK
        Przelew.txtAdresat_ul.Text = mDok.Ulica
        Przelew.txtAdresat_kod.Text = mDok.KodPoczt
        Przelew.txtAdresat_miasto.Text = mDok.Miasto
        Przelew.txtTytulem.Text = "pobranie pocztowe faktura nr:" & mDok.Nazwa
        Dim Kwota As Decimal
        Dim Oplata As Decimal
        ' Text that does not convert to a number counts as 0; a gross amount of 123.40 and a fee
        ' of 5 give 128.40 in lblRazem.
        Try
            Kwota = Przelew.txtKwota.Text
        Catch
            Kwota = 0
        End Try
        Try
            Oplata = Przelew.txtOplata.Text
        Catch
            Oplata = 0
        End Try
        Przelew.lblRazem.Text = Format(Kwota + Oplata, "0.00")
        Przelew.Show()

        Przelew.txtOplata.Focus()
    End Sub
    ''' <summary>
    ''' Builds the single table style for the grid: read-only label columns mapped by column name
    ''' onto Customers, with widths taken from the per-user parameters ldz1 to ldz8 when above 0 and
    ''' from fixed defaults otherwise.
    ''' </summary>
    Private Sub StylTabeli()
        ' Any failing step is skipped, and the rest of the style is still built.
        On Error Resume Next
        Dim Tstyl As New DataGridTableStyle
        Tstyl.MappingName = "Customers"
        If mDanePodstawowe.KolowanieTabeli Then Tstyl.AlternatingBackColor = Color.LightGray
        Tstyl.ReadOnly = True
        Tstyl.RowHeadersVisible = False
        Dim xy As DataGridLabelColumn

        ' id is a zero-width column 0, so actions can read it as Tabelka(row, 0) without it being
        ' shown.
        xy = New DataGridLabelColumn
        xy.MappingName = "id"
        xy.HeaderText = "id"
        xy.Width = 0
        Tstyl.GridColumnStyles.Add(xy)

        Dim Nazwa As New DataGridLabelColumn

        Nazwa.MappingName = "nazwa"
        Nazwa.HeaderText = "Numer"
        Nazwa.NullText = ""
        If mDanePodstawowe.mParametry.CzyJest("ldz1", mDanePodstawowe.idUzytkownik) > 0 Then
            Nazwa.Width = mDanePodstawowe.mParametry.CzyJest("ldz1", mDanePodstawowe.idUzytkownik)
        Else
            Nazwa.Width = 100
        End If
        Tstyl.GridColumnStyles.Add(Nazwa)

        Dim DatWyst As New DataGridLabelColumn

        DatWyst.MappingName = "nrdokdos"
        DatWyst.HeaderText = "Nr dok. zak."
        DatWyst.NullText = ""
        If mDanePodstawowe.mParametry.CzyJest("ldz2", mDanePodstawowe.idUzytkownik) > 0 Then
            DatWyst.Width = mDanePodstawowe.mParametry.CzyJest("ldz2", mDanePodstawowe.idUzytkownik)
        Else
            DatWyst.Width = 100
        End If
        Tstyl.GridColumnStyles.Add(DatWyst)

        Dim DatSp As New DataGridLabelColumn

        DatSp.MappingName = "data"
        DatSp.HeaderText = "Data wyst."
        If mDanePodstawowe.mParametry.CzyJest("ldz3", mDanePodstawowe.idUzytkownik) > 0 Then
            DatSp.Width = mDanePodstawowe.mParametry.CzyJest("ldz3", mDanePodstawowe.idUzytkownik)
        Else
            DatSp.Width = 70
        End If
        DatSp.NullText = ""
        Tstyl.GridColumnStyles.Add(DatSp)

        Dim Termin As New DataGridLabelColumn

        Termin.MappingName = "termin"
        Termin.HeaderText = "Termin pł."
        If mDanePodstawowe.mParametry.CzyJest("ldz4", mDanePodstawowe.idUzytkownik) > 0 Then
            Termin.Width = mDanePodstawowe.mParametry.CzyJest("ldz4", mDanePodstawowe.idUzytkownik)
        Else
            Termin.Width = 70
        End If
        Termin.NullText = ""
        Tstyl.GridColumnStyles.Add(Termin)


        Dim Odbiorca As New DataGridLabelColumn

        Odbiorca.MappingName = "kontrahent"
        Odbiorca.HeaderText = "Kontrahent"
        If mDanePodstawowe.mParametry.CzyJest("ldz5", mDanePodstawowe.idUzytkownik) > 0 Then
            Odbiorca.Width = mDanePodstawowe.mParametry.CzyJest("ldz5", mDanePodstawowe.idUzytkownik)
        Else
            Odbiorca.Width = 200
        End If
        Odbiorca.NullText = ""
        Tstyl.GridColumnStyles.Add(Odbiorca)

        Dim Nip As New DataGridLabelColumn

        Nip.MappingName = "nip"
        Nip.HeaderText = "NIP"
        If mDanePodstawowe.mParametry.CzyJest("ldz6", mDanePodstawowe.idUzytkownik) > 0 Then
            Nip.Width = mDanePodstawowe.mParametry.CzyJest("ldz6", mDanePodstawowe.idUzytkownik)
        Else
            Nip.Width = 80
        End If

        Nip.NullText = ""
        Tstyl.GridColumnStyles.Add(Nip)

        Dim Wartosc As New DataGridLabelColumn

        Wartosc.MappingName = "brutto"
        Wartosc.HeaderText = "Brutto"
        If mDanePodstawowe.mParametry.CzyJest("ldz7", mDanePodstawowe.idUzytkownik) > 0 Then
            Wartosc.Width = mDanePodstawowe.mParametry.CzyJest("ldz7", mDanePodstawowe.idUzytkownik)
        Else
            Wartosc.Width = 80
        End If
        Wartosc.Format = "0.00"
        ' A null gross amount shows as 0,00.
        Wartosc.NullText = "0,00"
        Wartosc.Alignment = HorizontalAlignment.Right
        Tstyl.GridColumnStyles.Add(Wartosc)
        Dim rozl As New DataGridLabelColumn

        rozl.MappingName = "rozl"
        rozl.HeaderText = "Czy rozl."
        If mDanePodstawowe.mParametry.CzyJest("ldz8", mDanePodstawowe.idUzytkownik) > 0 Then
            rozl.Width = mDanePodstawowe.mParametry.CzyJest("ldz8", mDanePodstawowe.idUzytkownik)
        Else
            rozl.Width = 50
        End If
        rozl.NullText = ""
        Tstyl.GridColumnStyles.Add(rozl)

        ' korekta and skorygowany also get zero-width columns after the visible ones, so the saved
        ' indexes 1 to 8 still point at the visible columns.
        xy = New DataGridLabelColumn
        xy.MappingName = "korekta"
        xy.Width = 0
        Tstyl.GridColumnStyles.Add(xy)

        xy = New DataGridLabelColumn
        xy.MappingName = "skorygowany"
        xy.Width = 0
        Tstyl.GridColumnStyles.Add(xy)

        ' Clearing before adding keeps exactly one style when Odswierz runs this again.
        Tabelka.TableStyles.Clear()
        Tabelka.TableStyles.Add(Tstyl)
    End Sub
    ''' <summary>
    ''' Flips the zaplacony flag of the selected document in the database between 1 and 0.
    ''' </summary>
    Private Sub MenuItem12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        Dim mdok As New cDok(mBaza)
        mdok.CzyJest(Val(Tabelka(Tabelka.CurrentRowIndex, 0)))

        Dim zapytanie As String
        If mdok.Zaplacony = True Then
            zapytanie = "update dok set zaplacony='" & 0 & "' "
            Tabelka(Tabelka.CurrentRowIndex, 7) = 0
            zapytanie = zapytanie & " where id=" & mdok.Id
        Else
            zapytanie = "update dok set zaplacony='" & 1 & "' "
            Tabelka(Tabelka.CurrentRowIndex, 7) = 1
            zapytanie = zapytanie & " where id=" & mdok.Id
        End If
        mBaza.wykonajSQL(zapytanie)
    End Sub
    ''' <summary>
    ''' Prints the selected document through cHtml.
    ''' </summary>
    Private Sub MenuItem14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem14.Click
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        Dim dr As cHtml
        dr = New cHtml(mBaza, Val(Tabelka(Tabelka.CurrentRowIndex, 0)), Glo)
        dr.Drukuj()
    End Sub

    ''' <summary>
    ''' Fires after a pause in typing, since KeyPress restarts it, and clears the search text; it
    ''' switches itself off, so it fires once per pause.
    ''' </summary>
    Private Sub czas_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles czas.Tick
        mSzukana = ""
        lbSzukaj.Text = ""
        czas.Enabled = False
    End Sub

    ''' <summary>
    ''' Requires a selected document, then opens a new FZ document form as DodajC does.
    ''' </summary>
    Private Sub MenuItem15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem15.Click
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        DodajC()
    End Sub
    ''' <summary>
    ''' Shows the extra-actions menu under Button1, with the same offset as the print menu.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim Lokacja As New Drawing.Point(-20, 42)
        ContextMenu3.Show(sender, Lokacja)
    End Sub

    ''' <summary>
    ''' Sends the selected document by e-mail as an HTML invoice to the counterparty's address, with
    ''' the company's address as sender.
    ''' </summary>
    Private Sub MenuItem18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem18.Click
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        ' Stored in the dok field, because Drukuj reads the document from there.
        dok = New cDok(mBaza)
        dok.CzyJest(Val(Tabelka(Tabelka.CurrentRowIndex, 0)))

        Dim m As New cKontrahent(mBaza)
        m.Id = dok.IdK
        m.CzyJest()
        ' Without an e-mail address for the counterparty, the user only gets a message and nothing
        ' is sent.
        If m.Email <> "" Then
            Poz = New cPozycja(mBaza)
            Firma = New cFirma(mBaza)
            Firma.Odswierz()
            Poz.NrDok = dok.Id
            Poz.CzyJest()
            ' The first pass over the items only sets the discount and PKWiU flags; Poczatek
            ' rewinds afterwards, so Drukuj walks the items from the first one.
            Poz.Poczatek()
            Do Until Poz.CzyKoniec
                If Poz.Rabat > 0 Then _Rabat = True
                If Poz.Pkwiu <> "" Then _Pkwiu = True
                Call Poz.Nastepny()
            Loop
            Poz.Poczatek()
            Dim mTypDok As New cTypDok(mBaza)
            mTypDok.Skrot = "KFZ"
            mTypDok.CzyJest()
            ' For a KFZ correction, the corrected document named by Skorygowany and its items are
            ' loaded into Dokk and Pozk, which Drukuj prints as the before block.
            If dok.Typ = mTypDok.Id Then
                Dokk = New cDok(mBaza)
                Pozk = New cPozycja(mBaza)
                Dokk.CzyJest(dok.Skorygowany)
                Pozk.NrDok = Dokk.Id
                Pozk.CzyJest()
            End If
            ' Drukuj appends, so Html is emptied first; Drukuj also sets Tytul, which becomes the
            ' subject.
            Html = ""
            Drukuj()

            Dim xy As Object = "mailto:" & m.Email & "?Subject=" & Tytul & "&body=" & Mid(Html, 1900, 1000)

            ' Sent through System.Web.Mail with the HTML body and HTML format, so the mail client
            ' renders the invoice layout.
            Dim mail As New System.Web.Mail.MailMessage

            System.Web.Mail.SmtpMail.SmtpServer = "mail.example"
            mail.From = Firma.Email
            mail.To = m.Email
            mail.Subject = Tytul
            mail.Body = Html
            mail.BodyFormat = MailFormat.Html
            SmtpMail.Send(mail)

        Else
            MsgBox("Nie można wysłać maila. Brak adresu")
        End If

    End Sub
    ''' <summary>
    ''' Appends a full HTML invoice for dok to Html: header with place and dates, title, seller from
    ''' Firma, buyer from dok, item table, totals per VAT rate, payment summary, the amount in words
    ''' and the issuer. It needs dok, Firma and Poz loaded, and Dokk and Pozk too for corrections;
    ''' the caller clears Html.
    ''' </summary>
    Public Sub Drukuj()
        Lp = 0 : Lpk = 0
        Html += "<html>"
        Html += "<head>"
        Html += "<meta http-equiv=Content-Language content=pl>"
        Html += "<meta http-equiv=Content-Type content=text/html; charset=windows-1250>"
        Dim TypId As Long
        Dim mTypDok As New cTypDok(mBaza)
        ' Loads the document's own type to print its name; the same object is reused below to look
        ' up the KFZ id, so Nazwa must be read before that.
        mTypDok.CzyJest(dok.Typ)
        Html += "<title>" & mTypDok.Nazwa & "</title>"
        Html += "<style type=text/css>"
        Html += "<!--"
        Html += ".tmp{}"
        Html += ""
        Html += ".faktura {width:695;height:695;background-color:#ffffff;}"
        Html += ".faktura td{color:black;font-size:10px;}"
        Html += ".faktura th{color:black;font-size:10;font-weight:bold;border:1px solid black;}"
        Html += ""
        Html += ".faktura .naglowek{height:60;font-size:10px;}"
        Html += ".faktura .tytul {height:20;}"
        Html += ".faktura .tytul hr{height:8; color:#E5E5E5;}"
        Html += ".faktura .dane{height:130;font-size:10px;}"
        Html += ".faktura .podsumowanie{height:130;font-size:10px;}"
        Html += ""
        Html += ".faktura .bordered {border:1px solid black;}"
        Html += ".faktura .text_opis {font-size:11;font-weight:bold;}"
        Html += ".faktura .text_wartosc {font-size:10;}"
        Html += "--></style>"

        Html += "</head>"
        Html += "<body bgcolor=#ffffff>"

        Html += "<table class=faktura align=center cellpadding=10 hspace=0 style=margin-left:0;margin-right:0;>"

        Html += "<tr class=naglowek>"
        Html += "<td width=100% valign=top>"
        Html += "<table class=naglowek width=100% cellpadding=10>"
        Html += "<tr>"
        Html += "<td valign=top>"
        Html += "Miejsce wystawienia: " & dok.Miejsce & "<BR>"
        Html += "Data wystawienia: " & dok.Wyst & "<BR>"
        Html += "Data sprzedaży: " & dok.Sprz & "<BR>"
        Html += "</td>"
        Html += "<td align=right valign=middle>ORYGINAŁ / KOPIA</td>"
        Html += "</tr>"
        Html += "</table>"
        Html += "</td>"
        Html += "</tr>"

        Html += "<TR class=tytul>" ' Rodzaj i numer dokumentu
        Html += "<td width=100% valign=top>"
        Html += "<table class=tytul width=100% cellpadding=5>"
        Html += "<tr>"
        Html += "<td width=20%><hr height=5 color=black width=100%>"
        Html += "</td>"
        Html += "<td align=center><font size=+1><b>" & mTypDok.Nazwa & " Nr " & dok.Nazwa & "</b></font></td>"
        ' Tytul repeats the heading text and becomes the mail subject in MenuItem18.
        Tytul = mTypDok.Nazwa & " Nr " & dok.Nazwa
        Html += "<td width=20%><hr height=5 color=black width=100%>"
        Html += "</td>"
        Html += "</tr>"
        Html += "</table>"
        Html += "</td>"
        Html += "</TR>"
        mTypDok.Skrot = "KFZ"
        mTypDok.CzyJest()
        TypId = mTypDok.Id
        ' A correction also shows the number and sale date of the corrected document, taken from
        ' Dokk.
        If dok.Typ = TypId Then
            Html += "<TR class=tytul>" ' Rodzaj i numer dokumentu
            Html += "<td width=100% valign=top>"
            Html += "<table class=tytul width=100% cellpadding=5>"
            Html += "<tr>"
            Html += "<td align=center>numer i data dokumentu korygowanego: " & Dokk.Nazwa & ", " & Dokk.Sprz & "</td>"
            Html += "</tr>"
            Html += "</table>"
            Html += "</td>"
            Html += "</TR>"
        End If

        Html += "<tr class=dane>"
        Html += "<td width=100% valign=top>"

        Html += "<table width=100% class=dane>"
        Html += "<tr>"
        Html += "<td colspan=4><b>SPRZEDAWCA</b><hr width=100%>"
        Html += "</td>"
        Html += "</tr>"
        Html += "<tr>"
        Html += "<td width=10% align=right><font class=text_opis>nazwa : </font>"
        Html += "</td>"
        Html += "<td width=63%><font class=text_wartosc>" & Firma.Nazwa & "</font></td>"
        Html += "<td width=10% align=right><font class=text_opis>NIP : </font>"
        Html += "</td>"
        Html += "<td><font class=text_wartosc>" & Firma.Nip & "</font></td>"
        Html += "</tr>"
        Html += "<tr>"
        Html += "<td width=10% align=right><font class=text_opis>adres : </font>"
        Html += "</td>"
        Html += "<td width=63%><font class=text_wartosc>" & Firma.KodPoczt & " " & Firma.Miejscowosc & ", " & Firma.Ulica & "</font></td>"
        Html += "<td width=10% align=right><font class=text_opis>REGON : </font>"
        Html += "</td>"
        Html += "<td><font class=text_wartosc>" & Firma.Regon & "</font></td>"
        Html += "</tr>"
        Html += "<tr>"
        Html += "<td width=10% align=right><font class=text_opis>bank : </font>"
        Html += "</td>"
        Html += "<td width=63%><font class=text_wartosc>" & Firma.Bank & "</font></td>"
        Html += "<td width=10% align=right><font class=text_opis>tel. : </font>"
        Html += "</td>"
        Html += "<td><font class=text_wartosc>" & Firma.Tel1 & "</font></td>"
        Html += "</tr>"
        Html += "<tr>"
        Html += "<td width=10% align=right><font class=text_opis>nr konta : </font>"
        Html += "</td>"
        Html += "<td width=63%><font class=text_wartosc>" & Firma.Nr & "</font></td>"
        Html += "<td width=10% align=right><font class=text_opis>fax. : </font>"
        Html += "</td>"
        Html += "<td><font class=text_wartosc>" & Firma.Fax & "</font></td>"
        Html += "</tr>"
        Html += "<tr>"
        Html += "<td colspan=4 height=20></td>"
        Html += "</tr>"
        Html += "<tr>"
        Html += "<td colspan=4><b>NABYWCA</b><hr width=100%>"
        Html += "</td>"
        Html += "</tr>"
        Html += "<tr>"
        Html += "<td width=10% align=right><font class=text_opis>nazwa : </font>"
        Html += "</td>"
        Html += "<td width=63%><font class=text_wartosc>" & dok.NazwaK & " "
        Html += "</font>"
        Html += "</td>"
        Html += "<td width=10% align=right><font class=text_opis>NIP : </font>"
        Html += "</td>"
        Dim temp As String = ""
        ' A second NIP value, when present, is printed in front of the main one, separated by a
        ' space.
        If dok.Nip2 <> "" Then temp = dok.Nip2 & " "
        Html += "<td><font class=text_wartosc>" & temp & dok.Nip & "</font></td>"

        Html += "</tr>"
        Html += "<tr>"
        Html += "<td width=10% align=right><font class=text_opis>adres : </font>"
        Html += "</td>"
        Html += "<td width=63%><font class=text_wartosc>" & dok.KodPoczt & " " & dok.Miasto & "," & dok.Ulica & "</font></td>"
        Html += "<td width=10% align=right>&nbsp;</td>"
        Html += "<td>&nbsp;</td>"
        Html += "</tr>"
        Html += "</table>"
        Html += "</td>"
        Html += "</tr>"

        Html += "<tr valign=top>"
        Html += "<td width=100% valign=top>"

        Html += "<table width=100% cellspaclng=0 cellpadding=3 border=1 bordercolor=black>"


        'Kolumny
        If dok.Typ = TypId Then


            ' For a correction whose current items exist, the before block gets its own heading
            ' and header row, and the rate sums start over; the corrected document's items in Pozk
            ' are then printed and subtracted.
            If Poz.CzyKoniec Then
            Else

                Html += "<tr valign=top>"
                Html += "<td colspan=10>"
                Html += "Przed korektą</td>"
                Html += "</tr>"

                Call Tabelkahtml()
                ' Reset to a single slot holding 0 and an empty rate name; Pozycje and Pozycjek
                ' append a slot for each new rate.
                ReDim suma(0)
                suma(0) = 0
                ReDim sumavat(0)
                sumavat(0) = 0
                ReDim nazwavat(0)
                nazwavat(0) = ""

            End If
            ' Each corrected item goes through Pozycjek, which subtracts its net and VAT, so the
            ' per-rate lines end up as after minus before. Example: before 100.00 net, after 80.00
            ' net, both at Vatw 0.23, give suma -20.00 and sumavat -23.00 + 18.40 = -4.60.
            Do Until Pozk.CzyKoniec
                Lpk = Lpk + 1
                Call Pozycjek(Lpk)
                Pozk.Nastepny()
            Loop
            ' Counts one more printed block after the before items.
            currentLine = currentLine + 1


        End If
        'Wiersze

        If Poz.CzyKoniec Then
        Else

            ' A correction labels the current items as the after block.
            If dok.Typ = TypId Then
                Html += "<tr valign=top>"
                Html += "<td colspan=10>"
                Html += "Po korekcie</td>"
                Html += "</tr>"

            End If


            Call Tabelkahtml()
            ' Ordinary documents reset the sums here; for corrections the sums keep the subtracted
            ' before values.
            If dok.Typ <> TypId Then
                ReDim suma(0)
                suma(0) = 0
                ReDim sumavat(0)
                sumavat(0) = 0
                ReDim nazwavat(0)
                nazwavat(0) = ""

            End If
        End If


        ' Current items: each one adds its net and VAT to the rate sums through Pozycje.
        Do Until Poz.CzyKoniec
            Lp = Lp + 1
            Call Pozycje(Lp)
            Poz.Nastepny()
        Loop
        Html += "</table>"

        Html += "<table width=100% cellspaclng=0 cellpadding=3 border=0>"
        Html += "<tr>"
        Html += "<td colspan=12><hr width=100%>"
        Html += "</td>"
        Html += "</tr>"
        Html += "<tr border=0>"
        Html += "<td colspan=6>termin płat. : " & dok.Termin & "&nbsp;&nbsp;forma: " & dok.Platnosc & "</td>"
        Html += "<td colspan=2 align=right>RAZEM</td>"
        ' The RAZEM row takes its totals from the document record, not from the item sums.
        Html += "<td align=right>" & Format(dok.Netto, "##,##0.00") & "</td>"
        Html += "<td align=center>X</td>"
        Html += "<td align=right>" & Format(dok.Vat, "##,##0.00") & "</td>"
        Html += "<td align=right>" & Format(dok.Brutto, "##,##0.00") & "</td>"
        Html += "</tr>"
        Html += "<tr>"
        Html += "<td colspan=7>&nbsp;</td>"
        Html += "<td colspan=5><hr width=100%>"
        Html += "</td>"
        Html += "</tr>"
        Dim i As Long
        Dim wTym As Boolean
        ' One row for each rate with a non-zero net sum, and only the first is labelled W tym;
        ' sums of 100.00 at one rate and 50.00 at another give two rows, and the empty starting
        ' slot is skipped because its sum stays 0 unless an item has an empty rate name.
        For i = 1 To suma.Length
            If suma(i - 1) <> 0 Then

                Html += "<tr>"
                Html += "<td colspan=8 align=right>"
                If Not wTym Then Html += "W tym" : wTym = True
                Html += "</td>"
                Html += "<td align=right>" & Format(suma(i - 1), "##,##0.00") & "</td>"
                Html += "<td align=center>" & nazwavat(i - 1) & "</td>"
                Html += "<td align=right>" & Format(sumavat(i - 1), "##,##0.00") & "</td>"
                Html += "<td align=right>" & Format(suma(i - 1) + sumavat(i - 1), "##,##0.00") & "</td>"
                Html += "</tr>"
            End If
        Next i
        Html += "</table>"
        Html += "</td>"
        Html += "</tr>"

        Html += "<tr class=stopka>"
        Html += "<td width=100% valign=top>"
        Html += "<table width=100% valign=top>"
        Html += "<tr>"
        Html += "<td colspan=2><font class=text_opis>"
        ' A negative paid amount is shown as returned, without its sign.
        If dok.Zaplacono >= 0 Then
            Html += "Zapłacono: </font>" & Format(dok.Zaplacono, "##,##0.00 zł")
        Else
            Html += "Zwrócono: </font>" & Format(-dok.Zaplacono, "##,##0.00 zł")
        End If
        Html += "</td>"
        Html += "</tr>"
        Html += "<tr>"
        Html += "<td colspan=2><font class=text_opis>"
        ' Remaining amount is Brutto minus Zaplacono; a gross of 100 with 120 paid gives Pozostało
        ' do zwrotu 20.00 zł.
        If dok.Brutto - dok.Zaplacono >= 0 Then
            Html += "Pozostało do zapłaty: </font>" & Format(dok.Brutto - dok.Zaplacono, "##,##0.00 zł")
        Else
            Html += "Pozostało do zwrotu: </font>" & Format(-(dok.Brutto - dok.Zaplacono), "##,##0.00 zł")
        End If
        Html += "</td>"
        Html += "</tr>"
        Html += "<tr>"
        Html += "<td colspan=2><font class=text_opis>"
        If dok.Brutto >= 0 Then
            Html += "Razem do zapłaty: " & Format(dok.Brutto, "##,##0.00 zł")
        Else
            Html += "Razem do zwrotu: " & Format(-dok.Brutto, "##,##0.00 zł")
        End If
        Html += "</font></td>"
        Html += "</tr>"
        Html += "<tr>"
        ' The gross total spelled out in words by Slownie.
        Html += "<td colspan=2><font class=text_opis>Słownie : </font>" & Slownie(dok.Brutto) & "<BR>"
        Html += "<BR>"
        Html += "<BR>"
        Html += "<BR>"
        Html += "</td>"
        Html += "</tr>"
        Html += "<tr >"
        Html += "<td colspan=2>"
        If dok.Opis <> "" Then Html += "Uwagi: " & dok.Opis
        ' The company's own note follows the document's remarks in the same cell.
        If Firma.Opis <> "" Then Html += Firma.Opis
        Html += "<BR>"
        Html += "<BR>"
        Html += "<BR>"
        Html += "</td>"
        Html += "</tr>"
        Html += "<tr>"
        Html += "<td align=left width=20%><font class=text_opis>wystawił:</font>&nbsp;&nbsp;" & dok.Wystawil & "</td>"
        Html += "</tr>"
        Html += "</table>"
        Html += "</td>"
        Html += "</tr>"
        Html += "</table>"
        Html += "</body>"
        Html += "</html>"
    End Sub

    ''' <summary>
    ''' Appends one item row from Poz with number i and adds the item to the per-rate sums.
    ''' </summary>
    Private Sub Pozycje(ByVal i As Long)
        Html += "<tr valign=top bordercolor=white>"
        Html += "<td width=4% style=border:0;>" & i & "</td>"
        Html += "<td width=4% style=border:0;>" & Poz.Pkwiu & "</td>"
        Html += "<td width=18% style=border:0;>" & Poz.Nazwa & "</td>"
        Html += "<td width=3% style=border:0; align=center>" & Poz.Jm & "</td>"
        Html += "<td width=6% style=border:0; align=right>" & Poz.Ilosc & "</td>"
        ' The price before discount is derived back from the net price: Cena 90 with Rabat 10
        ' gives 90 / 0.9 = 100.00, and the discount column shows 10.0%.
        Html += "<td width=11% style=border:0; align=right>" & Format(Poz.Cena / (1 - Poz.Rabat / 100), "##,##0.00") & "</td>"
        Html += "<td width=6% style=border:0; align=right>" & Format(Poz.Rabat / 100, "0.0%") & "</td>"
        Html += "<td width=11% style=border:0; align=right>" & Format(Poz.Cena, "##,##0.00") & "</td>"
        Html += "<td width=11% style=border:0; align=right>" & Format(Poz.Netto, "##,##0.00") & "</td>"
        Html += "<td width=7% style=border:0; align=center>" & Poz.NazwaVat & "</td>"
        ' VAT is Vatw times net; the gross cell adds the net and the VAT rounded to two places, so
        ' a VAT of 18.404 adds 18.40.
        Html += "<td width=9% style=border:0; align=right>" & Format(Poz.Vatw * Poz.Netto, "##,##0.00") & " </td>"
        Html += "<td width=10% style=border:0; align=right>" & Format(Poz.Netto + CDec(Format(Poz.Vatw * Poz.Netto, "0.00")), "##,##0.00") & "</td>"

        Dim x As Long
        ' Looks for the slot with the same rate name and adds to it; GoTo dalej then skips the
        ' append below.
        For x = 1 To suma.Length
            If Poz.NazwaVat = nazwavat(x - 1) Then
                suma(x - 1) = suma(x - 1) + Poz.Netto
                ' The VAT added is the same two-place rounded value used in the row's gross cell.
                sumavat(x - 1) = sumavat(x - 1) + Format(Poz.Vatw * Poz.Netto, "0.00")
                GoTo dalej
            End If
        Next
        ' When no slot matches, the loop leaves x at Length + 1, so each array grows by one and
        ' the new last slot takes this rate. Arrays of length 1 with only the empty slot and an
        ' item at a new rate give x = 2 and a second slot at index 1.
        ReDim Preserve suma(x - 1)
        ReDim Preserve sumavat(x - 1)
        ReDim Preserve nazwavat(x - 1)
        nazwavat(x - 1) = Poz.NazwaVat
        suma(x - 1) = Poz.Netto
        sumavat(x - 1) = Format(Poz.Vatw * Poz.Netto, "0.00")
dalej:
        Html += "</tr>"
    End Sub
    ''' <summary>
    ''' Same row layout as Pozycje for an item of the corrected document in Pozk, but its net and
    ''' VAT are subtracted from the rate sums, so a rate first met here starts negative.
    ''' </summary>
    Private Sub Pozycjek(ByVal i As Long)
        Html += "<tr valign=top bordercolor=white>"
        Html += "<td width=4% style=border:0;>" & i & "</td>"
        Html += "<td width=4% style=border:0;>" & Pozk.Pkwiu & "</td>"
        Html += "<td width=18% style=border:0;>" & Pozk.Nazwa & "</td>"
        Html += "<td width=3% style=border:0; align=center>" & Pozk.Jm & "</td>"
        Html += "<td width=6% style=border:0; align=right>" & Pozk.Ilosc & "</td>"
        Html += "<td width=11% style=border:0; align=right>" & Format(Pozk.Cena / (1 - Pozk.Rabat / 100), "##,##0.00") & "</td>"
        Html += "<td width=6% style=border:0; align=right>" & Format(Pozk.Rabat / 100, "0.0%") & "</td>"
        Html += "<td width=11% style=border:0; align=right>" & Format(Pozk.Cena, "##,##0.00") & "</td>"
        Html += "<td width=11% style=border:0; align=right>" & Format(Pozk.Netto, "##,##0.00") & "</td>"
        Html += "<td width=7% style=border:0; align=center>" & Pozk.NazwaVat & "</td>"
        Html += "<td width=9% style=border:0; align=right>" & Format(Pozk.Vatw * Pozk.Netto, "##,##0.00") & " </td>"
        Html += "<td width=10% style=border:0; align=right>" & Format(Pozk.Netto + CDec(Format(Pozk.Vatw * Pozk.Netto, "0.00")), "##,##0.00") & "</td>"
        Dim x As Long
        For x = 1 To suma.Length
            If Pozk.NazwaVat = nazwavat(x - 1) Then
                suma(x - 1) = suma(x - 1) - Pozk.Netto
                sumavat(x - 1) = sumavat(x - 1) - Format(Pozk.Vatw * Pozk.Netto, "0.00")
                GoTo dalej
            End If
        Next
        ReDim Preserve suma(x - 1)
        ReDim Preserve sumavat(x - 1)
        ReDim Preserve nazwavat(x - 1)
        nazwavat(x - 1) = Pozk.NazwaVat
        suma(x - 1) = -Pozk.Netto
        sumavat(x - 1) = -Format(Pozk.Vatw * Pozk.Netto, "0.00")
dalej:
        Html += "</tr>"
    End Sub
    ''' <summary>
    ''' Writes the item table header; its 12 columns must keep the order and widths of the cells
    ''' written by Pozycje and Pozycjek, and the total rows in Drukuj use colspans that add up to
    ''' 12.
    ''' </summary>
    Private Sub Tabelkahtml()

        Html += "<tr valign=top>"
        Html += "<th width=4%>"
        Html += "Lp</th>"
        Html += "<th width=4%>"
        Html += "PKWiU</th>"
        Html += "<th width=18%>"
        Html += "Nazwa usługi</th>"
        Html += "<th width=3%>"
        Html += "JM</th>"
        Html += "<th width=6%>"
        Html += "Ilość</th>"
        Html += "<th width=11%>"
        Html += "Cena jedn.<br>"
        Html += "bez podatku</th>"

        Html += "<th width=6%>"
        Html += "Rabat<BR>"
        Html += "%</th>"
        Html += "<th width=11%>"
        Html += "Cena jedn.<br>"
        Html += "bez podatku</th>"

        Html += "<th width=11%>"
        Html += "Wartość<br>"
        Html += "bez podatku</th>"
        Html += "<th width=7%>"
        Html += "St.VAT<BR>"
        Html += "%</th>"
        Html += "<th width=9%>"
        Html += "Podatek<br>"
        Html += "VAT</th>"
        Html += "<th width=10% &  "">"
        Html += "Wartość z<br>"
        Html += "podatkiem</th>"
        Html += "</tr>"
    End Sub
    Private Function Slownie(ByVal r As Decimal) As String
        ' Precondition:
        ' r reprezentuje co najmniej jeden grosz do pół biliona złotych.
        ' Postcondition:
        ' Funkcja zwraca napis reprezentujący polską wartość r i wymagającą
        ' końcówki rozkazującej.
        ' Na przykład, jeśli r=2,45, funkcja zwróci "dwa złote czterdzieści
        ' pięć groszy".
        Dim Digits(10) As String
        ' Word tables indexed by a digit 0 to 9: grosze units and teens, tens without a unit,
        ' złoty units, teens, hundreds, thousands and millions, each form already carrying the
        ' noun form that fits that digit.
        Dim Group1(10) As String
        Dim Group2(10) As String
        Dim Group3(10) As String
        Dim GroupZl(10) As String
        Dim GroupNascie(10) As String
        Dim Group4(10) As String
        Dim GroupTys(10) As String
        Dim Group5(10) As String
        Dim Value As Object

        Dim GroupLen As Object
        Dim Half_billon As Decimal
        Dim Minus As Boolean
        Dim Licz As Long
        Dim GroszeJ, GroszeD, Jedn, Dzies, Setki, TysJ, TysD, TysS, MilJ, MilD As Long
        Minus = False

        ' Liczba ujemna i zero
        r = Format(r, "0.00")
        ' r is first rounded to two places; a negative r is made positive, so the words spell its
        ' absolute value.
        If r < 0 Then
            Minus = True
            r = -r
        End If
        ' Digits(1) to Digits(10) collect the words for grosze, units, tens and so on up to tens
        ' of millions; the return joins them from 10 down to 1, and empty slots add nothing.
        For Licz = 1 To 10
            Digits(Licz) = ""
        Next Licz
        ' Grupa 1 (grosze)
        Group1(0) = "" : Group2(0) = "dziesięć groszy"
        Group1(1) = "jeden grosz" : Group2(1) = "jedenaście groszy"
        Group1(2) = "dwa grosze" : Group2(2) = "dwanaście groszy"
        Group1(3) = "trzy grosze" : Group2(3) = "trzynaście groszy"
        Group1(4) = "cztery grosze" : Group2(4) = "czternaście groszy"
        Group1(5) = "pięć groszy" : Group2(5) = "piętnaście groszy"
        Group1(6) = "sześć groszy" : Group2(6) = "szesnaście groszy"
        Group1(7) = "siedem groszy" : Group2(7) = "siedemnaście groszy"
        Group1(8) = "osiem groszy" : Group2(8) = "osiemnaście groszy"
        Group1(9) = "dziewięć groszy" : Group2(9) = "dziewiętnaście groszy"

        ' Grupa 2 wspóla
        Group3(0) = ""
        Group3(1) = ""
        Group3(2) = "dwadzieścia "
        Group3(3) = "trzydzieści "
        Group3(4) = "czterdzieści "
        Group3(5) = "pięćdziesiąt "
        Group3(6) = "sześćdziesiąt "
        Group3(7) = "siedemdziesiąt "
        Group3(8) = "osiemdziesiąt "
        Group3(9) = "dziewięćdziesiąt "
        ' Grupa 3 (zloty)
        GroupZl(0) = "" : GroupNascie(0) = "dziesięć "
        GroupZl(1) = "jeden złoty " : GroupNascie(1) = "jedenaście "
        GroupZl(2) = "dwa złote " : GroupNascie(2) = "dwanaście "
        GroupZl(3) = "trzy złote " : GroupNascie(3) = "trzynaście "
        GroupZl(4) = "cztery złote " : GroupNascie(4) = "czternaście "
        GroupZl(5) = "pięć złotych " : GroupNascie(5) = "piętnaście "
        GroupZl(6) = "sześć złotych " : GroupNascie(6) = "szesnaście "
        GroupZl(7) = "siedem złotych " : GroupNascie(7) = "siedemnaście "
        GroupZl(8) = "osiem złotych " : GroupNascie(8) = "osiemnaście "
        GroupZl(9) = "dziewięć złotych " : GroupNascie(9) = "dziewiętnaście "

        ' Grupa 4 (setki i tysiace)
        Group4(0) = "" : GroupTys(0) = ""
        Group4(1) = "sto " : GroupTys(1) = "jeden tysiąc "
        Group4(2) = "dwieście " : GroupTys(2) = "dwa tysiące "
        Group4(3) = "trzysta " : GroupTys(3) = "trzy tysiące "
        Group4(4) = "czterysta " : GroupTys(4) = "cztery tysiące "
        Group4(5) = "pięćset " : GroupTys(5) = "pięć tysięcy "
        Group4(6) = "sześćset " : GroupTys(6) = "sześć tysięcy "
        Group4(7) = "siedemset " : GroupTys(7) = "siedem tysięcy "
        Group4(8) = "osiemset " : GroupTys(8) = "osiem tysięcy "
        Group4(9) = "dziewięćset " : GroupTys(9) = "dziewięć tysięcy "

        ' Grupa 5 (miliony)
        Group5(0) = ""
        Group5(1) = "jeden milion "
        Group5(2) = "dwa miliony "
        Group5(3) = "trzy miliony "
        Group5(4) = "cztery miliony "
        Group5(5) = "pięć milionów "
        Group5(6) = "sześć milionów "
        Group5(7) = "siedem milionów "
        Group5(8) = "osiem milionów "
        Group5(9) = "dziewięć milionów "

        ' Dodaj 100000000 i zaokraglij
        Value = " " & Replace(Format(r + 100000000D, "0.00"), ",", ".")
        ' Adding 100000000 before formatting fixes the width: for r below 900 000 000 the text is
        ' a space plus 12 characters, so each digit sits at a fixed position. For r = 2.45 it
        ' reads " 100000002.45": position 10 holds the units digit 2, positions 12 and 13 hold the
        ' grosze 4 and 5, and positions 3 to 9 hold the higher digits.
        Value = Strings.Left(Value, 13)

        ' Val reads only a dot as the decimal separator, hence the comma replacement above;
        ' subtracting 100000000 leaves the złoty part, 2 for r = 2.45.
        Half_billon = Val(Value) \ 1 - 100000000

        ' Str puts a leading space before a positive number, so GroupLen is the number of złoty
        ' digits plus 4: 5 for 2, 6 for 21, 7 for 300. The nested Ifs below stop at that level, so
        ' only digits that exist are spelled.
        GroupLen = Len(Str(Half_billon)) + 3

        ' Converts groups of Digits.
        GroszeJ = Mid(Value, 13, 1)
        ' Each Mid takes one character at its fixed position; the variables are Long, so each
        ' assignment turns the character into a digit.
        GroszeD = Mid(Value, 12, 1)
        Jedn = Mid(Value, 10, 1)
        Dzies = Mid(Value, 9, 1)
        Setki = Mid(Value, 8, 1)
        TysJ = Mid(Value, 7, 1)
        TysD = Mid(Value, 6, 1)
        TysS = Mid(Value, 5, 1)
        MilJ = Mid(Value, 4, 1)
        MilD = Mid(Value, 3, 1)

        ' Grosze
        GroszeJ = Val(GroszeJ)
        Digits(1) = Group1(GroszeJ)
        GroszeD = Val(GroszeD)
        ' A tens digit of 1 replaces the unit word with the teen form, so 0.15 gives piętnaście
        ' groszy; any other tens digit gets its word in its own slot.
        If GroszeD = 1 Then
            Digits(1) = Group2(GroszeJ)
        Else
            Digits(2) = Group3(GroszeD)
        End If
        ' Round tens need the noun added, so 0.40 gives czterdzieści groszy.
        If GroszeJ = 0 AndAlso GroszeD > 1 Then
            Digits(2) = Group3(GroszeD) & "groszy"
        End If
        ' "jeden grosz" takes "y" after tens of 2 to 9, so 0,21 gives "dwadzieścia jeden groszy".
        If GroszeJ = 1 And GroszeD > 1 Then Digits(1) = Digits(1) & "y"
        ' Jedn. lub Dziesiatki
        Jedn = Val(Jedn)
        Digits(3) = GroupZl(Jedn)
        ' "jeden złoty " loses its last 6 characters ("złoty ") and gets "złotych" instead when the
        ' whole amount is above 1. So 21 reads "dwadzieścia jeden złotych".
        If Jedn = 1 And Int(r) > 1 Then
            Digits(3) = Strings.Left(Digits(3), Len(Digits(3)) - 6) & "złotych "
        End If

        ' GroupLen 5 means a one-digit złoty amount, so nothing above the units is spelled.
        If GroupLen = 5 Then
        Else
            ' Jedn. lub Dziesiatki
            Dzies = Val(Dzies)
            ' Teens replace the units word and always take złotych, so 15 gives piętnaście
            ' złotych.
            If Dzies = 1 Then
                Digits(3) = GroupNascie(Jedn) & "złotych "
            Else
                Digits(4) = Group3(Dzies)
            End If
            ' Round tens take złotych after the tens word, so 40 gives czterdzieści złotych.
            If Jedn = 0 AndAlso Dzies > 1 Then
                Digits(4) = Group3(Dzies) & "złotych "
            End If

            If GroupLen = 6 Then
            Else
                ' Setki
                Setki = Val(Setki)
                ' With no units and no tens, the noun comes after the hundreds, so 300 gives
                ' trzysta złotych.
                If Jedn = 0 And Dzies = 0 Then
                    Digits(4) = "złotych "
                End If
                Digits(5) = Group4(Setki)
                If GroupLen = 7 Then
                Else
                    ' Jedn. Tysiecy
                    TysJ = Val(TysJ)
                    Digits(6) = GroupTys(TysJ)
                    ' This is the same trim as for złoty. "jeden tysiąc " loses its 7-character
                    ' "tysiąc ", so 21 000 reads "dwadzieścia jeden tysięcy".
                    If TysJ = 1 And Val(TysS & TysD) > 0 Then
                        Digits(6) = Strings.Left(Digits(6), Len(Digits(6)) - 7) & "tysięcy "
                    End If

                    If GroupLen = 8 Then
                    Else
                        ' Dziesiatki Tysiecy
                        TysD = Val(TysD)
                        ' Teen thousands replace the thousands word, so 15 000 gives piętnaście
                        ' tysięcy.
                        If TysD = 1 Then
                            Digits(6) = GroupNascie(TysJ) & "tysięcy "
                        Else
                            Digits(7) = Group3(TysD)
                        End If
                        ' Round tens of thousands take tysięcy, so 40 000 gives czterdzieści
                        ' tysięcy.
                        If TysJ = 0 AndAlso TysD > 1 Then
                            Digits(7) = Group3(TysD) & "tysięcy "
                        End If

                        If GroupLen = 9 Then
                        Else
                            ' Setki Tysiecy
                            TysS = Val(TysS)
                            ' Round hundreds of thousands still need the noun, so 300 000 gives
                            ' trzysta tysięcy złotych.
                            If TysD = 0 And TysJ = 0 And Not TysS = 0 Then
                                Digits(7) = "tysięcy "
                            End If
                            Digits(8) = Group4(TysS)

                            If GroupLen = 10 Then
                            Else
                                ' Jedn. Mil.
                                MilJ = Val(MilJ)
                                ' Millions are reached only when GroupLen is 11 or 12, that is
                                ' with seven or eight złoty digits.
                                Digits(9) = Group5(MilJ)
                                If GroupLen = 11 Then
                                Else
                                    ' Dziesiatki Mil.
                                    MilD = Val(MilD)
                                    ' Teen millions replace the units word, so 15 000 000 gives
                                    ' piętnaście milionów.
                                    If MilD = 1 Then
                                        Digits(9) = GroupNascie(MilJ) & "milionów "
                                    Else
                                        Digits(10) = Group3(MilD)
                                    End If
                                    ' With no millions unit, the tens word takes the noun, so 20
                                    ' 000 000 gives dwadzieścia milionów.
                                    If MilJ = 0 Then
                                        Digits(10) = Group3(MilD) & "milionów "
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
        ' Joined from the highest slot down: 1 234.56 gives GroupLen 9 and jeden tysiąc dwieście
        ' trzydzieści cztery złote pięćdziesiąt sześć groszy.
        Return Digits(10) & Digits(9) & Digits(8) & Digits(7) & Digits(6) & Digits(5) & Digits(4) & Digits(3) & Digits(2) & Digits(1)

    End Function

    ''' <summary>
    ''' F2 opens a new document, F4 edits, F5 starts a correction, F8 deletes and F12 opens the
    ''' print menu under btDrukuj; the row actions wait until a table has been loaded.
    ''' </summary>
    Private Sub frmListaDokZak_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.F2
                DodajC()
            Case Keys.F5
                If myDataSet.Tables.Count < 1 Then Exit Sub
                KorektaC()
            Case Keys.F4
                If myDataSet.Tables.Count < 1 Then Exit Sub
                EdytujC()
            Case Keys.F8
                If myDataSet.Tables.Count < 1 Then Exit Sub
                UsunC()
            Case Keys.F12
                Dim Lokacja As New Drawing.Point(-20, 42)
                ContextMenu1.Show(btDrukuj, Lokacja)
        End Select
    End Sub

    ''' <summary>
    ''' Type-to-search while the grid has focus: Backspace drops the last character, Enter is
    ''' ignored, any other character is appended, and the text is copied into lbSzukaj before
    ''' filtering.
    ''' </summary>
    Private Sub frmListaDokZak_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' Switching the timer off and on restarts its countdown, so the search text is cleared
        ' only after a pause.
        czas.Enabled = False
        czas.Enabled = True

        ' While lbSzukaj itself has focus, its KeyUp handler does the filtering, so keys are not
        ' added twice.
        If Sz = False Then
            If Asc(e.KeyChar) = 8 Then
                If Len(mSzukana) > 0 Then mSzukana = Mid(mSzukana, 1, Len(mSzukana) - 1)
                lbSzukaj.Text = mSzukana
                Szukaj()
            ElseIf Asc(e.KeyChar) = 13 Then
            Else
                mSzukana = mSzukana & e.KeyChar
                lbSzukaj.Text = mSzukana
                Szukaj()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter and Leave track whether the search box has focus, which the KeyPress handler checks.
    ''' </summary>
    Private Sub lbSzukaj_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbSzukaj.Leave
        Sz = False
    End Sub

    Private Sub lbSzukaj_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbSzukaj.Enter
        Sz = True
    End Sub

    ''' <summary>
    ''' Filters with the search box's own text after a key is released there.
    ''' </summary>
    Private Sub lbSzukaj_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lbSzukaj.KeyUp
        If Asc(e.KeyCode) <> 13 Then
            mSzukana = lbSzukaj.Text
            Szukaj()
        End If
    End Sub

    ''' <summary>
    ''' Pressed-state icons: each button shows its variant while the mouse is down and its normal
    ''' icon again on release.
    ''' </summary>
    Private Sub btDodaj_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btDodaj.MouseDown
        btDodaj.Image = My.Resources.icon_dodaj2
    End Sub

    Private Sub btDodaj_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btDodaj.MouseUp
        btDodaj.Image = My.Resources.icon_dodaj
    End Sub

    Private Sub Button1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button1.MouseUp
        Button1.Image = My.Resources.icon_wiecej
    End Sub
    Private Sub Button1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button1.MouseDown
        Button1.Image = My.Resources.icon_wiecej2
    End Sub
    Private Sub btEdycja_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btEdycja.MouseDown
        btEdycja.Image = My.Resources.icon_edytuj2
    End Sub
    Private Sub btEdycja_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btEdycja.MouseUp
        btEdycja.Image = My.Resources.icon_edytuj
    End Sub
    Private Sub btUsun_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btUsun.MouseDown
        btUsun.Image = My.Resources.icon_usun2
    End Sub
    Private Sub btUsun_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btUsun.MouseUp
        btUsun.Image = My.Resources.icon_usun
    End Sub
    Private Sub btKorekta_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btKorekta.MouseDown
        btKorekta.Image = My.Resources.icon_korekta2
    End Sub
    Private Sub btKorekta_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btKorekta.MouseUp
        btKorekta.Image = My.Resources.icon_korekta
    End Sub
    Private Sub btDrukuj_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btDrukuj.MouseDown
        btDrukuj.Image = My.Resources.icon_drukuj2
    End Sub
    Private Sub btDrukuj_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btDrukuj.MouseUp
        btDrukuj.Image = My.Resources.icon_drukuj
    End Sub
    ''' <summary>
    ''' Opens the payment dialog for the selected document as a modal window.
    ''' </summary>
    Private Sub mnuOplac_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOplac.Click
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        Dim frm As New frmOplac(mBaza, CLng(Val(Tabelka(Tabelka.CurrentRowIndex, 0))), Glo)
        frm.ShowDialog()
    End Sub
    ''' <summary>
    ''' A right-click opens the row menu at the pointer position.
    ''' </summary>
    Private Sub Tabelka_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Tabelka.MouseDown
        If e.Button = MouseButtons.Right Then
            Dim Lokacja As New Drawing.Point(e.X, e.Y)
            ContextMenu2.Show(sender, Lokacja)
        End If
    End Sub

End Class
