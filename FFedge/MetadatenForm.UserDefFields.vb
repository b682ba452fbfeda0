' Declares controls held by MetadatenForm, namely the AutoCompleteCombobox fields UserDef1,
' UserDef2, UserDef10 and KategorieOldStyle and the labels lblBenennung1 to lblBenennung3 and
' lblUserDef10.
#Region " Imports "

Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports CET = FFedge.My.Resources.Localization.CommonTexts
Imports _Config = FastFinderCommons.AppConfig

#End Region

Partial Friend Class MetadatenForm
    Inherits System.Windows.Forms.Form

#Region " Fields "

#End Region

#Region " Controls "

    ''' <summary>
    ''' WithEvents lets any method of MetadatenForm handle these controls' events through a Handles
    ''' clause.
    ''' </summary>
    Private WithEvents UserDef2 As FastFinderCommons.AutoCompleteCombobox
    Private WithEvents UserDef1 As FastFinderCommons.AutoCompleteCombobox
    Private WithEvents lblBenennung3 As System.Windows.Forms.Label
    Private WithEvents lblBenennung2 As System.Windows.Forms.Label
    Private WithEvents lblBenennung1 As System.Windows.Forms.Label
    Private WithEvents UserDef10 As FastFinderCommons.AutoCompleteCombobox
    Private WithEvents lblUserDef10 As System.Windows.Forms.Label
    ''' <summary>
    ''' KategorieOldStyle uses the same combo box type as the UserDef fields.
    ''' </summary>
    Private WithEvents KategorieOldStyle As FastFinderCommons.AutoCompleteCombobox

#End Region

#Region " Standard "

#End Region

#Region " Event Handler "

#End Region

End Class
