''' <summary>
''' Lets the user type an amount paid and shows what is still owed: the value in label lDo minus the
''' typed value, written to lPo with two decimals. The same recalculation runs on text change, key
''' release and leaving the box, so lPo stays current however the text is edited. Keystrokes are
''' limited to digits, one Przecinek and backspace, and Enter moves to the save button, which closes
''' the form.
''' </summary>
Public Class frmZaplacono
    Dim obj As frmDokument
    Public Sub New(ByVal o As frmDokument)

        MyBase.New()

        obj = o

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub txtZaplacono_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtZaplacono.TextChanged
        Dim doZaplaty, zaplaconoDecimal As Decimal
        Dim pozostaloDoZaplaty As Decimal

        Try
            ' The implicit string-to-Decimal conversion uses the current culture; empty or
            ' non-numeric text throws and counts as 0, so an empty box with lDo at 100 shows
            ' 100.00.
            zaplaconoDecimal = txtZaplacono.Text
        Catch
            zaplaconoDecimal = 0.0
        End Try
        Try
            doZaplaty = lDo.Text
        Catch
            doZaplaty = 0.0
        End Try

        ' For example, lDo 100 and a typed 30 give 70.00; paying more than lDo yields a negative
        ' remainder.
        pozostaloDoZaplaty = doZaplaty - zaplaconoDecimal
        lPo.Text = Format(pozostaloDoZaplaty, "0.00")
    End Sub

    Private Sub txtZaplacono_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtZaplacono.Leave
        Dim doZaplaty, zaplaconoDecimal As Decimal
        Dim pozostaloDoZaplaty As Decimal

        Try
            zaplaconoDecimal = txtZaplacono.Text
        Catch
            zaplaconoDecimal = 0.0
        End Try
        Try
            doZaplaty = lDo.Text
        Catch
            doZaplaty = 0.0
        End Try

        pozostaloDoZaplaty = doZaplaty - zaplaconoDecimal
        lPo.Text = Format(pozostaloDoZaplaty, "0.00")
    End Sub

    Private Sub txtZaplacono_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtZaplacono.KeyPress
        ' And binds tighter than Or, so a key passes if it is a digit, Przecinek or backspace
        ' (code 8).
        If (e.KeyChar >= "0" And e.KeyChar <= "9" Or e.KeyChar = Przecinek Or Asc(e.KeyChar) = 8) Then
            ' InStr returns 0 when absent, so a second Przecinek is rejected once one is already
            ' in the text.
            If InStr(txtZaplacono.Text, Przecinek) And e.KeyChar = Przecinek Then
                e.Handled = True
            End If
        Else
            ' Code 13 is Enter; it is swallowed and focus moves to btZapisz instead.
            If Asc(e.KeyChar) = 13 Then
                e.Handled = True
                btZapisz.Focus()
            Else
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub txtZaplacono_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtZaplacono.KeyUp
        Dim doZaplaty, zaplaconoDecimal As Decimal
        Dim pozostaloDoZaplaty As Decimal

        Try
            zaplaconoDecimal = txtZaplacono.Text
        Catch
            zaplaconoDecimal = 0.0
        End Try
        Try
            doZaplaty = lDo.Text
        Catch
            doZaplaty = 0.0
        End Try

        pozostaloDoZaplaty = doZaplaty - zaplaconoDecimal
        lPo.Text = Format(pozostaloDoZaplaty, "0.00")
    End Sub

    Private Sub btZapisz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btZapisz.Click
        Me.Close()
    End Sub

    Private Sub txtZaplacono_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtZaplacono.Load
        Try
            ' Round-trips the text through CDec so it holds a number, falling back to 0 when it
            ' cannot be parsed.
            txtZaplacono.Text = CDec(Me.txtZaplacono.Text)
        Catch
            Me.txtZaplacono.Text = 0
        End Try

    End Sub

    Private Sub frmZaplacono_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.txtZaplacono.Focus()
    End Sub
End Class
