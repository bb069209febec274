' Shows the sales lines recorded for one counterparty in a read-only grid, with a menu that opens
' price-list and product-sales windows. The constructor stores the counterparty id and the object
' whose conect member supplies the ADO connection. It then runs NoweDane to fill the single
' DataSet table "Customers" and bind it, and StylTabeli to lay out the six columns. Column widths
' and window position and size are kept as per-user settings in mParametry under fixed keys. They
' are read in StylTabeli and on Load, and written back on Closed.
Imports ADODB
Imports System.Data.OleDb

Public Class frmListaKontrahentSprzedaz

    Private mBaza As cBaza
    Private mTowar As frmTowar
    Private mSzukana As String
    ''' <summary>
    ''' Holds one table, "Customers", which NoweDane clears and refills on every load or refresh.
    ''' </summary>
    Private myDataSet As DataSet
    Private m_Id As Long
    Private Glo As Object

    ''' <summary>
    ''' Counterparty id used as the filter in NoweDane; setting it does not reload the grid, so call
    ''' Odswierz afterwards.
    ''' </summary>
    Public Property mId_() As Long
        Get
            mId_ = m_Id
        End Get
        Set(ByVal Value As Long)

            m_Id = Value
        End Set
    End Property

    ''' <summary>
    ''' m_Id and Glo are assigned, and myDataSet created, before NoweDane runs, because the query
    ''' reads mId_ and Glo.conect and the result is filled into myDataSet.
    ''' </summary>
    Public Sub New(ByVal baza As cBaza, ByVal id As Long, ByVal gl As Object)
        MyBase.New()

        mBaza = baza
        m_Id = id
        Glo = gl
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        myDataSet = New DataSet("myDataSet")
        NoweDane()
        StylTabeli()
        KeyPreview = True
        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Columns are added in a fixed order (Data, Nazwa Towaru, Wartość netto, Ilość, Cena jed., Nr
    ''' dok), so index n always pairs with key ltksn; reordering them would apply saved widths to
    ''' the wrong columns.
    ''' </summary>
    Private Sub StylTabeli()
        Dim sksiazka0 As New DataGridTableStyle
        Dim KolDok As New DataGridLabelColumn
        Dim KolOpis As New DataGridLabelColumn
        Dim KolNetto As New DataGridLabelColumn
        Dim KolVAT As New DataGridLabelColumn
        Dim KolBrutto As New DataGridLabelColumn
        Dim KolData As New DataGridLabelColumn
        ' Must equal the table name used in Fill and SetDataBinding, or the grid ignores this
        ' style.
        sksiazka0.MappingName = "Customers"
        If KolowanieTabeli = True Then sksiazka0.AlternatingBackColor = Color.LightGray
        sksiazka0.ReadOnly = True
        sksiazka0.RowHeadersVisible = False

        KolData.MappingName = "sprz"
        KolData.HeaderText = "Data"
        KolData.Width = 70
        sksiazka0.GridColumnStyles.Add(KolData)

        KolDok.MappingName = "nazwa"
        KolDok.HeaderText = "Nazwa Towaru"
        KolDok.Width = 180
        KolDok.NullText = ""
        sksiazka0.GridColumnStyles.Add(KolDok)


        KolNetto.MappingName = "Netto"
        KolNetto.HeaderText = "Wartość netto"
        KolNetto.Alignment = HorizontalAlignment.Right
        KolNetto.Width = 80
        KolNetto.NullText = ""
        sksiazka0.GridColumnStyles.Add(KolNetto)

        KolVAT.MappingName = "ilosc"
        KolVAT.HeaderText = "Ilość"
        KolVAT.Alignment = HorizontalAlignment.Right
        KolVAT.Width = 40
        KolVAT.NullText = ""
        sksiazka0.GridColumnStyles.Add(KolVAT)


        Dim kolcena As New DataGridLabelColumn
        kolcena.MappingName = "cena"
        kolcena.HeaderText = "Cena jed."
        kolcena.Alignment = HorizontalAlignment.Right
        kolcena.Width = 80
        ' Custom format: 12.5 shows as "12.5" and 3 as "3".
        kolcena.Format = "#.##"
        kolcena.NullText = ""
        sksiazka0.GridColumnStyles.Add(kolcena)

        KolBrutto.MappingName = "nazwad"
        KolBrutto.HeaderText = "Nr dok"
        KolBrutto.Width = 70
        KolBrutto.NullText = ""
        sksiazka0.GridColumnStyles.Add(KolBrutto)

        ' Clearing first lets Odswierz call this again, since a second style with the same mapping
        ' name cannot be added.
        Tabelka.TableStyles.Clear()
        Tabelka.TableStyles.Add(sksiazka0)

        ' A stored width replaces the default above only when it is greater than zero.
        If mParametry.CzyJest("ltks0", idUzytkownik) > 0 Then Tabelka.TableStyles(0).GridColumnStyles(0).Width = mParametry.CzyJest("ltks0", idUzytkownik)
        If mParametry.CzyJest("ltks1", idUzytkownik) > 0 Then Tabelka.TableStyles(0).GridColumnStyles(1).Width = mParametry.CzyJest("ltks1", idUzytkownik)
        If mParametry.CzyJest("ltks2", idUzytkownik) > 0 Then Tabelka.TableStyles(0).GridColumnStyles(2).Width = mParametry.CzyJest("ltks2", idUzytkownik)

        If mParametry.CzyJest("ltks3", idUzytkownik) > 0 Then Tabelka.TableStyles(0).GridColumnStyles(3).Width = mParametry.CzyJest("ltks3", idUzytkownik)
        If mParametry.CzyJest("ltks4", idUzytkownik) > 0 Then Tabelka.TableStyles(0).GridColumnStyles(4).Width = mParametry.CzyJest("ltks4", idUzytkownik)
        If mParametry.CzyJest("ltks5", idUzytkownik) > 0 Then Tabelka.TableStyles(0).GridColumnStyles(5).Width = mParametry.CzyJest("ltks5", idUzytkownik)

    End Sub

    'buduje rekordset z zapytania sql
    Sub NoweDane()

        ' Joins line items (Dane) to their document headers (Dok) and keeps documents of this
        ' counterparty whose type has finanse=1 and rodzaj=0. Newest line comes first by dane.id.
        ' cena is derived per line, e.g. netto 100 and ilosc 4 give 25. A forward-only read-only
        ' cursor is enough because Fill reads it once.
        Dim rs As New ADODB.Recordset
        Dim DataAdapter2 As New OleDbDataAdapter
        rs.Open("SELECT Dane.nazwa, Dane.netto, dok.sprz, Dok.nazwa AS nazwad, Dane.ilosc, dok.nazwak, " & _
        " dok.miasto as miejscowosc, dok.kod as kodpoczt, dok.nip, (dane.netto/dane.ilosc) as cena " & _
                " FROM (Dane INNER JOIN Dok ON Dane.nrdok = Dok.id) " & _
                " where dok.typ in (select id from typdok where finanse=1 " & _
                " and rodzaj=0) and dok.idkontr= " & mId_ & _
        " order by dane.id desc", Glo.conect, _
                                ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
        Try
            ' Empties the previous rows so a refresh does not append to old results; any error
            ' here is ignored.
            myDataSet.Clear()
        Catch
        End Try
        Try
            ' Failures are reported in a message box and skip the rebinding.
            DataAdapter2.Fill(myDataSet, rs, "Customers")
            Tabelka.Focus()
            Tabelka.SetDataBinding(myDataSet, "Customers")
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Reloads the data for the current mId_ and rebuilds the column style.
    ''' </summary>
    Sub Odswierz()
        NoweDane()
        StylTabeli()
    End Sub

    Private Sub Tabelka_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tabelka.CurrentCellChanged
        ' Highlights the whole row holding the current cell.
        Tabelka.Select(Tabelka.CurrentRowIndex)
    End Sub

    'Wyświetla menu z wyborem wydruków
    Private Sub btWydruki_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btWydruki.Click
        Dim point As New Point(0, 20)
        ' Opens the menu 20 pixels below the top-left corner of the clicked button.
        ContextMenu1.Show(sender, point)
    End Sub

    'Wyświetla Cennik
    Private Sub mnuCennik_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCennik.Click
        Dim okno As New frmWCennik(mBaza, Me, Glo)
        okno.MdiParent = _MDI
        okno.Show()
    End Sub

    'Wyświetla Sprzedaż Towarów
    Private Sub mnuSprzedaz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSprzedaz.Click
        Dim okno As New frmWSprzedazTowarow(mBaza, Glo, mSzukana, 0L)
        okno.MdiParent = _MDI
        okno.Show()
    End Sub

    Private Sub Tabelka_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Tabelka.KeyUp
        ' Nothing to navigate before the first successful fill.
        If myDataSet.Tables.Count < 1 Then Exit Sub
        Select Case e.KeyCode
            Case Keys.Up
                ' On the first or last row, Up or Down leaves the current cell unchanged, so the
                ' row is selected again here to keep it highlighted.
                If Tabelka.CurrentRowIndex = 0 Then
                    Tabelka.Select(0)
                End If
            Case Keys.Down
                If Tabelka.CurrentRowIndex = myDataSet.Tables(0).Rows.Count - 1 Then
                    Tabelka.Select(myDataSet.Tables(0).Rows.Count - 1)
                End If
            Case Else
        End Select
    End Sub

    Private Sub Tabelka_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles Tabelka.Navigate

    End Sub

    Private Sub frmListaTowarow_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' Settings are saved only in the normal window state, so a maximized or minimized size
        ' does not overwrite the stored geometry.
        If Me.WindowState = FormWindowState.Normal Then
            With Me
                mParametry.Zapisz("heightLTks", .Height, idUzytkownik)
                mParametry.Zapisz("widthLTks", .Width, idUzytkownik)
                mParametry.Zapisz("leftLTks", .Left, idUzytkownik)
                mParametry.Zapisz("topLTks", .Top, idUzytkownik)
            End With
            ' Same keys and column indices that StylTabeli reads back.
            mParametry.Zapisz("ltks0", Tabelka.TableStyles(0).GridColumnStyles(0).Width, idUzytkownik)
            mParametry.Zapisz("ltks1", Tabelka.TableStyles(0).GridColumnStyles(1).Width, idUzytkownik)
            mParametry.Zapisz("ltks2", Tabelka.TableStyles(0).GridColumnStyles(2).Width, idUzytkownik)
            mParametry.Zapisz("ltks3", Tabelka.TableStyles(0).GridColumnStyles(3).Width, idUzytkownik)
            mParametry.Zapisz("ltks4", Tabelka.TableStyles(0).GridColumnStyles(4).Width, idUzytkownik)
            mParametry.Zapisz("ltks5", Tabelka.TableStyles(0).GridColumnStyles(5).Width, idUzytkownik)

        End If

    End Sub

    Private Sub frmListaKontrahentSprzedaz_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With Me
            ' Each stored value is applied only when it is greater than zero.
            If mParametry.CzyJest("heightLTks", idUzytkownik) > 0 Then .Height = mParametry.CzyJest("heightLTks", idUzytkownik)
            If mParametry.CzyJest("widthLTks", idUzytkownik) > 0 Then .Width = mParametry.CzyJest("widthLTks", idUzytkownik)
            If mParametry.CzyJest("leftLTks", idUzytkownik) > 0 Then .Left = mParametry.CzyJest("leftLTks", idUzytkownik)
            If mParametry.CzyJest("topLTks", idUzytkownik) > 0 Then .Top = mParametry.CzyJest("topLTks", idUzytkownik)
            ' Sizes that are too small fall back to defaults: a width of 200 or less becomes 600,
            ' and a height of 50 or less becomes 500.
            If Me.Width <= 200 Then .Width = 600
            If Me.Height <= 50 Then .Height = 500
        End With
    End Sub

    Private Sub btWyjscie_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btWyjscie.Click
        ' Closing raises the Closed handler, which saves the window and column settings.
        Me.Close()
    End Sub
End Class
