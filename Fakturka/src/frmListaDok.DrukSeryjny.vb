' Runs batch actions from the document list. Serial printing and envelope printing both start by
' collecting the selected row ids into a semicolon-led string; serial printing passes that string
' to a wydrukDokument form. Envelope printing builds a new PrintDocument from per-user stored
' parameters, shows the printer and page setup dialogs, and saves the chosen settings back. It
' then loads each listed document and fills the shared recipient fields that _PDoc_PrintPage reads
' during the Print call that follows. Each Print call raises BeginPrint, which creates the fonts,
' and EndPrint, which disposes them, so every envelope gets a fresh font set.
Imports System.Drawing.Printing
Imports System.Data.OleDb
Imports PoleTekstowe.Pole
Imports ADODB

Partial Public Class frmListaDok
    Inherits System.Windows.Forms.Form

    ' offset from y (in current hundreths of inch)

    Private Sub mnuDrukSer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDrukSer.Click
        Dim LisIDDok As String, I As Long
        Try
            While True
                If Tabelka.IsSelected(I) Then
                    LisIDDok = LisIDDok & ";" & Val(Tabelka.Item(I, 0))
                End If
                I = I + 1
            End While
        Catch
        End Try
        ' The whole id string goes to the print form, which does the serial printing through
        ' DrukujS.
        Dim dr As New wydrukDokument(mBaza, LisIDDok, Glo)
        dr.MdiParent = Glo
        dr.DrukujS()
    End Sub

    Private Sub mnuKopertySer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuKopertySer.Click
        ' Builds the same ";id;id" string as the serial print handler, with the same exception
        ' ending the loop.
        Dim LisIDDok As String, I As Long
        Try
            While True
                If Tabelka.IsSelected(I) Then
                    LisIDDok = LisIDDok & ";" & Val(Tabelka.Item(I, 0))
                End If
                I = I + 1
            End While
        Catch
        End Try
        ' These objects are left over from an earlier run, or are Nothing on the first run, and
        ' the swallowed exception covers that case.
        Try
            _PDoc.Dispose()
        Catch
        End Try
        Try
            pd.Dispose()
        Catch
        End Try
        Try
            pageSetup.Dispose()
        Catch
        End Try
        Try


            _PDoc = New PrintDocument

            'Parametry dotyczące drukarki

            If mDanePodstawowe.mParametry.CzyJest("drukkop", idUzytkownik) <> "" Then _PDoc.PrinterSettings.PrinterName = mDanePodstawowe.mParametry.CzyJest("drukkop", idUzytkownik)

            ' The stored landscape flag is converted implicitly to Boolean.
            _PDoc.DefaultPageSettings.Landscape = mDanePodstawowe.mParametry.CzyJest("drukkopertalandscape", idUzytkownik)
            ' A stored paper kind of 0 skips matching. Otherwise the first printer paper size of
            ' that Kind is used, and if none matches the printer default stays.
            If mDanePodstawowe.mParametry.CzyJest("drukkopertaPaperSize", idUzytkownik) <> 0 Then
                Dim ps As PaperSize
                For Each ps In _PDoc.PrinterSettings.PaperSizes
                    If ps.Kind = mDanePodstawowe.mParametry.CzyJest("drukkopertaPaperSize", idUzytkownik) Then
                        _PDoc.DefaultPageSettings.PaperSize = ps
                        Exit For
                    End If
                Next
            End If
            'end przypisanie drukarki

            'Setup stron
            pageSetup = New PageSetupDialog
            pageSetup.Document = _PDoc
            'nadanie marginesów


            Dim mg As Margins
            mg = New Margins

            Dim Wartosc As String

            ' An empty margin parameter, or one that fails to convert, falls back to 100, which is
            ' one inch in PrintDocument's hundredths of an inch. The same holds for the other
            ' three margins.
            Wartosc = mDanePodstawowe.mParametry.CzyJest("lewymarkop", idUzytkownik)
            Try

                If Wartosc <> "" Then mg.Left = Wartosc Else mg.Left = 100
            Catch
                mg.Left = 100
            End Try
            Wartosc = mDanePodstawowe.mParametry.CzyJest("prawymarkop", idUzytkownik)
            Try

                If Wartosc <> "" Then mg.Right = Wartosc Else mg.Right = 100
            Catch
                mg.Right = 100
            End Try
            Wartosc = mDanePodstawowe.mParametry.CzyJest("goramarkop", idUzytkownik)
            Try

                If Wartosc <> "" Then mg.Top = Wartosc Else mg.Top = 100
            Catch
                mg.Top = 100
            End Try
            Wartosc = mDanePodstawowe.mParametry.CzyJest("dolmarkop", idUzytkownik)
            Try


                If Wartosc <> "" Then mg.Bottom = Wartosc Else mg.Bottom = 100
            Catch
                mg.Bottom = 100
            End Try
            _PDoc.DefaultPageSettings.Margins = mg
            'End nadaniue marginesów
            If mDanePodstawowe.WyborDrukarki Then
                'wybiera drukarkę
                Dim pdo As PrintDialog
                pdo = New PrintDialog
                pdo.Document = _PDoc
                pdo.AllowPrintToFile = False
                Dim sel As DialogResult
                sel = pdo.ShowDialog
                If sel = Windows.Forms.DialogResult.Cancel Then Exit Sub
                ' The printer was already chosen in the PrintDialog, so the page setup dialog
                ' hides its printer button.
                pageSetup.AllowPrinter = False
            End If
            'end wybieranie drukarki

            Dim sel1 As Windows.Forms.DialogResult

            ' The dialog edits _PDoc.DefaultPageSettings directly. Cancel exits before anything is
            ' saved and before any envelope prints.
            sel1 = pageSetup.ShowDialog

            If sel1 = Windows.Forms.DialogResult.Cancel Then Exit Sub
            mg = _PDoc.DefaultPageSettings.Margins

            ' Each margin is divided by 3.94, rounded by CLng and multiplied by 10 before saving.
            ' For example, 100 gives 25.38, which rounds to 25 and is stored as 250; the next run
            ' assigns that 250 to the margin as read.
            mDanePodstawowe.mParametry.Zapisz("lewymarkop", CLng(mg.Left / 3.94) * 10, idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("prawymarkop", CLng(mg.Right / 3.94) * 10, idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("goramarkop", CLng(mg.Top / 3.94) * 10, idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("dolmarkop", CLng(mg.Bottom / 3.94) * 10, idUzytkownik)
            ' Printer, orientation and paper kind are saved per user, so the next run preselects
            ' them.
            mDanePodstawowe.mParametry.Zapisz("drukkop", _PDoc.PrinterSettings.PrinterName, idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("drukkopertalandscape", _PDoc.DefaultPageSettings.Landscape, idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("drukkopertaPaperSize", _PDoc.DefaultPageSettings.PaperSize.Kind, idUzytkownik)
            Dim s As cDok
            s = New cDok(mBaza)
            Dim T() As String, Lon As Long


            ' The leading ";" makes element 0 empty, so the loop starts at 1.
            T = Split(LisIDDok, ";")
            For I = 1 To T.Length - 1
                Lon = Val(T(I))
                ' CzyJest loads the document with this id into s. The address fields read below
                ' come from that load, and Print at the end of the iteration prints exactly one
                ' envelope for it.
                s.CzyJest(Lon)
                'Parametry do nagłówka

                If s.Odbiorca <> "" Then
                    ' A non-empty separate recipient wins and supplies all five fields. Otherwise
                    ' the contractor's name and address are used, and the second line is blank.
                    Odbiorca1 = s.Odbiorca
                    Odbiorca2 = s.Odbiorca2
                    Ulica = s.UlicaOd
                    Kod = s.KodPocztowyOd
                    Miasto = s.MiejscowoscOd
                Else

                    Odbiorca1 = s.NazwaK
                    Odbiorca2 = ""
                    Ulica = s.Ulica
                    Kod = s.KodPoczt
                    Miasto = s.Miasto
                End If
                'end parametry do nagłówka
                If sel1 = Windows.Forms.DialogResult.OK Then _PDoc.Print()

            Next

        Catch ex As Exception
            ' Any failure in setup or printing shows the message and clears the saved printer
            ' name, so the next run falls back to the default printer.
            MsgBox(ex.Message)
            mDanePodstawowe.mParametry.Zapisz("drukkop", "", idUzytkownik)
        End Try


    End Sub

    ''' <summary>
    ''' One envelope per Print call, for the document whose recipient the loop has just put in
    ''' Odbiorca1, Odbiorca2, Ulica, Kod and Miasto: the company as sender in the top left corner, the
    ''' recipient in the lower right quarter of the printable area in the larger font.
    ''' </summary>
    Private Sub _PDoc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles _PDoc.PrintPage
        ' Margin bounds are copied into form fields before the two rectangles are built from them.
        ee = e
        leftMargin = e.MarginBounds.Left
        rightMargin = e.MarginBounds.Right
        topMargin = e.MarginBounds.Top
        bottomMargin = e.MarginBounds.Bottom
        pageWidth = e.MarginBounds.Width
        pageHeight = e.MarginBounds.Height
        ' The height of the small font sizes the sender box at five text lines.
        bodyFontHeight = _bodySmallFont.GetHeight(e.Graphics)

        ' Company data is reloaded from the database for every envelope.
        Dim mFirma As New cFirma(mBaza)
        mFirma.Odswierz()

        ReportheaderR = New RectangleF(leftMargin, topMargin, pageWidth / 2, bodyFontHeight * 5)
        LeftText(e.Graphics, mFirma.Nazwa & vbLf & _
            mFirma.Ulica & vbLf & _
            mFirma.KodPoczt & " " & mFirma.Miejscowosc, _bodySmallFont, _defaultBrush, ReportheaderR)

        ' The recipient box is the lower right quarter of the margin area. For example, with
        ' margin bounds at left 50, top 50, width 800 and height 400, the box starts at (450, 250)
        ' and measures 400 by 200.
        bodyR = New RectangleF(leftMargin + pageWidth / 2, topMargin + pageHeight / 2, pageWidth / 2, pageHeight / 2)
        LeftText(e.Graphics, Odbiorca1 & vbLf & Odbiorca2 & vbLf & _
            Ulica & vbLf & _
            Kod & " " & Miasto, _bigFont, _defaultBrush, bodyR)

        ' A single page per Print call ends the job after this envelope.
        e.HasMorePages = False
    End Sub

    ''' <summary>
    ''' The fonts are created per print job in World units, so their sizes follow the page graphics
    ''' units. Arial is tried first and another family is used if construction throws; _tabelkaFont
    ''' has no such fallback.
    ''' </summary>
    Private Sub _PDoc_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles _PDoc.BeginPrint
        Try
            _headerFont = New Drawing.Font("Arial", 14, Drawing.GraphicsUnit.World)
        Catch
            _headerFont = New Drawing.Font("New Currier", 14, Drawing.GraphicsUnit.World)
        End Try
        Try
            _bodyFont = New Drawing.Font("Arial", 13, Drawing.GraphicsUnit.World)
        Catch
            _bodyFont = New Drawing.Font("New Currier", 13, Drawing.GraphicsUnit.World)
        End Try
        Try
            _bodySmallFont = New Drawing.Font("Arial", 11, Drawing.GraphicsUnit.World)
        Catch
            _bodySmallFont = New Drawing.Font("New Currier", 11, Drawing.GraphicsUnit.World)
        End Try
        _tabelkaFont = New Drawing.Font("New Currier", 11, Drawing.GraphicsUnit.World)
        Try
            _SmallFont = New Drawing.Font("Arial", 8, Drawing.GraphicsUnit.World)
        Catch
            _SmallFont = New Drawing.Font("New Currier", 8, Drawing.GraphicsUnit.World)
        End Try

        Try
            _bigFont = New Drawing.Font("Arial", 16, Drawing.GraphicsUnit.World)
        Catch
            _bigFont = New Drawing.Font("New Currier", 16, Drawing.GraphicsUnit.World)
        End Try
        Try
            _Font = New Drawing.Font("Arial", 14, Drawing.GraphicsUnit.World)
        Catch
            _Font = New Drawing.Font("New Currier", 14, Drawing.GraphicsUnit.World)
        End Try

    End Sub

    ''' <summary>
    ''' Every font created in BeginPrint is disposed here. The envelope loop calls Print once per
    ''' document, so this pair runs once per envelope.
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
    ''' The text is centered horizontally and vertically inside rect, and the StringFormat is
    ''' disposed after drawing.
    ''' </summary>
    Private Sub centerText(ByVal g As Graphics, ByVal t As String, ByVal f As Drawing.Font, ByVal b As Brush, ByVal rect As RectangleF)
        ' prepare the formatting object
        Dim fmt As New StringFormat
        ' center
        fmt.Alignment = StringAlignment.Center
        fmt.LineAlignment = StringAlignment.Center
        g.DrawString(t, f, b, rect, fmt)
        fmt.Dispose()
    End Sub


    ''' <summary>
    ''' The text is drawn from the top left corner of rect, and vbLf breaks start new lines. It is
    ''' Friend so other code in the assembly can reuse it.
    ''' </summary>
    Friend Sub LeftText(ByVal g As Graphics, ByVal t As String, ByVal f As Drawing.Font, ByVal b As Brush, ByVal rect As RectangleF)
        ' prepare the formatting object
        Dim fmt As New StringFormat
        fmt.Alignment = StringAlignment.Near
        fmt.LineAlignment = StringAlignment.Near
        g.DrawString(t, f, b, rect, fmt)
        fmt.Dispose()
    End Sub


    Private Sub MenuItem25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuProformaNaPodstawie.Click


        Dim c As cDok
        ' The handler does nothing when the list has no current row or that row's id evaluates to
        ' 0.
        If Me.Tabelka.CurrentRowIndex < 0 Then Exit Sub 'jezeli nie ma na liscie ani jednego dokumentu
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        c = New cDok(mBaza)
        c.CzyJest(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)))

        ' Only the five types resolved through JakiTyp may become a proforma, and any other type
        ' gets the message below.
        If c.Typ = JakiTyp("FPV") Or c.Typ = JakiTyp("FV") Or c.Typ = JakiTyp("PAR") Or c.Typ = JakiTyp("RUP") Or c.Typ = JakiTyp("ZAM") Then

            Try
                ' The shared Glo.mDokument window is reused, or recreated if it was disposed. If
                ' it is Nothing, IsDisposed throws and the Catch builds a new window with the same
                ' steps.
                If Glo.mDokument.IsDisposed = True Then
                    Glo.mDokument = Nothing
                    Glo.mDokument = New frmDokument(mBaza, Glo)
                    Glo.mDokument.Wywolanie = Me
                End If

                Glo.mDokument.Wywolanie = Me
                Glo.mDokument.MdiParent = mDanePodstawowe._MDI
                ' The window always takes the selected row's id.
                Glo.mDokument.ID = Val(Me.Tabelka.Item(Me.Tabelka.CurrentRowIndex, 0))

                Glo.mDokument.Show()
                ' Odpal runs before Dok_na_pro, on both paths.
                Glo.mDokument.Odpal()
                Glo.mDokument.Dok_na_pro()
                Glo.mDokument.Focus()
            Catch
                Glo.mDokument = New frmDokument(mBaza, Glo)
                Glo.mDokument.MdiParent = mDanePodstawowe._MDI
                Glo.mDokument.Wywolanie = Me
                Glo.mDokument.ID = Val(Me.Tabelka.Item(Me.Tabelka.CurrentRowIndex, 0))
                Glo.mDokument.Show()
                Glo.mDokument.Odpal()
                Glo.mDokument.Dok_na_pro()
            End Try
            ' For FPV, the window also asks for a contractor after the conversion.
            If c.Typ = JakiTyp("FPV") Then

                Glo.mDokument.WybierzKontrahenta()
            End If


        Else
            MsgBox("Nieodpowiedni typ dokumentu. Wybierz fakturę, proformę lub paragon.")

        End If

    End Sub

    Private Sub mnuFVW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFVW.Click
        ' The menu items below only forward to the matching Dodaj method.
        DodajFVW()
    End Sub

    Private Sub menuRachunekUproszczony_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuRachunekUproszczony.Click
        DodajRachunekUproszczony()

    End Sub


    Private Sub menuRachunek_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuRachunek.Click

        DodajRachunek()

    End Sub

End Class
