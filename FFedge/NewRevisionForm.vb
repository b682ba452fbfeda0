' Drives a dialog for creating a new revision of a document. The Daten setter must be assigned
' before the form loads: it stores the original path and revision in the Tag of the filename and
' revision boxes, picks the revision delimiter and loads the known revisions from the database. On
' load the next free revision is proposed. Each change of the revision text rebuilds the file name
' from the original name, unless the filename assistant is configured, in which case the assistant
' form supplies the name. Callers read the outcome through Revision and RevText.
Imports FastFinderCommons
Imports CFG = FastFinderCommons.Configuration.ConfigItem

Class NewRevisionForm
    Inherits CopyFilenameForm


    Private Sub NewRevisionForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = DB.trans.late(930, "Neue Revision erstellen")
        LabelSearch.Text = DB.trans.late(61, "für") & " " & DokuBez
        btnGenFileName.Text = DB.trans.late(936, "Erzeugen")
        LabelFilename.Text = String.Format(DB.trans.late(935, "Dateiname: (Original-Dateiname = {0})"), System.IO.Path.GetFileName(tbFilename.Tag))
        btnNextRevision.Text = DB.trans.late(939, "Nächste")
        lbRevision.Text = String.Format(DB.trans.late(934, "Revision: (Original-Revision {0})"), tbRevision.Tag)
        lblRevText.Text = DB.trans.late(938, "Beschreibung der Änderungen:")

        ' The proposal starts from the original revision kept in the Tag, and the configured
        ' default is used when it cannot be incremented. Setting Text fires
        ' tbRevision_TextChanged, so the filename box is filled before the assistant check below.
        Dim NewRev As String = GenerateRevision(tbRevision.Tag)
        If NewRev Is Nothing Then
            tbRevision.Text = DB.Config.AsString(CFG.Default_Revision, Nothing)
        Else
            tbRevision.Text = NewRev
        End If

        ' In assistant mode the name built by the revision change is overwritten by the
        ' assistant's, without showing its dialog.
        If DB.Config.AsBoolean(CFG.Assistent_fuehren, Nothing) Then
            FileNameFromAssistent(False)
        End If
    End Sub

    ''' <summary>
    ''' Fills all state the Load handler and the revision logic depend on, so it has to run before
    ''' the form is shown.
    ''' </summary>
    Friend Overrides WriteOnly Property Daten As FFDocument
        Set(ByVal value As FFDocument)
            myPathAndName = value.getPathAndNameInternal
            OriginalFolder = IO.Path.GetDirectoryName(value.getPathAndNameInternal)
            ' The configured delimiter wins. If it is empty, the Solid Edge application's global
            ' parameter is asked, and "-" is used when that gives nothing or the call throws.
            SERevDelim = DB.Config.AsString(CFG.SERevDelim, Nothing)
            If SERevDelim.Length = 0 Then
                Try
                    Dim GlobalDelim As Object = Nothing

                    value.SEDocument.Application.GetGlobalParameter(CType(33, SolidEdgeFramework.ApplicationGlobalConstants), GlobalDelim)
                    If (Not GlobalDelim Is Nothing) And (GlobalDelim.Length > 0) Then
                        SERevDelim = GlobalDelim
                    Else
                        SERevDelim = "-"
                    End If
                Catch ex As Exception
                    SERevDelim = "-"
                End Try
            End If
            ' The Tags keep the original revision and full path. GenFilename always derives from
            ' these rather than from the edited text, so repeated edits replace the suffix instead
            ' of stacking it.
            tbRevision.Tag = value.RevBez
            tbFilename.Tag = value.getPathAndNameInternal

            DokuBez = value(DLM.FieldIDs.BZ).asString
            Dim ext As String = IO.Path.GetExtension(value.getPathAndNameInternal).ToLower
            ' These are the known revisions for the same designation and lowercased extension.
            ' GenerateRevision only compares against row 0 of this array.
            aAllRevisions = DB.getAllRevisionsFromDB(DokuBez, ext)
            tbRevText.Text = ""
        End Set
    End Property

    Private Sub tbRevision_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbRevision.TextChanged
        ' Passes Interactive=True, so a warning box appears when no name can be built, including
        ' on the change made during Load.
        UpdateGeneratedFilename(True)
    End Sub

    Public ReadOnly Property Revision As String
        Get
            Return tbRevision.Text
        End Get
    End Property

    Public ReadOnly Property RevText As String
        Get
            Return tbRevText.Text
        End Get
    End Property

#Region "Revisions-Automatik"
    ''' <summary>
    ''' Two-dimensional. Only index 0 of the first dimension is read, as revision names, while the
    ''' second dimension is walked.
    ''' </summary>
    Private aAllRevisions(,) As String
    Private SERevDelim As String
    Private DokuBez As String


    ''' <summary>
    ''' Increments again while the candidate already exists in aAllRevisions. For example, from "B"
    ''' with "C" and "D" taken, it yields "E". It returns Nothing as soon as a step cannot
    ''' increment. After about a thousand taken candidates, the last one is returned even if it is
    ''' taken.
    ''' </summary>
    Private Function GenerateRevision(ByVal OrigRevBez As String) As String
        Dim RevBezNew As String = OrigRevBez

        Dim retrycount As Integer = 1000 ' diese Anzahl von Revisionen wird abgedeckt, nur zur Sicherheit
        Do
            Dim NewBez As String = GenerateRevisionSimple(RevBezNew)
            If NewBez Is Nothing Then
                Return NewBez
            Else
                Dim Match As Boolean = False
                For i As Integer = 0 To aAllRevisions.GetUpperBound(1)
                    If NewBez = aAllRevisions(0, i) Then
                        RevBezNew = NewBez
                        Match = True
                        Exit For
                    End If
                Next
                If Not Match Or retrycount = 0 Then Return NewBez
            End If
            retrycount -= 1
        Loop
    End Function


    Private Function GenerateRevisionSimple(ByVal OrigRevBez As String) As String

        If OrigRevBez Is Nothing OrElse OrigRevBez.Length = 0 Then
            Return DB.Config.AsString(CFG.Default_Revision, Nothing)
        Else
            Dim RevNr As Integer
            ' A numeric revision keeps its width through zero padding. "07" becomes "08", while
            ' "9" becomes "10" and "99" becomes "100", since the format only sets a minimum width.
            If Integer.TryParse(OrigRevBez, RevNr) Then
                ' Revision ist eine intege-Zahl
                RevNr += 1
                Dim sFormat As String = ""
                For i As Integer = 0 To OrigRevBez.Length - 1
                    sFormat &= "0"
                Next
                Return Format(RevNr, sFormat)
            Else
                Try
                    ' Revision endet auf Buchstaben
                    ' zunächst einen Buchstaben weiterzählen
                    ' das Ende wird dann gegebenenfalls gesetzt
                    Dim NextRevBez As String = New String(OrigRevBez)
                    ' Counts from the last character with carry. "AZ" becomes "BA" and "az"
                    ' becomes "ba". A space becomes "a" and "_" becomes "A", which ends the carry.
                    ' Any other character, such as the digit in "A1", gives Nothing. If every
                    ' character carries, as with "Z", the loop ends and Nothing is returned.
                    For i As Integer = OrigRevBez.Length - 1 To 0 Step -1
                        Dim c As Char = OrigRevBez.Chars(i)
                        If (c >= "a"c AndAlso c <= "z"c) Or c = " "c Then
                            If c = "z"c Then
                                NextRevBez = ReplaceCharAt(NextRevBez, i, "a"c)
                            ElseIf c = " "c Then
                                Return ReplaceCharAt(NextRevBez, i, "a"c)
                            Else
                                Return ReplaceCharAt(NextRevBez, i, Chr(Asc(c) + 1))
                            End If
                        ElseIf (c >= "A"c AndAlso c <= "Z"c) Or c = "_"c Then
                            If c = "Z"c Then
                                NextRevBez = ReplaceCharAt(NextRevBez, i, "A"c)
                            ElseIf c = "_"c Then
                                Return ReplaceCharAt(NextRevBez, i, "A"c)
                            Else
                                Return ReplaceCharAt(NextRevBez, i, Chr(Asc(c) + 1))
                            End If
                        Else
                            Return Nothing
                        End If
                    Next
                    Return Nothing
                Catch ex As Exception
                    Return Nothing
                End Try
            End If
        End If
    End Function

    ''' <summary>
    ''' P must be a valid index. ("AZ", 1, "A") gives "AA".
    ''' </summary>
    Friend Function ReplaceCharAt(S As String, P As Integer, C As Char) As String
        Return S.Substring(0, P) & C & S.Substring(P + 1)
    End Function

    ''' <summary>
    ''' prüft ob der Dateiname mit der Revision übereinstimmt und korrigiert ihn gegeben falls
    ''' </summary>
    Friend Sub UpdateGeneratedFilename(ByVal Interactive As Boolean)
        ' Only outside assistant mode. Otherwise the name comes from FileNameFromAssistent.
        If Not DB.Config.AsBoolean(CFG.Assistent_fuehren, Nothing) Then
            Dim sFileNameNew As String = GenFilename(tbFilename.Tag, tbRevision.Tag)
            If sFileNameNew IsNot Nothing Then
                tbFilename.Text = sFileNameNew
            Else
                If Interactive Then
                    MsgBox(DB.trans.late(933, "Der Dateiname kann nicht automatisch generiert werden."), MsgBoxStyle.Exclamation, DB.trans.late(932, "Automatische Revision nicht möglich"))
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' erzeugt den Dateinamen passend zur Revision
    ''' </summary>
    ''' <param name="OrigFilename">der ursprüngliche Dateiname (mit Pfad)</param>
    ''' <returns>der neue Dateiname (nur der Name !!)</returns>
    Private Function GenFilename(ByVal OrigFilename As String, ByVal OrigRevBez As String) As String
        ' With no original revision, the delimiter and new revision are appended. "Part.par" with
        ' "A" and delimiter "-" gives "Part-A.par".
        If ((OrigRevBez Is Nothing) OrElse (OrigRevBez.Length = 0)) Then
            If (Not OrigFilename Is Nothing) Then
                Dim Ext As String = IO.Path.GetExtension(OrigFilename)
                Dim OrigName As String = IO.Path.GetFileNameWithoutExtension(OrigFilename)
                Return OrigName & SERevDelim & tbRevision.Text & Ext
            End If
        End If
        If ((Not OrigRevBez Is Nothing) AndAlso (Not OrigFilename Is Nothing) AndAlso (OrigRevBez.Length > 0)) Then
            Dim Ext As String = IO.Path.GetExtension(OrigFilename)
            Dim OrigName As String = IO.Path.GetFileNameWithoutExtension(OrigFilename)
            If OrigName.EndsWith(OrigRevBez) Then
                ' The old code is replaced when the name is only the code, or when the character
                ' before it is the delimiter or lies outside "0" to "z". Otherwise that character
                ' counts as part of the name and the new code is appended. With delimiter "-", old
                ' "B" and new "C": "Part-B" gives "Part-C", "B" gives "C", but "ShaftB" gives
                ' "ShaftB-C".
                Dim c As Char = If(OrigName.Length > OrigRevBez.Length, OrigName.Substring(OrigName.Length - OrigRevBez.Length - 1, 1), SERevDelim)
                ' wann wird nicht angefügt sondern ersetzt ?
                If c < "0" Or c > "z" Or c = SERevDelim Then
                    Return OrigName.Substring(0, OrigName.Length - OrigRevBez.Length) & tbRevision.Text & Ext
                Else
                    Return OrigName & SERevDelim & tbRevision.Text & Ext
                End If
            Else
                ' The name does not end with the old revision, so the new one is appended after
                ' the delimiter.
                Return OrigName & SERevDelim & tbRevision.Text & Ext
            End If
        Else
            ' Reached only when OrigFilename is Nothing, which leads UpdateGeneratedFilename to
            ' warn.
            Return Nothing
        End If

    End Function

    Private Sub btnNextRevision_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNextRevision.Click
        ' Starts from the current text, not the original, so repeated clicks keep stepping
        ' forward.
        Dim NewRev As String = GenerateRevision(tbRevision.Text)
        If NewRev IsNot Nothing Then
            tbRevision.Text = NewRev
        Else
            MsgBox(DB.trans.late(931, "Die Revision kann nicht automatisch generiert werden."), MsgBoxStyle.Exclamation, DB.trans.late(932, "Automatische Revision nicht möglich"))
        End If
    End Sub


#End Region

    Private Sub btnGenFileName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenFileName.Click
        ' Same mode split as on load, but here the assistant dialog is shown.
        If DB.Config.AsBoolean(CFG.Assistent_fuehren, Nothing) Then
            FileNameFromAssistent(True)
        Else
            UpdateGeneratedFilename(True)
        End If
    End Sub
    Private Sub FileNameFromAssistent(ByVal withDialog As Boolean)
        ' Created on first use and reused afterwards, so its inputs persist between calls.
        If frmAssiDateiname Is Nothing Then frmAssiDateiname = New frmAssiDateiname()
        ' The extension of the original path is passed to the assistant. An empty original path
        ' gives no extension.
        If tbFilename.Tag.Length > 0 Then
            'Hier steht schon der Originaldateiname
            frmAssiDateiname.Erweiterung = System.IO.Path.GetExtension(tbFilename.Tag)
        Else
            frmAssiDateiname.Erweiterung = ""
        End If
        If withDialog Then
            If frmAssiDateiname.ShowDialog(Me) = DialogResult.OK Then
                tbFilename.Text = frmAssiDateiname.GenFilename
            End If
        Else
            ' Without the dialog, a name is filled in only when auto-generation is configured.
            ' Otherwise the box is cleared, leaving the user to use the generate button.
            If DB.Config.AsBoolean(CFG.FilenameAutoGenerate, Nothing) Then
                frmAssiDateiname.AutoGenerateFileName()
                tbFilename.Text = frmAssiDateiname.GenFilename
            Else
                tbFilename.Text = ""
            End If
        End If
    End Sub

End Class
