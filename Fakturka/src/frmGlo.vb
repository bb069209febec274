' Main application window, acting as a hub for the rest of the program. It keeps one Public field
' per list or document window, an ADO connection those windows can reach through it, and private
' database, company and settings objects. Menus, toolbar buttons, timers and a background worker
' are declared WithEvents so handlers can bind with Handles clauses. It also declares the Win32
' call that writes INI-style profile files. Every reference field starts as Nothing, so each use
' must follow an assignment or check for Nothing.
Imports System.IO
Imports Microsoft.Win32
Imports Fakturka.mdlBaza
Imports ADODB
Imports Fakturka.mdlFirma

Partial Public Class frmGlo
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Three private character sets with no character in common. B2Map has 13, B23Map 8 and B3Map
    ''' 11, so together they hold 32 characters: the digits 0–9 and A–Z except I, O, Q and U.
    ''' </summary>
    Private Const B2Map As String = "RSTVWXYZ56789"
    Private Const B23Map As String = "01234ABC"
    Private Const B3Map As String = "DEFGHJKLMNP"

    ''' <summary>
    ''' ADO (COM) connection, Public so any form holding this window can run commands over the same
    ''' session. A COM Connection must be opened before use, and it is released by the garbage
    ''' collector only eventually unless closed explicitly.
    ''' </summary>
    Public conect As Connection

    ''' <summary>
    ''' Window slots each hold one instance of their form type, so callers can test for Nothing or a
    ''' disposed form before creating or showing one.
    ''' </summary>
    Public mListaDok As frmListaDok

    Public mListaTrasy As frmListaTrasy

    Public mListaSamochod As frmListaSamochod

    Public mListaDokGw As frmListaDokGw

    Public mListaDokFinsnowe As frmListaFinanse

    Public mListaDokKp As frmListaKP

    Public mListaDokZak As frmListaDokZak

    ''' <summary>
    ''' No As clause, so the field is Object and every member call on it is late-bound: a wrong
    ''' member name fails only at run time.
    ''' </summary>
    Public mListaTowarow

    Public mListaHandlowcow As frmListaHandlowcow

    Public mListaKontrahentow As frmListKontrahentow

    ''' <summary>
    ''' Three independent slots of the same form type, so three frmListaPrzelwow windows can exist
    ''' at once, each with its own state.
    ''' </summary>
    Public mPrzelew1 As frmListaPrzelwow
    Public mPrzelew2 As frmListaPrzelwow
    Public mPrzelew3 As frmListaPrzelwow

    Public mListaZamowien As frmListaZamowien

    Public mListaKilometry As frmListaKilometry

    Public mDokument As frmDokument

    Public mListaNot As frmListaNot

    Public mdokumentGw As frmDokumentGw

    Public mdokumentFinansowy As frmDokumentFinansowy

    Public mDokumentKp As frmDokumentKp

    Public mListaPaliwo As frmListaPaliwo

    Public mListaUytkownikow As frmListaUzytkownikow

    ''' <summary>
    ''' In VB.NET the single As Long applies to all four names, so each is a 64-bit integer starting
    ''' at 0.
    ''' </summary>
    Private rok, rok2, miesiac, miesiac2 As Long

    ''' <summary>
    ''' Class-level Dim means Private. Both objects live as long as the form and are IDisposable;
    ''' the algorithm keeps its key and the stream its buffer until disposed.
    ''' </summary>
    Dim mCryptProv As System.Security.Cryptography.SymmetricAlgorithm
    Dim mMemStr As IO.MemoryStream

    Dim TypProgramu As Integer
    ''' <summary>
    ''' Starts as Nothing, so calling a String member such as Length before assignment throws
    ''' NullReferenceException.
    ''' </summary>
    Dim KodProgramu As String

    ''' <summary>
    ''' Private, unlike the window slots, so other forms cannot reach the database wrapper or data
    ''' form through this class.
    ''' </summary>
    Private mBaza As cBaza
    Private mDane As frmDane

    'Section related to the saving and loading of settings
    Public oSettings As Settings

    Private Firma As cFirma

    ''' <summary>
    ''' With WithEvents, assigning a new object to one of these fields moves every Handles-bound
    ''' handler from the old object to the new one.
    ''' </summary>
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents BtNoty As System.Windows.Forms.Button
    Friend WithEvents btKasa As System.Windows.Forms.Button
    Friend WithEvents btKilometrowka As System.Windows.Forms.Button
    Friend WithEvents conKilometrowka As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuSamochodyP As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTrasyP As System.Windows.Forms.MenuItem
    Friend WithEvents mnuKosztyP As System.Windows.Forms.MenuItem
    Friend WithEvents mnuKilometrowkaP As System.Windows.Forms.MenuItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    ''' <summary>
    ''' Public rather than Friend, so code outside this assembly can also change the version text.
    ''' </summary>
    Public WithEvents lblWersja As System.Windows.Forms.Label
    ''' <summary>
    ''' Windows Forms timers raise Tick on the UI thread, so handlers may touch controls directly
    ''' but block the window while they run.
    ''' </summary>
    Friend WithEvents Timer3 As System.Windows.Forms.Timer
    ''' <summary>
    ''' DoWork runs on a thread-pool thread and must not touch controls; ProgressChanged and
    ''' RunWorkerCompleted return to the UI thread when the worker is started from it.
    ''' </summary>
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents mnuMarza As System.Windows.Forms.MenuItem
    Friend WithEvents mnuZamianaHasla As System.Windows.Forms.MenuItem
    Friend WithEvents mnuUzytkownicy As System.Windows.Forms.MenuItem
    Friend WithEvents mnuZnajdzBaze As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDeaktywacja As System.Windows.Forms.MenuItem
    Friend WithEvents mnuZakupy As System.Windows.Forms.MenuItem
    Friend WithEvents mnuListaZakupów As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNowyZakup As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem19 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOkno As System.Windows.Forms.MenuItem
    Friend WithEvents MenuKaskada As System.Windows.Forms.MenuItem
    Friend WithEvents menuSasiadujaco As System.Windows.Forms.MenuItem
    Friend WithEvents mnuListaKP As System.Windows.Forms.MenuItem
    Friend WithEvents mnuProformawWalucie As System.Windows.Forms.MenuItem
    Friend WithEvents mnuProformaRachunek As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRachunekWWalucie As System.Windows.Forms.MenuItem
    Friend WithEvents mnuZmian As System.Windows.Forms.MenuItem
    Friend WithEvents mnuZamowienie As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFaktZaliczkowa As System.Windows.Forms.MenuItem
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Private Flash As frmFlash

    ''' <summary>
    ''' Container for non-visual components such as the timers; components added to it are disposed
    ''' when it is disposed.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDane As System.Windows.Forms.MenuItem
    Friend WithEvents mnuParametry As System.Windows.Forms.MenuItem
    Friend WithEvents mnuUstawienia As System.Windows.Forms.MenuItem
    Friend WithEvents mnuArchiwizacja As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuWyjscie As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFaktura As System.Windows.Forms.MenuItem
    Friend WithEvents mnuKorekta As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuListaDok As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTowar As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuListaTow As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuUstawTow As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuKontrahent As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem16 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuListaKon As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem18 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOProg As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPrzelew As System.Windows.Forms.MenuItem
    Friend WithEvents mnuUrzad As System.Windows.Forms.MenuItem
    Friend WithEvents mnuZUS As System.Windows.Forms.MenuItem
    Friend WithEvents statusBar As System.Windows.Forms.StatusBar
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents picBox As System.Windows.Forms.PictureBox
    Friend WithEvents StatusBarPanel1 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents tbDokument As System.Windows.Forms.ToolBarButton
    Friend WithEvents Pasek As System.Windows.Forms.ToolBar
    Friend WithEvents tbKartoteka As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton4 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbPrzelewy As System.Windows.Forms.ToolBarButton
    Friend WithEvents mnuCPrzelewy As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCUS As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCZUS As System.Windows.Forms.MenuItem
    Friend WithEvents conPrzelewy As System.Windows.Forms.ContextMenu
    Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents ToolBarButton5 As System.Windows.Forms.ToolBarButton
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
#End Region

    ''' <summary>
    ''' Bound to WritePrivateProfileStringA: writes key=value under [section] in the named file,
    ''' creating file, section or key as needed. Passing Nothing as lpString deletes the key,
    ''' Nothing as lpKeyName deletes the whole section, and a zero return means failure. Strings are
    ''' converted to the system ANSI code page, so characters outside it are lost.
    ''' </summary>
    Public Declare Ansi Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer

End Class
