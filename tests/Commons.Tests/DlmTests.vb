Imports System.Data.SqlClient
Imports FastFinderCommons
Imports FastFinderCommons.DLM

' Runs against the SQL Server stand-in named in the registry (Configuration.GetServernameFromRegistry).
Public Class DlmTests

    ' Every row a test writes carries this prefix in FileName, so the tests share one database.
    Private ReadOnly Tag As String = "t" & Guid.NewGuid().ToString("N").Substring(0, 8)

    ' Inserts a Doks row through CreateInsertCommandText; all columns not given are NULL.
    Private Shared Sub InsertDok(dlm As DLM, id As Guid, fileName As String, Optional extra As Action = Nothing)
        ' Each field is set to DBNull first; the later SQLParam calls for Devguid and FileName are
        ' expected to replace those values.
        For Each f As FieldSpec In tsDoks.Fields
            dlm.SQLParam(tsDoks, f.Name, DBNull.Value)
        Next
        dlm.SQLParam(tsDoks, DFN(DFNint.Devguid), id)
        dlm.SQLParam(tsDoks, DFN(DFNint.FileName), fileName)
        ' extra runs after the defaults, so the values it sets win.
        If extra IsNot Nothing Then extra()
        ' Statements run with 1 as the second argument are the ones whose result these tests
        ' compare with a row count.
        dlm.SQLExecute(dlm.CreateInsertCommandText(tsDoks), 1, "DLM_SE", Nothing)
    End Sub

    <Fact>
    Public Sub InsertReadsBackTypedValues()
        Dim dlm As New DLM()
        Dim id As Guid = Guid.NewGuid()
        ' Whole seconds only, because the read-back value is compared for exact equality.
        Dim scan As New Date(2024, 5, 6, 7, 8, 9)
        ' The "ä" checks that non-ASCII text survives the insert unchanged.
        InsertDok(dlm, id, Tag & "ä.par",
                  Sub()
                      dlm.SQLParam(tsDoks, DFN(DFNint.Scan_Date_Time), scan)
                      ' An enum is passed, and it is expected to be read back as 5, Friday's value
                      ' in DayOfWeek.
                      dlm.SQLParam(tsDoks, DFN(DFNint.FOPStatus), DayOfWeek.Friday)
                      dlm.SQLParam(tsDoks, DFN(FieldIDs.Gewicht), 2.5)
                  End Sub)
        dlm.SQLParam(tsBenutzDef, "DokId", id)
        dlm.SQLParam(tsBenutzDef, "Name", "Geprüft")
        For i As Integer = 0 To cBenWert.Length - 1
            ' cBenWert and cBenTypes are parallel arrays: Boolean value columns get True and all
            ' others NULL, which the later read checks through BWert and SWert.
            dlm.SQLParam(tsBenutzDef, cBenWert(i), If(cBenTypes(i) Is GetType(Boolean), CObj(True), DBNull.Value))
        Next
        dlm.SQLParam(tsBenutzDef, "Type", 11)
        Assert.Equal(1, dlm.SQLExecute(dlm.CreateInsertCommandText(tsBenutzDef), 1, "DLM_SE", Nothing))

        dlm.SQLParam(tsDoks, DFN(DFNint.Devguid), id)
        ' With 3 as the second argument the call returns an open reader, so every path closes it
        ' in Finally.
        Dim dr As SqlDataReader = dlm.SQLExecute("SELECT Devguid, FileName, FOPStatus, Gewicht, Scan_Date_Time FROM Doks WHERE Devguid = @Devguid", 3, "DLM_SE", Nothing)
        Try
            Assert.True(dr.Read())
            Assert.Equal(id, dr.Item(DFN(DFNint.Devguid)))
            Assert.Equal(Tag & "ä.par", dr.Item(DFN(DFNint.FileName)))
            Assert.Equal(5, dr.Item("FOPStatus"))
            Assert.Equal(2.5, dr.Item("Gewicht"))
            Assert.Equal(scan, dr.Item("Scan_Date_Time"))
        Finally
            dr.Close()
        End Try
        dlm.SQLParam(tsBenutzDef, "DokId", id)
        dr = dlm.SQLExecute("SELECT BWert, SWert FROM BenutzDef WHERE DokId = @DokId", 3, "DLM_SE", Nothing)
        Try
            Assert.True(dr.Read())
            Assert.Equal(True, dr.Item("BWert"))
            Assert.Equal(DBNull.Value, dr.Item("SWert"))
        Finally
            dr.Close()
            dlm.SQLExecute("", 6, "DLM_SE", Nothing)
        End Try
        ' Deleting the document also deletes its custom properties (ON DELETE CASCADE).
        dlm.SQLParam(tsDoks, DFN(DFNint.FileName), Tag & "%")
        Assert.Equal(1, dlm.SQLExecute("DELETE FROM Doks WHERE FileName LIKE @FileName", 1, "DLM_SE", Nothing))
        dlm.SQLParam(tsBenutzDef, "DokId", id)
        ' With the document gone, the lookup of its custom property is expected to return Nothing.
        Assert.Null(dlm.SQLExecute("SELECT Name FROM BenutzDef WHERE DokId = @DokId", 2, "DLM_SE", Nothing))
    End Sub

End Class
