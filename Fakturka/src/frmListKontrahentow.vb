' Lists the active customers (klienci rows with status 0) in a read-only grid and lets the user
' add, edit, delete, search, pick one, open per-customer reports and print envelopes. NoweDane
' copies the rows from an ADO recordset into the Customers table of myDataSet, and StylTabeli
' binds column styles to that table by name. Add, edit and delete patch that in-memory table
' instead of reloading it. Keystrokes build a phrase that Szukaj turns into a RowFilter. Window
' bounds and column widths are read per user from mParametry on load and written back on close.
' Envelope printing fills shared address fields before each _PDoc.Print call so the PrintPage
' handler can draw them.
Imports System.Data.SqlClient
Imports System.Text
Imports System.Runtime.InteropServices.Marshal
Imports System.Media.SoundPlayer

''' <summary>
''' When Uzyj is True the form works as a picker: double-click, Enter, F3 or btUzyj store the
''' selected row's id in mId_ and close the form, and the caller reads mId_ afterwards.
''' </summary>
Public Class frmListKontrahentow
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Database object handed to every child form, cKontrahent and cFirma created here.
    ''' </summary>
    Private mBaza As cBaza

    ''' <summary>
    ''' Edit dialog kept between calls. It starts as Nothing, so the first IsDisposed check throws
    ''' and the Catch branches create and show the dialog instead.
    ''' </summary>
    Private mKontrahent As frmKontrahent

    ''' <summary>
    ''' Declared without a type, so it is Object and its members (conect, and its use as MdiParent)
    ''' are resolved late-bound at run time.
    ''' </summary>
    Private Glo

    ''' <summary>
    ''' Phrase built from keystrokes on the form; emptied by the czas timer after a pause in typing.
    ''' </summary>
    Private mSzukana As String
    ''' <summary>
    ''' Last phrase actually filtered on; passed to the report forms opened from the menus.
    ''' </summary>
    Private mSzukana2 As String
    Private myDataSet As DataSet
    Private myDA As OleDb.OleDbDataAdapter
    Private adoRS As ADODB.Recordset

    ''' <summary>
    ''' Id chosen in picker mode; stays 0 unless UzyjC or a double-click sets it.
    ''' </summary>
    Private m_Id As Long

    Private mUzyj As Boolean

    ''' <summary>
    ''' True while lbSzukaj has focus. Because KeyPreview sends that box's keystrokes to the form as
    ''' well, the form's KeyPress leaves mSzukana alone so the box's own KeyUp handler is the only
    ''' one that edits the phrase.
    ''' </summary>
    Private Sz As Boolean

    ''' <summary>
    ''' mBaza and Glo are stored before InitializeComponent, and myDataSet is created before
    ''' NoweDane, because NoweDane opens its query on Glo.conect and fills that data set.
    ''' </summary>
    Public Sub New(ByVal baza As cBaza, ByVal gl As Object)
        MyBase.New()

        mBaza = baza
        Glo = gl

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        ' open a dataset

        myDataSet = New DataSet("myDataSet")

        'connect the dataset to a database

        NoweDane()

        'ustaw formatowanie tabeli 
        StylTabeli()
        ' Lets the form's KeyDown and KeyPress handlers see keys pressed while the grid has focus,
        ' which the shortcut keys and type-to-search depend on.
        Me.KeyPreview = True

    End Sub

    ''' <summary>
    ''' Declared WithEvents so the BeginPrint, PrintPage and EndPrint handlers attach; a new
    ''' document is assigned for every envelope print run.
    ''' </summary>
    Private WithEvents _PDoc As System.Drawing.Printing.PrintDocument
    Private WithEvents previewDialog As PrintPreviewDialog
    Private pd As PrintDialog
    Private pageSetup As System.Windows.Forms.PageSetupDialog
    Dim ee As Printing.PrintPageEventArgs
    Private _headerFont As Font
    Private _bodyFont As Font
    Private _defaultBrush As Brush = Brushes.Black
    Private _tabelkaBrush As Brush = Brushes.LightGray
    Private _defaultPen As Pen = New Pen(Brushes.Black, 0.5)
    Private _bodySmallFont As Font
    Private _tabelkaFont As Font
    Private _SmallFont As Font



    ''' <summary>
    ''' Filled from e.MarginBounds at the start of each printed page, in the page's units.
    ''' </summary>
    Private leftMargin As Decimal = 0
    Private rightMargin As Decimal = 0
    Private topMargin As Decimal = 0
    Private bottomMargin As Decimal = 0
    Private pageHeight As Decimal = 0
    Private pageWidth As Decimal = 0
    Private headerHeight As Decimal
    Private footerHeight As Decimal

    Private _bigFont As Font
    Private _Font As Font


    Private bodyFontHeight As Decimal

    Private linesPerPage As Long

    Private ReportheaderR As RectangleF
    Private bodyR As RectangleF
    Private ReportFooterR As RectangleF

    ''' <summary>
    ''' Address of the envelope being printed. The mnuKopertySer_Click loop sets these before each
    ''' Print call and _PDoc_PrintPage reads them.
    ''' </summary>
    Private Odbiorca As String
    Private Odbiorca2 As String
    Private Ulica As String
    Private Miasto As String
    Private Kod As String
    Property Uzyj() As Boolean
        Get
            Return mUzyj

        End Get
        Set(ByVal Value As Boolean)
            mUzyj = Value

        End Set
    End Property
    ''' <summary>
    ''' Read by the code that opened the form once it has closed.
    ''' </summary>
    Property mId_() As Long
        Get
            Return m_Id

        End Get
        Set(ByVal Value As Long)
            m_Id = Value

        End Set
    End Property

    Private Sub btDodaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDodaj.Click
        DodajC()
    End Sub

    ''' <summary>
    ''' Opens the customer dialog for a new entry and, if it was saved, appends the new customer to
    ''' the grid without querying the database again.
    ''' </summary>
    Private Sub DodajC()
        Try
            If mKontrahent.IsDisposed Then
                mKontrahent = Nothing
                mKontrahent = New frmKontrahent(mBaza, Glo)
            End If
            ' A fresh dialog is created on every call, so the Zapisane, Kod and other values read
            ' below always come from this call's dialog.
            mKontrahent = New frmKontrahent(mBaza, Glo)

            mKontrahent.ShowDialog(Me)
        Catch
            mKontrahent = New frmKontrahent(mBaza, Glo)

            mKontrahent.ShowDialog(Me)

        End Try

        ' The row goes to the end of the in-memory table, so it appears after the rows loaded in
        ' name order until NoweDane reloads. Its id comes from Id_insert.
        If mKontrahent.Zapisane = True Then

            Dim MyRow1 As DataRow = myDataSet.Tables(0).NewRow


            MyRow1("kod") = mKontrahent.Kod
            MyRow1("nazwa") = mKontrahent.Nazwa
            MyRow1("ulica") = mKontrahent.Ulica
            MyRow1("kodpoczt") = mKontrahent.KodPoczt
            MyRow1("miejscowosc") = mKontrahent.Miejscowosc
            MyRow1("nip") = mKontrahent.Nip
            MyRow1("pesel") = mKontrahent.Pesel
            MyRow1("tel") = mKontrahent.Tel
            MyRow1("email") = mKontrahent.Email
            MyRow1("id") = mKontrahent.Id_insert
        
            myDataSet.Tables(0).Rows.Add(MyRow1)

        End If

    End Sub

    Private Sub btEdycja_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btEdycja.Click
        EdytujC()
    End Sub
    ''' <summary>
    ''' Opens the dialog for the selected customer and copies the saved values back into the same
    ''' grid row.
    ''' </summary>
    Private Sub EdytujC()

        ' Nothing is done when the grid has no current row, or when column 0 (the id) reads as 0
        ' through Val.
        If Tabelka.CurrentRowIndex < 0 Then
            Return
        End If

        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then
            Return
        End If

        Try
            ' A dialog that is still alive gets ID reset to 0, so the next check always loads the
            ' selected row's id into it.
            If mKontrahent.IsDisposed Then
                mKontrahent = Nothing
                mKontrahent = New frmKontrahent(mBaza, Glo)
            Else
                mKontrahent.ID = 0

            End If

            If mKontrahent.ID = 0 Then
                mKontrahent.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))

            End If

            mKontrahent.ShowDialog(Me)

        Catch

            mKontrahent = New frmKontrahent(mBaza, Glo)

            If mKontrahent.ID = 0 Then
                mKontrahent.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))

            End If

            mKontrahent.ShowDialog(Me)


        End Try

        ' Cells are written by column index in StylTabeli's order: 0 id, 1 iddok, 2 kod, 3 nazwa,
        ' 4 ulica, 5 kodpoczt, 6 miejscowosc, 7 nip, 8 pesel, 9 tel, 10 email.
        If mKontrahent.Zapisane = True Then


            Tabelka.Item(Tabelka.CurrentRowIndex, 2) = mKontrahent.Kod
            Tabelka.Item(Tabelka.CurrentRowIndex, 3) = mKontrahent.Nazwa
            Tabelka.Item(Tabelka.CurrentRowIndex, 4) = mKontrahent.Ulica
            Tabelka.Item(Tabelka.CurrentRowIndex, 5) = mKontrahent.KodPoczt
            Tabelka.Item(Tabelka.CurrentRowIndex, 6) = mKontrahent.Miejscowosc
            ' The NIP cell shows Nip2 and Nip joined by a space; Nip2 "A" and Nip "123" give "A
            ' 123", and an empty Nip2 leaves a leading space.
            Tabelka.Item(Tabelka.CurrentRowIndex, 7) = mKontrahent.Nip2 & " " & mKontrahent.Nip
            Tabelka.Item(Tabelka.CurrentRowIndex, 10) = mKontrahent.Email
            Tabelka.Item(Tabelka.CurrentRowIndex, 9) = mKontrahent.Tel
            Tabelka.Item(Tabelka.CurrentRowIndex, 8) = mKontrahent.Pesel
        End If
    End Sub


    ''' <summary>
    ''' Public refresh: rebuilds the column styles first, then reloads the rows.
    ''' </summary>
    Public Sub Odswierz()
        StylTabeli()
        NoweDane()

    End Sub
    Private Sub Tabelka_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Tabelka.MouseUp
    End Sub

    Private Sub btUsun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btUsun.Click
        UsunC()
    End Sub
    ''' <summary>
    ''' Asks for confirmation, naming the customer by kod and nazwa (columns 2 and 3), and removes
    ''' the row from the grid only after the database delete succeeds.
    ''' </summary>
    Private Sub UsunC()
        If Tabelka.CurrentRowIndex < 0 Then
            Return
        End If
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then
            Return
        End If

        If MessageBox.Show("Czy jesteś pewien, że chcesz usunąć dane kontrahenta " & Tabelka.Item(Tabelka.CurrentRowIndex, 2) & " - " & Tabelka.Item(Tabelka.CurrentRowIndex, 3) & "?", _
        "Pytanie", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then


            Dim kontrahent As cKontrahent = New cKontrahent(mBaza)

            ' Only when cKontrahent.Usun returns True is the row also dropped from the in-memory
            ' table.
            If kontrahent.Usun(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))) Then

                ' The DataRow is found through the binding manager's current item instead of the
                ' grid index, because with a search filter active the grid index no longer matches
                ' the position in the table.
                myDataSet.Tables(0).Rows.Remove(CType(BindingContext(Tabelka.DataSource, Tabelka.DataMember).Current, DataRowView).Row)
                Tabelka.Focus()

            End If

        End If

    End Sub
    ''' <summary>
    ''' Reloads the list: only status=0 rows, ordered by nazwa, with the indeks column renamed to
    ''' kod so it matches the "kod" column style and the search filter.
    ''' </summary>
    Public Sub NoweDane()

        ' open a connection

        adoRS = New ADODB.Recordset

        ' OleDbDataAdapter.Fill has an overload that takes an ADO Recordset and copies its rows
        ' into a named DataTable, which is how the recordset becomes the "Customers" table.
        myDA = New OleDb.OleDbDataAdapter

        adoRS.Open("select id, indeks as kod, nazwa,ulica,kodpoczt,miejscowosc, nip,pesel ,tel,email,krs from klienci where status=0 order by nazwa ", Glo.conect)

        'fill the dataset using the recordset
        Try
            ' Existing rows are cleared first, so calling this again (Odswierz) replaces the list
            ' instead of adding to it.
            myDataSet.Clear()
        Catch
        End Try
        myDA.Fill(myDataSet, adoRS, "Customers")


        Tabelka.Focus()
        ' Binding by the table name "Customers" is what lets the table style whose MappingName is
        ' "Customers" apply its columns.
        Tabelka.SetDataBinding(myDataSet, "Customers")

    End Sub

    ''' <summary>
    ''' Filters the loaded rows in memory by the phrase in lbSzukaj; the database is not queried
    ''' again.
    ''' </summary>
    Private Sub Szukaj()

        Try

            Dim Wy As String = "nazwa"

            mSzukana2 = lbSzukaj.Text

            Dim view As DataView
            view = myDataSet.Tables("Customers").DefaultView
            Dim fraza As String = FiltrLike(lbSzukaj.Text)
            ' kod, nazwa and krs match the phrase anywhere, while nip and pesel must start with
            ' it. For example, phrase "12" matches nip "1234" but not "5512".
            view.RowFilter = " kod like '%" & fraza & "%' or nazwa like '%" & fraza & "%'  or krs like '%" & fraza & "%' or nip like '" & fraza & "%' or pesel like '" & fraza & "%' "

            ' The grid is pointed at the same default view the filter was just set on, so only the
            ' matching rows show.
            Tabelka.DataSource = myDataSet.Tables("Customers").DefaultView

        Catch thisException As System.Data.DataException
            ' Syntax and evaluation errors in a RowFilter derive from DataException, so a bad
            ' filter ends here as a message box.
            MsgBox(thisException.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Escapes the phrase for a RowFilter LIKE string literal. A single quote is doubled so it does
    ''' not close the literal, and [ ] * % are wrapped in brackets so they are taken literally. For
    ''' example, "O'Neil 50%" becomes "O''Neil 50[%]".
    ''' </summary>
    Private Function FiltrLike(ByVal tekst As String) As String
        Dim sb As New StringBuilder
        For Each ch As Char In tekst
            Select Case ch
                Case "'"c
                    sb.Append("''")
                Case "["c, "]"c, "*"c, "%"c
                    sb.Append("[").Append(ch).Append("]")
                Case Else
                    sb.Append(ch)
            End Select
        Next
        Return sb.ToString()
    End Function


    Private Sub StylTabeli()
        ' Any failing step, such as a missing or unconvertible stored width, is skipped and the
        ' remaining steps still run.
        On Error Resume Next

        'definiuj tablicę
        Dim style As New DataGridTableStyle
        'określ z którą tabelą ma byc związana
        style.MappingName = "Customers"


        If KolowanieTabeli = True Then
            style.AlternatingBackColor = Color.LightGray
        End If
        style.ReadOnly = True
        ' Row headers are shown only when Zakupy > 0, the same condition under which Load enables
        ' the batch envelope menu that reads the selected rows through IsSelected.
        If Zakupy > 0 Then
            style.RowHeadersVisible = True

        Else
            style.RowHeadersVisible = False
        End If

        Dim column As DataGridLabelColumn

        ' Width 0 hides the id, but it stays at position 0, where every handler reads the customer
        ' id from.
        column = New DataGridLabelColumn

        With column
            .MappingName = "id"
            'określ jej nagłówek
            .HeaderText = "id"
            .Width = 0
            style.GridColumnStyles.Add(column)
        End With
        ' Positions in GridColumnStyles (0 id, 1 iddok, 2 kod … 10 email) are the indexes the
        ' stored-width code below and the Closed handler use; the query itself does not select
        ' iddok.
        column = New DataGridLabelColumn

        With column
            .MappingName = "iddok"
            'określ jej nagłówek
            .HeaderText = "iddok"
            .Width = 0
            style.GridColumnStyles.Add(column)
        End With

        column = New DataGridLabelColumn

        With column
            .MappingName = "kod"
            'określ jej nagłówek
            .HeaderText = "Kod"
            .Width = 100
            .NullText = ""
            style.GridColumnStyles.Add(column)
        End With


        column = New DataGridLabelColumn

        With column
            .MappingName = "nazwa"
            'określ jej nagłówek
            .HeaderText = "Nazwa"
            .Width = 230
            .NullText = ""
            style.GridColumnStyles.Add(column)
        End With


        column = New DataGridLabelColumn

        With column
            .MappingName = "ulica"
            'określ jej nagłówek
            .HeaderText = "Ulica"
            .NullText = ""
            .Width = 100
            style.GridColumnStyles.Add(column)
        End With

        column = New DataGridLabelColumn

        With column
            .MappingName = "kodpoczt"
            'określ jej nagłówek
            .HeaderText = "Kod pocz."
            .Width = 70
            .NullText = ""
            style.GridColumnStyles.Add(column)
        End With

        column = New DataGridLabelColumn

        With column
            .MappingName = "miejscowosc"
            'określ jej nagłówek
            .HeaderText = "Miejscowość"
            .Width = 80
            .NullText = ""
            style.GridColumnStyles.Add(column)
        End With

        column = New DataGridLabelColumn

        With column
            .MappingName = "nip"
            'określ jej nagłówek
            .HeaderText = "NIP"
            .Width = 80
            .NullText = ""
            style.GridColumnStyles.Add(column)
        End With


        column = New DataGridLabelColumn

        With column
            .MappingName = "pesel"
            'określ jej nagłówek
            .HeaderText = "Pesel"
            .Width = 70
            .NullText = ""
            style.GridColumnStyles.Add(column)
        End With

        column = New DataGridLabelColumn

        With column
            .MappingName = "tel"
            'określ jej nagłówek
            .HeaderText = "Telefon"
            .Width = 120
            .NullText = ""
            style.GridColumnStyles.Add(column)
        End With


        column = New DataGridLabelColumn

        With column
            .MappingName = "email"
            'określ jej nagłówek
            .HeaderText = "Email"
            .Width = 100
            .NullText = ""
            style.GridColumnStyles.Add(column)
        End With
        'wyczyść definicje stylu tabeli z DataGrid
        Tabelka.TableStyles.Clear()

        'i zastąp je tą skonstruowaną przez nas
        Tabelka.TableStyles.Add(style)
        ' Stored widths lk2 to lk9 override the defaults of column styles 2 to 9 only when the
        ' stored value is above 0. For example, lk3 = 300 makes Nazwa 300 wide.
        If mParametry.CzyJest("lk2", idUzytkownik) > 0 Then
            Tabelka.TableStyles(0).GridColumnStyles.Item(2).Width = CType(mDanePodstawowe.mParametry.CzyJest("lk2", mDanePodstawowe.idUzytkownik), Integer)

        End If
        If mParametry.CzyJest("lk3", idUzytkownik) > 0 Then
            Tabelka.TableStyles(0).GridColumnStyles.Item(3).Width = CType(mDanePodstawowe.mParametry.CzyJest("lk3", mDanePodstawowe.idUzytkownik), Integer)

        End If
        If mParametry.CzyJest("lk4", idUzytkownik) > 0 Then
            Tabelka.TableStyles(0).GridColumnStyles.Item(4).Width = CType(mDanePodstawowe.mParametry.CzyJest("lk4", mDanePodstawowe.idUzytkownik), Integer)

        End If
        If mParametry.CzyJest("lk5", idUzytkownik) > 0 Then
            Tabelka.TableStyles(0).GridColumnStyles.Item(5).Width = CType(mDanePodstawowe.mParametry.CzyJest("lk5", mDanePodstawowe.idUzytkownik), Integer)

        End If
        If mParametry.CzyJest("lk6", idUzytkownik) > 0 Then
            Tabelka.TableStyles(0).GridColumnStyles.Item(6).Width = CType(mDanePodstawowe.mParametry.CzyJest("lk6", mDanePodstawowe.idUzytkownik), Integer)

        End If
        If mParametry.CzyJest("lk7", idUzytkownik) > 0 Then
            Tabelka.TableStyles(0).GridColumnStyles.Item(7).Width = CType(mDanePodstawowe.mParametry.CzyJest("lk7", mDanePodstawowe.idUzytkownik), Integer)

        End If
        If mParametry.CzyJest("lk8", idUzytkownik) > 0 Then
            Tabelka.TableStyles(0).GridColumnStyles.Item(8).Width = CType(mDanePodstawowe.mParametry.CzyJest("lk8", mDanePodstawowe.idUzytkownik), Integer)

        End If
        If mParametry.CzyJest("lk9", idUzytkownik) > 0 Then
            Tabelka.TableStyles(0).GridColumnStyles.Item(9).Width = CType(mDanePodstawowe.mParametry.CzyJest("lk9", mDanePodstawowe.idUzytkownik), Integer)

        End If
    End Sub

    Private Sub btUzyj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btUzyj.Click
        UzyjC()
    End Sub
    ''' <summary>
    ''' Picker mode: stores the selected row's id and closes, leaving mId_ for the caller to read.
    ''' </summary>
    Private Sub UzyjC()
        If Tabelka.CurrentRowIndex < 0 Then
            Return
        End If
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then
            Return
        End If
        mId_ = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))

        Me.Close()

    End Sub

    ''' <summary>
    ''' In picker mode a double-click chooses the row; otherwise it opens the edit dialog for the
    ''' row and copies the saved values back the same way EdytujC does.
    ''' </summary>
    Private Sub Tabelka_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tabelka.DoubleClick
        If Tabelka.CurrentRowIndex < 0 Then
            Return
        End If


        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then
            Return
        End If

        If Uzyj = True Then
            mId_ = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))

            Me.Close()
        Else

            Try
                If mKontrahent.IsDisposed Then
                    mKontrahent = Nothing
                    mKontrahent = New frmKontrahent(mBaza, Glo)
                End If
                ' Unlike EdytujC, the id is assigned directly without first resetting ID to 0.
                mKontrahent.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))

                mKontrahent.ShowDialog(Me)
            Catch
                mKontrahent = New frmKontrahent(mBaza, Glo)
                mKontrahent.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))

                mKontrahent.ShowDialog(Me)
            End Try

            If mKontrahent.Zapisane = True Then


                Tabelka.Item(Tabelka.CurrentRowIndex, 2) = mKontrahent.Kod
                Tabelka.Item(Tabelka.CurrentRowIndex, 3) = mKontrahent.Nazwa
                Tabelka.Item(Tabelka.CurrentRowIndex, 4) = mKontrahent.Ulica
                Tabelka.Item(Tabelka.CurrentRowIndex, 5) = mKontrahent.KodPoczt
                Tabelka.Item(Tabelka.CurrentRowIndex, 6) = mKontrahent.Miejscowosc
                Tabelka.Item(Tabelka.CurrentRowIndex, 7) = mKontrahent.Nip2 & " " & mKontrahent.Nip
                Tabelka.Item(Tabelka.CurrentRowIndex, 10) = mKontrahent.Email
                Tabelka.Item(Tabelka.CurrentRowIndex, 9) = mKontrahent.Tel
                Tabelka.Item(Tabelka.CurrentRowIndex, 8) = mKontrahent.Pesel
            End If
        End If
    End Sub

    ''' <summary>
    ''' Restores the bounds saved by the Closed handler. A stored value counts only when it is above
    ''' 0, so a saved Left or Top of 0 leaves the designer position in place.
    ''' </summary>
    Private Sub frmListKontrahentow_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        With Me
            If mParametry.CzyJest("heightLK", idUzytkownik) > 0 Then
                .Height = CType(mDanePodstawowe.mParametry.CzyJest("heightLK", mDanePodstawowe.idUzytkownik), Integer)

            End If
            If mParametry.CzyJest("widthLK", idUzytkownik) > 0 Then
                .Width = CType(mDanePodstawowe.mParametry.CzyJest("widthLK", mDanePodstawowe.idUzytkownik), Integer)

            End If

            If mParametry.CzyJest("leftLK", idUzytkownik) > 0 Then
                .Left = CType(mDanePodstawowe.mParametry.CzyJest("leftLK", mDanePodstawowe.idUzytkownik), Integer)

            End If

            If mParametry.CzyJest("topLK", idUzytkownik) > 0 Then
                .Top = CType(mDanePodstawowe.mParametry.CzyJest("topLK", mDanePodstawowe.idUzytkownik), Integer)

            End If

            ' Fallback sizes for a window that would be too small to use: a width of 200 or less
            ' becomes 600, and a height of 50 or less becomes 500.
            If Me.Width <= 200 Then
                .Width = 600
            End If

            If Me.Height <= 50 Then
                .Height = 500
            End If

        End With

        ' Uzyj has to be set before the form is shown, because this is where it decides whether
        ' the button appears.
        btUzyj.Visible = Uzyj
        ' With Licencja = 0 the two sales summary menus are disabled.
        If Licencja = 0 Then
            mnuNieRozliczonaSprzedaz.Enabled = False
            mnuSprzedazTowarow.Enabled = False
        Else
            mnuNieRozliczonaSprzedaz.Enabled = True
            mnuSprzedazTowarow.Enabled = True
        End If
        ' Zakupy > 0 enables the envelope batch, dispatch, label, chart and purchase menus;
        ' otherwise they are disabled.
        If Zakupy > 0 Then
            mnuKopertySer.Enabled = True
            mnuNadanie.Enabled = True
            MenuItem2.Enabled = True
            menuWykresObrotowKontahenta.Enabled = True

            menuWykreskolowyobrotow.Enabled = True
            mnuNieRozliczonaSprzedazDlaKontrahenta.Enabled = True
            mnuNieRozliczoneZakupy.Enabled = True
            mnuNieRozliczoneZakupyOdDostawcy.Enabled = True
            mnuZakupTowarow.Enabled = True

        Else
            mnuKopertySer.Enabled = False
            mnuNadanie.Enabled = False

            MenuItem2.Enabled = False
            menuWykresObrotowKontahenta.Enabled = False

            menuWykreskolowyobrotow.Enabled = False
            mnuNieRozliczonaSprzedazDlaKontrahenta.Enabled = False
            mnuNieRozliczoneZakupy.Enabled = False
            mnuNieRozliczoneZakupyOdDostawcy.Enabled = False
            mnuZakupTowarow.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Highlights the whole row whenever the current cell moves, so a click on any cell marks that
    ''' row as selected.
    ''' </summary>
    Private Sub Tabelka_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tabelka.CurrentCellChanged
        Tabelka.Select(Tabelka.CurrentRowIndex)

    End Sub

    Private Sub btWydruki_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btWydruki.Click

        ' The context menu opens at offset (-20, 42) relative to the control passed as sender.
        Dim p1 As New Point(-20, 42)
        ContextMenu1.Show(sender, p1)
    End Sub

    Private Sub mnuSprzedazK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSprzedazK.Click
        ' Receives the last search phrase rather than a selected customer id.
        Dim mdiChild As New frmWSprzedazKontrahentom(mBaza, Glo, mSzukana2)
        mdiChild.MdiParent = _MDI
        mdiChild.Show()

    End Sub

    Private Sub Tabelka_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Tabelka.KeyUp
        If myDataSet.Tables.Count < 1 Then
            Return
        End If
        ' An Up key on the first row selects row 0 again, so the highlight stays at the top of the
        ' list.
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
    ''' Saves only in the Normal window state, so the bounds of a maximized or minimized window
    ''' never replace the stored ones. The column widths are skipped in that case too.
    ''' </summary>
    Private Sub frmListKontrahentow_Closed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Closed
        If Me.WindowState <> FormWindowState.Normal Then
            Return
        End If
        With Me
            mParametry.Zapisz("heightLK", .Height, idUzytkownik)
            mParametry.Zapisz("widthLK", .Width, idUzytkownik)
            mParametry.Zapisz("leftLK", .Left, idUzytkownik)
            mParametry.Zapisz("topLK", .Top, idUzytkownik)
        End With
        ' Column widths are saved per user under lk plus the column style index.
        mParametry.Zapisz("lk2", Tabelka.TableStyles(0).GridColumnStyles.Item(2).Width, idUzytkownik)
        mParametry.Zapisz("lk3", Tabelka.TableStyles(0).GridColumnStyles.Item(3).Width, idUzytkownik)
        mParametry.Zapisz("lk4", Tabelka.TableStyles(0).GridColumnStyles.Item(4).Width, idUzytkownik)
        mParametry.Zapisz("lk5", Tabelka.TableStyles(0).GridColumnStyles.Item(5).Width, idUzytkownik)
        mParametry.Zapisz("lk6", Tabelka.TableStyles(0).GridColumnStyles.Item(6).Width, idUzytkownik)
        mParametry.Zapisz("lk7", Tabelka.TableStyles(0).GridColumnStyles.Item(7).Width, idUzytkownik)
        mParametry.Zapisz("lk8", Tabelka.TableStyles(0).GridColumnStyles.Item(8).Width, idUzytkownik)
        mParametry.Zapisz("lk9", Tabelka.TableStyles(0).GridColumnStyles.Item(9).Width, idUzytkownik)
        mParametry.Zapisz("lk10", Tabelka.TableStyles(0).GridColumnStyles.Item(10).Width, idUzytkownik)

    End Sub


    ''' <summary>
    ''' Asks for a phrase in a dialog placed at (100, 100) and filters on it; a cancelled InputBox
    ''' returns an empty phrase.
    ''' </summary>
    Private Sub SzukajP()
        mSzukana = InputBox("Szukaj kontrahenta po nazwie lub nipie", "Szukaj", "", 100, 100)
        lbSzukaj.Text = mSzukana
        Szukaj()
    End Sub


    Private Sub btSzukaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSzukaj.Click
        SzukajP()
    End Sub

    ''' <summary>
    ''' The timer is restarted by each form keystroke, so it fires only after a pause in typing. It
    ''' then clears the phrase so the next keystroke starts a new search, while the current filter
    ''' stays as it is.
    ''' </summary>
    Private Sub czas_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles czas.Tick
        mSzukana = ""
        lbSzukaj.Text = ""
        czas.Enabled = False

    End Sub

    ''' <summary>
    ''' Opens a single envelope form for the current row, with the customer data loaded by setting
    ''' Id and calling CzyJest.
    ''' </summary>
    Private Sub mnuKoperty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuKoperty.Click
        If Tabelka.CurrentRowIndex < 0 Then
            Return
        End If

        Dim mdiChild As New frmKoperta(mBaza, Glo)
        Dim mKontrahent As cKontrahent = New cKontrahent(mBaza)

        mKontrahent.Id = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
        mKontrahent.CzyJest()

        mdiChild.Odbiorca = mKontrahent.Odbiorca
        mdiChild.Odbiorca2 = mKontrahent.Odbiorca2
        mdiChild.UlicaOd = mKontrahent.UlicaOd
        mdiChild.KodPocztowyOd = mKontrahent.KodPocztowyOd
        mdiChild.MiejscowoscOd = mKontrahent.MiejscowoscOd

        mdiChild.Kontrahent = mKontrahent.Nazwa

        mdiChild.Ulica = mKontrahent.Ulica
        mdiChild.KodPocztowy = mKontrahent.KodPoczt
        mdiChild.Miejscowosc = mKontrahent.Miejscowosc


        ' The visible address fields get the customer's main address, even when an alternate
        ' recipient is set in the properties above.
        mdiChild.txtOdbiorca.Text = mKontrahent.Nazwa
        mdiChild.txtUlO.Text = mKontrahent.Ulica
        mdiChild.txtKodPocztowyO.Text = mKontrahent.KodPoczt
        mdiChild.txtMiastoO.Text = mKontrahent.Miejscowosc

        mdiChild.MdiParent = Glo
        mdiChild.Show()

    End Sub

    ''' <summary>
    ''' Shortcuts: F2 add, F3 choose (picker mode only), F4 edit, F8 delete, F10 sales list, F12
    ''' print menu. The Tables.Count checks keep F3, F4 and F8 from running before any table exists.
    ''' </summary>
    Private Sub frmListKontrahentow_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Select Case e.KeyCode
            Case Keys.F2
                DodajC()
            Case Keys.F3
                If myDataSet.Tables.Count < 1 Then
                    Return
                End If

                If Uzyj Then
                    UzyjC()
                End If

            Case Keys.F4
                If myDataSet.Tables.Count < 1 Then
                    Return
                End If

                EdytujC()
            Case Keys.F8
                If myDataSet.Tables.Count < 1 Then
                    Return
                End If

                UsunC()
            Case Keys.F10
                btZestawienie_Click(btZestawienie, e)

            Case Keys.F12
                ' btWydruki is passed as sender because the handler shows the menu relative to
                ' that control.
                btWydruki_Click(btWydruki, e)
        End Select


    End Sub


    Private Sub frmListKontrahentow_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress


        ' Switching the timer off and on again restarts its interval from this keystroke.
        czas.Enabled = False
        czas.Enabled = True
        If Sz = False Then


            ' Backspace (8) drops the last character, so "Kow" becomes "Ko", and an empty phrase
            ' stays empty. Enter (13) chooses the row in picker mode. Any other character is
            ' appended, and the list is filtered again.
            If Asc(e.KeyChar) = 8 Then

                If (Len(mSzukana) > 0) Then

                    mSzukana = Mid(mSzukana, 1, Len(mSzukana) - 1)

                End If

                lbSzukaj.Text = mSzukana
                Szukaj()


            ElseIf Asc(e.KeyChar) = 13 Then
                If Uzyj Then
                    UzyjC()

                End If
            Else
                mSzukana = mSzukana & e.KeyChar
                lbSzukaj.Text = mSzukana
                Szukaj()

            End If


        End If

    End Sub

    Private Sub lbSzukaj_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbSzukaj.Leave
        Sz = False
    End Sub

    Private Sub lbSzukaj_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbSzukaj.Enter
        Sz = True
    End Sub


    ''' <summary>
    ''' While the search box has focus, its whole text becomes the phrase and the list is filtered
    ''' on each key release.
    ''' </summary>
    Private Sub lbSzukaj_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lbSzukaj.KeyUp
        If Asc(e.KeyCode) <> Asc(vbCr) Then
            mSzukana = lbSzukaj.Text

            Szukaj()
        End If
    End Sub

    ''' <summary>
    ''' Opens the label form for the current row. Unlike the envelope form, its visible fields
    ''' prefer the alternate recipient address.
    ''' </summary>
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        If Tabelka.CurrentRowIndex < 0 Then
            Return
        End If

        Dim mdiChild As New frmEtykieta(mBaza, Glo)
        Dim mKontrahent As cKontrahent = New cKontrahent(mBaza)

        mKontrahent.Id = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
        mKontrahent.CzyJest()

        mdiChild.Odbiorca = mKontrahent.Odbiorca
        mdiChild.Odbiorca2 = mKontrahent.Odbiorca2
        mdiChild.UlicaOd = mKontrahent.UlicaOd
        mdiChild.KodPocztowyOd = mKontrahent.KodPocztowyOd
        mdiChild.MiejscowoscOd = mKontrahent.MiejscowoscOd
        mdiChild.Kontrahent = mKontrahent.Nazwa
        mdiChild.Ulica = mKontrahent.Ulica
        mdiChild.KodPocztowy = mKontrahent.KodPoczt
        mdiChild.Miejscowosc = mKontrahent.Miejscowosc

        ' A non-empty Odbiorca selects the alternate recipient and its address; otherwise the main
        ' name and address are used.
        If mKontrahent.Odbiorca <> "" Then
            mdiChild.txtOdbiorca.Text = mKontrahent.Odbiorca
            mdiChild.txtOdbiorca2.Text = mKontrahent.Odbiorca2
            mdiChild.txtUlO.Text = mKontrahent.UlicaOd

            mdiChild.txtKodPocztowyO.Text = mKontrahent.KodPocztowyOd
            mdiChild.txtMiastoO.Text = mKontrahent.MiejscowoscOd
        Else
            mdiChild.txtOdbiorca.Text = mKontrahent.Nazwa
            mdiChild.txtUlO.Text = mKontrahent.Ulica
            mdiChild.txtKodPocztowyO.Text = mKontrahent.KodPoczt
            mdiChild.txtMiastoO.Text = mKontrahent.Miejscowosc

        End If

        mdiChild.MdiParent = Glo
        mdiChild.Show()


    End Sub

    ''' <summary>
    ''' Prints one envelope per selected grid row, using the stored printer, paper and margin
    ''' settings, and saves whatever the user changes in the dialogs.
    ''' </summary>
    Private Sub mnuKopertySer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuKopertySer.Click

        Dim zdania As String
        Dim i As Long

        Try
            ' Walks row indexes from 0 until IsSelected throws past the last row, and the empty
            ' Catch ends the loop. Ids are collected as ";id;id"; for example, selected rows with
            ' ids 5 and 9 give ";5;9".
            While True


                If Tabelka.IsSelected(i) Then

                    zdania = zdania & ";" & Val(Tabelka.Item(i, 0))
                End If
                i = i + 1
            End While

        Catch
        End Try

        ' Disposes the objects from the previous run. On the first run these fields are Nothing,
        ' and the empty Catch blocks absorb the resulting error.
        Try
            _PDoc.Dispose()
        Catch
        End Try
        Try
            pd.Dispose()
        Catch
        End Try
        Try
            pageSetup.Dispose()
        Catch

        End Try


        Try

            _PDoc = New Printing.PrintDocument()

            ' A stored printer name is used only when it is non-empty; otherwise the new document
            ' keeps the default printer.
            If mParametry.CzyJest("drukkop", idUzytkownik) <> "" Then
                _PDoc.PrinterSettings.PrinterName = mParametry.CzyJest("drukkop", idUzytkownik)
            End If

            _PDoc.DefaultPageSettings.Landscape = mParametry.CzyJest("drukkopertalandscape", idUzytkownik)
            ' The stored paper kind is matched against the printer's own paper sizes. If none
            ' matches, the default paper size stays.
            If mParametry.CzyJest("drukkopertaPaperSize", idUzytkownik) <> 0 Then

                For Each pr As System.Drawing.Printing.PaperSize In _PDoc.PrinterSettings.PaperSizes
                    If pr.Kind = mParametry.CzyJest("drukkopertaPaperSize", idUzytkownik) Then
                        _PDoc.DefaultPageSettings.PaperSize = pr
                        Exit For
                    End If

                Next

            End If

            pageSetup = New System.Windows.Forms.PageSetupDialog
            pageSetup.Document = _PDoc


            Dim marginsdiag As Printing.Margins
            Dim str As String

            ' Margins of a PrintDocument are in hundredths of an inch. A stored value that is
            ' empty or fails to convert falls back to 100.
            marginsdiag = New Printing.Margins

            str = mParametry.CzyJest("lewymarkop", idUzytkownik)
            Try
                If str <> "" Then
                    marginsdiag.Left = str

                Else
                    marginsdiag.Left = 100

                End If
            Catch

                marginsdiag.Left = 100

            End Try


            str = mParametry.CzyJest("prawymarkop", idUzytkownik)
            Try
                If str <> "" Then
                    marginsdiag.Right = str

                Else
                    marginsdiag.Right = 100

                End If
            Catch


                marginsdiag.Right = 100

            End Try

            str = mParametry.CzyJest("goramarkop", idUzytkownik)
            Try
                If str <> "" Then
                    marginsdiag.Top = str

                Else
                    marginsdiag.Top = 100

                End If
            Catch

                marginsdiag.Top = 100

            End Try


            str = mParametry.CzyJest("dolmarkop", idUzytkownik)
            Try
                If str <> "" Then
                    marginsdiag.Bottom = str

                Else
                    marginsdiag.Bottom = 100

                End If
            Catch

                marginsdiag.Bottom = 100

            End Try

            _PDoc.DefaultPageSettings.Margins = marginsdiag

            Dim dg As DialogResult
            ' When printer choice is on, the print dialog comes first and Cancel ends the run. The
            ' page setup then hides its printer button because the printer is already chosen.
            If WyborDrukarki = True Then

                Dim dlgDruk As PrintDialog
                dlgDruk = New PrintDialog
                dlgDruk.Document = _PDoc
                dlgDruk.AllowPrintToFile = False
                dg = dlgDruk.ShowDialog()


                If dg = Windows.Forms.DialogResult.Cancel Then
                    Return

                End If

                pageSetup.AllowPrinter = False
            End If
            Dim ds As DialogResult

            ' Cancelling page setup ends the run before any setting is saved or printed.
            ds = pageSetup.ShowDialog()
            If ds = Windows.Forms.DialogResult.Cancel Then
                Return
            End If


            marginsdiag = _PDoc.DefaultPageSettings.Margins
            ' Margins are saved as CLng(value / 3.94) * 10. For example, 100 gives CLng(25.38) =
            ' 25, stored as 250.
            mParametry.Zapisz("lewymarkop", CLng(marginsdiag.Left / 3.94) * 10, idUzytkownik)
            mParametry.Zapisz("prawymarkop", CLng(marginsdiag.Right / 3.94) * 10, idUzytkownik)
            mParametry.Zapisz("goramarkop", CLng(marginsdiag.Top / 3.94) * 10, idUzytkownik)
            mParametry.Zapisz("dolmarkop", CLng(marginsdiag.Bottom / 3.94) * 10, idUzytkownik)
            mParametry.Zapisz("drukkop", _PDoc.PrinterSettings.PrinterName, idUzytkownik)


            mParametry.Zapisz("drukkopertalandscape", _PDoc.DefaultPageSettings.Landscape, idUzytkownik)

            ' Printer name, orientation and paper kind are saved, so the next run starts from
            ' them.
            mParametry.Zapisz("drukkopertaPaperSize", _PDoc.DefaultPageSettings.PaperSize.Kind, idUzytkownik)


            Dim mKontrahent As cKontrahent = New cKontrahent(mBaza)

            Dim sk() As String
            Dim mId As Long
            sk = Split(zdania, ";")
            ' Starts at 1 because the leading ";" makes element 0 empty; ";5;9" splits into "",
            ' "5", "9".
            For i = 1 To sk.Length() - 1

                mId = Val(sk(i))
                mKontrahent.Id = mId
                mKontrahent.CzyJest()
                ' A customer with a non-empty Odbiorca gets its alternate recipient and address on
                ' the envelope; otherwise the name and main address are used, with Odbiorca2 left
                ' empty.
                If mKontrahent.Odbiorca <> "" Then
                    Odbiorca = mKontrahent.Odbiorca
                    Odbiorca2 = mKontrahent.Odbiorca2
                    Ulica = mKontrahent.UlicaOd
                    Kod = mKontrahent.KodPocztowyOd
                    Miasto = mKontrahent.MiejscowoscOd
                Else
                    Odbiorca = mKontrahent.Nazwa
                    Odbiorca2 = ""
                    Ulica = mKontrahent.Ulica
                    Kod = mKontrahent.KodPoczt
                    Miasto = mKontrahent.Miejscowosc
                End If
                If ds = Windows.Forms.DialogResult.OK Then

                    ' Each Print is its own job and raises BeginPrint, PrintPage and EndPrint, so
                    ' the fields set above are what this envelope shows.
                    _PDoc.Print()
                End If


            Next

        Catch thisException As Exception
            MsgBox(thisException.Message)
            ' After any error the stored printer name is cleared, so the next run uses the default
            ' printer.
            mParametry.Zapisz("drukkop", "", idUzytkownik)


        End Try

    End Sub

    ''' <summary>
    ''' One envelope per Print call, for the customer whose address the loop has just put in
    ''' Odbiorca, Odbiorca2, Ulica, Kod and Miasto: the company as sender in the top left corner, the
    ''' customer in the lower right quarter of the printable area in the larger font.
    ''' </summary>
    Private Sub _PDoc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles _PDoc.PrintPage
        ee = e
        ' MarginBounds is the area inside the margins; pageWidth and pageHeight are its size, not
        ' the paper's.
        leftMargin = e.MarginBounds.Left
        rightMargin = e.MarginBounds.Right
        topMargin = e.MarginBounds.Top
        bottomMargin = e.MarginBounds.Bottom
        pageWidth = e.MarginBounds.Width
        pageHeight = e.MarginBounds.Height
        bodyFontHeight = _bodySmallFont.GetHeight(e.Graphics)

        ' Company data is read again for every envelope.
        Dim mFirma As New cFirma(mBaza)
        mFirma.Odswierz()

        ' The sender block takes the left half of the width and five lines of the small font in
        ' height, starting at the top margin.
        ReportheaderR = New RectangleF(leftMargin, topMargin, pageWidth / 2, bodyFontHeight * 5)
        LeftText(e.Graphics, mFirma.Nazwa & vbLf & _
            mFirma.Ulica & vbLf & _
            mFirma.KodPoczt & " " & mFirma.Miejscowosc, _bodySmallFont, _defaultBrush, ReportheaderR)

        ' The recipient block fills the lower right quarter of the margin area. For example, with
        ' Left 100, Top 100, Width 800 and Height 400, it starts at (500, 300) and is 400 by 200.
        bodyR = New RectangleF(leftMargin + pageWidth / 2, topMargin + pageHeight / 2, pageWidth / 2, pageHeight / 2)
        LeftText(e.Graphics, Odbiorca & vbLf & Odbiorca2 & vbLf & _
            Ulica & vbLf & _
            Kod & " " & Miasto, _bigFont, _defaultBrush, bodyR)

        ' Each Print call yields exactly one page.
        e.HasMorePages = False
    End Sub

    ''' <summary>
    ''' Creates the fonts for one print job. Each Arial font falls back to "New Currier" if creating
    ''' it throws; the sizes are in world units of the page's Graphics.
    ''' </summary>
    Private Sub _PDoc_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles _PDoc.BeginPrint
        'setup the fonts to be used when printing

        Try
            _headerFont = New Font("Arial", 14, GraphicsUnit.World)
        Catch
            _headerFont = New Font("New Currier", 14, GraphicsUnit.World)
        End Try
        Try
            _bodyFont = New Font("Arial", 13, GraphicsUnit.World)
        Catch
            _bodyFont = New Font("New Currier", 13, GraphicsUnit.World)
        End Try

        Try
            _bodySmallFont = New Font("Arial", 11, GraphicsUnit.World)
        Catch
            _bodySmallFont = New Font("New Currier", 11, GraphicsUnit.World)
        End Try

        _tabelkaFont = New Font("New Currier", 11, GraphicsUnit.World)

        Try
            _SmallFont = New Font("Arial", 8, GraphicsUnit.World)
        Catch
            _SmallFont = New Font("New Currier", 8, GraphicsUnit.World)
        End Try


        Try
            _bigFont = New Font("Arial", 16, GraphicsUnit.World)

        Catch
            _bigFont = New Font("New Currier", 16, GraphicsUnit.World)

        End Try

        Try
            _Font = New Font("Arial", 14, GraphicsUnit.World)
        Catch
            _Font = New Font("New Currier", 14, GraphicsUnit.World)
        End Try

    End Sub
    ''' <summary>
    ''' Runs once per Print call, after the page, and releases the fonts listed below; BeginPrint
    ''' creates them again for the next call.
    ''' </summary>
    Private Sub _PDoc_EndPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles _PDoc.EndPrint
        ' dispose of the Font object
        _headerFont.Dispose()
        _bodyFont.Dispose()
        _bodySmallFont.Dispose()
        _tabelkaFont.Dispose()
        _SmallFont.Dispose()

    End Sub
    Private Function getCurrentY(ByVal currentLine As Long, ByVal topMargin As Decimal, ByVal fontHeight As Decimal) As Decimal
        ' Function returns the exact Y position, given a line
        ' number, top margin and the font height
        Return topMargin + (currentLine * fontHeight)

    End Function

    ''' <summary>
    ''' Draws the text centred both horizontally and vertically inside rect.
    ''' </summary>
    Private Sub centerText(ByVal g As System.Drawing.Graphics, ByVal t As String, ByVal f As Font, ByVal b As Brush, ByVal rect As RectangleF)
        Dim sf As New StringFormat
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center

        g.DrawString(t, f, b, rect, sf)
    End Sub


    ''' <summary>
    ''' Draws from the top-left of rect. DrawString wraps long lines inside the rectangle, and text
    ''' that does not fit is clipped.
    ''' </summary>
    Friend Sub LeftText(ByVal g As System.Drawing.Graphics, ByVal t As String, ByVal f As Font, ByVal b As Brush, ByVal rect As RectangleF)
        Dim sf As New StringFormat
        sf.Alignment = StringAlignment.Near
        sf.LineAlignment = StringAlignment.Near

        g.DrawString(t, f, b, rect, sf)
    End Sub
    ''' <summary>
    ''' Opens the sales list for the selected customer as a child of Glo, passing its id as Long.
    ''' </summary>
    Private Sub btZestawienie_Click(ByVal sender As System.Object, _
                               ByVal e As System.EventArgs) Handles btZestawienie.Click
        If Tabelka.CurrentRowIndex < 0 Then
            Return
        End If

        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then
            Return
        End If

        Dim mdiChild As New frmListaKontrahentSprzedaz(mBaza, CLng(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))), Glo)
        mdiChild.MdiParent = Glo
        mdiChild.Show()
    End Sub

    ''' <summary>
    ''' Opens sales for the selected customer. When the id reads as 0 the user is told that no
    ''' customer is chosen.
    ''' </summary>
    Private Sub menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuSKontrahenta.Click

        If Tabelka.CurrentRowIndex < 0 Then
            Return
        End If

        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then
            MsgBox("Nie wybrano kontrahenta")
            Return
        End If

        Dim mdiChild1 As frmWSprzedazKontrahenta
        mdiChild1 = New frmWSprzedazKontrahenta(mBaza, Glo, CLng(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))))

        mdiChild1.MdiParent = _MDI
        mdiChild1.Show()

    End Sub

    ''' <summary>
    ''' The pressed image is shown while the mouse button is down and the normal one on release; the
    ''' same pair is used for each toolbar button below.
    ''' </summary>
    Private Sub btDodaj_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btDodaj.MouseDown
        btDodaj.Image = My.Resources.icon_dodaj2

    End Sub

    Private Sub btDodaj_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btDodaj.MouseUp
        btDodaj.Image = My.Resources.icon_dodaj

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

    Private Sub btUzyj_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btUzyj.MouseDown
        btUzyj.Image = My.Resources.icon_uzyj2

    End Sub

    Private Sub btUzyj_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btUzyj.MouseUp
        btUzyj.Image = My.Resources.icon_uzyj

    End Sub

    Private Sub btZestawienie_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btZestawienie.MouseDown
        btZestawienie.Image = My.Resources.icon_raport2

    End Sub

    Private Sub btZestawienie_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btZestawienie.MouseUp
        btZestawienie.Image = My.Resources.icon_raport

    End Sub

    Private Sub btWydruki_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btWydruki.MouseDown
        btWydruki.Image = My.Resources.icon_drukuj2

    End Sub

    Private Sub btWydruki_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btWydruki.MouseUp
        btWydruki.Image = My.Resources.icon_drukuj

    End Sub


    ''' <summary>
    ''' Opens the dispatch confirmation form for the current row, filled the same way as the
    ''' single-envelope form: main address in the visible fields.
    ''' </summary>
    Private Sub mnuNadanie_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNadanie.Click

        If Tabelka.CurrentRowIndex < 0 Then
            Return
        End If

        Dim mdiChild As New frmPotwierdzenieNadania(mBaza, Glo)
        Dim mKontrahent As cKontrahent = New cKontrahent(mBaza)

        mKontrahent.Id = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
        mKontrahent.CzyJest()

        mdiChild.Odbiorca = mKontrahent.Odbiorca
        mdiChild.Odbiorca2 = mKontrahent.Odbiorca2
        mdiChild.UlicaOd = mKontrahent.UlicaOd
        mdiChild.KodPocztowyOd = mKontrahent.KodPocztowyOd
        mdiChild.MiejscowoscOd = mKontrahent.MiejscowoscOd
        mdiChild.Kontrahent = mKontrahent.Nazwa
        mdiChild.Ulica = mKontrahent.Ulica
        mdiChild.KodPocztowy = mKontrahent.KodPoczt
        mdiChild.Miejscowosc = mKontrahent.Miejscowosc


        mdiChild.txtOdbiorca.Text = mKontrahent.Nazwa
        mdiChild.txtUlO.Text = mKontrahent.Ulica
        mdiChild.txtKodPocztowyO.Text = mKontrahent.KodPoczt
        mdiChild.txtMiastoO.Text = mKontrahent.Miejscowosc

        mdiChild.MdiParent = Glo
        mdiChild.Show()


    End Sub

    ''' <summary>
    ''' Opens a turnover chart for the selected customer, under the same id checks as the other
    ''' per-customer menus.
    ''' </summary>
    Private Sub menuWykresObrotowKontahenta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuWykresObrotowKontahenta.Click

        If Tabelka.CurrentRowIndex < 0 Then
            Return
        End If

        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then
            MsgBox("Nie wybrano kontrahenta")
            Return
        End If

        Dim mdiChild1 As frmWDObrotyKlientow
        mdiChild1 = New frmWDObrotyKlientow(mBaza, Glo, CLng(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))))

        mdiChild1.MdiParent = _MDI
        mdiChild1.Show()

    End Sub

    Private Sub menuWykreskolowyobrotow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuWykreskolowyobrotow.Click

        If Tabelka.CurrentRowIndex < 0 Then
            Return
        End If

        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then
            MsgBox("Nie wybrano kontrahenta")
            Return
        End If

        Dim mdiChild1 As frmWDObrotyKlientowKolowy
        mdiChild1 = New frmWDObrotyKlientowKolowy(mBaza, Glo, CLng(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))))

        mdiChild1.MdiParent = _MDI
        mdiChild1.Show()

    End Sub

    ''' <summary>
    ''' Opens the goods form for the selected customer with last argument 0.
    ''' </summary>
    Private Sub mnuSprzedazTowarow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSprzedazTowarow.Click

        If Tabelka.CurrentRowIndex < 0 Then

            Return
        End If

        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then
            MsgBox("Nie wybrano kontrahenta")
            Return
        End If

        Dim mdiChild1 As frmWSprzedazTowarowKontrahenta
        mdiChild1 = New frmWSprzedazTowarowKontrahenta(mBaza, Glo, CLng(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))), 0)

        mdiChild1.MdiParent = _MDI
        mdiChild1.Show()
    End Sub

    ''' <summary>
    ''' Same form as mnuSprzedazTowarow_Click, differing only in the last argument, 1 instead of 0.
    ''' </summary>
    Private Sub mnuZakupTowarow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuZakupTowarow.Click

        If Tabelka.CurrentRowIndex < 0 Then
            Return
        End If

        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then
            MsgBox("Nie wybrano kontrahenta")
            Return
        End If

        Dim mdiChild1 As frmWSprzedazTowarowKontrahenta
        mdiChild1 = New frmWSprzedazTowarowKontrahenta(mBaza, Glo, CLng(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))), 1)

        mdiChild1.MdiParent = _MDI
        mdiChild1.Show()
    End Sub


    ''' <summary>
    ''' Needs no selected row: it passes the last search phrase.
    ''' </summary>
    Private Sub mnuNieRozliczoneZakupy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNieRozliczoneZakupy.Click

        Dim test As frmWNieRozliczoneZakupy
        test = New frmWNieRozliczoneZakupy(mBaza, Glo, mSzukana2)


        test.MdiParent = _MDI
        test.Show()

    End Sub

    ''' <summary>
    ''' Also works without a selected row and receives the last search phrase.
    ''' </summary>
    Private Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNieRozliczonaSprzedaz.Click
        Dim test As frmWNieRozliczonaKontrahentom
        test = New frmWNieRozliczonaKontrahentom(mBaza, Glo, mSzukana2)


        test.MdiParent = _MDI
        test.Show()

    End Sub

    ''' <summary>
    ''' Converts the id with CInt rather than CLng, unlike the other per-customer menus, and passes
    ''' 0 as the last argument.
    ''' </summary>
    Private Sub mnuNieRozliczonaSprzedazDlaKontrahenta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNieRozliczonaSprzedazDlaKontrahenta.Click

        If Tabelka.CurrentRowIndex < 0 Then
            Return
        End If

        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then
            MsgBox("Nie wybrano kontrahenta")
            Return
        End If


        Dim test As frmWNieRozliczonaKontrahenta
        test = New frmWNieRozliczonaKontrahenta(mBaza, Glo, CInt(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))), 0)


        test.MdiParent = _MDI

        test.Show()

    End Sub

    ''' <summary>
    ''' Same form as the handler above, with last argument 1 instead of 0.
    ''' </summary>
    Private Sub mnuNieRozliczoneZakupyOdDostawcy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNieRozliczoneZakupyOdDostawcy.Click
        If Tabelka.CurrentRowIndex < 0 Then
            Return
        End If

        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then
            MsgBox("Nie wybrano kontrahenta")
            Return
        End If


        Dim test As frmWNieRozliczonaKontrahenta
        test = New frmWNieRozliczonaKontrahenta(mBaza, Glo, CInt(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))), 1)


        test.MdiParent = _MDI
        test.Show()

    End Sub
End Class
