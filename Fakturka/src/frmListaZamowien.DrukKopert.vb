' Prints a single envelope and handles the order list's document-opening menu command and the
' pressed look of its toolbar buttons. The print document's BeginPrint creates the fonts,
' PrintPage draws with them, and EndPrint disposes them, so the fonts exist only between those two
' events. PrintPage takes the recipient from fields that other parts of the form fill before
' printing. The menu handler opens the selected row either in the shared document window or
' through DodajC, depending on the document type.
Imports ADODB
Imports System.Data.SqlClient
Imports System.Drawing.Text
Imports System.Drawing.Printing


Partial Public Class frmListaZamowien
    Inherits System.Windows.Forms.Form

    'paramtry wyglądu

    ''' <summary>
    ''' One envelope per Print call, for the document whose recipient the loop has just put in
    ''' Odbiorca1, Odbiorca2, Ulica, Kod and Miasto: the company as sender in the top left corner, the
    ''' customer in the lower right quarter of the printable area in the larger font.
    ''' </summary>
    Private Sub _PDoc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles _PDoc.PrintPage
        ' The event args and the margin box go into form fields that the rest of the partial class
        ' can read. pageWidth and pageHeight are the margin box's size, not the paper's.
        ee = e
        leftMargin = e.MarginBounds.Left
        rightMargin = e.MarginBounds.Right
        topMargin = e.MarginBounds.Top
        bottomMargin = e.MarginBounds.Bottom
        pageWidth = e.MarginBounds.Width
        pageHeight = e.MarginBounds.Height
        ' The line height of the small font sets the height of the sender block.
        bodyFontHeight = _bodySmallFont.GetHeight(e.Graphics)

        ' Company data is read from the database again on every page.
        Dim mFirma As New cFirma(mBaza)
        mFirma.Odswierz()

        ' The sender block is half the margin width and five small lines high. For example, a
        ' 700-wide box with a 12-unit line height gives a 350 x 60 rectangle at the top-left
        ' margin corner.
        ReportheaderR = New RectangleF(leftMargin, topMargin, pageWidth / 2, bodyFontHeight * 5)
        LeftText(e.Graphics, mFirma.Nazwa & vbLf & _
            mFirma.Ulica & vbLf & _
            mFirma.KodPoczt & " " & mFirma.Miejscowosc, _bodySmallFont, _defaultBrush, ReportheaderR)

        ' The recipient goes in the bottom-right quarter of the margin box. With Left=50, Top=50,
        ' width 700 and height 1000, the rectangle starts at (400, 550) and is 350 x 500.
        bodyR = New RectangleF(leftMargin + pageWidth / 2, topMargin + pageHeight / 2, pageWidth / 2, pageHeight / 2)
        LeftText(e.Graphics, Odbiorca1 & vbLf & Odbiorca2 & vbLf & _
            Ulica & vbLf & _
            Kod & " " & Miasto, _bigFont, _defaultBrush, bodyR)

        ' Only one page is printed per Print call.
        e.HasMorePages = False
    End Sub

    ''' <summary>
    ''' Each font is first tried in Arial, with a fallback in the catch. Sizes use
    ''' GraphicsUnit.World, so they follow the Graphics units rather than points. PrintPage relies
    ''' on _bodySmallFont and _bigFont being set here.
    ''' </summary>
    Private Sub _PDoc_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles _PDoc.BeginPrint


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
    ''' All seven fonts are disposed here, so PrintPage can only draw again after a new BeginPrint
    ''' has recreated them.
    ''' </summary>
    Private Sub _PDoc_EndPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles _PDoc.EndPrint
        _headerFont.Dispose()
        _bodyFont.Dispose()
        _bodySmallFont.Dispose()
        _tabelkaFont.Dispose()
        _SmallFont.Dispose()
        _bigFont.Dispose()
        _Font.Dispose()
    End Sub


    Private Function getCurrentY(ByVal currentLine As Long, ByVal topMargin As Decimal, ByVal fontHeight As Decimal) As Decimal
        Return topMargin + (currentLine * fontHeight)
    End Function


    ''' <summary>
    ''' Centers the text both across and down the rectangle. The Using block disposes the
    ''' StringFormat after drawing.
    ''' </summary>
    Private Sub centerText(ByVal g As System.Drawing.Graphics, ByVal t As String, ByVal f As System.Drawing.Font, ByVal b As System.Drawing.Brush, ByVal rect As System.Drawing.RectangleF)
        Using sf As New StringFormat
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        g.DrawString(t, f, b, rect, sf)
        End Using
    End Sub
    ''' <summary>
    ''' Same as centerText, but the text starts at the rectangle's top-left corner.
    ''' </summary>
    Friend Sub LeftText(ByVal g As System.Drawing.Graphics, ByVal t As String, ByVal f As System.Drawing.Font, ByVal b As System.Drawing.Brush, ByVal rect As System.Drawing.RectangleF)
        Using sf As New StringFormat
        sf.Alignment = StringAlignment.Near
        sf.LineAlignment = StringAlignment.Near
        g.DrawString(t, f, b, rect, sf)
        End Using
    End Sub


    ''' <summary>
    ''' The document ID comes from column 0 of the current row. Val turns an empty or non-numeric
    ''' cell into 0, and the handler then exits.
    ''' </summary>
    Private Sub MenuItem25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem25.Click
        'tu obsługuj najpierw typ dokumentu 
        'defaultowo obsługa zamówienia

        If Tabelka.CurrentRowIndex < 0 Then Exit Sub

        If Val(Tabelka(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        Dim d As New cDok(mBaza)
        d.CzyJest(Val(Tabelka(Tabelka.CurrentRowIndex, 0)))

        Dim idFPV As Long
        Dim idFV As Long
        ' One cTypDok instance is used for both lookups: the abbreviation is set, then CzyJest
        ' runs, and the Id is copied out before the next abbreviation replaces it.
        Dim FPV As New cTypDok(mBaza)
        FPV.Skrot = "FPV"
        FPV.CzyJest()
        idFPV = FPV.Id
        FPV.Skrot = "FV"
        FPV.CzyJest()
        idFV = FPV.Id

        If d.Typ = idFPV Or d.Typ = idFV Then
            Try

                ' If Glo.mDokument is Nothing, reading IsDisposed throws. The Catch below then
                ' builds a new form, so both a missing form and a disposed form end in a fresh
                ' window.
                If Glo.mDokument.IsDisposed = True Then
                    Glo.mDokument = Nothing
                    Glo.mDokument = New frmDokument(mBaza, Glo)
                    Glo.mDokument.Wywolanie = Me
                End If
                ' Wywolanie is set again on a form that is being reused, so it points back to this
                ' list.
                Glo.mDokument.Wywolanie = Me

                Glo.mDokument.MdiParent = mDanePodstawowe._MDI
                ' The form always takes the selected row's ID, even when it already holds a
                ' document.
                Glo.mDokument.ID = Val(Tabelka(Tabelka.CurrentRowIndex, 0))
                ' The order matters: the form is shown, then Odpal and Dok_na_pro run on the ID
                ' set above.
                Glo.mDokument.Show()
                Glo.mDokument.Odpal()
                Glo.mDokument.Dok_na_pro()
                Glo.mDokument.Focus()
            Catch
                ' Any exception in the Try block lands here, including one from Show or Odpal. The
                ' form is then recreated and the same sequence repeats without the Focus call.
                Glo.mDokument = New frmDokument(mBaza, Glo)
                Glo.mDokument.MdiParent = mDanePodstawowe._MDI
                Glo.mDokument.Wywolanie = Me
                Glo.mDokument.ID = Val(Tabelka(Tabelka.CurrentRowIndex, 0))
                Glo.mDokument.Show()
                Glo.mDokument.Odpal()
                Glo.mDokument.Dok_na_pro()
            End Try
        Else
            ' Document types other than FPV and FV are handled by DodajC.
            DodajC()

        End If
    End Sub

    Private Sub mnuFVW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFVW.Click
        DodajFVW()
    End Sub


    ''' <summary>
    ''' While the mouse is held down, each toolbar button shows its icon variant ending in 2.
    ''' MouseUp restores the normal icon. The same pattern repeats for every button below.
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

    Private Sub btDrukuj_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btDrukuj.MouseDown
        btDrukuj.Image = My.Resources.icon_drukuj2
    End Sub

    Private Sub btDrukuj_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btDrukuj.MouseUp
        btDrukuj.Image = My.Resources.icon_drukuj
    End Sub

End Class
