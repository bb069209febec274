' Configures the document form for its document type and saves it. Ustawienia looks up the type
' record through cTypDok and shows, hides, moves and relabels the margin, currency, order and
' purchase controls. ZapiszKlik checks required fields, then either updates an existing document
' or takes a new one through the payment dialog, ZapiszNowy and preview or printing. It then
' closes the form and refreshes the caller. Both methods depend on Typ and mBaza being set first,
' and ZapiszKlik reads the mCzyWalutowy flag that Ustawienia sets.
Imports System.Data.Odbc
Imports ADODB
Imports System.Management

Imports Fakturka.mDokumenty
Imports PoleTekstowe


Partial Public Class frmDokument
  Inherits System.Windows.Forms.Form

  Protected Sub Ustawienia()

    Dim TC As New cTypDok(mBaza)
    TC.CzyJest(Typ)
    ' Margin types select index 1 of cbCzyBrutto and disable the box, so the user cannot change
    ' it.
    If TC.Skrot = "FM" Or TC.Skrot = "KFM" Then
      mCzyMarza = True
      lblMarza.Visible = True
      cbMarza.Visible = True
      cbCzyBrutto.SelectedIndex = 1
      cbCzyBrutto.Enabled = False
    Else
      mCzyMarza = False
      cbMarza.Visible = False
      lblMarza.Visible = False
    End If

    If TC.Skrot = "PAR" Or TC.Skrot = "KPA" Then
      cbCzyBrutto.SelectedIndex = 1
      cbCzyBrutto.Enabled = False
    End If

    ' Both currency branches show the currency, rate and date fields, but only the second one also
    ' shows cbBezKursu.
    If TC.Skrot = "WDT" Or TC.Skrot = "KWDT" Then
      mCzyWalutowy = True
      lblWaluta.Visible = True
      txtWaluta.Visible = True
      lblkurs.Visible = True
      txtKurs.Visible = True
      lblZDnia.Visible = True
      txtZdnia.Visible = True
    ElseIf TC.Skrot = "FVW" Or TC.Skrot = "KFVW" Or TC.Skrot = "PFW" Or TC.Skrot = "RAW" Or TC.Skrot = "KRAW" Then
      mCzyWalutowy = True
      lblWaluta.Visible = True
      txtWaluta.Visible = True
      lblkurs.Visible = True
      txtKurs.Visible = True
      lblZDnia.Visible = True
      txtZdnia.Visible = True
      cbBezKursu.Visible = True

    Else
      lblWaluta.Visible = False
      txtWaluta.Visible = False
      lblkurs.Visible = False
      txtKurs.Visible = False
      lblZDnia.Visible = False
      txtZdnia.Visible = False
      cbBezKursu.Visible = False
    End If

    If TC.Skrot = "ZAM" Then
      txtDokDostawcy.Visible = True
      lDokDostawcy.Visible = True
      lDokDostawcy.Text = "Nr zam. klienta:"
      ldataWplywu.Text = "Data zam.:"
      ldataWplywu.Visible = True
      txtWplyw.Visible = True
      cbxMc.Visible = False

      ' The Else branch puts the date controls back at 568/656 on the Label6 row, so their
      ' position always matches the current type.
      ldataWplywu.Location = New Point(600, lDokDostawcy.Location.Y)
      txtWplyw.Location = New Point(680, txtDokDostawcy.Location.Y)
      Label8.Text = "Termin realizacji:"

      Label7.Visible = False
      cbPlatnosc.Visible = False
      chbBezTerminu.Text = "bez terminu realizacji"
    Else
      ldataWplywu.Location = New Point(568, Label6.Location.Y)
      txtWplyw.Location = New Point(656, txtDataWy.Location.Y)

      txtDokDostawcy.Visible = False
      lDokDostawcy.Visible = False
      cbxMc.Visible = True
      cbPlatnosc.Visible = True
      Label7.Visible = True

      ldataWplywu.Visible = False
      txtWplyw.Visible = False
      Label8.Text = "Termin płatności:"
      chbBezTerminu.Text = "bez terminu płatności"

    End If


    ' This runs after the ZAM block, so purchase types always show the receipt-date and
    ' supplier-document fields, whatever that block did.
    If TC.Rodzaj = TypFaktury.Zakup Then
      lSprzedazy.Text = "Data zakupu:"
      ldataWplywu.Visible = True
      lDokDostawcy.Visible = True
      txtDokDostawcy.Visible = True
      txtWplyw.Visible = True
      cbxMc.Visible = False
    End If

    If TC.Finanse = 0 Then
      txtZaplacono.Enabled = True
    End If
   

    ' This comes after the Finanse check, so orders always end with the paid field disabled.
    If Typ = JakiTyp("ZAM") Then 'Zamowiene 
      txtZaplacono.Enabled = False
    End If

    If Typ = JakiTyp("KFZ") Then
      lDokDostawcy.Location = New Point(572, lDokDostawcy.Location.Y)
      txtDokDostawcy.Location = New Point(680, txtDokDostawcy.Location.Y)

      txtDokDostawcy.Visible = True
      lDokDostawcy.Visible = True
    End If


  End Sub

  Protected Sub btZapisz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btZapisz.Click
    ' An empty field is set to 0 because later code compares the text with the number 0, and an
    ' empty string cannot be converted for that comparison.
    If txtZaplacono.Text = "" Then txtZaplacono.Text = 0
    Call ZapiszKlik()

  End Sub
  Protected Overridable Sub ZapiszKlik()

    If txtZaplacono.Text = "" Then txtZaplacono.Text = 0
    Podgl = False
    Try
      Dim TC As New cTypDok(mBaza)
      TC.CzyJest(Typ)
      ' Errors are appended to one text, and any non-empty result blocks saving and is shown in a
      ' single message box.
      Dim TresBledu As String = ""
      If TC.Rodzaj = TypFaktury.Zakup Then 'zakupu
        If txtWplyw.Text = "" Or txtDokDostawcy.Text = "" Then
          TresBledu = "Podaj date otrzymania dokumentu i/lub nr dokumentu dostawy."

        End If
      End If


      If TC.Skrot = "WDT" Or TC.Skrot = "KWDT" Or TC.Skrot = "FVW" Or TC.Skrot = "KFVW" Or TC.Skrot = "PFW" Or TC.Skrot = "RAW" Or TC.Skrot = "KRAW" Then
        If txtWaluta.Text = "" Then TresBledu = TresBledu & " Podaj nazwę walute."
        If txtKurs.Text = "" Or txtKurs.Text = "0" Then TresBledu = TresBledu & " Podaj kurs waluty."
        If txtZdnia.Text = "" Then TresBledu = TresBledu & " Podaj z dnia."
      End If

      If TresBledu = "" Then

        ' When idK is zero, nothing is saved or shown and the form stays open.
        If idK <> 0 Then

          If ID <> 0 And m_Faktura = 0 Then
            Call Zapisz()
          Else

            ' Answering No exits before any save, so the form stays open for editing.
            If Now >= CDate("#1/1/2011#") Then
              If mNowyVat = 1 Then
                If MsgBox("Uwaga. Nie aktualne stawki VAT! Zapisać dokument?", vbCritical + vbYesNo + vbDefaultButton2, "VAT") = vbNo Then
                  Exit Sub
                End If
              End If
            End If


            ' The dialog gets the gross total without its suffix, for example "123,00 zł" becomes
            ' "123,00", or the currency name is stripped for currency documents.
            Dim L As New frmZaplacono(Me)
            If mCzyWalutowy Then
              L.lDo.Text = Replace(txtBrutto.Text, " " & txtWaluta.Text, "")
            Else
              L.lDo.Text = Replace(txtBrutto.Text, " zł", "")
            End If
            L.lPo.Text = txtPozostalo.Text
            If txtZaplacono.Text <> 0 Then
              L.txtZaplacono.Text = txtZaplacono.Text
            Else
              ' For cash payment with nothing paid yet, the full gross amount is prefilled as paid
              ' and the remaining amount is set to 0.
              If LCase(cbPlatnosc.Text) = "gotówka" Then
                If mCzyWalutowy Then
                  L.txtZaplacono.Text = Replace(txtBrutto.Text, " " & txtWaluta.Text, "")
                Else
                  L.txtZaplacono.Text = Replace(txtBrutto.Text, " zł", "")
                End If
                txtZaplacono.Text = "0"
                L.lPo.Text = "0"
              Else
                L.txtZaplacono.Text = 0
              End If

            End If

            ' Orders skip the payment dialog. For other types, the values from the dialog are
            ' copied back before ZapiszNowy saves them.
            If TC.Skrot <> "ZAM" Then
              L.ShowDialog(Me)
              txtPozostalo.Text = L.lPo.Text
              If L.txtZaplacono.Text <> "" Then
                txtZaplacono.Text = L.txtZaplacono.Text
              End If
            End If
            L.Dispose()

            Call ZapiszNowy()

            Strony = 0

            Try
              ' TC is reused to look up the FZ type id, and documents of that type are neither
              ' previewed nor printed. Any failure here is ignored so that the form still closes.
              TC.Skrot = "FZ"
              TC.CzyJest()

              If Typ <> TC.Id Then

                ' With PodgladD False, the preview window is shown only when Podglad returns True.
                ' Otherwise the document is printed directly.
                If PodgladD = False Then
                  Dim wydruk As New wydrukDokument(mBaza, idD, Glo, False)
                  wydruk.MdiParent = Glo
                  Dim Wynik As Boolean = wydruk.Podglad()
                  If Wynik = True Then wydruk.Show()
                Else
                  Dim wydruk As New wydrukDokument(mBaza, idD, Glo, False)
                  wydruk.MdiParent = Glo
                  Call wydruk.Drukuj()
                End If
              End If
            Catch

            End Try

          End If
          ' Both save paths end here. The caller's Odswierz runs after closing, and any error from
          ' it is ignored.
          Me.Close()

          Try
            mWywolanie.Odswierz()
          Catch
          End Try

        End If

      Else
        MsgBox(TresBledu, vbInformation)
      End If

    Catch ex As Exception
      MsgBox(ex.Message, vbCritical)
    End Try

  End Sub
End Class
