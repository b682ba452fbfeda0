' Declares the controls and components of a Windows Forms dialog as WithEvents fields, so methods
' of the class can subscribe with Handles clauses. Each field is Nothing until assigned, and
' assigning a new instance moves those handlers to it automatically.
Partial Public Class ConfigForm
    Inherits System.Windows.Forms.Form

#Region "Deklarationen"


    Private WithEvents lbST2Bezeichnung As System.Windows.Forms.Label
    Private WithEvents cbST2 As System.Windows.Forms.CheckBox
    Private WithEvents gbST3 As System.Windows.Forms.GroupBox
    Private WithEvents tbST3Path As System.Windows.Forms.TextBox
    Private WithEvents tbST3Name As System.Windows.Forms.TextBox
    Private WithEvents lbST3Path As System.Windows.Forms.Label
    Private WithEvents lbST3Bezeichnung As System.Windows.Forms.Label
    Private WithEvents cbST3 As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' FolderBrowserDialog1 is a component rather than a control, so it is never placed on the form
    ''' and appears only when ShowDialog is called.
    ''' </summary>
    Private WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    ''' <summary>
    ''' These six StatusLabel fields have a type from the FastFinderCommons library, so this form
    ''' compiles only with that library referenced.
    ''' </summary>
    Private WithEvents StatusLabel19 As FastFinderCommons.StatusLabel
    Private WithEvents StatusLabel20 As FastFinderCommons.StatusLabel
    Private WithEvents StatusLabel21 As FastFinderCommons.StatusLabel
    Private WithEvents StatusLabel22 As FastFinderCommons.StatusLabel
    Private WithEvents StatusLabel23 As FastFinderCommons.StatusLabel
    Private WithEvents StatusLabel24 As FastFinderCommons.StatusLabel
    Private WithEvents gbZeichnungen As System.Windows.Forms.GroupBox
    Private WithEvents cbDraftAutomatischAktualisieren As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' From here on, several fields use bare type names such as CheckBox, Label, TextBox, Button
    ''' and GroupBox, so the type each binds to depends on the imports in effect.
    ''' </summary>
    Private WithEvents cbDateinamenAssiUeberAlleTypen As CheckBox
    Private WithEvents lbl03Projekt As Label
    Private WithEvents TextBoxKategorie As TextBox
    Private WithEvents TextBoxFirma As TextBox
    Private WithEvents TextBoxThema As TextBox
    Private WithEvents TextBoxProjekt As TextBox
    Private WithEvents TextBoxKommentar As TextBox
    Private WithEvents TextBoxManager As TextBox
    Private WithEvents TextBoxTitel As TextBox
    Private WithEvents TextBoxMaterial As TextBox
    Private WithEvents Label35 As Label
    Private WithEvents CBAnwKatALL As CheckBox
    Private WithEvents CBPruefMayKat As CheckBox
    ''' <summary>
    ''' There are twelve permission fields, six with the Anwender prefix and six with the Pruefer
    ''' prefix, each set covering status 0 to 5. The order they are declared in does not affect
    ''' behaviour.
    ''' </summary>
    Private WithEvents AnwenderStatus0Perm As AnwenderUndPrueferStatusPermissions
    Private WithEvents AnwenderStatus1Perm As AnwenderUndPrueferStatusPermissions
    Private WithEvents AnwenderStatus5Perm As AnwenderUndPrueferStatusPermissions
    Private WithEvents AnwenderStatus4Perm As AnwenderUndPrueferStatusPermissions
    Private WithEvents AnwenderStatus3Perm As AnwenderUndPrueferStatusPermissions
    Private WithEvents AnwenderStatus2Perm As AnwenderUndPrueferStatusPermissions
    Private WithEvents PrueferStatus5Perm As AnwenderUndPrueferStatusPermissions
    Private WithEvents PrueferStatus4Perm As AnwenderUndPrueferStatusPermissions
    Private WithEvents PrueferStatus3Perm As AnwenderUndPrueferStatusPermissions
    Private WithEvents PrueferStatus2Perm As AnwenderUndPrueferStatusPermissions
    Private WithEvents PrueferStatus1Perm As AnwenderUndPrueferStatusPermissions
    Private WithEvents PrueferStatus0Perm As AnwenderUndPrueferStatusPermissions
    ''' <summary>
    ''' Declaring these buttons does not make any of them the form's AcceptButton or CancelButton;
    ''' that takes setting those properties.
    ''' </summary>
    Private WithEvents BtnAbbrechen As Button
    Private WithEvents BtnOK As Button
    Private WithEvents BtnEntfernen As Button
    Private WithEvents BtnHinzufuegen As Button
    Private WithEvents tbEMail As System.Windows.Forms.TextBox
    Private WithEvents CBAnwMayKat As CheckBox
    Private WithEvents gbLizenz As GroupBox
    Private WithEvents TBLizenzpfad As TextBox
    Private WithEvents BtnLizenzpfad As Button
#End Region
End Class
