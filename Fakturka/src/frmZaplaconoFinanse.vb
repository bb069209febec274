Public Class frmZaplaconoFinanse
    Dim obj As frmDokument
    Public Sub New(ByVal o As frmDokument)
        MyBase.New()

        obj = o
        InitializeComponent()
    End Sub


    ''' <summary>
    ''' Recomputes the remaining balance as amount due minus amount paid, with any text that fails
    ''' to parse counting as 0, and shows it with two decimals; for example, 100 due and 30.5 paid
    ''' gives 69.50.
    ''' </summary>
    Private Sub txtZaplacono_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtZaplacono.TextChanged
        Dim doZaplaty, wplata As Decimal
        Try
            wplata = CDec(txtZaplacono.Text)
        Catch
            wplata = 0
        End Try
        Try
            doZaplaty = CDec(lDo.Text)
        Catch
            doZaplaty = 0
        End Try
        lPo.Text = Format(doZaplaty - wplata, "0.00")

    End Sub

    ''' <summary>
    ''' Repeats the same calculation when focus leaves the box, so the label matches the final text.
    ''' </summary>
    Private Sub txtZaplacono_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtZaplacono.Leave
        Dim doZaplaty, wplata As Decimal
        Try
            wplata = CDec(txtZaplacono.Text)
        Catch
            wplata = 0
        End Try
        Try
            doZaplaty = CDec(lDo.Text)
        Catch
            doZaplaty = 0
        End Try
        lPo.Text = Format(doZaplaty - wplata, "0.00")
    End Sub

    Private Sub txtZaplacono_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtZaplacono.KeyPress
        ' Only digits, the Przecinek separator and Backspace (code 8) get through as typed.
        If (e.KeyChar >= "0" And e.KeyChar <= "9") Or e.KeyChar = Przecinek Or Asc(e.KeyChar) = 8 Then
            ' Blocks a second separator, so typing alone can't produce more than one.
            If (InStr(txtZaplacono.Text, Przecinek) And e.KeyChar = Przecinek) Then
                e.Handled = True
            End If
        ElseIf Asc(e.KeyChar) = 13 Then
            e.Handled = True
            btZapisz.Focus()
        Else
            ' Every other key is discarded.
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Recalculates after each key release, including Backspace and Delete.
    ''' </summary>
    Private Sub txtZaplacono_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtZaplacono.KeyUp
        Dim doZaplaty, wplata As Decimal
        Try
            wplata = CDec(txtZaplacono.Text)
        Catch
            wplata = 0
        End Try
        Try
            doZaplaty = CDec(lDo.Text)
        Catch
            doZaplaty = 0
        End Try
        lPo.Text = Format(doZaplaty - wplata, "0.00")

    End Sub

    Private Sub btZapisz_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btZapisz.Click
        ' Saving only closes the form.
        Me.Close()
    End Sub

    Private Sub txtZaplacono_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtZaplacono.Load
        Try
            ' Normalises the text through Decimal; anything unparsable becomes 0.
            txtZaplacono.Text = CStr(CDec(txtZaplacono.Text))
        Catch
            txtZaplacono.Text = CStr(0)
        End Try
    End Sub

    Private Sub frmZaplacono_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Puts the cursor in the amount box so the user can type straight away.
        txtZaplacono.Focus()
    End Sub
End Class
