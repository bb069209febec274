' Writes the item table of an HTML document to file number 1 through PrintLine, so that file must
' already be open for output. Tabelkahtml writes the header row and a spacer row. Pozycje writes
' one row per item from Poz, and Pozycjek writes one row per item from Pozk. Both row methods also
' keep per-VAT-rate totals in the shared parallel arrays suma, sumavat and nazwavat. Pozycje adds
' to these totals and Pozycjek subtracts from them. The flags _Pkwiu, _Rabat, PrzedRabatem and
' cBrutto decide which columns appear, so they must not change between the header and the rows, or
' the cells will not line up.
Imports ADODB
Imports FastReport
Imports Microsoft.Win32
Imports System.Web.Mail
Imports System.Data.SqlClient

Partial Public Class frmListaZamowien
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the row for Poz numbered i, then adds its net value and VAT to the total for its VAT
    ''' name. Displayed money is divided by Kurs, but the totals are kept in undivided amounts.
    ''' </summary>
    Private Sub Pozycje(ByVal i As Long)
        Dim i1 As Int64
        Dim s As Boolean
        PrintLine(1, "<tr valign=""top"" >")
        PrintLine(1, "<td width=""4%"" class=""ramka2"">" & i & "</td>")
        PrintLine(1, "<td class=""ramka2"">" & Poz.Nazwa & "</td>")
        If _Pkwiu Then PrintLine(1, "<td width=""4%"" class=""ramka2"">" & Poz.Pkwiu & "&nbsp;</td>")
        PrintLine(1, "<td width=""3%"" class=""ramka2"" align=""center"">" & Poz.Jm & "</td>")
        PrintLine(1, "<td width=""6%"" class=""ramka2"" align=""right"">" & Poz.Ilosc & "</td>")
        ' The pre-discount price column appears only when both _Rabat and PrzedRabatem are set,
        ' which is the same test Tabelkahtml uses for its header.
        If _Rabat = True And PrzedRabatem = True Then
            If cBrutto = False Then
                PrintLine(1, "<td width=""11%"" class=""ramka2"" align=""right"">" & Format((Poz.Cena / Kurs), "##,##0.00") & "</td>")
            Else
                PrintLine(1, "<td width=""11%"" class=""ramka2"" align=""right"">" & Format((Poz.Cenab / Kurs), "##,##0.00") & "</td>")
            End If
        End If
        ' With discounts shown, the unit price is taken from the line value rather than Cena. For
        ' example, Netto 90 with Ilosc 3 and Kurs 1 gives 30.00.
        If _Rabat = True Then
            If cBrutto = False Then
                PrintLine(1, "<td width=""11%"" class=""ramka2"" align=""right"">" & Format((Poz.Netto / Poz.Ilosc) / Kurs, "##,##0.00") & "</td>")
            Else
                PrintLine(1, "<td width=""11%"" class=""ramka2"" align=""right"">" & Format((Poz.Brutto / Poz.Ilosc) / Kurs, "##,##0.00") & "</td>")
            End If
        Else
            If cBrutto = False Then
                PrintLine(1, "<td width=""11%"" class=""ramka2"" align=""right"">" & Format(Poz.Cena / Kurs, "##,##0.00") & "</td>")
            Else
                PrintLine(1, "<td width=""11%"" class=""ramka2"" align=""right"">" & Format(Poz.Cenab / Kurs, "##,##0.00") & "</td>")
            End If
        End If
        ' Rabat is held as a whole percent, so 15 becomes 0.15 and is printed as 15.00%.
        If _Rabat = True Then PrintLine(1, "<td width=""6%"" class=""ramka2"" align=""right"">" & Format(Poz.Rabat / 100, "0.00%") & "</td>")
        PrintLine(1, "<td width=""11%"" class=""ramka2"" align=""right"">" & Format(Poz.Netto / Kurs, "##,##0.00") & "</td>")
        PrintLine(1, "<td width=""7%"" class=""ramka2"" align=""center"">" & Poz.NazwaVat & "</td>")
        ' This VAT cell uses the unrounded product. The gross cell below first rounds the VAT to
        ' two decimals through Format. For example, Netto 10.00 and Vatw 0.23 give VAT 2.30 and
        ' gross 12.30.
        PrintLine(1, "<td width=""9%"" class=""ramka2"" align=""right"">" & Format((Poz.Vatw * Poz.Netto) / Kurs, "##,##0.00") & " </td>")
        If cBrutto = False Then
            PrintLine(1, "<td width=""10%"" class=""ramka2"" align=""right"">" & Format(((Poz.Netto + CType(Format(Poz.Vatw * Poz.Netto, "0.00"), Decimal)) / Kurs), "##,##0.00") & "</td>")
        Else
            PrintLine(1, "<td width=""10%"" class=""ramka2"" align=""right"">" & Format((Poz.Brutto / Kurs), "##,##0.00") & "</td>")
        End If
        ' Linear search of nazwavat for this item's VAT name. suma must already be an array, even
        ' an empty one, because its Length is read here. In net mode the VAT is Vatw times Netto
        ' rounded to cents; in gross mode it is Brutto minus Netto.
        For i1 = 1 To suma.Length
            If Poz.NazwaVat = nazwavat(i1 - 1) Then
                suma(i1 - 1) = suma(i1 - 1) + Poz.Netto
                If cBrutto = False Then sumavat(i1 - 1) = sumavat(i1 - 1) + Format(Poz.Vatw * Poz.Netto, "0.00") Else sumavat(i1 - 1) = sumavat(i1 - 1) + Format(Poz.Brutto - Poz.Netto, "0.00")
                s = True
                Exit For
            End If
        Next
        ' When no name matched, the loop has run to completion, so i1 equals suma.Length + 1. The
        ' arrays then grow by one slot at index i1 - 1. For example, with two rates already
        ' stored, i1 is 3 and the new rate goes into index 2.
        If s = False Then
            ReDim Preserve suma(i1 - 1)
            ReDim Preserve sumavat(i1 - 1)
            ReDim Preserve nazwavat(i1 - 1)
            nazwavat(i1 - 1) = Poz.NazwaVat
            suma(i1 - 1) = Poz.Netto
            If cBrutto = False Then
                sumavat(i1 - 1) = CType(Format(Poz.Vatw * Poz.Netto, "0.00"), Decimal)
            Else
                sumavat(i1 - 1) = CType(Format(Poz.Brutto - Poz.Netto, "0.00"), Decimal)
            End If
        End If
        PrintLine(1, "</tr>")
    End Sub

    ''' <summary>
    ''' Same row layout as Pozycje, but the row comes from Pozk, and its net value and VAT are
    ''' subtracted from the per-rate totals.
    ''' </summary>
    Private Sub Pozycjek(ByVal i As Long)
        Dim i1 As Int64
        Dim s As Boolean
        PrintLine(1, "<tr valign=""top"" >")
        PrintLine(1, "<td width=""4%"" class=""ramka2"">" & i & "</td>")
        PrintLine(1, "<td class=""ramka2"">" & Pozk.Nazwa & "</td>")
        If _Pkwiu Then PrintLine(1, "<td width=""4%"" class=""ramka2"">" & Pozk.Pkwiu & "&nbsp;</td>")
        PrintLine(1, "<td width=""3%"" class=""ramka2"" align=""center"">" & Pozk.Jm & "</td>")
        PrintLine(1, "<td width=""6%"" class=""ramka2"" align=""right"">" & Pozk.Ilosc & "</td>")
        If _Rabat = True And PrzedRabatem = True Then
            If cBrutto = False Then
                PrintLine(1, "<td width=""11%"" class=""ramka2"" align=""right"">" & Format((Pozk.Cena / Kurs), "##,##0.00") & "</td>")
            Else
                PrintLine(1, "<td width=""11%"" class=""ramka2"" align=""right"">" & Format((Pozk.Cenab / Kurs), "##,##0.00") & "</td>")
            End If
        End If
        If _Rabat = True Then
            If cBrutto = False Then
                PrintLine(1, "<td width=""11%"" class=""ramka2"" align=""right"">" & Format((Pozk.Netto / Pozk.Ilosc) / Kurs, "##,##0.00") & "</td>")
            Else
                PrintLine(1, "<td width=""11%"" class=""ramka2"" align=""right"">" & Format((Pozk.Brutto / Pozk.Ilosc) / Kurs, "##,##0.00") & "</td>")
            End If
        Else
            If cBrutto = False Then
                PrintLine(1, "<td width=""11%"" class=""ramka2"" align=""right"">" & Format(Pozk.Cena / Kurs, "##,##0.00") & "</td>")
            Else
                PrintLine(1, "<td width=""11%"" class=""ramka2"" align=""right"">" & Format(Pozk.Cenab / Kurs, "##,##0.00") & "</td>")
            End If
        End If
        If _Rabat = True Then PrintLine(1, "<td width=""6%"" class=""ramka2"" align=""right"">" & Format(Pozk.Rabat / 100, "0.00%") & "</td>")
        PrintLine(1, "<td width=""11%"" class=""ramka2"" align=""right"">" & Format(Pozk.Netto / Kurs, "##,##0.00") & "</td>")
        PrintLine(1, "<td width=""7%"" class=""ramka2"" align=""center"">" & Pozk.NazwaVat & "</td>")
        PrintLine(1, "<td width=""9%"" class=""ramka2"" align=""right"">" & Format((Pozk.Vatw * Pozk.Netto) / Kurs, "##,##0.00") & " </td>")
        If cBrutto = False Then
            PrintLine(1, "<td width=""10%"" class=""ramka2"" align=""right"">" & Format(((Pozk.Netto + CType(Format(Pozk.Vatw * Pozk.Netto, "0.00"), Decimal)) / Kurs), "##,##0.00") & "</td>")
        Else
            PrintLine(1, "<td width=""10%"" class=""ramka2"" align=""right"">" & Format((Pozk.Brutto / Kurs), "##,##0.00") & "</td>")
        End If
        For i1 = 1 To suma.Length
            If Pozk.NazwaVat = nazwavat(i1 - 1) Then
                ' A match lowers the running totals, so a Pozk row cancels an equal Poz row at the
                ' same rate.
                suma(i1 - 1) = suma(i1 - 1) - Pozk.Netto
                If cBrutto = False Then sumavat(i1 - 1) = sumavat(i1 - 1) - Format(Pozk.Vatw * Pozk.Netto, "0.00") Else sumavat(i1 - 1) = sumavat(i1 - 1) - Format(Pozk.Brutto - Pozk.Netto, "0.00")
                s = True
                Exit For
            End If
        Next
        ' A rate met first here starts its totals as negative values, again placed in the slot
        ' after the last existing one.
        If s = False Then
            ReDim Preserve suma(i1 - 1)
            ReDim Preserve sumavat(i1 - 1)
            ReDim Preserve nazwavat(i1 - 1)
            nazwavat(i1 - 1) = Pozk.NazwaVat
            suma(i1 - 1) = -Pozk.Netto
            If cBrutto = False Then
                sumavat(i1 - 1) = -Format(Pozk.Vatw * Pozk.Netto, "0.00")
            Else
                sumavat(i1 - 1) = -Format(Pozk.Brutto - Pozk.Netto, "0.00")
            End If
        End If
        PrintLine(1, "</tr>")
    End Sub

    ''' <summary>
    ''' Writes the column headings in the same order and under the same flag conditions as the cells
    ''' written by Pozycje and Pozycjek. It then writes a thin empty row that spans every column.
    ''' </summary>
    Private Sub Tabelkahtml()
        ' There are nine columns that always appear: Lp, name, Jm, quantity, price, net value,
        ' VAT, VAT value and gross value. Each optional column adds one, so the count ranges from
        ' 9 to 12.
        Dim il As Int64 = 9
        PrintLine(1, "<tr valign=""top"">")
        PrintLine(1, "<td align=""center"" class=""ramka"" width=""4%"">")
        PrintLine(1, "Lp</td>")
        PrintLine(1, "<td align=""center"" class=""ramka"" >")
        PrintLine(1, "Nazwa usługi</th>")
        If _Pkwiu Then
            PrintLine(1, "<td align=""center"" class=""ramka"" width=""4%"">")
            ' The PKWiU heading can be replaced by the "pkwiuo" parameter, and the fixed text is
            ' used only when that parameter is empty.
            If mParametry.CzyJest("pkwiuo", 0) <> "" Then
                PrintLine(1, mParametry.CzyJest("pkwiuo", 0) & "</th>")
            Else
                PrintLine(1, "PKWiU</th>")
            End If
            il += 1
        End If
        PrintLine(1, "<td align=""center"" class=""ramka"" width=""3%"">")
        PrintLine(1, "Jm</td>")
        PrintLine(1, "<td align=""center"" class=""ramka"" width=""6%"">")
        PrintLine(1, "Ilość</td>")
        If _Rabat = True And PrzedRabatem = True Then
            PrintLine(1, "<td align=""center"" class=""ramka"" width=""11%"">")
            PrintLine(1, "Cena przed rabatem<BR>")
            PrintLine(1, "%</td>")
            il += 1
        End If
        PrintLine(1, "<td align=""center"" class=""ramka"" width=""11%"">")
        ' The price heading follows cBrutto, just as the row cells switch between Cena or Netto
        ' and Cenab or Brutto.
        If cBrutto = False Then
            PrintLine(1, "Cena netto</td>")
        Else
            PrintLine(1, "Cena brutto</td>")
        End If
        If _Rabat = True Then
            PrintLine(1, "<td align=""center"" class=""ramka"" width=""6%"">")
            PrintLine(1, "Rabat<BR>")
            PrintLine(1, "%</td>")
            il += 1
        End If
        PrintLine(1, "<td align=""center"" class=""ramka"" width=""11%"">")
        PrintLine(1, "Wartość<br>")
        PrintLine(1, "netto</td>")
        PrintLine(1, "<td align=""center"" class=""ramka"" width=""7%"">")
        PrintLine(1, "VAT</td>")
        PrintLine(1, "<td align=""center"" class=""ramka"" width=""9%"">")
        PrintLine(1, "Wartość<br>")
        PrintLine(1, "VAT</td>")
        PrintLine(1, "<td align=""center"" class=""ramka"" width=""10%"">")
        PrintLine(1, "Wartość<br>")
        PrintLine(1, "brutto</td>")
        PrintLine(1, "</tr>")
        PrintLine(1, "<tr>")
        ' colspan uses the counted columns, so the spacer stays as wide as the header whichever
        ' optional columns are on.
        PrintLine(1, vbTab & "<td colspan=""" & il & """ height=""3""></td>")
        PrintLine(1, "</tr>")
    End Sub

End Class
