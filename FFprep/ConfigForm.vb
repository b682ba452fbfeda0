' Partial Windows Forms form that declares its controls (one group box and seven labels), a
' default font, and a translation object and DLM instance as fields.
Partial Public Class ConfigForm
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' WithEvents lets methods in this class use Handles clauses on these controls' events.
    ''' </summary>
    Friend WithEvents gbDateinamensAssistet As System.Windows.Forms.GroupBox
    Friend WithEvents lbl07Titel As System.Windows.Forms.Label
    Friend WithEvents lbl04Thema As System.Windows.Forms.Label
    Friend WithEvents lbl08Manager As System.Windows.Forms.Label
    Friend WithEvents lbl05Firma As System.Windows.Forms.Label
    Friend WithEvents lbl09Kommentar As System.Windows.Forms.Label
    Friend WithEvents lbl06Kategorie As System.Windows.Forms.Label
    Friend WithEvents lbl10Material As System.Windows.Forms.Label

    Private DefaultUserFont As Font

    ''' <summary>
    ''' Dim at class level declares a Private field, like the fields around it.
    ''' </summary>
    Dim trans As FastFinderCommons.Configuration.TranslationClass
    Private _dlm As FastFinderCommons.DLM
End Class
