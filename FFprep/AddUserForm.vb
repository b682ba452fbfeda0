Imports FastFinderCommons
Imports FastFinderCommons.Configuration

''' <summary>
''' Asks for the Windows account of a new user as DOMAIN\name, offering the known domains.
''' </summary>
Public Class AddUserForm
    ''' <summary>
    ''' Optional list of domains. When it is not Nothing, Execute adds it to the domain box.
    ''' </summary>
    Public Domains As ArrayList

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Property UserName() As String
        Get
            ' Always joins the two parts with a backslash, even when one of them is blank.
            Return cbDomain.Text.Trim & "\" & tbName.Text.Trim
        End Get
        Set(ByVal value As String)
            ' Splits at the last backslash, so "DOM\sub\joe" gives domain "DOM\sub" and name
            ' "joe". With no backslash, i is -1, the domain is empty and the whole value is the
            ' name.
            Dim i As Integer = value.LastIndexOf("\")
            cbDomain.Text = value.Substring(0, Math.Max(i, 0))
            tbName.Text = value.Substring(i + 1)
        End Set
    End Property

    Public Function Execute(ByVal dlm As DLM, ByVal config As ConfigClass) As DialogResult
        Dim trans As TranslationClass = FFPrepMain.trans
        Text = trans.late(335, "Hinzufügen")
        lblName.Text = trans.late(482, "Benutzername:")
        ' The domain text is saved before the items are added and restored afterwards, so a domain
        ' preset through UserName survives.
        Dim Domain As String = cbDomain.Text
        If Domains IsNot Nothing Then cbDomain.Items.AddRange(Domains.ToArray)
        cbDomain.Text = Domain
        BtnOK.Text = trans.late(193, "OK")
        BtnAbbrechen.Text = trans.late(192, "Abbrechen")
        ActiveControl = tbName
        Return ShowDialog()
    End Function

    ''' <summary>
    ''' When either part is blank, DialogResult stays unset and the dialog stays open.
    ''' </summary>
    Private Sub BtnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnOK.Click
        ' Both parts are needed for a Windows account.
        If cbDomain.Text.Trim.Length > 0 AndAlso tbName.Text.Trim.Length > 0 Then DialogResult = DialogResult.OK
    End Sub
End Class
