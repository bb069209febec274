' Holds the state of an order-list form: a database handle, a DataSet for the grid, search flags,
' document and line-item objects, print settings and the designer-built controls. The constructor
' stores the database and the loosely typed global object first. It then creates the DataSet,
' builds the controls, and fills and styles the table, so each step finds what it needs already in
' place. Dispose frees the designer component container only when called with disposing set, and
' hands off to the base form on every path.
Imports System.ComponentModel
Imports System.collections
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices.Marshal
Imports PoleTekstowe.producentPoleTekstowe
Imports ADODB
Imports System.Windows.Forms

Partial Public Class frmListaZamowien
    Inherits System.Windows.Forms.Form


    Private mDokHand As frmDokHand

    ''' <summary>
    ''' Set once by the constructor from its baza argument and kept for the form's lifetime.
    ''' </summary>
    Private mBaza As cBaza
    Private Sz As Boolean 'czy szukana
    ''' <summary>
    ''' Typed as Object, so any member reached through it is bound late and fails only at run time
    ''' if it is missing.
    ''' </summary>
    Private Glo As Object
    ''' <summary>
    ''' Created in the constructor before InitializeComponent and NoweDane, so the data fill always
    ''' has a DataSet to write into.
    ''' </summary>
    Private myDataSet As DataSet
    Private mSzukana As String
    Private dok As cDok
    Private mSzukana2 As String
    Private strony As Byte
    Private korekta As frmKorekta
    Private Html As String
    Private Tytul As String
    Private mTyp As Long
    Private Id As Long
    Private _currentPageK As Long
    ''' <summary>
    ''' An upper bound of 1 gives two elements, indices 0 and 1, in this array and in sumavat and
    ''' nazwavat.
    ''' </summary>
    Private suma(1) As Decimal
    Private sumavat(1) As Decimal
    Private nazwavat(1) As String
    Private Kurs As Decimal
    Private Dokk As cDok
    Private Poz As cPozycja
    Private Pozk As cPozycja
    Private Firma As cFirma
    ''' <summary>
    ''' Both counters start at 0 when the form is created and are not reset by the constructor.
    ''' </summary>
    Private Lp As Long = 0
    Private Lpk As Long = 0
    Private _Podpis As Boolean 'Czy drukowa? podpis
    Private _Opis As Boolean 'Czy drukowa? Opis
    Private _Razem As Boolean 'Czy drukowa? sum? kO?cow?
    Private _WtymVat As Boolean 'Czy drukowa? warto??? cen brutto, w tym VAT
    Private _Oryginal As Long 'Czy oryginal czy kopia
    Private _Przesuniecie As Long
    Private Odbiorca1 As String
    Private Odbiorca2 As String
    Private Ulica As String
    Private Miasto As String
    Private Kod As String
    Private currentLine As Long
    Private _Rabat As Boolean
    Private _Pkwiu As Boolean

    Private Przelew As wydrukPrzelewunaPaczke

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The order matters: baza and gl must be stored before NoweDane runs, and NoweDane follows
    ''' InitializeComponent so the table it fills already exists.
    ''' </summary>
    Public Sub New(ByVal baza As cBaza, ByVal gl As Object)
        mBaza = baza
        Glo = gl
        myDataSet = New DataSet("myDataSet")
        InitializeComponent()
        ' Wype?nienie tabeli danymi:
        NoweDane()
        ' Runs after NoweDane, so the styling is applied to a table that already holds data.
        StylTabeli()

        ' With KeyPreview on, the form gets key events before the focused control, so form-level
        ' key handling also works while the grid has focus.
        KeyPreview = True
    End Sub

    'Dispose overrides the form's Dispose method to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' On the finalizer path disposing is False, and managed components are left untouched.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Called outside both If blocks, so base cleanup runs whether or not there was a component
        ' container.
        MyBase.Dispose(disposing)
    End Sub


#Region " Drukowanie "

    ' Printing
    Private pageSetup As PageSetupDialog
    Private ee As PrintPageEventArgs
    Private WithEvents _PDoc As Printing.PrintDocument  'Dokument PDoc zawiera stronicowany schemat drukowanego dokumentu.
    Private WithEvents previewDialog As PrintPreviewDialog

    Private pd As PrintDialog
    Private _headerFont As Font
    Private _bodyFont As Font
    ''' <summary>
    ''' Shared system brushes, black for text and light gray for table shading.
    ''' </summary>
    Private _defaultBrush As Brush = Brushes.Black
    Private _tabelkaBrush As Brush = Brushes.LightGray
    ''' <summary>
    ''' A pen 0.5 wide, measured in the page units of whichever Graphics draws with it.
    ''' </summary>
    Private _defaultPen As Pen = New Pen(Brushes.Black, 0.5F)

    ' Font settings and styles
    Private _bodySmallFont As Font
    Private _tabelkaFont As Font
    Private _SmallFont As Font

    ' Margin settings for capturing left and right margin widths
    Private leftMargin As Decimal = 0.0
    ''' <summary>
    ''' All margins and page sizes start at 0.0 and stay there until something assigns them.
    ''' </summary>
    Private rightMargin As Decimal = 0.0
    Private topMargin As Decimal = 0.0
    Private bottomMargin As Decimal = 0.0
    Private pageHeight As Decimal = 0.0
    Private pageWidth As Decimal = 0.0

    ' Print setting measurements
    Private headerHeight As Decimal
    Private footerHeight As Decimal

    ' Varibales for setting the regions of the page to print to
    Private _bigFont As Font  'Czcionka 28->12
    Private _Font As Font
    Private bodyFontHeight As Decimal
    Private linesPerPage As Long
    ''' <summary>
    ''' Rectangles for the header, body and footer regions of a printed page, in floating-point page
    ''' coordinates.
    ''' </summary>
    Private ReportheaderR As RectangleF      ' To set the elements of the report
    Private bodyR As RectangleF
    Private ReportFooterR As RectangleF
#End Region

    Friend WithEvents btDrukuj As System.Windows.Forms.Button
    Friend WithEvents btEdycja As System.Windows.Forms.Button
    Friend WithEvents btDodaj As System.Windows.Forms.Button
    Friend WithEvents Tabelka As DataGridLista
    Friend WithEvents btUsun As System.Windows.Forms.Button
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRejestry As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
    Friend WithEvents czas As System.Windows.Forms.Timer
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ContextMenu3 As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem15 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem16 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem17 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem18 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem19 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem20 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuGwarancja As System.Windows.Forms.MenuItem
    Friend WithEvents mnuWDT As System.Windows.Forms.MenuItem
    Friend WithEvents lbSzukaj As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents trDrzewoKategorii As System.Windows.Forms.TreeView
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents MenuItem25 As System.Windows.Forms.MenuItem
    Friend WithEvents DataView1 As System.Data.DataView
    Friend WithEvents mnuFVW As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
