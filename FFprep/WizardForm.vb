Imports FastFinderCommons.Configuration

''' <summary>
''' Base of the wizards: pages are the tab pages of PagesControl (tabs hidden), the header shows
''' the page's Text and ToolTipText, and Back/Next/Cancel move between them. PreparePage comes
''' before a page shows, PageActive once it shows. Cancel while a page is working only sets
''' CancelPressed.
''' </summary>
Public Class WizardForm
    Public Event PreparePage(ByVal Sender As Object, ByVal Page As TabPage, ByVal IsForward As Boolean)
    Public Event PageActive(ByVal Sender As Object, ByVal Page As TabPage)

    Public FirstPage As TabPage
    Public LastPage As TabPage
    Public CancelPressed As Boolean

    Private trans As TranslationClass
    Private Working As Boolean

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Property CanGoNext() As Boolean
        Get
            Return ButtonNext.Enabled
        End Get
        Set(ByVal value As Boolean)
            ButtonNext.Enabled = value
        End Set
    End Property

    ''' <summary>Me(True) is the page shown now.</summary>
    Default Public ReadOnly Property Item(ByVal Current As Boolean) As Control
        Get
            Return PagesControl.SelectedTab
        End Get
    End Property

    Public Sub Execute(ByVal trans As TranslationClass)
        Me.trans = trans
        ' The tab headers and borders lie outside the panel, so only the page itself shows.
        PagesControl.Bounds = New Rectangle(-4, -22, PanelPages.Width + 8, PanelPages.Height + 26)
        ButtonBack.Text = trans.late(2001, "< Zurück")
        ButtonCancel.Text = trans.late(192, "Abbrechen")
        ShowPage(FirstPage, True)
        ShowDialog()
    End Sub

    Protected Overridable Function GetPreviousPage() As Control
        Return PagesControl.TabPages(Math.Max(PagesControl.SelectedIndex - 1, 0))
    End Function

    ''' <summary>Shows Page, raising PreparePage before and PageActive after.</summary>
    Protected Sub ShowPage(ByVal Page As TabPage, ByVal IsForward As Boolean)
        RaiseEvent PreparePage(Me, Page, IsForward)
        PagesControl.SelectedTab = Page
        LabelTitle.Text = Page.Text
        LabelDescription.Text = Page.ToolTipText
        If Page Is LastPage Then
            ButtonNext.Text = trans.late(2002, "Fertig stellen")
            ButtonNext.Enabled = True
        Else
            ButtonNext.Text = trans.late(2003, "Weiter >")
        End If
        Working = True
        CancelPressed = False
        Dim NextEnabled As Boolean = ButtonNext.Enabled
        ButtonBack.Enabled = False : ButtonNext.Enabled = False
        Try
            Refresh()
            RaiseEvent PageActive(Me, Page)
        Finally
            Working = False
            If PagesControl.SelectedTab Is Page Then
                ButtonBack.Enabled = Page IsNot FirstPage
                ButtonNext.Enabled = NextEnabled
            End If
        End Try
    End Sub

    Private Sub ButtonNext_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonNext.Click
        If PagesControl.SelectedTab Is LastPage Then
            DialogResult = DialogResult.OK
        Else
            ShowPage(PagesControl.TabPages(PagesControl.SelectedIndex + 1), True)
        End If
    End Sub

    Private Sub ButtonBack_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonBack.Click
        ShowPage(GetPreviousPage(), False)
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonCancel.Click
        If Working Then CancelPressed = True Else DialogResult = DialogResult.Cancel
    End Sub

    Private Sub WizardForm_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' Closing the window while a page works counts as Cancel; the page stops first.
        If Working Then CancelPressed = True : e.Cancel = True
    End Sub
End Class
