' Finds a file name not yet used in the document table by one of three schemes picked with radio
' buttons: a zero-padded running number between an optional prefix and postfix, the current date
' plus a three-digit counter, or the current date and time to the minute. Each scheme builds a SQL
' LIKE pattern and queries DLM.tsDoks through DB.GlobalDLM. The first free name goes into
' lGenFilename, which GenFilename exposes and the preview label shows. The digit-count spinners
' rebuild the prefix, postfix and range controls through Change, and the cbRangeChanging flag
' keeps the range combo box and the From/To spinners in step. Settings are read from DB.Config on
' load or in AutoGenerateFileName and are written back when the dialog closes with OK.
Imports System.Data.SqlClient
Imports FastFinderCommons
Imports FastFinderCommons.Configuration

Friend Class frmAssiDateiname
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the last generated name. Only a successful generator run writes it, so after a failed
    ''' run it keeps its earlier value, which is Nothing on a new form.
    ''' </summary>
    Private lGenFilename As String
    Private lErweiterung As String = ""

    Public Sub New()
        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

    End Sub

    Public ReadOnly Property GenFilename() As String
        Get
            GenFilename = lGenFilename
        End Get
    End Property

    ''' <summary>
    ''' Appended as-is to every generated name and passed as the FileType search parameter. It
    ''' must be set before the form loads for the heading to show it.
    ''' </summary>
    Public Property Erweiterung() As String
        Get
            Erweiterung = lErweiterung
        End Get
        Set(ByVal Value As String)
            lErweiterung = Value
        End Set
    End Property

    ''' <summary>
    ''' Runs the scheme of whichever radio button is checked and shows the name only when the
    ''' generator returns True. With no button checked nothing changes, and the generators report
    ''' their own failures.
    ''' </summary>
    Private Sub DoGenerate_Filename()
        If rbLfdNr.Checked Then
            If DoGenerateFilenameLfdNr() Then
                LabelFilename.Text = DB.trans.late(838, "Neuer Dateiname: ") & lGenFilename
            End If
        ElseIf rbDatum.Checked Then
            If DoGenerateFilenameDatum() Then
                LabelFilename.Text = DB.trans.late(838, "Neuer Dateiname: ") & lGenFilename
            End If
        ElseIf rbTime.Checked Then
            If DoGenerateFilenameTime() Then
                LabelFilename.Text = DB.trans.late(838, "Neuer Dateiname: ") & lGenFilename
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shortens S1 one character at a time from the end until S2 starts with it, giving the longest
    ''' shared start. "0100" and "0199" give "01", and strings with nothing in common give "". It
    ''' fixes the leading digits that every number in the range shares.
    ''' </summary>
    Private Function CommonPrefix(ByVal S1 As String, ByVal S2 As String) As String
        While S1.Length > 0
            If S2.StartsWith(S1) Then
                Return S1
            End If
            S1 = S1.Substring(0, S1.Length - 1)
        End While
        Return S1
    End Function

    ''' <summary>
    ''' Returns one past the highest number already used within nFrom..nTo, not the lowest gap: with
    ''' 100, 101 and 105 taken in 100..199 the result is 106. Along the way it fills the Prefix and
    ''' Postfix drop-downs with every prefix and postfix found, which ButtonListeErzeugen relies on.
    ''' </summary>
    Private Function DoGenerateFilenameLfdNr() As Boolean
        Dim iLfdStellenGes As Integer = System.Convert.ToInt32(LfdNummerAnzahlStellen.Value)
        Dim iPrefixStellen As Integer = System.Convert.ToInt32(PrefixAnzahlStellen.Value)
        Dim iPostfixStellen As Integer = System.Convert.ToInt32(PostfixAnzahlStellen.Value)
        If nFrom.Value > nTo.Value Then
            MsgBox(DB.trans.late(839, "Der Startwert für die laufende Nummer darf nicht größer als der Endwert sein."), MsgBoxStyle.Exclamation, DB.trans.late(122, "Eingabefehler"))
            nFrom.Focus()
            Return False
        End If
        Try
            Dim sFormat As String = ""
            ' Builds a zero format with one "0" per digit so that Format pads numbers; 4 digits
            ' give "0000".
            For I As Integer = 1 To iLfdStellenGes
                sFormat += "0"
            Next
            Dim NrGemeinsam As String = CommonPrefix(Format(nFrom.Value, sFormat), Format(nTo.Value, sFormat))
            Dim searchstr As String
            ' -1 digits means any prefix. The text is then used as typed, normally "%", the LIKE
            ' wildcard for any run of characters.
            If iPrefixStellen = -1 Then
                searchstr = Prefix.Text & NrGemeinsam
            Else
                ' A short prefix is padded with "_", the single-character LIKE wildcard, and
                ' written back into the control. "AB" with 4 digits becomes "AB__" and matches any
                ' prefix starting with AB.
                While Prefix.Text.Length < iPrefixStellen
                    Prefix.Text &= "_"
                End While
                searchstr = Prefix.Text.Substring(0, iPrefixStellen) & NrGemeinsam
            End If
            ' Each digit not fixed by the common prefix becomes one "_". With prefix "AB", 4
            ' digits and the range 100..199, the pattern so far is "AB01__".
            For I As Integer = 1 To iLfdStellenGes - NrGemeinsam.Length
                searchstr &= "_"
            Next
            ' Negative postfix digits accept any postfix through "%". Zero adds nothing, so the
            ' number must then be followed directly by the extension.
            If iPostfixStellen < 0 Then
                searchstr &= "%"
            ElseIf iPostfixStellen > 0 Then
                While Postfix.Text.Length < iPostfixStellen
                    Postfix.Text &= "_"
                End While
                searchstr &= Postfix.Text.Substring(0, iPostfixStellen)
            End If
            ' The literal dot and three "_" require a dot plus exactly three characters at the
            ' end, matching names such as "AB0123.par".
            searchstr &= ".___"
            Try
                Dim whereClause As String = ""
                ' With DateinamenAssiÜberAlle set, no path exclusions are added and all rows are
                ' searched.
                If Not DB.Config.AsBoolean(ConfigItem.DateinamenAssiÜberAlle, Nothing) Then
                    If DB.Config.AsBoolean(ConfigItem.DfnOhneDazuFilter1, Nothing) Then
                        ' The configured text is concatenated into the SQL, so single quotes are
                        ' doubled. Backslash is no escape character in a SQL Server LIKE, so this
                        ' excludes rows whose lowercased Path_and_filename starts with the text followed
                        ' by a backslash.
                        whereClause &= " AND NOT LOWER(" & DLM.DFN(DLM.DFNint.Path_and_filename) & ") LIKE '" & DB.Config.AsString(ConfigItem.DfnOhneDazuText1, Nothing).ToLower.Replace("'", "''") & "\%'"
                    End If
                    If DB.Config.AsBoolean(ConfigItem.DfnOhneDazuFilter2, Nothing) Then
                        whereClause &= " AND NOT LOWER(" & DLM.DFN(DLM.DFNint.Path_and_filename) & ") LIKE '" & DB.Config.AsString(ConfigItem.DfnOhneDazuText2, Nothing).ToLower.Replace("'", "''") & "\%'"
                    End If
                    If DB.Config.AsBoolean(ConfigItem.DfnOhneDazuFilter3, Nothing) Then
                        whereClause &= " AND NOT LOWER(" & DLM.DFN(DLM.DFNint.Path_and_filename) & ") LIKE '" & DB.Config.AsString(ConfigItem.DfnOhneDazuText3, Nothing).ToLower.Replace("'", "''") & "\%'"
                    End If
                End If
                Dim Suche As String
                ' With SucheUeberAlleErweiterungen the numbers are counted across all file types.
                ' Otherwise FileType must also match lErweiterung, so each extension keeps its own
                ' sequence.
                If DB.Config.AsBoolean(ConfigItem.SucheUeberAlleErweiterungen, Nothing) Then
                    Suche = String.Format("SELECT DISTINCT {0} FROM " & DLM.tsDoks.Name & " WHERE {0} LIKE @{0}{1} ORDER BY {0}", DLM.DFN(DLM.DFNint.FileName), whereClause)
                Else
                    Suche = String.Format("SELECT DISTINCT {0} FROM " & DLM.tsDoks.Name & " WHERE {0} LIKE @{0} AND {1} LIKE @{1}{2} ORDER BY {0}", DLM.DFN(DLM.DFNint.FileName), DLM.DFN(DLM.DFNint.FileType), whereClause)
                    ' Parameters are named after their columns, matching the @{0} and @{1}
                    ' placeholders in the query text.
                    DB.GlobalDLM.SQLParam(DLM.tsDoks, DLM.DFN(DLM.DFNint.FileType), lErweiterung)
                End If
                DB.GlobalDLM.SQLParam(DLM.tsDoks, DLM.DFN(DLM.DFNint.FileName), searchstr)

                ' With mode 3 the call yields a reader over the distinct matching names. The
                ' Finally below closes it and makes the mode-6 call even when a row fails.
                Dim oReader As SqlDataReader = CType(DB.GlobalDLM.SQLExecute(Suche, 3, "DLM_SE", Nothing), SqlDataReader)

                ' Now iterate thru all filenames found and mark the ids for deletion
                Dim lLfdNr As Int64 = CLng(nFrom.Value)
                ' BeginUpdate holds back repainting of both drop-downs while items are added row
                ' by row; EndUpdate below releases it.
                Prefix.BeginUpdate()
                Postfix.BeginUpdate()
                Try
                    While oReader.Read()
                        Dim sDateiname As String = ""
                        Try
                            sDateiname = CStr(oReader(DLM.DFN(DLM.DFNint.FileName)))

                            Dim sPreLocal As String = ""
                            Dim sLfdLocal As String = ""
                            Dim sPostLocal As String = ""
                            ' With a fixed prefix length the name is cut by position. "AB0123.par"
                            ' with 2 prefix and 4 number digits gives "AB" and "0123". With no
                            ' fixed postfix, the postfix is everything between the number and the
                            ' 4-character extension, here "".
                            If iPrefixStellen >= 0 Then
                                sPreLocal = sDateiname.Substring(0, iPrefixStellen)
                                If iPostfixStellen > 0 Then
                                    sPostLocal = sDateiname.Substring(iPrefixStellen + iLfdStellenGes, iPostfixStellen)
                                Else
                                    sPostLocal = sDateiname.Substring(iPrefixStellen + iLfdStellenGes, sDateiname.Length - iPrefixStellen - iLfdStellenGes - 4)
                                End If
                                sLfdLocal = sDateiname.Substring(iPrefixStellen, iLfdStellenGes)
                            Else
                                ' With "%" as prefix, the number is read as the digits right
                                ' before the extension. This works because choosing any prefix
                                ' forces the postfix count to 0 in ChangePrefix. Names too short
                                ' for the digit count give no number and are skipped.
                                If Prefix.Text = "%" Then
                                    If sDateiname.Length - 4 >= iLfdStellenGes Then
                                        sPreLocal = sDateiname.Substring(0, sDateiname.Length - iLfdStellenGes - 4)
                                        sLfdLocal = sDateiname.Substring(sDateiname.Length - iLfdStellenGes - 4, iLfdStellenGes)
                                    Else
                                        sLfdLocal = ""
                                    End If
                                Else
                                    ' Any other text is taken as a literal prefix of its own
                                    ' length, for example the empty text that ButtonListeErzeugen
                                    ' leaves when the digit count is -1.
                                    sPreLocal = Prefix.Text
                                    sLfdLocal = sDateiname.Substring(Prefix.Text.Length, iLfdStellenGes)
                                End If
                                sPostLocal = sDateiname.Substring(sPreLocal.Length + sLfdLocal.Length, sDateiname.Length - sPreLocal.Length - sLfdLocal.Length - 4)
                            End If

                            ' Rows whose number part isn't numeric, such as wildcard matches with
                            ' letters where digits should be, are ignored and add nothing to the
                            ' lists.
                            If IsNumeric(sLfdLocal) Then
                                Dim iLfdLocal As Int64 = CLng(Val(sLfdLocal))

                                ' New non-empty prefixes and postfixes are offered in the
                                ' drop-downs, and FindStringExact keeps duplicates out.
                                If Prefix.FindStringExact(sPreLocal) = -1 Then
                                    If sPreLocal.Length > 0 Then
                                        Prefix.Items.Add(sPreLocal)
                                    End If
                                End If
                                If Postfix.FindStringExact(sPostLocal) = -1 Then
                                    If sPostLocal.Length > 0 Then
                                        Postfix.Items.Add(sPostLocal)
                                    End If
                                End If
                                ' Only numbers between the current lower bound and nTo raise the
                                ' bound, so the order of rows doesn't matter. The bound ends one
                                ' past the highest number in range, or at nFrom when no number
                                ' falls in range.
                                If iLfdLocal <= nTo.Value AndAlso iLfdLocal >= lLfdNr Then
                                    lLfdNr = iLfdLocal + 1
                                End If
                            End If
                        Catch exp As Exception
                            ' A failing row, for example a name too short for a Substring, is
                            ' reported together with its name, and the loop goes on with the next
                            ' row.
                            Utils.ExceptionBox(exp.Message & sDateiname, exp)
                        End Try
                    End While
                Finally
                    oReader.Close()
                    DB.GlobalDLM.SQLExecute("", 6, "DLM_SE", Nothing)
                End Try
                Prefix.EndUpdate()
                Postfix.EndUpdate()
                ' When the highest number of the range is taken, there is no free one.
                If lLfdNr > nTo.Value Then
                    MsgBox(DB.trans.late(933, "Der Dateiname kann nicht automatisch generiert werden."), MsgBoxStyle.Exclamation)
                    Return False
                End If
                ' "%" means any prefix or postfix, so none is written into the name. Format pads
                ' the number to the digit count: 3 digits and 7 give "007".
                Dim sPrefix As String = If(Prefix.Text = "%", "", Prefix.Text)
                If Postfix.Text = "%" Then
                    lGenFilename = sPrefix & Format(lLfdNr, sFormat) & lErweiterung
                Else
                    lGenFilename = sPrefix & Format(lLfdNr, sFormat) & Postfix.Text & lErweiterung
                End If
                Return True
            Finally
            End Try
        Catch exp As Exception
            Utils.ExceptionBox(DB.trans.late(840, "Fehler beim Suchen der nächsten laufenden Nummber."), exp)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Tries yyMMdd followed by 001, 002 and so on until no name with that start and any extension
    ''' (".%") exists. If 001 and 002 are already taken that day, the name ends in 003.
    ''' </summary>
    Private Function DoGenerateFilenameDatum() As Boolean
        Try
            ' Now is read only once, so every attempt uses the same date even across midnight.
            Dim dCurrent As Date = Now
            Dim sYear As String, sMonth As String, sDay As String
            sYear = dCurrent.ToString("yy")
            sMonth = dCurrent.ToString("MM")
            sDay = dCurrent.ToString("dd")

            Dim Nr As Integer = 1
            While True
                Dim searchstr As String
                searchstr = sYear & sMonth & sDay & Format(Nr, "000")
                Dim Suche As String
                If DB.Config.AsBoolean(ConfigItem.SucheUeberAlleErweiterungen, Nothing) Then
                    Suche = String.Format("SELECT {0} FROM " & DLM.tsDoks.Name & " WHERE {0} LIKE @{0}", DLM.DFN(DLM.DFNint.FileName))
                Else
                    Suche = String.Format("SELECT {0} FROM " & DLM.tsDoks.Name & " WHERE {0} LIKE @{0} AND {1} LIKE @{1}", DLM.DFN(DLM.DFNint.FileName), DLM.DFN(DLM.DFNint.FileType))
                    ' The parameters are registered again before each query, each pass with the
                    ' new counter.
                    DB.GlobalDLM.SQLParam(DLM.tsDoks, DLM.DFN(DLM.DFNint.FileType), lErweiterung)
                End If
                DB.GlobalDLM.SQLParam(DLM.tsDoks, DLM.DFN(DLM.DFNint.FileName), searchstr & ".%")
                ' Mode 2 returns Nothing when no row matches, which marks the name as free.
                If DB.GlobalDLM.SQLExecute(Suche, 2, "DLM_SE", Nothing) Is Nothing Then
                    lGenFilename = searchstr & lErweiterung
                    Return True
                End If
                Nr += 1
            End While
        Catch exp As Exception
            Utils.ExceptionBox(DB.trans.late(841, "Fehler beim Suchen des nächsten Dateinamens."), exp)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Uses the current time to the minute as the name. If that name is taken, the user can wait
    ''' and retry, and each retry reads Now again so a later minute gives a new name. Cancel returns
    ''' False.
    ''' </summary>
    Private Function DoGenerateFilenameTime() As Boolean
        Try
            Dim CompareStr As String
            Dim lDateiname As Object

            While True
                CompareStr = Now.ToString("yyMMddHHmm")
                Dim Suche As String
                If DB.Config.AsBoolean(ConfigItem.SucheUeberAlleErweiterungen, Nothing) Then
                    Suche = String.Format("SELECT {0} FROM " & DLM.tsDoks.Name & " WHERE {0} LIKE @{0}", DLM.DFN(DLM.DFNint.FileName))
                    DB.GlobalDLM.SQLParam(DLM.tsDoks, DLM.DFN(DLM.DFNint.FileName), CompareStr & ".%")
                Else
                    ' Unlike the other branch, this compares the whole name including lErweiterung
                    ' against FileName, not against FileType.
                    Suche = String.Format("SELECT {0} FROM " & DLM.tsDoks.Name & " WHERE {0} LIKE @{0}", DLM.DFN(DLM.DFNint.FileName))
                    DB.GlobalDLM.SQLParam(DLM.tsDoks, DLM.DFN(DLM.DFNint.FileName), CompareStr & lErweiterung)
                End If
                ' CStr keeps a Nothing result as Nothing, and the test below takes that as a free
                ' name.
                lDateiname = CStr(DB.GlobalDLM.SQLExecute(Suche, 2, "DLM_SE", Nothing))
                If lDateiname Is Nothing Then
                    lGenFilename = CompareStr & lErweiterung
                    Return True
                Else
                    Dim Antwort As MsgBoxResult = _
                     MsgBox(String.Format(DB.trans.late(842, "Es ist bereits eine Datei mit dem momentanen Datum und Uhrzeit vorhanden (Dateiname: '{0}'). Wiederholen Sie den Vorgang in einer Minute."), lDateiname.ToString), _
                       MsgBoxStyle.RetryCancel, DB.trans.late(843, "Dateiname bereits vorhanden"))
                    If Not (Antwort = MsgBoxResult.Retry) Then
                        Return False
                    End If
                End If
            End While
        Catch exp As Exception
            Utils.ExceptionBox(DB.trans.late(844, "Fehler beim Überprüfen der Datenbank."), exp)
            Return False
        End Try
    End Function

    Private Sub ButtonVorschau_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonVorschau.Click
        DoGenerate_Filename()
    End Sub

    ''' <summary>
    ''' Sets the prefix to all "_" of the configured length, so the run matches every prefix and
    ''' fills the Prefix drop-down; with 0 or -1 digits the text becomes empty. The name generated
    ''' by this run keeps the placeholder prefix until a listed prefix is chosen and Vorschau is
    ''' pressed.
    ''' </summary>
    Private Sub ButtonListeErzeugen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonListeErzeugen.Click

        Dim sPlatzhalter As String = ""
        For I As Integer = 1 To CInt(PrefixAnzahlStellen.Value)
            sPlatzhalter += "_"
        Next
        Prefix.Text = sPlatzhalter
        DoGenerate_Filename()

    End Sub

    ''' <summary>
    ''' Set in ChangeLfdNr to 10 to the power of the digit count minus 1. 10 * ZehnHochAnz - 1 is
    ''' then the largest number with that many digits, for example 999 for 3 digits.
    ''' </summary>
    Dim ZehnHochAnz As Int64 = 1
    ''' <summary>
    ''' Index 0 is user-defined and only resets the limits, index 1 selects the whole range, and
    ''' indices 2 to 11 each select one tenth by leading digit. With 3 digits, index 2 gives 0..99
    ''' and index 11 gives 900..999.
    ''' </summary>
    Private Sub cbRange_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbRange.SelectedIndexChanged
        Dim iSelItem As Integer = CType(sender, ComboBox).SelectedIndex
        ' The flag stops the ValueChanged handlers of nFrom and nTo from switching the combo box
        ' back to index 0 while this handler sets the values.
        cbRangeChanging = True
        If iSelItem = 0 Then
            nFrom.Minimum = 0
            nFrom.Maximum = 10 * ZehnHochAnz - 1
            nTo.Minimum = 0
            nTo.Maximum = 10 * ZehnHochAnz - 1
            nFrom.Focus()
        Else
            If iSelItem = 1 Then
                nFrom.Minimum = 0
                nFrom.Maximum = 10 * ZehnHochAnz - 1
                nTo.Minimum = 0
                nTo.Maximum = 10 * ZehnHochAnz - 1
                nFrom.Value = 0
                nTo.Value = 10 * ZehnHochAnz - 1
            Else
                iSelItem = iSelItem - 1
                nFrom.Minimum = (iSelItem - 1) * ZehnHochAnz
                nTo.Maximum = iSelItem * ZehnHochAnz - 1
                nFrom.Value = (iSelItem - 1) * ZehnHochAnz
                nTo.Value = iSelItem * ZehnHochAnz - 1
            End If
        End If
        cbRangeChanging = False
    End Sub

    ''' <summary>
    ''' True only while cbRange_SelectedIndexChanged is setting the range.
    ''' </summary>
    Dim cbRangeChanging As Boolean = False
    ''' <summary>
    ''' A manual change of either bound switches the range selection to user-defined.
    ''' </summary>
    Private Sub nFrom_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nFrom.ValueChanged
        If Not cbRangeChanging Then
            cbRange.SelectedIndex = 0
        End If
    End Sub

    Private Sub nTo_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nTo.ValueChanged
        If Not cbRangeChanging Then
            cbRange.SelectedIndex = 0
        End If
    End Sub
    Private Sub PrefixAnzahlStellen_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrefixAnzahlStellen.ValueChanged
        Change()
    End Sub

    Private Sub LfdNummerAnzahlStellen_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LfdNummerAnzahlStellen.ValueChanged
        Change()
    End Sub

    Private Sub PostfixAnzahlStellen_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PostfixAnzahlStellen.ValueChanged
        Change()
    End Sub

    ''' <summary>
    ''' Any digit-count change rebuilds all three parts. ChangeLfdNr also rebuilds the range list,
    ''' which resets the range to the full span.
    ''' </summary>
    Private Sub Change()
        ChangePrefix()
        ChangeLfdNr()
        ChangePostfix()
    End Sub

    Private Sub ChangePrefix()
        If PrefixAnzahlStellen.Value = 0 Then
            PrefixText.Text = DB.trans.late(845, "ohne Prefix")
            Prefix.Visible = False
            Prefix.Items.Clear()
            Prefix.Text = ""
        ElseIf PrefixAnzahlStellen.Value = -1 Then
            PrefixText.Text = DB.trans.late(846, "mit beliebigem Prefix")
            Prefix.Visible = True
            Prefix.Items.Clear()
            Prefix.Items.Add("%")
            Prefix.SelectedItem = "%"
            ' Any prefix forces no postfix, because the lookup then reads the number directly
            ' before the extension. When the value wasn't already 0, setting it raises
            ' PostfixAnzahlStellen_ValueChanged and so a nested Change.
            PostfixAnzahlStellen.Value = 0
        Else
            PrefixText.Text = DB.trans.late(847, "mit ") & PrefixAnzahlStellen.Value.ToString & DB.trans.late(848, " Stellen Prefix:")
            Prefix.Visible = True
            Dim sPlatzhalter As String = ""
            For I As Integer = 1 To CInt(PrefixAnzahlStellen.Value)
                sPlatzhalter += "_"
            Next
            ' MaxLength stops typing beyond the digit count. The drop-down starts with the all-"_"
            ' placeholder, which matches any prefix.
            Prefix.MaxLength = CInt(PrefixAnzahlStellen.Value)
            Prefix.Items.Clear()
            Prefix.Items.Add(sPlatzhalter)
            Prefix.SelectedItem = sPlatzhalter
        End If
    End Sub

    Private Sub ChangeLfdNr()
        Dim sBereichFormat As String = "0"
        rbLfdNr.Text = DB.trans.late(849, "über laufende Nummer Anzahl Stellen : ") & LfdNummerAnzahlStellen.Value.ToString

        cbRange.Items.Clear()
        cbRange.Items.Add(DB.trans.late(836, "Benutzerdefiniert"))

        sBereichFormat = "0"
        ZehnHochAnz = 1
        ' Builds a display format with one "0" per digit and a group separator every three digits
        ' from the right, while ZehnHochAnz grows to 10^(digits-1). For 4 digits this gives
        ' "0,000" and 1000, so the list shows the full 0,000 to 9,999 span and then 0,000 to 0,999
        ' up to 9,000 to 9,999.
        For i As Integer = 1 To CInt(LfdNummerAnzahlStellen.Value) - 1
            sBereichFormat = "0" & sBereichFormat
            If (i + 1) Mod 3 = 0 Then
                sBereichFormat = "," & sBereichFormat
            End If
            ZehnHochAnz = ZehnHochAnz * 10
        Next

        cbRange.Items.Add(Format(0, sBereichFormat) & DB.trans.late(837, " bis ") & Format(10 * ZehnHochAnz - 1, sBereichFormat))

        For i As Integer = 0 To 9
            cbRange.Items.Add(Format(i * ZehnHochAnz, sBereichFormat) & DB.trans.late(837, " bis ") & Format((i + 1) * ZehnHochAnz - 1, sBereichFormat))
        Next
        ' Selecting index 1 raises cbRange_SelectedIndexChanged when the index changes, which sets
        ' nFrom and nTo to the full range.
        cbRange.SelectedIndex = 1
    End Sub

    ''' <summary>
    ''' Follows the same scheme as ChangePrefix, except that choosing any postfix leaves the prefix
    ''' count unchanged.
    ''' </summary>
    Private Sub ChangePostfix()
        If PostfixAnzahlStellen.Value = 0 Then
            PostfixText.Text = DB.trans.late(850, "ohne Postfix")
            Postfix.Visible = False
            Postfix.Items.Clear()
            Postfix.Text = ""
        ElseIf PostfixAnzahlStellen.Value = -1 Then
            PostfixText.Text = DB.trans.late(851, "mit beliebigem Postfix")
            Postfix.Visible = True
            Postfix.Items.Clear()
            Postfix.Items.Add("%")
            Postfix.SelectedItem = "%"
        Else
            PostfixText.Text = DB.trans.late(852, "mit ") & PostfixAnzahlStellen.Value.ToString & DB.trans.late(853, " Stellen Postfix:")
            Postfix.Visible = True
            Dim sPlatzhalter As String = ""
            For I As Integer = 1 To CInt(PostfixAnzahlStellen.Value)
                sPlatzhalter += "_"
            Next
            Postfix.MaxLength = CInt(PostfixAnzahlStellen.Value)
            Postfix.Items.Clear()
            Postfix.Items.Add(sPlatzhalter)
            Postfix.SelectedItem = sPlatzhalter
        End If
    End Sub

    ''' <summary>
    ''' Only OK saves anything. The running-number settings and method 0 are stored only when the
    ''' save box is checked, while choosing date or time always stores the method.
    ''' </summary>
    Private Sub frmAssiDateiname_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If Me.DialogResult = System.Windows.Forms.DialogResult.OK Then
            If rbLfdNr.Checked Then
                If cbDateinamenAssiSaveChanges.Checked Then
                    DB.Config.AsInteger(ConfigItem.DateinamenAssiPrefixAnzahlStellen, Nothing) = CInt(PrefixAnzahlStellen.Value)
                    DB.Config.AsInteger(ConfigItem.DateinamenAssiLfdNrAnzahlStellen, Nothing) = CInt(LfdNummerAnzahlStellen.Value)
                    DB.Config.AsInteger(ConfigItem.DateinamenAssiPostFixAnzahlStellen, Nothing) = CInt(PostfixAnzahlStellen.Value)
                    DB.Config.AsString(ConfigItem.DateinamenAssiPrefix, Nothing) = Prefix.Text
                    DB.Config.AsInteger(ConfigItem.DateinamenAssiLetzteMethode, Nothing) = 0
                End If
            ElseIf rbDatum.Checked Then
                DB.Config.AsInteger(ConfigItem.DateinamenAssiLetzteMethode, Nothing) = 1
            ElseIf rbTime.Checked Then
                DB.Config.AsInteger(ConfigItem.DateinamenAssiLetzteMethode, Nothing) = 2
            End If
        End If
    End Sub

    Private Sub frmAssiDateiname_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        rbLfdNr.Text = DB.trans.late(819, "über laufende Nummer")
        rbDatum.Text = DB.trans.late(820, "über Datum und eindeutige 3-stellige Nummer")
        rbTime.Text = DB.trans.late(821, "über Datum und Uhrzeit")
        Label7.Text = DB.trans.late(822, "Lfd. Nr. im Bereich:")
        Label8.Text = DB.trans.late(823, "von:")
        Label11.Text = DB.trans.late(824, "bis:")
        ButtonVorschau.Text = DB.trans.late(825, "Vorschau")
        ButtonOK.Text = DB.trans.late(193, "OK")
        ButtonCancel.Text = DB.trans.late(192, "Abbrechen")
        LblÜberschrift.Text = DB.trans.late(826, "Suche nach unbenutztem Dateinamen...")
        PrefixText.Text = DB.trans.late(827, "Prefix:")
        Label2.Text = DB.trans.late(828, "Anzahl Stellen:")
        Label3.Text = DB.trans.late(829, "Prefix")
        Label1.Text = DB.trans.late(830, "Lfd. Nummer")
        Label4.Text = DB.trans.late(831, "Postfix")
        PostfixText.Text = DB.trans.late(832, "Postfix:")
        ButtonListeErzeugen.Text = DB.trans.late(833, "Liste erzeugen")
        cbDateinamenAssiSaveChanges.Text = DB.trans.late(834, "Einstellungen abspeichern")
        Text = DB.trans.late(835, "Assistent für Dateiname")
        ' These raise ValueChanged only when the stored value differs from the current one. Change
        ' then rebuilds the controls, so they come before the Prefix text is restored below. A
        ' stored value outside a control's Minimum to Maximum throws.
        PrefixAnzahlStellen.Value = DB.Config.AsInteger(ConfigItem.DateinamenAssiPrefixAnzahlStellen, Nothing)
        LfdNummerAnzahlStellen.Value = DB.Config.AsInteger(ConfigItem.DateinamenAssiLfdNrAnzahlStellen, Nothing)
        PostfixAnzahlStellen.Value = DB.Config.AsInteger(ConfigItem.DateinamenAssiPostFixAnzahlStellen, Nothing)
        ' The saved prefix text is restored only for the running-number method, after the spinners
        ' have rebuilt the prefix drop-down.
        If DB.Config.AsInteger(ConfigItem.DateinamenAssiLetzteMethode, Nothing) = 0 Then
            Prefix.Text = DB.Config.AsString(ConfigItem.DateinamenAssiPrefix, Nothing)
            rbLfdNr.Checked = True
        ElseIf DB.Config.AsInteger(ConfigItem.DateinamenAssiLetzteMethode, Nothing) = 1 Then
            rbDatum.Checked = True
        ElseIf DB.Config.AsInteger(ConfigItem.DateinamenAssiLetzteMethode, Nothing) = 2 Then
            rbTime.Checked = True
        End If
        ' Selects the full number range.
        cbRange.SelectedIndex = 1
        LabelFilename.Text = ""
        ' Replaces the heading set above with a fixed text that names the search scope.
        LblÜberschrift.Text = "Freien Dateinamen bestimmen "
        If DB.Config.AsBoolean(ConfigItem.SucheUeberAlleErweiterungen, Nothing) Then
            LblÜberschrift.Text &= "über alle *par,*asm,..."
        Else
            LblÜberschrift.Text &= "nur für" & lErweiterung
        End If

        Dim tooltxt As String = "Bei _ als Platzhalter wird über alle Pre/Postfixe gesucht, sonst über den eingegebenen." & Chr(13) &
                                "Nach Erzeugen der Liste stehen die möglichen Pre/Postfixe in der DropDown Liste zur Auswahl." & Chr(13) &
                                "Ein Klicken auf Vorschau sucht nur für dieses Pre/Postfix. % ist Platzhalter für beliebigen Text." & Chr(13) &
                                "Bei Ok wird die Auswahl übernommen."
        Me.ToolTip1.SetToolTip(Prefix, tooltxt)
        ' AutoPopDelay is in milliseconds, so the tip stays up for 100 seconds and its four lines
        ' can be read.
        ToolTip1.AutoPopDelay = 100000
        ToolTip1.InitialDelay = 100
        ToolTip1.ReshowDelay = 100
    End Sub

    ''' <summary>
    ''' Applies the same saved settings as the Load handler, without setting captions, and runs the
    ''' saved method once, so GenFilename can be read right after the call. On failure GenFilename
    ''' keeps its earlier value.
    ''' </summary>
    Friend Sub AutoGenerateFileName()
        PrefixAnzahlStellen.Value = DB.Config.AsInteger(ConfigItem.DateinamenAssiPrefixAnzahlStellen, Nothing)
        LfdNummerAnzahlStellen.Value = DB.Config.AsInteger(ConfigItem.DateinamenAssiLfdNrAnzahlStellen, Nothing)
        PostfixAnzahlStellen.Value = DB.Config.AsInteger(ConfigItem.DateinamenAssiPostFixAnzahlStellen, Nothing)
        If DB.Config.AsInteger(ConfigItem.DateinamenAssiLetzteMethode, Nothing) = 0 Then
            Prefix.Text = DB.Config.AsString(ConfigItem.DateinamenAssiPrefix, Nothing)
            rbLfdNr.Checked = True
        ElseIf DB.Config.AsInteger(ConfigItem.DateinamenAssiLetzteMethode, Nothing) = 1 Then
            rbDatum.Checked = True
        ElseIf DB.Config.AsInteger(ConfigItem.DateinamenAssiLetzteMethode, Nothing) = 2 Then
            rbTime.Checked = True
        End If
        DoGenerate_Filename()
    End Sub

End Class
