Imports System.Data.SqlClient

''' <summary>
''' Tables of the program's schema files, made by its own upgrade engine, and rows that fill every column their
''' typed table requires.
''' </summary>
Friend Module SchemaTables

    ''' <summary>Makes the named tables of the program's schema file "<paramref name="strDatabase"/> Database.xml" (beside the
    ''' program) that the database lacks, or every table when none is named; returns those tables as the file gives them.</summary>
    Public Function CreateTables(ByVal strConnection As String, ByVal strDatabase As String, ByVal ParamArray astrTables() As String) As Global.DatabaseUpgrade.Database
        Dim dbTarget = Global.DatabaseUpgrade.Schema.LoadSchemaFromFile(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, strDatabase & " Database.xml"))
        If astrTables.Length > 0 Then dbTarget.Tables.RemoveAll(Function(t) Not astrTables.Contains(t.Name))
        Using cn As New SqlConnection(strConnection)
            cn.Open()
            For Each strScript As String In Global.DatabaseUpgrade.Schema.GenerateUpgradeScripts(Global.DatabaseUpgrade.Schema.GetDatabaseSchema(cn, Nothing), dbTarget, New List(Of String))
                Execute(cn, strScript)
            Next
        End Using
        Return dbTarget
    End Function

    Public Sub Execute(ByVal cn As SqlConnection, ByVal strSql As String, ByVal ParamArray aspParams() As SqlParameter)
        Using cmd As New SqlCommand(strSql, cn)
            cmd.Parameters.AddRange(aspParams)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>Inserts a row: the values given (name, value, name, value ...), defaults for the other required columns.</summary>
    Public Sub InsertRow(ByVal strConnection As String, ByVal dtTyped As DataTable, ByVal ParamArray aobjValues() As Object)
        Dim dicValues As New Dictionary(Of String, Object)
        For Each dcColumn As DataColumn In dtTyped.Columns
            If Not dcColumn.AllowDBNull Then dicValues(dcColumn.ColumnName) = If(dcColumn.DataType Is GetType(String), "", Activator.CreateInstance(dcColumn.DataType))
        Next
        For intValue As Integer = 0 To aobjValues.Length - 1 Step 2
            dicValues(CStr(aobjValues(intValue))) = aobjValues(intValue + 1)
        Next
        Using cn As New SqlConnection(strConnection)
            cn.Open()
            Execute(cn, "INSERT INTO [" & dtTyped.TableName & "] ([" & String.Join("], [", dicValues.Keys) & "]) VALUES (@p" & String.Join(", @p", Enumerable.Range(0, dicValues.Count)) & ")",
                    dicValues.Values.Select(Function(v, i) New SqlParameter("@p" & i, v)).ToArray())
        End Using
    End Sub

End Module
