' Sets up and opens a print preview for the class's PrintDocument, and draws the header row of the
' item table. Both preview methods dispose the previous document and dialogs, then rebuild a
' PrintDocument from settings stored through mParametry: printer, orientation, paper kind and
' margins. Next they optionally show a printer dialog and then the page setup dialog, save the
' chosen settings back, and open a non-modal preview window as a child of _MDI. The two differ
' mainly in the value written to _Oryginal (1 or 3). Tabelka lays out header cells from left to
' right with Ramka, using the shared column widths, flags and page geometry, and sets currentY.
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports System.Windows.Forms
Partial Public Class cDrukuj

#Region "Zmienne"


#End Region
#Region "Podglad"
    ''' <summary>
    ''' Cancelling either dialog exits before anything is saved or shown. Any exception shows its
    ''' message and clears the stored printer name.
    ''' </summary>
    Public Sub Podglad()
        Try
            _Oryginal = 1
            _podglad = True
            _iloscKopii = 0
            ' Each Dispose has its own empty Catch, so a field that is still Nothing on the first
            ' call (which throws NullReferenceException) does not stop the other objects from
            ' being disposed.
            Try
                _PDoc.Dispose()
            Catch

            End Try
            Try
                previewDialog.Dispose()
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

            ' The document is built fresh on each call, so page settings from an earlier preview
            ' are not carried into this one.
            _PDoc = New PrintDocument

            'ustawienie zapamiętanych parametrów wydruku
            If mParametry.CzyJest("drukdok", 0) <> "" Then
                ' The printer is set only when a name is stored. Otherwise the PrintDocument keeps
                ' the system default printer.
                _PDoc.PrinterSettings.PrinterName = mParametry.CzyJest("drukdok", 0)
            End If
            ' The stored value is assigned directly, so whatever CzyJest returns for this key must
            ' convert to Boolean.
            _PDoc.DefaultPageSettings.Landscape = mParametry.CzyJest("drukdoklandscape", 0)
            ' The paper size is stored as a PaperKind number, and 0 is treated as "none saved".
            ' The loop takes the first of the printer's paper sizes with that Kind. If the current
            ' printer has no match, its default paper size stays. PaperKind.Custom is also 0, so a
            ' custom size is never restored.
            If mParametry.CzyJest("drukdokPaperSize", 0) <> 0 Then
                For Each PaperSize As PaperSize In _PDoc.PrinterSettings.PaperSizes
                    If PaperSize.Kind = mParametry.CzyJest("drukdokPaperSize", 0) Then
                        _PDoc.DefaultPageSettings.PaperSize = PaperSize
                        Exit For
                    End If
                Next
            End If

            previewDialog = New PrintPreviewDialog
            pageSetup = New PageSetupDialog
            pageSetup.PrinterSettings = New PrinterSettings
            pageSetup.ShowNetwork = False
            ' Linking Document makes the dialog edit _PDoc's DefaultPageSettings in place, which
            ' is why the margins are read back from _PDoc after it closes.
            pageSetup.Document = _PDoc
            Dim pWydruku As Margins
            pWydruku = New Margins

            ' Each stored margin string goes straight into a Margins property. An empty string
            ' gives 100 (one inch). A non-numeric text or a negative number throws, and the Catch
            ' then falls back to 100.
            Dim st As String = mParametry.CzyJest("lewymargind", 0)
            Try
                If st <> "" Then
                    pWydruku.Left = st
                Else
                    pWydruku.Left = 100
                End If
            Catch
                pWydruku.Left = 100
            End Try
            st = mParametry.CzyJest("prawymargind", 0)
            Try
                If st <> "" Then
                    pWydruku.Right = st
                Else
                    pWydruku.Right = 100
                End If
            Catch
                pWydruku.Right = 100
            End Try

            st = mParametry.CzyJest("goramargind", 0)
            Try
                If st <> "" Then
                    pWydruku.Top = st
                Else
                    pWydruku.Top = 100
                End If
            Catch
                pWydruku.Top = 100
            End Try

            st = mParametry.CzyJest("dolmargind", 0)
            Try
                If st <> "" Then
                    pWydruku.Bottom = st
                Else
                    pWydruku.Bottom = 100
                End If
            Catch
                pWydruku.Bottom = 100
            End Try

            _PDoc.DefaultPageSettings.Margins = pWydruku

            ' When a printer choice is enabled, the PrintDialog comes first. Cancelling it ends
            ' the method before page setup. Disabling AllowPrinter then stops the page setup
            ' dialog from offering a second printer change.
            If WyborDrukarki Then
                Dim pDialog As PrintDialog
                pDialog = New PrintDialog
                pDialog.Document = _PDoc
                pDialog.AllowPrintToFile = False
                Dim v As DialogResult
                v = pDialog.ShowDialog
                If v = DialogResult.Cancel Then Exit Sub

                pageSetup.AllowPrinter = False
            End If

            Dim vv As DialogResult
            vv = pageSetup.ShowDialog
            ' A cancel here leaves the new _PDoc in place, but nothing is saved and no preview
            ' opens.
            If vv = DialogResult.Cancel Then Exit Sub
            pWydruku = _PDoc.DefaultPageSettings.Margins
            ' Each margin is divided by 3.94, rounded with CLng and multiplied by 10, so it is
            ' scaled by about 2.54 and rounded to a multiple of 10. For example, 100 becomes
            ' 25.38, then 25, then 250. On the next call the stored number is loaded into Margins
            ' unchanged.
            mParametry.Zapisz("lewymargind", CLng(pWydruku.Left / 3.94) * 10, 0)
            mParametry.Zapisz("prawymargind", CLng(pWydruku.Right / 3.94) * 10, 0)
            mParametry.Zapisz("goramargind", CLng(pWydruku.Top / 3.94) * 10, 0)
            mParametry.Zapisz("dolmargind", CLng(pWydruku.Bottom / 3.94) * 10, 0)
            mParametry.Zapisz("drukdok", _PDoc.PrinterSettings.PrinterName, 0)
            mParametry.Zapisz("drukdoklandscape", _PDoc.DefaultPageSettings.Landscape, 0)
            ' A custom paper size saves Kind 0, which the restore step treats as nothing saved.
            mParametry.Zapisz("drukdokPaperSize", _PDoc.DefaultPageSettings.PaperSize.Kind, 0)

            _podglad = True

            previewDialog.Document = _PDoc
            previewDialog.PrintPreviewControl.Zoom = 1.0
            previewDialog.Text = "Podgląd wydruku"
            previewDialog.ShowInTaskbar = True
            ' As an MDI child shown with Show rather than ShowDialog, the preview stays open after
            ' this method returns and renders its pages through _PDoc.
            previewDialog.MdiParent = _MDI
            With previewDialog
                ' The saved window geometry is restored. A width of 200 or less or a height of 50
                ' or less, such as zero, is replaced by 686 by 456. Left and Top are taken as
                ' stored.
                .Height = mParametry.CzyJest("heightdruk", 0)
                .Width = mParametry.CzyJest("widthdruk", 0)
                .Left = mParametry.CzyJest("leftdruk", 0)
                .Top = mParametry.CzyJest("topdruk", 0)
                If .Width <= 200 Then
                    .Width = 686
                End If
                If .Height <= 50 Then
                    .Height = 456
                End If
            End With
            ' KeyPreview lets the preview form see key presses before its child controls do.
            previewDialog.KeyPreview = True
            previewDialog.Show()
            previewDialog.Focus()
        Catch ex As Exception
            ' Clearing the stored printer name means the next call skips the PrinterName
            ' assignment and uses the default printer. This covers cases such as a saved printer
            ' that no longer exists.
            MsgBox(ex.Message)
            mParametry.Zapisz("drukdok", "", 0)
        End Try


    End Sub
    ''' <summary>
    ''' Follows the same sequence as Podglad but sets _Oryginal to 3. It does not give pageSetup its
    ''' own PrinterSettings, and it sets AllowPrinter to True explicitly before the optional printer
    ''' dialog.
    ''' </summary>
    Public Sub PodgladOryginalKopie()
        Try

            _Oryginal = 3
            _podglad = True
            _iloscKopii = 0

            Try
                _PDoc.Dispose()
            Catch

            End Try
            Try
                previewDialog.Dispose()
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


            _PDoc = New PrintDocument

            'ustawienie zapamiętanych parametrów wydruku
            If mParametry.CzyJest("drukdok", 0) <> "" Then
                _PDoc.PrinterSettings.PrinterName = mParametry.CzyJest("drukdok", 0)
            End If
            _PDoc.DefaultPageSettings.Landscape = mParametry.CzyJest("drukdoklandscape", 0)
            If mParametry.CzyJest("drukdokPaperSize", 0) <> 0 Then
                For Each PaperSize As PaperSize In _PDoc.PrinterSettings.PaperSizes
                    If PaperSize.Kind = mParametry.CzyJest("drukdokPaperSize", 0) Then
                        _PDoc.DefaultPageSettings.PaperSize = PaperSize
                        Exit For
                    End If
                Next
            End If


            previewDialog = New PrintPreviewDialog
            pageSetup = New PageSetupDialog

            pageSetup.Document = _PDoc
            Dim pWydruku As Margins
            pWydruku = New Margins

            Dim st As String = mParametry.CzyJest("lewymargind", 0)
            Try
                If st <> "" Then
                    pWydruku.Left = st
                Else
                    pWydruku.Left = 100
                End If
            Catch
                pWydruku.Left = 100
            End Try
            st = mParametry.CzyJest("prawymargind", 0)
            Try
                If st <> "" Then
                    pWydruku.Right = st
                Else
                    pWydruku.Right = 100
                End If
            Catch
                pWydruku.Right = 100
            End Try

            st = mParametry.CzyJest("goramargind", 0)
            Try
                If st <> "" Then
                    pWydruku.Top = st
                Else
                    pWydruku.Top = 100
                End If
            Catch
                pWydruku.Top = 100
            End Try

            st = mParametry.CzyJest("dolmargind", 0)
            Try
                If st <> "" Then
                    pWydruku.Bottom = st
                Else
                    pWydruku.Bottom = 100
                End If
            Catch
                pWydruku.Bottom = 100
            End Try

            _PDoc.DefaultPageSettings.Margins = pWydruku
            ' Without the printer dialog, page setup keeps its Printer button, so the printer can
            ' be changed there instead.
            pageSetup.AllowPrinter = True

            If WyborDrukarki Then
                Dim pDialog As PrintDialog
                pDialog = New PrintDialog
                pDialog.Document = _PDoc
                pDialog.AllowPrintToFile = False
                Dim v As DialogResult
                v = pDialog.ShowDialog
                If v = DialogResult.Cancel Then Exit Sub

                pageSetup.AllowPrinter = False
            End If
            Dim vv As DialogResult
            vv = pageSetup.ShowDialog
            If vv = DialogResult.Cancel Then Exit Sub

            pWydruku = _PDoc.DefaultPageSettings.Margins
            ' Uses the same scaling and rounding as Podglad, so 100 is stored as 250.
            mParametry.Zapisz("lewymargind", CLng(pWydruku.Left / 3.94) * 10, 0)
            mParametry.Zapisz("prawymargind", CLng(pWydruku.Right / 3.94) * 10, 0)
            mParametry.Zapisz("goramargind", CLng(pWydruku.Top / 3.94) * 10, 0)
            mParametry.Zapisz("dolmargind", CLng(pWydruku.Bottom / 3.94) * 10, 0)
            mParametry.Zapisz("drukdok", _PDoc.PrinterSettings.PrinterName, 0)
            mParametry.Zapisz("drukdoklandscape", _PDoc.DefaultPageSettings.Landscape, 0)
            mParametry.Zapisz("drukdokPaperSize", _PDoc.DefaultPageSettings.PaperSize.Kind, 0)

            _podglad = True
            previewDialog.Document = _PDoc
            previewDialog.PrintPreviewControl.Zoom = 1.0
            previewDialog.Text = "Podgląd wydruku"
            previewDialog.ShowInTaskbar = True
            previewDialog.MdiParent = _MDI
            With previewDialog
                .Height = mParametry.CzyJest("heightdruk", 0)
                .Width = mParametry.CzyJest("widthdruk", 0)
                .Left = mParametry.CzyJest("leftdruk", 0)
                .Top = mParametry.CzyJest("topdruk", 0)
                If .Width <= 200 Then
                    .Width = 686
                End If
                If .Height <= 50 Then
                    .Height = 456
                End If
            End With
            previewDialog.KeyPreview = True
            previewDialog.Show()
            previewDialog.Focus()


        Catch ex As Exception
            MsgBox(ex.Message)
            mParametry.Zapisz("drukdok", "", 0)
        End Try

    End Sub
#End Region
#Region "Tabelka"
    ''' <summary>
    ''' Draws only the header row of the item table. The name column takes whatever width is left,
    ''' so the columns together fill pageWidth. Any column added below must also have its width
    ''' subtracted from nazwaszer, or the row will run past the page.
    ''' </summary>
    Private Sub Tabelka()
        Dim currentX As Decimal

        currentX = 0
        ' drukujemy tabelki pozycji
        Dim colW As Decimal
        Dim rowH As Decimal

        'obliczanie nagłówka tabelki
        rowH = CLng(bodyFontHeight * 1.5) ' wysokość wiersza tabelki na podstawie wysokości czcionki przyjmujemy 150%
        Dim nazwaszer As Decimal
        ' These four document types use a short layout: price and value, with no VAT rate or VAT
        ' amount columns. The other types take four value-width columns (net price, net value, VAT
        ' amount, gross value) plus the VAT rate column.
        If TypRAC = Dok.Typ Or TypKRA = Dok.Typ Or TypFM = Dok.Typ Or TypKFM = Dok.Typ Then
            nazwaszer = pageWidth - szLp - szJm - szWartosc * 2 - szIlosc
        Else
            nazwaszer = pageWidth - szLp - szVat - szJm - szWartosc * 4 - szIlosc
        End If

        If _Rabat Then
            nazwaszer = nazwaszer - szRabat
        End If
        ' The price-before-discount column appears only when discounts are shown and PrzedRabatem
        ' is set, so its width is subtracted only under the same condition.
        If _Rabat And mDanePodstawowe.PrzedRabatem Then
            nazwaszer = nazwaszer - szWartosc
        End If
        If _Pkwiu Then
            nazwaszer = nazwaszer - szPkwiu
        End If

        ' The header is drawn at the Y for currentLine. This method does not advance currentLine
        ' itself.
        currentY = getCurrentY(currentLine, topMargin, bodyFontHeight)
        'Druk tabeli 
        colW = szLp
        ' Each cell is placed at bodyR.Left plus the running offset, and the offset then grows by
        ' that cell's width. The order of these blocks is therefore the left-to-right order of the
        ' columns.
        Ramka("LP", _tabelkaFont, bodyR.Left + currentX, currentY, colW, rowH, 0, True)
        currentX = currentX + colW

        ' nazwaszer is rounded here. The other widths are used as they are.
        colW = CLng(nazwaszer)
        Ramka("Nazwa", _tabelkaFont, bodyR.Left + currentX, currentY, colW, rowH, 0, True)
        currentX = currentX + colW

        If _Pkwiu Then
            colW = szPkwiu
            ' The PKWiU header text can be replaced by the stored "pkwiuo" value. An empty value
            ' falls back to "Pkwiu".
            If mParametry.CzyJest("pkwiuo", 0) <> "" Then
                Ramka(mParametry.CzyJest("pkwiuo", 0), _tabelkaFont, bodyR.Left + currentX, currentY, colW, rowH, 0, True)
            Else
                Ramka("Pkwiu", _tabelkaFont, bodyR.Left + currentX, currentY, colW, rowH, 0, True)
            End If
            currentX = currentX + colW
        End If

        colW = szJm
        Ramka("Jm", _tabelkaFont, bodyR.Left + currentX, currentY, colW, rowH, 0, True)
        currentX = currentX + colW


        colW = szIlosc
        Ramka("Ilość", _tabelkaFont, bodyR.Left + currentX, currentY, colW, rowH, 0, True)
        currentX = currentX + colW

        ' This sits before the price column in both layouts, matching the width subtracted at the
        ' top.
        If _Rabat And mDanePodstawowe.PrzedRabatem Then
            colW = szWartosc
            Ramka("Cena przed rabatem", _tabelkaFont, bodyR.Left + currentX, currentY, colW, rowH, 0, True)
            currentX = currentX + colW
        End If
        If TypRAC = Dok.Typ Or TypKRA = Dok.Typ Or TypFM = Dok.Typ Or TypKFM = Dok.Typ Then
            colW = szWartosc
            Ramka("Cena ", _tabelkaFont, bodyR.Left + currentX, currentY, colW, rowH, 0, True)
            currentX = currentX + colW

            If _Rabat Then
                colW = szRabat
                Ramka("Rabat", _tabelkaFont, bodyR.Left + currentX, currentY, colW, rowH, 0, True)
                currentX = currentX + colW
            End If

            colW = szWartosc
            Ramka("Wartość ", _tabelkaFont, bodyR.Left + currentX, currentY, colW, rowH, 0, True)
            currentX = currentX + colW
        Else
            colW = szWartosc
            ' cBrutto chooses between a net and a gross label for the price column only. The value
            ' columns always show net, VAT and gross.
            If cBrutto = False Then
                If Kurs <> 1 Then
                    Ramka("Cena netto " & mWaluta, _tabelkaFont, bodyR.Left + currentX, currentY, colW, rowH, 0, True)
                Else
                    Ramka("Cena netto", _tabelkaFont, bodyR.Left + currentX, currentY, colW, rowH, 0, True)
                End If
            Else
                If Kurs <> 1 Then
                    Ramka("Cena brutto " & mWaluta, _tabelkaFont, bodyR.Left + currentX, currentY, colW, rowH, 0, True)
                Else
                    Ramka("Cena brutto", _tabelkaFont, bodyR.Left + currentX, currentY, colW, rowH, 0, True)
                End If
            End If
            currentX = currentX + colW


            If _Rabat Then
                colW = szRabat
                Ramka("Rabat", _tabelkaFont, bodyR.Left + currentX, currentY, colW, rowH, 0, True)
                currentX = currentX + colW
            End If

            colW = szWartosc
            ' When Kurs is not 1, mWaluta is appended to the value labels, while the VAT amount
            ' header is labelled PLN instead.
            If Kurs <> 1 Then
                Ramka("Wartość netto " & mWaluta, _tabelkaFont, bodyR.Left + currentX, currentY, colW, rowH, 0, True)
            Else
                Ramka("Wartość netto", _tabelkaFont, bodyR.Left + currentX, currentY, colW, rowH, 0, True)
            End If

            currentX = currentX + colW

            colW = szVat
            Ramka("VAT", _tabelkaFont, bodyR.Left + currentX, currentY, colW, rowH, 0, True)
            currentX = currentX + colW

            colW = szWartosc
            If Kurs <> 1 Then
                Ramka("Wartość VAT PLN", _tabelkaFont, bodyR.Left + currentX, currentY, colW, rowH, 0, True)
            Else
                Ramka("Wartość VAT", _tabelkaFont, bodyR.Left + currentX, currentY, colW, rowH, 0, True)
            End If

            currentX = currentX + colW

            colW = szWartosc
            If Kurs <> 1 Then
                Ramka("Wartość brutto " & mWaluta, _tabelkaFont, bodyR.Left + currentX, currentY, colW, rowH, 0, True)
            Else
                Ramka("Wartość brutto", _tabelkaFont, bodyR.Left + currentX, currentY, colW, rowH, 0, True)
            End If


            ' After the last cell, currentX equals the summed widths, which is pageWidth when
            ' nazwaszer needed no rounding.
            currentX = currentX + colW
        End If
    End Sub
#End Region
End Class
