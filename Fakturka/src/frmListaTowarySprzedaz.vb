' Shows every sale line of one goods item in a read-only grid. The constructor builds the form,
' creates myDataSet, then calls NoweDane and StylTabeli in that order. NoweDane runs a
' parameterised ADODB query over the connection held in Glo, copies the recordset into the
' "Customers" table of myDataSet and binds Tabelka to that table. StylTabeli gives the table six
' label columns whose mapping names match the query's fields. The Load and Closed handlers restore
' and save the window bounds and column widths through mParametry, using keys shared with
' StylTabeli.
Imports ADODB
Imports System.Data.OleDb

''' <summary>
''' Lists every sale of the goods item whose id is held in m_Id, newest line first, with the
''' customer and document of each sale. Window size, position and column widths are read from and
''' saved to mParametry per user (idUzytkownik).
''' </summary>
Public Class frmListaTowarySprzedaz

    Private mBaza As cBaza
    Private myDataSet As DataSet
    ''' <summary>
    ''' Goods id bound as the query's only parameter, passed as adInteger.
    ''' </summary>
    Private m_Id As Long
    ''' <summary>
    ''' Late-bound holder of the open ADODB connection, read only through its conect member.
    ''' </summary>
    Private Glo As Object

    Public Sub New(ByVal baza As cBaza, ByVal id As Long, ByVal gl As Object)
        MyBase.New()

        mBaza = baza
        m_Id = id
        Glo = gl
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        myDataSet = New DataSet("myDataSet")
        ' NoweDane fills myDataSet, so the DataSet must exist before it runs; StylTabeli then sets
        ' up the columns and restores their saved widths.
        NoweDane()
        StylTabeli()

    End Sub

    Private Sub StylTabeli()
        Dim sksiazka0 As New DataGridTableStyle
        Dim KolData As New DataGridLabelColumn
        Dim KolKontrahent As New DataGridLabelColumn
        Dim KolNetto As New DataGridLabelColumn
        Dim KolIlosc As New DataGridLabelColumn
        Dim KolCena As New DataGridLabelColumn
        Dim KolDok As New DataGridLabelColumn
        ' Must match the table name passed to Fill and SetDataBinding in NoweDane.
        sksiazka0.MappingName = "Customers"
        ' Alternate rows are shaded only when the global KolowanieTabeli is set.
        If KolowanieTabeli = True Then sksiazka0.AlternatingBackColor = Color.LightGray
        sksiazka0.ReadOnly = True
        sksiazka0.RowHeadersVisible = False

        KolData.MappingName = "sprz"
        KolData.HeaderText = "Data"
        KolData.Width = 70
        sksiazka0.GridColumnStyles.Add(KolData)

        KolKontrahent.MappingName = "nazwak"
        KolKontrahent.HeaderText = "Kontrahent"
        KolKontrahent.Width = 180
        KolKontrahent.NullText = ""
        sksiazka0.GridColumnStyles.Add(KolKontrahent)

        KolNetto.MappingName = "Netto"
        KolNetto.HeaderText = "Wartość netto"
        KolNetto.Alignment = HorizontalAlignment.Right
        KolNetto.Width = 80
        KolNetto.NullText = ""
        sksiazka0.GridColumnStyles.Add(KolNetto)

        KolIlosc.MappingName = "ilosc"
        KolIlosc.HeaderText = "Ilość"
        KolIlosc.Alignment = HorizontalAlignment.Right
        KolIlosc.Width = 40
        KolIlosc.NullText = ""
        sksiazka0.GridColumnStyles.Add(KolIlosc)

        KolCena.MappingName = "cena"
        KolCena.HeaderText = "Cena jed."
        KolCena.Alignment = HorizontalAlignment.Right
        KolCena.Width = 80
        ' The price is netto / ilosc, so it can carry many decimals. "#.##" rounds it to two and
        ' drops trailing zeros: 12.345 gives "12.35", 12.5 gives "12.5" and 0.5 gives ".5".
        KolCena.Format = "#.##"
        KolCena.NullText = ""
        sksiazka0.GridColumnStyles.Add(KolCena)

        KolDok.MappingName = "nazwad"
        KolDok.HeaderText = "Nr dok"
        KolDok.Width = 70
        KolDok.NullText = ""
        sksiazka0.GridColumnStyles.Add(KolDok)

        Tabelka.TableStyles.Clear()
        Tabelka.TableStyles.Add(sksiazka0)

        ' The indexes 0 to 5 follow the order of the Add calls above. A missing or zero value
        ' keeps the default width.
        If mParametry.CzyJest("ltts0", idUzytkownik) > 0 Then Tabelka.TableStyles(0).GridColumnStyles(0).Width = mParametry.CzyJest("ltts0", idUzytkownik)
        If mParametry.CzyJest("ltts1", idUzytkownik) > 0 Then Tabelka.TableStyles(0).GridColumnStyles(1).Width = mParametry.CzyJest("ltts1", idUzytkownik)
        If mParametry.CzyJest("ltts2", idUzytkownik) > 0 Then Tabelka.TableStyles(0).GridColumnStyles(2).Width = mParametry.CzyJest("ltts2", idUzytkownik)
        If mParametry.CzyJest("ltts3", idUzytkownik) > 0 Then Tabelka.TableStyles(0).GridColumnStyles(3).Width = mParametry.CzyJest("ltts3", idUzytkownik)
        If mParametry.CzyJest("ltts4", idUzytkownik) > 0 Then Tabelka.TableStyles(0).GridColumnStyles(4).Width = mParametry.CzyJest("ltts4", idUzytkownik)
        If mParametry.CzyJest("ltts5", idUzytkownik) > 0 Then Tabelka.TableStyles(0).GridColumnStyles(5).Width = mParametry.CzyJest("ltts5", idUzytkownik)

    End Sub

    'buduje rekordset z zapytania sql
    Sub NoweDane()

        Dim rs As ADODB.Recordset
        Dim DataAdapter2 As New OleDbDataAdapter
        Dim cmd As New ADODB.Command
        ' Only documents whose type has finanse=1 and rodzaj=0 are counted. The goods id is
        ' passed as a parameter.
        cmd.ActiveConnection = Glo.conect
        ' Joins each sale line (Dane) to its document (Dok) through nrdok. The price column is
        ' computed for each line, not stored.
        cmd.CommandText = "SELECT Dane.nazwa, Dane.netto, dok.sprz, Dok.nazwa AS nazwad, Dane.ilosc, dok.nazwak, " & _
                " (dane.netto/dane.ilosc) as cena " & _
                " FROM (Dane INNER JOIN Dok ON Dane.nrdok = Dok.id) " & _
                " where dok.typ in (select id from typdok where finanse=1 " & _
                " and rodzaj=0) and dane.idtow = ? " & _
                " order by dane.id desc"
        ' ADODB binds ? markers by position, so this single parameter fills the one ? in the WHERE
        ' clause. The name "idtow" is only a label.
        cmd.Parameters.Append(cmd.CreateParameter("idtow", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, , m_Id))
        ' Execute runs outside the Try blocks, so a query error reaches the constructor.
        rs = cmd.Execute()
        Try
            myDataSet.Clear()
        Catch
        End Try
        Try
            ' OleDbDataAdapter.Fill accepts an ADO Recordset and copies its rows into the
            ' "Customers" table. An error here is swallowed and leaves the grid empty or unbound.
            DataAdapter2.Fill(myDataSet, rs, "Customers")
            Tabelka.Focus()
            Tabelka.SetDataBinding(myDataSet, "Customers")
        Catch
        End Try

    End Sub

    Private Sub Tabelka_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tabelka.CurrentCellChanged
        ' Selects the whole current row each time the current cell moves, so the grid shows one
        ' highlighted row.
        Tabelka.Select(Tabelka.CurrentRowIndex)
    End Sub

    Private Sub frmListaTowarySprzedaz_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' Size and position are saved only in the normal state.
        If Me.WindowState = FormWindowState.Normal Then
            With Me
                mParametry.Zapisz("heightLTts", .Height, idUzytkownik)
                mParametry.Zapisz("widthLTts", .Width, idUzytkownik)
                mParametry.Zapisz("leftLTts", .Left, idUzytkownik)
                mParametry.Zapisz("topLTts", .Top, idUzytkownik)
            End With
            ' Widths are saved under the same ltts keys and column indexes that StylTabeli reads
            ' back.
            mParametry.Zapisz("ltts0", Tabelka.TableStyles(0).GridColumnStyles(0).Width, idUzytkownik)
            mParametry.Zapisz("ltts1", Tabelka.TableStyles(0).GridColumnStyles(1).Width, idUzytkownik)
            mParametry.Zapisz("ltts2", Tabelka.TableStyles(0).GridColumnStyles(2).Width, idUzytkownik)
            mParametry.Zapisz("ltts3", Tabelka.TableStyles(0).GridColumnStyles(3).Width, idUzytkownik)
            mParametry.Zapisz("ltts4", Tabelka.TableStyles(0).GridColumnStyles(4).Width, idUzytkownik)
            mParametry.Zapisz("ltts5", Tabelka.TableStyles(0).GridColumnStyles(5).Width, idUzytkownik)
        End If
    End Sub

    Private Sub frmListaTowarySprzedaz_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With Me
            ' A stored value is applied only when it is above zero. A missing setting, or a left
            ' or top of exactly 0, therefore keeps the current value.
            If mParametry.CzyJest("heightLTts", idUzytkownik) > 0 Then .Height = mParametry.CzyJest("heightLTts", idUzytkownik)
            If mParametry.CzyJest("widthLTts", idUzytkownik) > 0 Then .Width = mParametry.CzyJest("widthLTts", idUzytkownik)
            If mParametry.CzyJest("leftLTts", idUzytkownik) > 0 Then .Left = mParametry.CzyJest("leftLTts", idUzytkownik)
            If mParametry.CzyJest("topLTts", idUzytkownik) > 0 Then .Top = mParametry.CzyJest("topLTts", idUzytkownik)
            ' Minimums are applied after restoring: a saved width of 150 becomes 600 and a height
            ' of 40 becomes 500.
            If Me.Width <= 200 Then .Width = 600
            If Me.Height <= 50 Then .Height = 500
        End With
    End Sub

    Private Sub btWyjscie_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btWyjscie.Click
        Me.Close()
    End Sub
End Class
