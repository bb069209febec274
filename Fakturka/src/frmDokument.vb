' Holds the state and controls of a document-editing form: a cBaza handle, contractor address and
' identity strings, currency and margin flags, and net, VAT and gross totals. The constructor that
' takes cBaza stores the database and the Glo object. It then builds the controls, reads a
' cSlownik created with the argument 2 from Poczatek until CzyKoniec, and binds each entry to the
' cbPlatnosc combo box. Both constructors set KeyPreview so the form sees key presses before the
' focused control does.
Imports PoleTekstowe
Imports System.Windows.Forms
Imports ADODB


Partial Public Class frmDokument
    Inherits System.Windows.Forms.Form


    Protected mBaza As cBaza
    Dim czyBrutto As Boolean
    Dim Podgl As Boolean
    Protected m_Faktura As Long
    Protected m_Id As Long
    Protected mZapisane As Boolean
    Protected Lista As frmListKontrahentow
    Protected myDataSet As DataSet
    Protected tTabela As DataTable
    Dim Drukuj As cDrukuj
    Protected Slownik As cSlownik
    Protected midK As Long
    Protected mTyp As Long
    Protected idD As Long
    Protected Strony As Byte
    Protected mWywolanie As Object
    Protected mNIp2 As String
    Protected mPesel As String
    Protected mRegon As String
    Protected mNumeracja As String
    Protected mKodPoczt As String
    Protected mMiejscowosc As String
    Protected mKodPocztOd As String
    Protected mMiejscowoscOd As String
    Protected mOdbiorca As String
    Protected mOdbiorca2 As String
    Protected mUlicaOd As String
    Protected mFirmaMiejscowosc As String
    Protected mUlica As String
    Protected Glo As Object
    Protected Towar As Object
    Protected mNowyVat As Integer
    Protected mCzyWalutowy As Boolean
    Protected mCzyMarza As Boolean
    Protected mKursPoprzedni As Decimal
    Protected mBrutto_zakup As Decimal
    Protected mNetto_zakup As Decimal
    Protected mRabat As Decimal

    Friend WithEvents cbCzyBrutto As System.Windows.Forms.ComboBox
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents PoprawZapłaconoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Protected mKrs As String
    Protected IdZamowienie As Integer
    ''' <summary>
    ''' The parameterless constructor leaves mBaza, Glo and Slownik as Nothing and does not fill
    ''' cbPlatnosc.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'To wywołanie jest wymagane przez projektanta.
        InitializeComponent()

        'Dodaj wszelkie inicjałki po wywołaniu InitializeComponent()
        KeyPreview = True
    End Sub
    Public Sub New(ByVal baza As cBaza, ByVal gl As Object)
        MyBase.New()

        ' mBaza must be assigned before either cSlownik is created, since both are built from it.
        mBaza = baza
        Glo = gl
        'To wywołanie jest wymagane przez projektanta.

        InitializeComponent()


        ' Slownik and the local sl are separate objects built with the same arguments; only sl is
        ' read in this constructor.
        Slownik = New cSlownik(mBaza, 2)

        Dim i As Long
        Dim sl As New cSlownik(mBaza, 2)
        Dim platnosc As New ArrayList
        Try
            ' Odswierz runs before Poczatek so the loop below walks freshly read entries; if
            ' CzyKoniec is true at once, cbPlatnosc is bound to an empty list.
            sl.Odswierz()
            sl.Poczatek()
            i = 1
            platnosc = New ArrayList

            Do While Not sl.CzyKoniec

                ' Name and id are both passed through CStr, so whatever the binding below exposes
                ' as the value arrives as a String rather than a Long.
                platnosc.Add(New ListValues(CStr(sl.Nazwa), CStr(sl.Id)))
                i += 1
                sl.Nastepny()
            Loop


            ' DataSource is assigned first, and the member names that follow are resolved against
            ' the ListValues items in that list.
            Me.cbPlatnosc.DataSource = platnosc
            Me.cbPlatnosc.DisplayMember = "LongName"
            Me.cbPlatnosc.ValueMember = "ShortName"


        Catch ex As Exception
            ' A failure while reading is only shown in a message box and the form still opens; if
            ' it happens before DataSource is assigned, cbPlatnosc stays unbound.
            MessageBox.Show(ex.Message)

        End Try

        KeyPreview = True

        'Dodaj wszelkie inicjałki po wywołaniu InitializeComponent()

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components is disposed only on an explicit Dispose call, while the base form is disposed
        ' on both paths.
        If disposing AndAlso Not components Is Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wymagane przez Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Protected WithEvents Label1 As System.Windows.Forms.Label
    Protected WithEvents txtNrDok As System.Windows.Forms.TextBox
    Protected WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Protected WithEvents txtNazwa As PoleTekstowe.PoleTekstowe
    Protected WithEvents Label4 As System.Windows.Forms.Label
    Protected WithEvents txtKod As PoleTekstowe.PoleTekstowe
    Protected WithEvents Label3 As System.Windows.Forms.Label
    Protected WithEvents txtNip As PoleTekstowe.PoleTekstowe
    Protected WithEvents Label2 As System.Windows.Forms.Label
    Protected WithEvents Label6 As System.Windows.Forms.Label
    Protected WithEvents Label7 As System.Windows.Forms.Label
    Protected WithEvents cbPlatnosc As System.Windows.Forms.ComboBox
    Protected WithEvents Label8 As System.Windows.Forms.Label
    Protected WithEvents txtOsoba As PoleTekstowe.PoleTekstowe
    Protected WithEvents btAnuluj As System.Windows.Forms.Button
    Protected WithEvents btZapisz As System.Windows.Forms.Button
    Protected WithEvents txtOpis As System.Windows.Forms.TextBox
    Protected WithEvents Label9 As System.Windows.Forms.Label
    Protected WithEvents cbZaplacone As System.Windows.Forms.CheckBox
    Protected WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents txtNetto As PoleTekstowe.PoleTekstowe

    Public WithEvents txtVat As PoleTekstowe.PoleTekstowe

    Protected WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents txtBrutto As PoleTekstowe.PoleTekstowe

    Protected WithEvents Label12 As System.Windows.Forms.Label
    Protected WithEvents btDodaj As System.Windows.Forms.Button
    Protected WithEvents btZmien As System.Windows.Forms.Button
    Protected WithEvents btUsun As System.Windows.Forms.Button
    Protected WithEvents grid As DataGridLista
    Protected WithEvents btLista As System.Windows.Forms.Button
    Protected WithEvents Label13 As System.Windows.Forms.Label
    Protected WithEvents cbWystawiajacy As System.Windows.Forms.ComboBox
    Friend WithEvents Zapłacono As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtPozostalo As System.Windows.Forms.TextBox
    Public WithEvents txtZaplacono As PoleTekstowe.PoleTekstowe

    ''' <summary>
    ''' The net, VAT and gross accumulators start at zero for each new form instance.
    ''' </summary>
    Protected mNetto_cal As Decimal = 0
    Protected mVat_cal As Decimal = 0
    Protected mBrutto_cal As Decimal = 0
End Class
