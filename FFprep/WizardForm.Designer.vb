Partial Class WizardForm
    Inherits Form

    Protected PanelHeader As New Panel
    Protected PanelContent As New Panel
    Protected PanelPages As New Panel
    Protected PagesControl As New TabControl
    Private LabelTitle As New Label
    Private LabelDescription As New Label
    Private PanelButtons As New Panel
    Private WithEvents ButtonBack As New Button
    Private WithEvents ButtonNext As New Button
    Private WithEvents ButtonCancel As New Button

    Private Sub InitializeComponent()
        ClientSize = New Size(442, 334)
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False : MinimizeBox = False
        LabelTitle.Font = New Font(Font, FontStyle.Bold)
        LabelTitle.SetBounds(12, 8, 420, 18)
        LabelDescription.SetBounds(24, 28, 408, 28)
        PanelHeader.BackColor = SystemColors.Window
        PanelHeader.Dock = DockStyle.Top
        PanelHeader.Height = 60
        PanelHeader.Controls.AddRange(New Control() {LabelTitle, LabelDescription})
        PanelPages.Dock = DockStyle.Fill
        PanelPages.Controls.Add(PagesControl)
        PanelContent.Dock = DockStyle.Fill
        PanelContent.Controls.AddRange(New Control() {PanelPages, PanelHeader})
        ButtonBack.SetBounds(192, 8, 75, 23)
        ButtonNext.SetBounds(270, 8, 75, 23)
        ButtonCancel.SetBounds(356, 8, 75, 23)
        PanelButtons.Dock = DockStyle.Bottom
        PanelButtons.Height = 40
        PanelButtons.Controls.AddRange(New Control() {ButtonBack, ButtonNext, ButtonCancel})
        Controls.AddRange(New Control() {PanelContent, PanelButtons})
    End Sub
End Class
