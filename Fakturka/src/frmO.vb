''' <summary>
''' Builds an about box on load: a version line from Application.ProductVersion and a legal text in
''' Label3 chosen by the global Licencja value, with the license holder fields appended when it is
''' nonzero. The email link and Label1 show only in that licensed branch. Both link labels pass
''' their target to xdg-open, so the desktop's default handler opens it.
''' </summary>
Public Class frmO

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub frmO_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' ProductVersion is read from the assembly's version attributes, so this label follows the
        ' build without edits here.
        lblWer.Text = "Wersja " & Application.ProductVersion & " dla Windows® 8/7/Vista/XP"

        ' Zero selects the free-use terms text and hides the contact email controls; any other
        ' value is treated as a licensed copy.
        If Licencja = 0 Then
            lblEmail.Visible = False
            Label1.Visible = False
            Label3.Text = "Warunki użytkowania programu Mega Fakturka" & Chr(13) & _
            "- program Mega Fakturka Lite może być używany bezpłatnie przez firmy" & Chr(13) & _
            "- autor programu dołożył wszelkich starań, aby program działał prawidłowo w zakresie technicznym i merytorycznym. Jednocześnie producent nie ponosi żadnej odpowiedzialności za jakiekolwiek szkody materialne i niematerialne poniesione podczas użytkowania programu" & Chr(13) & _
            "- program może być kopiowany i przekazywany innym użytkownikom." & Chr(13) & Chr(13) & _
            "Pomoc techniczna udzielana jest tylko dla licencjonowanej wersji programu." & Chr(13) & _
            "Modyfikacja tego produktu jest naruszeniem praw autorskich. Wszelkie prawa zastrzeżone (c)2001-2014 DalviTia sp.j."

        Else

            lblEmail.Visible = True
            Label1.Visible = True

            Label3.Text = "Wszelkie prawa zastrzeżone." & Chr(13) & _
            "Copyright  (c) 2001-2014 DalviTia sp.j." & Chr(13) & _
            "Wszelkie uwagi można zgłaszać pod adresem pomoc@invoice-app.example" & Chr(13) & Chr(13) & _
    "Ostrzeżenie: Ten program jest chroniony prawem autorskim  " & Chr(13) & _
   "Kopiowanie bądz rozpowszechnianie tego programu lub jakiejkolwiek jego części bez upoważnienia może spowodować pociągnięcie do odpowiedzialności cywilnej i karnej w maksymalnym zakresie dopuszczalnym przez prawo."

            Label3.Text = Label3.Text & Chr(13) & Chr(13)
            ' An empty licUlica switches to the short form with only LicFirma; otherwise licUlica,
            ' licMiasto and the licIlosc count follow LicFirma, one per line.
            If licUlica <> "" Then
                Label3.Text = Label3.Text & "Licencja udzielona: " & LicFirma & Chr(13) & licUlica & Chr(13) & licMiasto & Chr(13) & "liczba licencji: " & licIlosc
            Else
                Label3.Text = Label3.Text & "Licencja udzielona: " & LicFirma
            End If
        End If
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Dim ie As Process
        ie = Process.Start("xdg-open", "http://www.invoice-app.example")
    End Sub

    Private Sub lblEmail_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblEmail.LinkClicked
        Dim ie As Process
        ' The extra quotes keep the mailto string, whose subject contains spaces, together as a
        ' single argument to xdg-open.
        ie = Process.Start("xdg-open", """mailto:pomoc@invoice-app.example?Subject=Program Mega Fakturka""")
    End Sub

    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click

    End Sub
End Class
