' Draws the printed invoice's title box, logo box and correction labels with GDI+, and holds the
' small drawing helpers the rest of cDrukuj uses. Fonts are created in the BeginPrint handler and
' disposed in EndPrint, so any routine that uses _bodyFont, _bodySmallFont and the other shared
' fonts works only between those two events. Vertical positions come from getCurrentY (top margin
' plus line index times body font height) and are stored in the shared currentY field. Ramka and
' Ramka2 pick LeftText, centerText or RightText from a -1/0/1 code. The preview dialog saves its
' window geometry when closed and maps Esc and Enter to closing and printing.
Imports System.Drawing.Printing
Partial Public Class cDrukuj

#Region "Faktura(Naglowek)"
    ''' <summary>
    ''' Draws the title frame at the body's left edge on the shared currentLine and centers a title
    ''' in it. The title is chosen from the document type's short code: FV or KFV under the cash
    ''' method add a "metoda kasowa" line, WDT or KWDT use the type name, FM or KFM add a
    ''' margin-procedure line chosen from Dok.Marza 1 to 4, and FPV adds a small note.
    ''' </summary>
    Private Sub Faktura(ByVal x2 As Long, ByVal y2 As Long)
        Dim F As Font = Nothing
        Try
            ' If creating the Arial font throws, the Catch builds the same size and style from the
            ' other family, so F is set before drawing.
            F = New Font("Arial", 14, FontStyle.Bold)
        Catch
            F = New Font("New Currier", 14, FontStyle.Bold)
        End Try
        currentY = getCurrentY(currentLine, topMargin, bodyFontHeight)
        ' The frame and the text rectangle share the same bounds, offset 6 down and 3 shorter, so
        ' the title is centered inside the drawn border.
        drawRect(ee.Graphics, _defaultPen, (bodyR.Left), currentY + 6, x2, y2 - 3)

        Dim rect As New RectangleF(bodyR.Left, currentY + 6, x2, y2 - 3)
        Dim Typ As New cTypDok(mBaza)
        ' CzyJest is called with the document's type before Skrot and Nazwa are read, and every
        ' branch below tests those values.
        Typ.CzyJest(Dok.Typ)
        Dim Typ_nazwa As String
        Dim marza As String
        ' And does not short-circuit, but both operands are plain Booleans. The cash-method line
        ' is added only for FV and KFV.
        If mDanePodstawowe.MetodaKasowa And (Typ.Skrot = "FV" Or Typ.Skrot = "KFV") Then
            centerText(ee.Graphics, Dok.Nazwa_dok & " Nr " & Dok.Nazwa & Chr(10) & Chr(13) & "metoda kasowa", F, _defaultBrush, rect)
        ElseIf Typ.Skrot = "WDT" Or Typ.Skrot = "KWDT" Then
            ' When the type has no stored name, WDT prints as "Faktura" and KWDT as "Faktura
            ' korygująca".
            If Typ.Nazwa = "" Then
                Select Case Typ.Skrot
                    Case "WDT"
                        Typ_nazwa = "Faktura"
                    Case "KWDT"
                        Typ_nazwa = "Faktura korygująca"
                End Select
            Else
                Typ_nazwa = Typ.Nazwa
            End If
            centerText(ee.Graphics, Typ_nazwa & " Nr " & Dok.Nazwa, F, _defaultBrush, rect)
        ElseIf Typ.Skrot = "FM" Or Typ.Skrot = "KFM" Then
            Select Case Dok.Marza
                Case 1
                    marza = "procedura marży - towary używane"
                Case 2
                    marza = "procedura marży dla biur podróży"
                Case 3
                    marza = "procedura marży - dzieła sztuki"
                Case 4
                    marza = "procedura marży - przedmioty kolekcjonerskie i antyki"
            End Select
            ' Chr(10) & Chr(13) breaks the line, so the margin text sits centered under the
            ' number. For example, Marza = 2 puts the travel-agency procedure on the second line.
            centerText(ee.Graphics, Dok.Nazwa_dok & " Nr " & Dok.Nazwa & Chr(10) & Chr(13) & marza, F, _defaultBrush, rect)

        ElseIf Typ.Skrot = "FPV" Then
            centerText(ee.Graphics, Dok.Nazwa_dok & " Nr " & Dok.Nazwa & Chr(10) & Chr(13), F, _defaultBrush, rect)
            ' Both strings are vertically centered in the same rectangle, so the leading line
            ' breaks push the small note below the title drawn just before.
            centerText(ee.Graphics, Chr(10) & Chr(13) & Chr(10) & Chr(13) & Dok.Nazwa_dok & " nie jest dokumentem księgowym.", _bodySmallFont, _defaultBrush, rect)
        Else
            centerText(ee.Graphics, Dok.Nazwa_dok & " Nr " & Dok.Nazwa, F, _defaultBrush, rect)
        End If
        F.Dispose()
    End Sub
    ''' <summary>
    ''' Same title logic as Faktura, but the caller passes the line index. The frame starts x2 + 3
    ''' right of the body's left edge, beside a box of width x2. Example: bodyR.Left = 50 and x2 =
    ''' 300 give a frame from 353 to 653.
    ''' </summary>
    Private Sub Faktura2(ByVal x2 As Long, ByVal y2 As Long, ByVal currentLine As Long)
        Dim F As Font = Nothing
        Try
            F = New Font("Arial", 14, FontStyle.Bold)
        Catch
            F = New Font("New Currier", 14, FontStyle.Bold)
        End Try
        currentY = getCurrentY(currentLine, topMargin, bodyFontHeight)
        drawRect(ee.Graphics, _defaultPen, (bodyR.Left + x2 + 3), currentY + 6, x2, y2 - 3)
        Dim rect As New RectangleF(bodyR.Left + x2 + 3, currentY + 6, x2, y2 - 3)
        Dim Typ As New cTypDok(mBaza)
        Typ.CzyJest(Dok.Typ)
        Dim Typ_nazwa As String
        Dim marza As String
        If mDanePodstawowe.MetodaKasowa And (Typ.Skrot = "FV" Or Typ.Skrot = "KFV") Then
            centerText(ee.Graphics, Dok.Nazwa_dok & " Nr " & Dok.Nazwa & Chr(10) & Chr(13) & "metoda kasowa", F, _defaultBrush, rect)
        ElseIf Typ.Skrot = "WDT" Or Typ.Skrot = "KWDT" Then
            If Typ.Nazwa = "" Then
                Select Case Typ.Skrot
                    Case "WDT"
                        Typ_nazwa = "Faktura"
                    Case "KWDT"
                        Typ_nazwa = "Faktura korygująca"
                End Select
            Else
                Typ_nazwa = Typ.Nazwa
            End If
            centerText(ee.Graphics, Typ_nazwa & " Nr " & Dok.Nazwa, F, _defaultBrush, rect)
        ElseIf Typ.Skrot = "FM" Or Typ.Skrot = "KFM" Then
            Select Case Dok.Marza
                Case 1
                    marza = "procedura marży - towary używane"
                Case 2
                    marza = "procedura marży dla biur podróży"
                Case 3
                    marza = "procedura marży - dzieła sztuki"
                Case 4
                    marza = "procedura marży - przedmioty kolekcjonerskie i antyki"
            End Select
            centerText(ee.Graphics, Dok.Nazwa_dok & " Nr " & Dok.Nazwa & Chr(10) & Chr(13) & marza, F, _defaultBrush, rect)

        ElseIf Typ.Skrot = "FPV" Then
            centerText(ee.Graphics, Dok.Nazwa_dok & " Nr " & Dok.Nazwa & Chr(10) & Chr(13), F, _defaultBrush, rect)
            centerText(ee.Graphics, Chr(10) & Chr(13) & Chr(10) & Chr(13) & Dok.Nazwa_dok & " nie jest dokumentem księgowym.", _bodySmallFont, _defaultBrush, rect)
        Else
            centerText(ee.Graphics, Dok.Nazwa_dok & " Nr " & Dok.Nazwa, F, _defaultBrush, rect)
        End If
        F.Dispose()
    End Sub
#End Region
    Private Sub logo(ByVal x2 As Long, ByVal y2 As Long)
        Dim f2 As Font
        Dim F As Font
        Try
            f2 = New Font("Arial", 14, FontStyle.Bold)
        Catch
            F = New Font("New Currier", 14, FontStyle.Bold)
        End Try
        currentY = getCurrentY(currentLine, topMargin, bodyFontHeight)
        drawRect(ee.Graphics, _defaultPen, (bodyR.Left), currentY + 6, x2, y2 - 3)
        ' Loads the logo file and centers it in the frame. If loading or drawing fails, the empty
        ' Catch leaves only the frame.
        Try
            Using Im As Image = Image.FromFile(Firma.Logo)
            ' Pixel width is turned into points (72 per inch of the image's resolution) and scaled
            ' by 1.357. Example: 200 px at 96 dpi gives 150 × 1.357 ≈ 203.6, so with x2 = 300 the
            ' left offset is (300 − 203.6) / 2 ≈ 48.2.
            Dim l As Double = (x2 - Im.Size.Width * 72 / Im.HorizontalResolution * 1.357) / 2
            Dim t As Double = (y2 - Im.Size.Height * 72 / Im.VerticalResolution * 1.357) / 2
            drawLogo(ee.Graphics, bodyR.Left + l, currentY + t, Im)
            End Using
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Writes the "Przed korektą" label 10 units in from the left edge, on the line after
    ''' currentLine. currentY is left at that next line's position.
    ''' </summary>
    Private Sub Kor1(ByVal x2 As Long, ByVal y2 As Long)
        currentY = getCurrentY(currentLine, topMargin, bodyFontHeight)
        currentY = getCurrentY(currentLine + 1, topMargin, bodyFontHeight)
        ee.Graphics.DrawString("Przed korektą", _bodyFont, _defaultBrush, (bodyR.Left + 10), currentY)
    End Sub
    ''' <summary>
    ''' Counterpart of Kor1, printing "Po korekcie" at the same offset on the line after
    ''' currentLine.
    ''' </summary>
    Private Sub Kor2(ByVal x2 As Long, ByVal y2 As Long)
        currentY = getCurrentY(currentLine, topMargin, bodyFontHeight)
        currentY = getCurrentY(currentLine + 1, topMargin, bodyFontHeight)
        ee.Graphics.DrawString("Po korekcie", _bodyFont, _defaultBrush, (bodyR.Left + 10), currentY)
    End Sub
    ''' <summary>
    ''' Resets the page counter and builds the shared fonts once per print run. The
    ''' GraphicsUnit.World fonts are sized in the page's world units, while _bodySmallFont uses the
    ''' default point unit.
    ''' </summary>
    Private Sub _PDoc_BeginPrint(ByVal sender As Object, ByVal e As PrintEventArgs) Handles _PDoc.BeginPrint
        _currentPage = 0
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
            _bodySmallFont = New Font("Arial", 10)
        Catch
            _bodySmallFont = New Font("New Currier", 10)
        End Try
        ' Unlike the other fonts, this one is created directly without a fallback Try.
        _tabelkaFont = New Font("New Currier", 11, GraphicsUnit.World)
        Try
            _SmallFont = New Font("Arial", 8, GraphicsUnit.World)
        Catch
            _SmallFont = New Font("New Currier", 8, GraphicsUnit.World)
        End Try
    End Sub
    ''' <summary>
    ''' Coordinates arrive as Decimal and are rounded to Long by CLng. The optional fill with
    ''' _tabelkaBrush is painted before the outline so the border stays on top. The outline always
    ''' uses _defaultPen.
    ''' </summary>
    Private Sub drawRect(ByVal g As Graphics, ByVal p As Pen, ByVal left As Decimal, ByVal top As Decimal, ByVal width As Decimal, ByVal height As Decimal, Optional ByVal _Wypelnij As Boolean = False)
        If _Wypelnij Then g.FillRectangle(_tabelkaBrush, CLng(left), CLng(top), CLng(width), CLng(height))
        g.DrawRectangle(_defaultPen, CLng(left), CLng(top), CLng(width), CLng(height))
    End Sub
    Private Sub drawLogo(ByVal g As Graphics, ByVal left As Decimal, ByVal top As Decimal, ByVal im As Image)
        Dim p As PointF
        p.X = left
        p.Y = top

        ' Drawing at a point lets GDI+ size the image from its own resolution, which is why logo
        ' measures it in points.
        g.DrawImage(im, p)
    End Sub

    ''' <summary>
    ''' Releases the fonts made in BeginPrint. The next print run creates them again.
    ''' </summary>
    Private Sub _PDoc_EndPrint(ByVal sender As Object, ByVal e As PrintEventArgs) Handles _PDoc.EndPrint
        _headerFont.Dispose()
        _bodyFont.Dispose()
        _bodySmallFont.Dispose()
        _tabelkaFont.Dispose()
        _SmallFont.Dispose()
    End Sub
    Private Function getCurrentY(ByVal currentLine As Long, ByVal topMargin As Decimal, ByVal fontHeight As Decimal) As Decimal
        Return topMargin + (currentLine * fontHeight)
    End Function
    Private Sub centerText(ByVal g As Graphics, ByVal t As String, ByVal f As Font, ByVal b As Brush, ByVal rect As RectangleF)
        Dim sf As New StringFormat
        ' Centers the text both horizontally and vertically. Text wider than the rectangle wraps
        ' within its width.
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        g.DrawString(t, f, b, rect, sf)
    End Sub
    Private Sub RightText(ByVal g As Graphics, ByVal t As String, ByVal f As Font, ByVal b As Brush, ByVal rect As RectangleF)
        Dim sf As New StringFormat
        ' Right-aligned and top-anchored, as used for amounts in table cells.
        sf.Alignment = StringAlignment.Far
        sf.LineAlignment = StringAlignment.Near
        g.DrawString(t, f, b, rect, sf)
    End Sub
    Private Sub LeftText(ByVal g As Graphics, ByVal t As String, ByVal f As Font, ByVal b As Brush, ByVal rect As RectangleF)
        Dim sf As New StringFormat
        sf.Alignment = StringAlignment.Near
        sf.LineAlignment = StringAlignment.Near
        g.DrawString(t, f, b, rect, sf)
    End Sub
    ''' <summary>
    ''' Draws a cell frame, optionally filled, then writes the text in a rectangle inset by 1 at the
    ''' left, right and top. polozenie -1 means left, 0 center and 1 right. Any other value draws
    ''' the frame only.
    ''' </summary>
    Private Sub Ramka(ByVal tekst As String, ByVal _Font As Font, ByVal left As Decimal, ByVal top As Decimal, ByVal width As Decimal, ByVal height As Decimal, ByVal polozenie As Long, Optional ByVal wypelnienie As Boolean = False)
        drawRect(ee.Graphics, _defaultPen, (left), top, width, height, wypelnienie)
        Dim rect As New RectangleF(left + 1, top + 1, width - 2, height)
        Select Case polozenie
            Case -1
                LeftText(ee.Graphics, tekst, _Font, _defaultBrush, rect)
            Case 0
                centerText(ee.Graphics, tekst, _Font, _defaultBrush, rect)
            Case 1
                RightText(ee.Graphics, tekst, _Font, _defaultBrush, rect)
            Case Else
        End Select
    End Sub
    ''' <summary>
    ''' Same text placement as Ramka without the frame and without the top inset, for text inside an
    ''' existing box.
    ''' </summary>
    Private Sub Ramka2(ByVal tekst As String, ByVal _Font As Font, ByVal left As Decimal, ByVal top As Decimal, ByVal width As Decimal, ByVal height As Decimal, ByVal polozenie As Long, Optional ByVal wypelnienie As Boolean = False)
        Dim rect As New RectangleF(left + 1, top, width - 2, height)
        Select Case polozenie
            Case -1
                LeftText(ee.Graphics, tekst, _Font, _defaultBrush, rect)
            Case 0
                centerText(ee.Graphics, tekst, _Font, _defaultBrush, rect)
            Case 1
                RightText(ee.Graphics, tekst, _Font, _defaultBrush, rect)
            Case Else
        End Select
    End Sub
    Private Sub previewDialog_Closed(ByVal sender As Object, ByVal e As EventArgs) Handles previewDialog.Closed
        ' Geometry is saved only in the Normal state, so a maximized or minimized size never
        ' replaces the stored window bounds.
        If previewDialog.WindowState = System.Windows.Forms.FormWindowState.Normal Then
            With previewDialog
                mDanePodstawowe.mParametry.Zapisz("heightdruk", CStr(.Height), 0)
                mDanePodstawowe.mParametry.Zapisz("widthdruk", CStr(.Width), 0)
                mDanePodstawowe.mParametry.Zapisz("leftdruk", CStr(.Left), 0)
                mDanePodstawowe.mParametry.Zapisz("topdruk", CStr(.Top), 0)
            End With
        End If
    End Sub
    Private Sub previewDialog_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles previewDialog.KeyPress
        ' Esc closes the preview. Enter prints directly through _PDoc, which raises BeginPrint
        ' again and rebuilds the fonts.
        If e.KeyChar = Chr(27) Then
            previewDialog.Close()
        End If
        If e.KeyChar = Chr(13) Then
            _PDoc.Print()
        End If
    End Sub
End Class
