Partial Class ConfigForm
    Inherits System.Windows.Forms.Form

    Private WithEvents tbRevBezPostfix As System.Windows.Forms.TextBox
    Private WithEvents tbRevBezPrefix As System.Windows.Forms.TextBox
    Private WithEvents cbUseBenRev As System.Windows.Forms.CheckBox
    Friend WithEvents gbRevHandling As System.Windows.Forms.GroupBox
    Private WithEvents cbNeueRevision As System.Windows.Forms.CheckBox
    Private WithEvents cbAssiForName As System.Windows.Forms.CheckBox
    Private WithEvents cbDateinamenAssiUeberSondertabellen As System.Windows.Forms.CheckBox
    Private WithEvents lbl11Autor As System.Windows.Forms.Label
    Private WithEvents TextBoxAuthor As System.Windows.Forms.TextBox
    Private WithEvents cbPflichtfeld As System.Windows.Forms.CheckBox
End Class
