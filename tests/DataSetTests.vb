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

    ''' <summary>
    ''' A text element linked to a column of the label's embedded data set shows the cell of the
    ''' row that the label number picks; past the last row the last row stands, and a part of the
    ''' cell can be taken.
    ''' </summary>
    <Theory>
    <InlineData(2, True, 1, 1, "second")>
    <InlineData(5, True, 1, 1, "third")>
    <InlineData(1, False, 2, 3, "irs")>
    Public Sub LinkedTextShowsTheCellOfTheCurrentLabel(ByVal labelNumber As Integer, ByVal fullCell As Boolean, ByVal start As Integer, ByVal length As Integer, ByVal expected As String)
        Dim host As New Form With {.Size = New Size(1000, 800)}
        Dim ds As New DesignSpace() With {.Dock = DockStyle.Fill}
        host.Controls.Add(ds)
        host.Show()
        Try
            Dim canvas As DDCanvas = ds.DDCanvas1
            Dim data As LinkedData = canvas.ExternalDataSet.LinkedData(1)
            data.makeInternalDataTable()
            For Each row As String In {"first", "second", "third"}
                data.linkedDataTable.Rows.Add("A", row)
            Next
            Dim text As DDText = canvas.addText()
            With text.LinkedDataValues(1)
                .mLinkedValueColumn = 1
                .mLinkedValueFullCell = fullCell
                .mLinkedValueStart = start
                .mLinkedValueLength = length
                .valueType = linkedValueTypes.linked
            End With
            canvas.currentLabelNumber = labelNumber
            Assert.Equal(expected, text.Value)
        Finally
            host.Close()
        End Try
    End Sub
End Class
