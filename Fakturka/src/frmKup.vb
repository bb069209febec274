' Shows a purchase dialog whose button caption and the page its click opens both depend on how
' many days ago the date read from the database lies. The load handler and the click handler run
' the same date test, so the caption describes the offer the click opens. The click opens the page
' with xdg-open and then closes the form.
Imports System.Windows.Forms
Public Class frmKup
    Dim mBaza As cBaza

    Public Sub New(ByVal baza As cBaza)
        mBaza = baza
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btZamknij.Click
        Me.Close()
    End Sub

    Private Sub btKup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btKup.Click

        Dim DZIS_MINUS30 As Date
        Dim DZIS As Date = Now.Date
        DZIS_MINUS30 = DZIS.AddDays(-30)
        Dim DZIS_MINUS40 As Date = DZIS.AddDays(-40)
        Dim DZIS_MINUS50 As Date = DZIS.AddDays(-50)
        Dim Data_wyst As Date

        Data_wyst = mBaza.Wartosc("wyst", "dok", "")
        ' A zero Date, meaning no stored date, is replaced by today and so falls to the Else
        ' branch.
        If Data_wyst = "#12:00:00 AM#" Then Data_wyst = Now.Date

        ' A date exactly 40 or 50 days back gets the first branch. One 45 days back passes the
        ' ElseIf, whose inequality checks repeat what the first test already ruled out. One 10
        ' days back reaches Else.
        If DZIS_MINUS40 = Data_wyst Or DZIS_MINUS50 = (Data_wyst) Then
            Dim pro As Process
            pro = Process.Start("xdg-open", "http://www.invoice-shop.example/?id_str=7&kluczrabatowy=m2dmf3")
        ElseIf (Data_wyst < DZIS_MINUS30) And Not DZIS_MINUS40 = Data_wyst And Not DZIS_MINUS50 = (Data_wyst) Then '30 dniowy okres minął
            Dim pro As Process
            pro = Process.Start("xdg-open", "http://www.invoice-shop.example/?id_str=7&kluczrabatowy=mfjnhy83ks")
        Else
            Dim pro As Process
            pro = Process.Start("xdg-open", "http://www.invoice-shop.example/kup_program,7.html")
        End If
        Me.Close()

    End Sub

    ''' <summary>
    ''' Must keep the same thresholds as btKup_Click, or the caption will promise a different offer
    ''' than the click opens.
    ''' </summary>
    Private Sub frmKup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim DZIS_MINUS30 As Date
        Dim DZIS As Date = Now.Date
        DZIS_MINUS30 = DZIS.AddDays(-30)
        Dim DZIS_MINUS40 As Date = DZIS.AddDays(-40)
        Dim DZIS_MINUS50 As Date = DZIS.AddDays(-50)
        Dim Data_wyst As Date

        Data_wyst = mBaza.Wartosc("wyst", "dok", "")
        If Data_wyst = "#12:00:00 AM#" Then Data_wyst = Now.Date

        If DZIS_MINUS40 = Data_wyst Or DZIS_MINUS50 = (Data_wyst) Then
            btKup.Text = "Zamów tylko dziś a otrzymasz 30 % rabatu na wersję Pro"
        ElseIf (Data_wyst < DZIS_MINUS30) And Not DZIS_MINUS40 = Data_wyst And Not DZIS_MINUS50 = (Data_wyst) Then '30 dniowy okres minął
            btKup.Text = "Zamów teraz a otrzymasz 20 % rabatu na wersję Pro"
        Else
            btKup.Text = "Zamów program"
        End If


    End Sub

    Private Sub RichTextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RichTextBox1.TextChanged

    End Sub

End Class
