' Declares the controls of a tabbed configuration form and releases its component container when
' the form is disposed. The fields cover a user list and detail panel with a username box, a group
' combo box and option group boxes, six numbered viewer checkbox and status label pairs, and tab
' pages for users, labels, special tables, selection lists and other settings. Every field is
' WithEvents, so Handles clauses in any part of the partial class can bind to its events. Dispose
' is the only method, and its order of calls matters: container first, base class last.
#Region " Imports "

Imports System

Imports System.Data.OleDb

Imports System.Drawing
Imports System.ComponentModel
Imports System.Windows.Forms

#End Region ' Imports

Partial Public Class ConfigForm
    Inherits System.Windows.Forms.Form


#Region "Windows Form-Designer-generated code"

    ''' <summary>
    ''' Both paths end in MyBase.Dispose. Managed children in the components container are disposed
    ''' only when disposing is True, which is the explicit Dispose call rather than finalization,
    ''' because other managed objects may already be gone during finalization.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ' The check guards against components being Nothing, so Dispose never throws a
            ' NullReferenceException in that case.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Runs last and unconditionally, so the base form always performs its own cleanup, even
        ' when disposing is False.
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Column headers are kept as fields so their widths and texts can be changed at run time.
    ''' </summary>
    Private WithEvents ColumnHeaderName As System.Windows.Forms.ColumnHeader
    Private WithEvents ColumnHeaderGruppe As System.Windows.Forms.ColumnHeader

    ''' <summary>
    ''' The panels nest and dock the form's areas, so their docking order decides which area fills
    ''' the remaining space.
    ''' </summary>
    Private WithEvents PanelButtons As System.Windows.Forms.Panel
    Private WithEvents PanelUsers As System.Windows.Forms.Panel
    Private WithEvents PanelUserDetails As System.Windows.Forms.Panel
    Private WithEvents lvBenutzer As System.Windows.Forms.ListView

    Private WithEvents PanelUserList As System.Windows.Forms.Panel
    Private WithEvents PanelUserButtons As System.Windows.Forms.Panel


    Private WithEvents PanelUserHeader As System.Windows.Forms.Panel
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents gbViewerOptions As System.Windows.Forms.GroupBox
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents tbUsername As System.Windows.Forms.TextBox
    Private WithEvents LabelNoSelection As System.Windows.Forms.Label
    Private WithEvents cbGroup As System.Windows.Forms.ComboBox
    Private WithEvents PanelPages As System.Windows.Forms.Panel
    Private WithEvents PanelSelection As System.Windows.Forms.Panel
    Private WithEvents gbAdminOptions As System.Windows.Forms.GroupBox
    Private WithEvents gbPrueferOptions As System.Windows.Forms.GroupBox
    Private WithEvents gbAnwenderOptions As System.Windows.Forms.GroupBox
    Private WithEvents gbDelOwn As System.Windows.Forms.GroupBox
    Private WithEvents Label3 As System.Windows.Forms.Label
    Private WithEvents Label4 As System.Windows.Forms.Label
    Private WithEvents Label5 As System.Windows.Forms.Label
    Private WithEvents CBStandardBeibehalten As System.Windows.Forms.CheckBox
    Private WithEvents gbDelDoks As System.Windows.Forms.GroupBox
    Private WithEvents Label6 As System.Windows.Forms.Label
    Private WithEvents Label7 As System.Windows.Forms.Label
    Private WithEvents Label8 As System.Windows.Forms.Label
    Private WithEvents gbBetrachterOptionen As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' CheckBoxViewerStatus1 to 6 match StatusLabel1 to 6 by their number, so code that walks the
    ''' pairs must keep the digits in step.
    ''' </summary>
    Private WithEvents CheckBoxViewerStatus1 As System.Windows.Forms.CheckBox
    Private WithEvents StatusLabel1 As FastFinderCommons.StatusLabel
    Private WithEvents CheckBoxViewerStatus2 As System.Windows.Forms.CheckBox
    Private WithEvents StatusLabel2 As FastFinderCommons.StatusLabel
    Private WithEvents CheckBoxViewerStatus3 As System.Windows.Forms.CheckBox
    Private WithEvents StatusLabel3 As FastFinderCommons.StatusLabel
    Private WithEvents CheckBoxViewerStatus4 As System.Windows.Forms.CheckBox
    Private WithEvents StatusLabel4 As FastFinderCommons.StatusLabel
    Private WithEvents CheckBoxViewerStatus5 As System.Windows.Forms.CheckBox
    Private WithEvents StatusLabel5 As FastFinderCommons.StatusLabel
    Private WithEvents CheckBoxViewerStatus6 As System.Windows.Forms.CheckBox
    Private WithEvents StatusLabel6 As FastFinderCommons.StatusLabel
    Private WithEvents Label9 As System.Windows.Forms.Label
    Private WithEvents Label12 As System.Windows.Forms.Label
    Private WithEvents tcConfig As System.Windows.Forms.TabControl
    Private WithEvents tpBenutzer As System.Windows.Forms.TabPage
    Private WithEvents Splitter1 As System.Windows.Forms.Splitter
    Private WithEvents tpBezeichnungen As System.Windows.Forms.TabPage
    Private WithEvents tpSondertabellen As System.Windows.Forms.TabPage
    Private WithEvents tpAuswahllisten As System.Windows.Forms.TabPage
    Private WithEvents tpSonstiges As System.Windows.Forms.TabPage
    ''' <summary>
    ''' StatusLabel7 to 12 are declared out of numeric order and have no matching checkbox fields
    ''' here.
    ''' </summary>
    Private WithEvents StatusLabel8 As FastFinderCommons.StatusLabel
    Private WithEvents StatusLabel7 As FastFinderCommons.StatusLabel
    Private WithEvents StatusLabel9 As FastFinderCommons.StatusLabel
    Private WithEvents StatusLabel10 As FastFinderCommons.StatusLabel
    Private WithEvents StatusLabel11 As FastFinderCommons.StatusLabel
    Private WithEvents StatusLabel12 As FastFinderCommons.StatusLabel

#Region " Dokuname "
    ''' <summary>
    ''' The label, document-name text box and article-number text box of the Dokuname region are
    ''' grouped together.
    ''' </summary>
    Private WithEvents lbl01Dokuname As System.Windows.Forms.Label
    Private WithEvents TextBoxDokuBez As System.Windows.Forms.TextBox
    Private WithEvents TextBoxArtikelNr As System.Windows.Forms.TextBox
    Private WithEvents lbl02Artikelnr As System.Windows.Forms.Label
#End Region ' Dokuname

#Region " Customer- und Projekt-Bezeichnungen "
    Private WithEvents gbTxtBezeichnungenEigenschaften As System.Windows.Forms.GroupBox

#End Region ' Customer- und Projekt-Bezeichnungen

#Region " Sondertabellen "
    ''' <summary>
    ''' gbST1 holds a full set of name and path text boxes, their two labels and a checkbox. gbST2
    ''' below declares only a path label and the two text boxes.
    ''' </summary>
    Private WithEvents gbST1 As System.Windows.Forms.GroupBox
    Private WithEvents lbST1Bezeichnung As System.Windows.Forms.Label
    Private WithEvents lbST1Path As System.Windows.Forms.Label
    Private WithEvents tbST1Name As System.Windows.Forms.TextBox
    Private WithEvents tbST1Path As System.Windows.Forms.TextBox
    Private WithEvents cbST1 As System.Windows.Forms.CheckBox
    Private WithEvents gbST2 As System.Windows.Forms.GroupBox
    Private WithEvents tbST2Path As System.Windows.Forms.TextBox
    Private WithEvents tbST2Name As System.Windows.Forms.TextBox

    Private WithEvents lbST2Path As System.Windows.Forms.Label
#End Region ' Sondertabellen


#End Region


End Class
