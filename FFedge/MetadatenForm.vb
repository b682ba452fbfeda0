' Declares one part of a Windows Forms dialog: the controls for several tab pages (list views with
' column headers, buttons, combo boxes, a text box and an open-file dialog), the FFDocument the
' form works on, and a change flag. Disposal releases the designer's component container before
' the base form's disposal, so components created through it are freed with the window.
Partial Friend Class MetadatenForm
    Inherits System.Windows.Forms.Form

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each control field is declared WithEvents, so handlers can bind to it with Handles;
    ''' assigning another control to the field moves those bindings to the new instance.
    ''' </summary>
    Private WithEvents ButtonOK As System.Windows.Forms.Button
    Private WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents ButtonModelToDraft As System.Windows.Forms.Button
    Private WithEvents OpenZusDoku As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Private WithEvents TabBenDef As System.Windows.Forms.TabPage
    Private WithEvents bBenDefCommit As System.Windows.Forms.Button
    Private WithEvents bBenDefRemove As System.Windows.Forms.Button
    Private WithEvents cbBenDefType As System.Windows.Forms.ComboBox
    Private WithEvents Label16 As System.Windows.Forms.Label
    Private WithEvents Label15 As System.Windows.Forms.Label
    Private WithEvents tbBenDefName As System.Windows.Forms.TextBox
    Private WithEvents Label14 As System.Windows.Forms.Label
    Private WithEvents cbBenDefValue As FastFinderCommons.AutoCompleteCombobox
    Private WithEvents LVBenDef As System.Windows.Forms.ListView
    Private WithEvents BenDefName As System.Windows.Forms.ColumnHeader
    Private WithEvents BenDefWert As System.Windows.Forms.ColumnHeader
    Private WithEvents Typ As System.Windows.Forms.ColumnHeader
    Private WithEvents TabZusDoku As System.Windows.Forms.TabPage
    Private WithEvents BtnOeffnen As System.Windows.Forms.Button
    Private WithEvents BtnEntfernen As System.Windows.Forms.Button
    Private WithEvents Button1 As System.Windows.Forms.Button
    Private WithEvents lvZusDoku As System.Windows.Forms.ListView
    Private WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Private WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Private WithEvents TabHauptwerte As System.Windows.Forms.TabPage
    Friend WithEvents btnAliaseAusKategorisierung As System.Windows.Forms.Button
    Private WithEvents Label13 As System.Windows.Forms.Label
    Private WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents btnErstelltJetztFuellen As System.Windows.Forms.Button
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader

    ' Form-Daten
    Private _FFDocument As FFDocument
    ''' <summary>
    ''' Holds False, the Boolean default, until code sets it.
    ''' </summary>
    Private BenDefChanged As Boolean

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose call; on the finalizer path
        ' (disposing False) managed objects may already be collected, so they are left alone.
        If disposing Then
            ' The container stays Nothing when the designer never created it, so this check avoids
            ' a NullReferenceException.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Runs on both paths so the base form always frees its own resources.
        MyBase.Dispose(disposing)
    End Sub

End Class
