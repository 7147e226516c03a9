Imports System.Data
Imports System.Data.Odbc

''' <summary>
''' Data sets linked from outside: an ODBC DSN table (.ci/run sets up the DSN MidaDexTest on a
''' MariaDB server of this machine).
''' </summary>
Public Class DataSetTests
    <Fact>
    Public Sub OdbcDsnTableLinksWithItsRows()
        Dim table As String = "labels_" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Using conn As New OdbcConnection("DSN=MidaDexTest")
            conn.Open()
            Using cmd As New OdbcCommand("CREATE TABLE " & table & " (code VARCHAR(20), name VARCHAR(40))", conn)
                cmd.ExecuteNonQuery()
            End Using
            For Each row As String() In {New String() {"A1", "first"}, New String() {"A2", "second"}}
                Using cmd As New OdbcCommand("INSERT INTO " & table & " VALUES (?, ?)", conn)
                    cmd.Parameters.AddWithValue("code", row(0))
                    cmd.Parameters.AddWithValue("name", row(1))
                    cmd.ExecuteNonQuery()
                End Using
            Next
            Try
                Dim data As LinkedData = (New LinkedDataSet).LinkedData(1)
                data.linkExternalODBC_DSN("MidaDexTest", table, False)
                Assert.Equal(LinkedData.ExternalDataTypes.ODBC_DSN, data.ExternalDataType)
                Assert.Equal(2, data.linkedDataTable.Rows.Count)
                Assert.Equal("A2", data.linkedDataTable.Rows(1)(0))
                Assert.Equal("second", data.linkedDataTable.Rows(1)(1))
            Finally
                Using cmd As New OdbcCommand("DROP TABLE " & table, conn)
                    cmd.ExecuteNonQuery()
                End Using
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub CsvFileWithoutItsOleDbProviderEndsInTheProgramsMessage()
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "midadex-" & Guid.NewGuid().ToString("N") & ".csv")
        IO.File.WriteAllText(file, "code,name" & vbCrLf & "A1,first" & vbCrLf)
        Dim data As LinkedData = (New LinkedDataSet).LinkedData(1)
        Dim shown As List(Of String) = AnsweringDialogs(Sub() data.linkExternalCSVTextFile(file, True, False))
        IO.File.Delete(file)
        Assert.Contains(shown, Function(t) t.StartsWith("Linked Data Source Error"))
        Assert.Null(data.linkedDataTable)
    End Sub

    <Theory>
    <InlineData("L# * 3 + 1 & ""MidaDex""", 2, "7MidaDex")>
    <InlineData("""No. "" & L#", 12, "No. 12")>
    Public Sub FormulaCombinesTheLabelNumberAndText(ByVal formula As String, ByVal labelNumber As Integer, ByVal expected As String)
        Dim fc As New FormulaControl()
        fc.formula = formula
        Assert.Equal(expected, fc.resolveValue(labelNumber, True))
    End Sub
End Class
