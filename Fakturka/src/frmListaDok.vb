' Declares part of a Windows Forms window that combines a database object, a DataSet, a grid, a
' tree view, a search text box, buttons, context menus and a timer with printing objects from
' System.Drawing.Printing: a print document, preview, page setup and print dialogs, fonts,
' brushes, a pen and page size values. The constructor stores the database object and a second
' untyped object and creates the DataSet. Only then does it build the controls and call NoweDane
' and StylTabeli, so all of these are already set when those calls run. Counters, Decimal arrays,
' flags and strings are kept as form fields rather than locals, so every method of the class
' shares the same values between calls.
Imports System.Drawing.Printing
Imports System.Data.OleDb
Imports PoleTekstowe
Imports System.Threading

Partial Public Class frmListaDok
    Inherits System.Windows.Forms.Form


    Private mDokHand As frmDokHand
    Private mBaza As cBaza
    Private Sz As Boolean
    ''' <summary>
    ''' Holds the constructor's gl argument; because it is typed Object, the compiler does not check
    ''' its members.
    ''' </summary>
    Private Glo As Object
    Private myDataSet As System.Data.DataSet
    ''' <summary>
    ''' In VB.NET one As clause covers every name in the list, so both are Strings and start as
    ''' Nothing.
    ''' </summary>
    Private mSzukana, mSzukana2 As String
    Private dok As cDok
    ''' <summary>
    ''' A Byte holds 0 to 255; with VB's default overflow checking, assigning 256 or more throws
    ''' OverflowException.
    ''' </summary>
    Private strony As Byte
    Private korekta As frmKorekta
    Private Html As String
    Private Tytul As String
    ''' <summary>
    ''' Both are Long and start at 0.
    ''' </summary>
    Private mTyp, Id As Long

    Private _currentPageK As Long
    ''' <summary>
    ''' (1) is the upper bound, so each of these four arrays has two Decimal elements, indexes 0 and
    ''' 1, both starting at 0; reading index 2 would throw IndexOutOfRangeException.
    ''' </summary>
    Dim suma(1), sumab(1), sumavat(1), stawkavat(1) As Decimal
    ''' <summary>
    ''' Has two String elements, both Nothing until assigned.
    ''' </summary>
    Dim nazwavat(1) As String
    Dim Kurs As Decimal
    Dim Dokk As cDok
    ''' <summary>
    ''' Each name has its own As clause, so Poz and Pozk are cPozycja and Firma is cFirma, all
    ''' Nothing until assigned.
    ''' </summary>
    Dim Poz As cPozycja, Pozk As cPozycja, Firma As cFirma
    ''' <summary>
    ''' Lp and Lpk start at 0 when the form is created and keep their values between calls.
    ''' </summary>
    Dim Lp As Long = 0
    Dim Lpk As Long = 0
    ''' <summary>
    ''' All four flags start False.
    ''' </summary>
    Private _Podpis, _Opis, _Razem, _WtymVat As Boolean
    Private _Oryginal, _Przesuniecie As Long
    ''' <summary>
    ''' All five fields are String and start as Nothing.
    ''' </summary>
    Dim Odbiorca1, Odbiorca2, Ulica, Miasto, Kod As String
    Dim currentLine As Long
    Private _Rabat, _Pkwiu As Boolean
#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' mBaza, Glo and myDataSet are set before InitializeComponent, NoweDane and StylTabeli run, so
    ''' all three can already use them.
    ''' </summary>
    Public Sub New(ByVal baza As Fakturka.cBaza, ByVal gl As Object)
        MyBase.New()
        mBaza = baza
        Glo = gl
        myDataSet = New System.Data.DataSet("myDataSet")
        InitializeComponent()
        Call NoweDane()
        Call StylTabeli()
        ' With KeyPreview on, the form's key events fire before those of the focused control, such
        ' as the grid.
        KeyPreview = True


    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only on an explicit Dispose call, so managed components are released
        ' only then and never from the finalizer.
        If disposing Then
            ' components stays Nothing when the designer adds no components, so this check avoids
            ' a NullReferenceException.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents mnuNadanie As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents menuNieProformy As System.Windows.Forms.MenuItem
    Friend WithEvents menuZPrzelewem As System.Windows.Forms.MenuItem
    Friend WithEvents mnuProfromawWalucie As System.Windows.Forms.MenuItem
    Friend WithEvents mnuProformaRachunek As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRachunekwWalucie As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFaktura As System.Windows.Forms.MenuItem
    Friend WithEvents mnuWplataBank As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPasek As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOplac As System.Windows.Forms.MenuItem
    Friend WithEvents mnuZamowienie As System.Windows.Forms.MenuItem
    Friend WithEvents mnuZamowienienaPostawie As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFakturaKoncowa As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFakturaZaliczkowa As System.Windows.Forms.MenuItem
#End Region
    Private pageSetup As System.Windows.Forms.PageSetupDialog
    Private ee As System.Drawing.Printing.PrintPageEventArgs
    ''' <summary>
    ''' Because the field is WithEvents, methods marked Handles _PDoc.PrintPage and similar receive
    ''' its events, and assigning a new PrintDocument moves those handlers to it.
    ''' </summary>
    Private WithEvents _PDoc As System.Drawing.Printing.PrintDocument
    Private WithEvents previewDialog As System.Windows.Forms.PrintPreviewDialog

    Private pd As System.Windows.Forms.PrintDialog
    Private _headerFont, _bodyFont As Drawing.Font
    ''' <summary>
    ''' Brushes.Black is a shared brush supplied by System.Drawing, so this form does not own it.
    ''' </summary>
    Private _defaultBrush As Drawing.Brush = Drawing.Brushes.Black
    Private _tabelkaBrush As Drawing.Brush = Drawing.Brushes.LightGray
    ''' <summary>
    ''' Each form instance creates its own black pen, 0.5 wide in the current page unit of the
    ''' Graphics it draws on.
    ''' </summary>
    Private _defaultPen As Drawing.Pen = New Drawing.Pen(Drawing.Brushes.Black, 0.5F)

    Private _bodySmallFont, _tabelkaFont, _SmallFont As Drawing.Font
    ''' <summary>
    ''' As New Decimal gives 0, so these six size fields start at zero until code assigns them.
    ''' </summary>
    Private leftMargin As New Decimal
    Private rightMargin As New Decimal
    Private topMargin As New Decimal
    Private bottomMargin As New Decimal
    Private pageHeight As New Decimal
    Private pageWidth As New Decimal
    ''' <summary>
    ''' Both are Decimal and start at 0.
    ''' </summary>
    Private headerHeight, footerHeight As Decimal
    Private Przelew As wydrukPrzelewunaPaczke
    Private _bigFont, _Font As System.Drawing.Font
    Private bodyFontHeight As Decimal
    Private linesPerPage As Long

    ''' <summary>
    ''' RectangleF is a structure, so all three start as an empty rectangle at 0,0 with zero size.
    ''' </summary>
    Private ReportheaderR, bodyR, ReportFooterR As System.Drawing.RectangleF
    Friend WithEvents btDrukuj As System.Windows.Forms.Button
    Friend WithEvents btEdycja As System.Windows.Forms.Button
    Friend WithEvents btDodaj As System.Windows.Forms.Button
    Friend WithEvents Tabelka As DataGridLista
    Friend WithEvents btUsun As System.Windows.Forms.Button
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRejestry As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents btKorekta As System.Windows.Forms.Button
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
    Friend WithEvents ContextMenu2 As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuWplataKasa As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDoPdf As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so its handler can touch controls
    ''' directly.
    ''' </summary>
    Friend WithEvents czas As System.Windows.Forms.Timer
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ContextMenu3 As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuProforma As System.Windows.Forms.MenuItem
    Friend WithEvents mnuWyslij As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem20 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuGwarancja As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem21 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNadruknakoperte As System.Windows.Forms.MenuItem
    Friend WithEvents mnuProwizje As System.Windows.Forms.MenuItem
    Friend WithEvents mnuWDT As System.Windows.Forms.MenuItem
    Friend WithEvents lbSzukaj As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label

    Friend WithEvents mnuEtykieta As System.Windows.Forms.MenuItem
    Friend WithEvents trDrzewoKategorii As System.Windows.Forms.TreeView
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents mnuDrukSer As System.Windows.Forms.MenuItem
    Friend WithEvents mnuKopertySer As System.Windows.Forms.MenuItem
    Friend WithEvents DataView1 As System.Data.DataView
    Friend WithEvents mnuFVW As System.Windows.Forms.MenuItem
    Friend WithEvents menuFakturaVatNaPodstawie As System.Windows.Forms.MenuItem
    Friend WithEvents menuProformaNaPodstawie As System.Windows.Forms.MenuItem
    Friend WithEvents menuFakturaMP As System.Windows.Forms.MenuItem
    Friend WithEvents menuParagon As System.Windows.Forms.MenuItem
    Friend WithEvents menuRachunekUproszczony As System.Windows.Forms.MenuItem
    Friend WithEvents menuRachunek As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem19 As System.Windows.Forms.MenuItem
    Friend WithEvents menuMarza As System.Windows.Forms.MenuItem
    Friend WithEvents menuKopia As System.Windows.Forms.MenuItem
    Friend WithEvents menuZestawieniProform As System.Windows.Forms.MenuItem
    Friend WithEvents menuRachuneknapodstawie As System.Windows.Forms.MenuItem
    Friend WithEvents menuWDTnaPodstawie As System.Windows.Forms.MenuItem
    Friend WithEvents menuRUPnaPodstawie As System.Windows.Forms.MenuItem
    Friend WithEvents menuFVWnaPodstawie As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNierozliczoneDokumenty As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSprzedazZaOkres As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
