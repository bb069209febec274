Partial Class frmDokument
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtDokDostawcy As System.Windows.Forms.TextBox
    Protected WithEvents lSprzedazy As System.Windows.Forms.Label
    Protected WithEvents ldataWplywu As System.Windows.Forms.Label
    Friend WithEvents lDokDostawcy As System.Windows.Forms.Label
    Friend WithEvents lblHandlowiec As System.Windows.Forms.Label
    Protected WithEvents lblWaluta As System.Windows.Forms.Label
    Protected WithEvents txtWaluta As System.Windows.Forms.TextBox
    Protected WithEvents lblkurs As System.Windows.Forms.Label
    Protected WithEvents lblZDnia As System.Windows.Forms.Label
    Protected WithEvents txtKurs As System.Windows.Forms.TextBox
    Protected WithEvents Label5 As System.Windows.Forms.Label
    Protected WithEvents cbBank As System.Windows.Forms.ComboBox
    Friend WithEvents chbBezTerminu As System.Windows.Forms.CheckBox
    Friend WithEvents cbBezKursu As System.Windows.Forms.CheckBox
    Friend WithEvents cbxMc As System.Windows.Forms.CheckBox
    Protected WithEvents txtDataSp As System.Windows.Forms.DateTimePicker
    Protected WithEvents txtDataWy As System.Windows.Forms.DateTimePicker
    Protected WithEvents txtWplyw As System.Windows.Forms.DateTimePicker
    Protected WithEvents txtTermin As System.Windows.Forms.DateTimePicker
    Protected WithEvents txtZdnia As System.Windows.Forms.DateTimePicker
    Protected WithEvents cbMarza As System.Windows.Forms.ComboBox
    Protected WithEvents lblMarza As System.Windows.Forms.Label
End Class
