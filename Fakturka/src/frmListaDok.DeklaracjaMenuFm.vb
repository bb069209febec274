' Adds one menu item field to the list form; this code contains no logic.
Imports PoleTekstowe
Imports system.IO
Imports System.Drawing.Printing
Imports System.Threading
Imports System.Drawing.Text
Imports ADODB
Imports FastReport
Partial Public Class frmListaDok
    Inherits System.Windows.Forms.Form


#Region " Windows Form Designer generated code "
    ''' <summary>
    ''' WithEvents lets Handles clauses in this class attach to its events, and the field stays
    ''' Nothing until something assigns it.
    ''' </summary>
    Public WithEvents menuFMnaPodstawie As System.Windows.Forms.MenuItem

#End Region


End Class
