' Reads and updates rows of the ProductProduction table through ADO.NET SqlClient, returning the
' typed row, table or data set classes clsDrProductProduction, clsDtProductProduction and
' clsDsProductProduction. The filtered overloads strip the '@' from each SqlParameter name to get
' a column name, so a caller's parameter names must also be real column names. The Like variants
' compare string values with LIKE instead of '='. Every read method opens and closes its own
' connection from modGlobals.Connection.PcsConnectionString. Update instead runs on the caller's
' open connection and transaction and leaves the commit or rollback to the caller, and the Sort
' variants pass their ORDER BY text through IsValidOrderBy before appending it.
Partial Friend NotInheritable Class clsDbProductProduction

#Region " Public Methods "

    ''' <summary>
    ''' Updates the current record in the DB.
    ''' </summary>
    ''' <param name="scConnection">An open SqlConnection.</param>
    ''' <param name="stTransaction">An SqlTransaction that is within scConnection.</param>
    ''' <param name="strfldProductCode">A string containing the Primary Key (part 1 of 2) of the record to update.</param>
    ''' <param name="strfldProductProductionMachine">A string containing the Primary Key (part 2 of 2) of the record to update.</param>
    ''' <param name="aspParams">An array of 0 or more SqlParameters containing the fields that make up the record to update.</param>
    Friend Shared Overloads Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal strfldProductCode As String, ByVal strfldProductProductionMachine As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Dim strSQL As String
        ' Collects one "[column] = @param" fragment per supplied parameter, and these fragments
        ' become the SET list.
        Dim aList As New List(Of String)

        ' The missing-'@' ApplicationException thrown inside this Try is itself caught by the
        ' general handler below, so it reaches the caller wrapped in the
        ' "clsDbProductProduction.Update:" message.
        Try

            ' build parameters
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' The parameter name is used twice: verbatim as the SQL placeholder, and with the
                ' '@' removed as the column name. A name without '@' would produce a placeholder
                ' SQL Server cannot bind.
                If Not spParam.ParameterName.StartsWith("@") Then
                    'warn user if there is no leading "@"
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' TrimStart removes only leading '@' characters. For example,
                ' "@fldProductProductionPicked" yields "[fldProductProductionPicked] =
                ' @fldProductProductionPicked".
                aList.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' With no fields to set there is nothing to update.
            If aList.Count = 0 Then Exit Sub

            ' create SQL to run
            strSQL = "UPDATE [ProductProduction] SET " & String.Join(", ", aList.ToArray) & " WHERE [fldProductCode] = @fldProductCode AND [fldProductProductionMachine] = @fldProductProductionMachine"

            'Run Query
            Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                'Set Command Timeout
                cmdTemp.CommandTimeout = 30

                'pass parameters
                cmdTemp.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                ' The two key parameters are typed as VarChar explicitly, so the WHERE comparison
                ' uses VarChar values rather than a type inferred from the strings.
                cmdTemp.Parameters.Add("@fldProductProductionMachine", SqlDbType.VarChar).Value = strfldProductProductionMachine
                ' The caller's own SqlParameter objects are added to this command, not copies,
                ' after the two key parameters that the WHERE clause needs.
                cmdTemp.Parameters.AddRange(aspParams)

                'Run Query
                cmdTemp.ExecuteNonQuery()
            End Using

        Catch exThread As Threading.ThreadAbortException
            ' Do nothing, let it continue...
            Throw
        Catch ex As Exception
            ' Every failure, including the validation error above, a timeout after 30 seconds, or
            ' a SQL error, becomes an ApplicationException that keeps the original as
            ' InnerException. The ExecuteNonQuery row count is not checked, so a key matching no
            ' row changes nothing and raises no error.
            Throw New ApplicationException("clsDbProductProduction.Update: " & _
             "Error updating record in table ""ProductProduction"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region " Partial Methods "

    ''' <summary>
    ''' Reads the whole table but returns only the first row as a typed row. It returns Nothing when
    ''' the table is empty, which callers must test for.
    ''' </summary>
    Friend Shared Overloads Function GetDataRow() As clsDrProductProduction
        Dim strSQL As String
        Dim drTemp As clsDrProductProduction = Nothing

        Try

            ' create SQL to run
            strSQL = "SELECT [fldProductCode], [fldProductProductionMachine], [fldProductProductionPackedQTY], [fldProductProductionPackedWeight], [fldProductProductionPackets], [fldProductProductionTargetQTY], [fldProductProductionTargetWGT], [fldProductProductionPicked], [fldProductProductionConfigCode] FROM [ProductProduction]"

            'open connection
            Using cnTemp As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' open connection
                cnTemp.Open()
                ' create command
                Using cmdTemp As New SqlClient.SqlCommand(strSQL, cnTemp)
                    'Set Command Timeout
                    cmdTemp.CommandTimeout = 30

                    'Fill DataTable
                    Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
                        ' The typed table receives the SELECT result; the adapter matches result
                        ' columns to table columns by name.
                        Using dt As New clsDtProductProduction()
                            ' fill dt 
                            daTemp.Fill(dt)
                            ' Get Data Row
                            If dt.Rows.Count > 0 Then
                                ' The DataRow is converted to the typed row class. Because the
                                ' query has no ORDER BY, which stored row comes back first is not
                                ' fixed by this query.
                                drTemp = dt.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                ' close connection
                cnTemp.Close()
            End Using

        Catch exThread As Threading.ThreadAbortException
            ' Do nothing, let it continue...
            Throw
        Catch ex As Exception
            ' Thread aborts are rethrown unchanged by the handler above. Everything else is
            ' wrapped here with the method name and the original exception.
            Throw New ApplicationException("clsDbProductProduction.GetDataRow: " & _
             "Error retrieving data from table ""ProductProduction"": " & ex.Message, ex)
        End Try

        ' return the data row
        Return drTemp

    End Function

    Friend Shared Overloads Function GetDataRow(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrProductProduction
        Dim strSQL As String
        Dim drTemp As clsDrProductProduction = Nothing

        Try

            ' Holds the WHERE conditions, one per parameter, in the order the parameters were
            ' passed.
            Dim aList As New List(Of String)

            ' create SQL to run
            strSQL = "SELECT [fldProductCode], [fldProductProductionMachine], [fldProductProductionPackedQTY], [fldProductProductionPackedWeight], [fldProductProductionPackets], [fldProductProductionTargetQTY], [fldProductProductionTargetWGT], [fldProductProductionPicked], [fldProductProductionConfigCode] FROM [ProductProduction]"

            ' build parameters
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' Same naming rule as Update: the name is both the placeholder and, once stripped
                ' of '@', the column name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    'warn user if there is no leading "@"
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim removes '@' from both ends of the name, unlike the TrimStart in Update.
                ' "@fldProductCode" gives "[fldProductCode] = @fldProductCode".
                aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' With two parameters, for example @fldProductCode and @fldProductProductionMachine,
            ' this appends " WHERE [fldProductCode] = @fldProductCode AND
            ' [fldProductProductionMachine] = @fldProductProductionMachine".
            If aList.Count > 0 Then strSQL &= " WHERE " & Join(aList.ToArray, " AND ")

            'open connection
            Using cnTemp As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' open connection
                cnTemp.Open()
                ' create command
                Using cmdTemp As New SqlClient.SqlCommand(strSQL, cnTemp)
                    'Set Command Timeout
                    cmdTemp.CommandTimeout = 30

                    ' pass parameters
                    cmdTemp.Parameters.AddRange(aspParams)
                    'Fill DataTable
                    Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
                        ' The table is disposed at the end of this block; only the typed row taken
                        ' from it is returned.
                        Using dt As New clsDtProductProduction()
                            ' fill dt 
                            daTemp.Fill(dt)
                            ' Get Data Row
                            If dt.Rows.Count > 0 Then
                                ' Only the first matching row is kept, and any further matches are
                                ' discarded. With no ORDER BY, their order is up to the server.
                                drTemp = dt.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                ' close connection
                cnTemp.Close()
            End Using

        Catch exThread As Threading.ThreadAbortException
            ' Do nothing, let it continue...
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductProduction.GetDataRow: " & _
             "Error retrieving data from table ""ProductProduction"": " & ex.Message, ex)
        End Try

        ' return the data row
        Return drTemp

    End Function

    ''' <summary>
    ''' Single-row read like GetDataRow(ParamArray), except that string-valued parameters are
    ''' matched with LIKE. Wildcards in those values, such as % or _, therefore act as patterns.
    ''' </summary>
    Friend Shared Overloads Function GetDataRowLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrProductProduction
        Dim strSQL As String
        Dim drTemp As clsDrProductProduction = Nothing

        Try

            Dim aList As New List(Of String)

            ' create SQL to run
            strSQL = "SELECT [fldProductCode], [fldProductProductionMachine], [fldProductProductionPackedQTY], [fldProductProductionPackedWeight], [fldProductProductionPackets], [fldProductProductionTargetQTY], [fldProductProductionTargetWGT], [fldProductProductionPicked], [fldProductProductionConfigCode] FROM [ProductProduction]"

            ' build parameters
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    'warn user if there is no leading "@"
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Tests the runtime type of Value. A Nothing value, DBNull, or any number or date
                ' is not a String, so those take the '=' branch.
                If TypeOf spParam.Value Is String Then
                    ' For a value of "AB%" on @fldProductCode, this gives "[fldProductCode] LIKE
                    ' @fldProductCode", which matches every code starting with AB.
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Conditions are joined with AND, so a row must satisfy every LIKE and '=' test. An
            ' empty array reads the whole table.
            If aList.Count > 0 Then strSQL &= " WHERE " & Join(aList.ToArray, " AND ")

            'open connection
            Using cnTemp As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' open connection
                cnTemp.Open()
                ' create command
                Using cmdTemp As New SqlClient.SqlCommand(strSQL, cnTemp)
                    'Set Command Timeout
                    cmdTemp.CommandTimeout = 30

                    ' pass parameters
                    cmdTemp.Parameters.AddRange(aspParams)
                    'Fill DataTable
                    Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
                        Using dt As New clsDtProductProduction()
                            ' fill dt 
                            daTemp.Fill(dt)
                            ' Get Data Row
                            If dt.Rows.Count > 0 Then
                                ' Returns the first of possibly many pattern matches, or Nothing
                                ' when nothing matched.
                                drTemp = dt.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                ' close connection
                cnTemp.Close()
            End Using

        Catch exThread As Threading.ThreadAbortException
            ' Do nothing, let it continue...
            Throw
        Catch ex As Exception
            ' This method reports errors under the "GetDataRow" prefix, so its messages read the
            ' same as those of the plain GetDataRow overloads.
            Throw New ApplicationException("clsDbProductProduction.GetDataRow: " & _
             "Error retrieving data from table ""ProductProduction"": " & ex.Message, ex)
        End Try

        ' return the data row
        Return drTemp

    End Function

    ''' <summary>
    ''' Looks up one row by the two-part key. A key that matches nothing returns Nothing rather than
    ''' throwing.
    ''' </summary>
    Friend Shared Overloads Function GetDataRow(ByVal strfldProductCode As String, ByVal strfldProductProductionMachine As String) As clsDrProductProduction
        Dim strSQL As String
        Dim drTemp As clsDrProductProduction = Nothing

        Try

            ' create SQL to run
            strSQL = "SELECT [fldProductCode], [fldProductProductionMachine], [fldProductProductionPackedQTY], [fldProductProductionPackedWeight], [fldProductProductionPackets], [fldProductProductionTargetQTY], [fldProductProductionTargetWGT], [fldProductProductionPicked], [fldProductProductionConfigCode] FROM [ProductProduction] WHERE [fldProductCode] = @fldProductCode AND [fldProductProductionMachine] = @fldProductProductionMachine"

            'open connection
            Using cnTemp As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' open connection
                cnTemp.Open()
                ' create command
                Using cmdTemp As New SqlClient.SqlCommand(strSQL, cnTemp)
                    'Set Command Timeout
                    cmdTemp.CommandTimeout = 30

                    ' pass parameters
                    cmdTemp.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                    ' AddWithValue infers the parameter type from the .NET value, so these strings
                    ' are sent as NVarChar, whereas Update declares its key parameters as VarChar.
                    cmdTemp.Parameters.AddWithValue("@fldProductProductionMachine", strfldProductProductionMachine)
                    'Fill DataTable
                    Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
                        Using dt As New clsDtProductProduction()
                            ' fill dt 
                            daTemp.Fill(dt)
                            ' Get Data Row
                            If dt.Rows.Count > 0 Then
                                ' A full key should match at most one row, and the first row is
                                ' taken either way.
                                drTemp = dt.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                ' close connection
                cnTemp.Close()
            End Using

        Catch exThread As Threading.ThreadAbortException
            ' Do nothing, let it continue...
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductProduction.GetDataRow: " & _
             "Error retrieving data from table ""ProductProduction"": " & ex.Message, ex)
        End Try

        ' return the data row
        Return drTemp

    End Function

    ''' <summary>
    ''' Returns every row of the table, unsorted. An empty table gives an empty
    ''' clsDtProductProduction, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsDtProductProduction
        Dim strSQL As String
        Dim dtTemp As clsDtProductProduction

        Try

            ' create SQL to run
            strSQL = "SELECT [fldProductCode], [fldProductProductionMachine], [fldProductProductionPackedQTY], [fldProductProductionPackedWeight], [fldProductProductionPackets], [fldProductProductionTargetQTY], [fldProductProductionTargetWGT], [fldProductProductionPicked], [fldProductProductionConfigCode] FROM [ProductProduction]"

            'open connection
            Using cnTemp As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' open connection
                cnTemp.Open()
                ' create command
                Using cmdTemp As New SqlClient.SqlCommand(strSQL, cnTemp)
                    'Set Command Timeout
                    cmdTemp.CommandTimeout = 30

                    'Fill DataTable
                    Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
                        ' The table is created inside the adapter block but is not in a Using, so
                        ' it survives the block and is handed to the caller, who then owns it.
                        dtTemp = New clsDtProductProduction()
                        daTemp.Fill(dtTemp)
                    End Using
                End Using
                ' close connection
                cnTemp.Close()
            End Using

        Catch exThread As Threading.ThreadAbortException
            ' Do nothing, let it continue...
            Throw
        Catch ex As Exception
            ' The Return below is reached only when Fill succeeded, because every failure leaves
            ' through one of these throws.
            Throw New ApplicationException("clsDbProductProduction.GetDataTable: " & _
             "Error retrieving data from table ""ProductProduction"": " & ex.Message, ex)
        End Try

        ' return the data table
        Return dtTemp

    End Function

    ''' <summary>
    ''' Whole-table read ordered by caller-supplied text. That text is checked by IsValidOrderBy
    ''' before any SQL is built or any connection is opened.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtProductProduction
        Dim strSQL As String
        Dim dtTemp As clsDtProductProduction

        Try

            ' check sort order
            If Not IsValidOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)

            ' create SQL to run
            strSQL = "SELECT [fldProductCode], [fldProductProductionMachine], [fldProductProductionPackedQTY], [fldProductProductionPackedWeight], [fldProductProductionPackets], [fldProductProductionTargetQTY], [fldProductProductionTargetWGT], [fldProductProductionPicked], [fldProductProductionConfigCode] FROM [ProductProduction] ORDER BY " & strOrderBy

            'open connection
            Using cnTemp As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' open connection
                cnTemp.Open()
                ' create command
                Using cmdTemp As New SqlClient.SqlCommand(strSQL, cnTemp)
                    'Set Command Timeout
                    cmdTemp.CommandTimeout = 30

                    'Fill DataTable
                    Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
                        ' Rows arrive in the order given by strOrderBy, for example
                        ' "fldProductCode DESC".
                        dtTemp = New clsDtProductProduction()
                        daTemp.Fill(dtTemp)
                    End Using
                End Using
                ' close connection
                cnTemp.Close()
            End Using

        Catch exThread As Threading.ThreadAbortException
            ' Do nothing, let it continue...
            Throw
        Catch ex As Exception
            ' The sort overloads share the "GetDataTable" message prefix. An unknown column name
            ' passes IsValidOrderBy's pattern test but fails in SQL Server and is wrapped here.
            Throw New ApplicationException("clsDbProductProduction.GetDataTable: " & _
             "Error retrieving data from table ""ProductProduction"": " & ex.Message, ex)
        End Try

        ' return the data table
        Return dtTemp

    End Function

    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtProductProduction
        Dim strSQL As String
        Dim dtTemp As clsDtProductProduction

        Try

            Dim aList As New List(Of String)

            ' create SQL to run
            strSQL = "SELECT [fldProductCode], [fldProductProductionMachine], [fldProductProductionPackedQTY], [fldProductProductionPackedWeight], [fldProductProductionPackets], [fldProductProductionTargetQTY], [fldProductProductionTargetWGT], [fldProductProductionPicked], [fldProductProductionConfigCode] FROM [ProductProduction]"

            ' build parameters
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    'warn user if there is no leading "@"
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim strips '@' from both ends to form the bracketed column name; the untouched
                ' name stays as the placeholder.
                aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' The WHERE clause is added only when at least one condition exists, so an empty
            ' ParamArray never produces a bare " WHERE ".
            If aList.Count > 0 Then strSQL &= " WHERE " & Join(aList.ToArray, " AND ")

            'open connection
            Using cnTemp As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' open connection
                cnTemp.Open()
                ' create command
                Using cmdTemp As New SqlClient.SqlCommand(strSQL, cnTemp)
                    'Set Command Timeout
                    cmdTemp.CommandTimeout = 30

                    ' pass parameters
                    cmdTemp.Parameters.AddRange(aspParams)
                    'Fill DataTable
                    Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
                        ' The filled table is returned to the caller even when no rows matched.
                        dtTemp = New clsDtProductProduction()
                        daTemp.Fill(dtTemp)
                    End Using
                End Using
                ' close connection
                cnTemp.Close()
            End Using

        Catch exThread As Threading.ThreadAbortException
            ' Do nothing, let it continue...
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductProduction.GetDataTable: " & _
             "Error retrieving data from table ""ProductProduction"": " & ex.Message, ex)
        End Try

        ' return the data table
        Return dtTemp

    End Function

    ''' <summary>
    ''' Equality filter plus ordering. The SQL is assembled as SELECT, then WHERE, then ORDER BY,
    ''' which is the order SQL Server requires.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtProductProduction
        Dim strSQL As String
        Dim dtTemp As clsDtProductProduction

        Try

            Dim aList As New List(Of String)

            ' create SQL to run
            strSQL = "SELECT [fldProductCode], [fldProductProductionMachine], [fldProductProductionPackedQTY], [fldProductProductionPackedWeight], [fldProductProductionPackets], [fldProductProductionTargetQTY], [fldProductProductionTargetWGT], [fldProductProductionPicked], [fldProductProductionConfigCode] FROM [ProductProduction]"

            ' build parameters
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    'warn user if there is no leading "@"
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' The WHERE clause must be appended before ORDER BY; the reverse order would be a
            ' syntax error.
            If aList.Count > 0 Then strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            ' check sort order
            If Not IsValidOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            ' Appended only after IsValidOrderBy passed. For example, "fldProductCode,
            ' fldProductProductionMachine DESC" gives "... WHERE ... ORDER BY fldProductCode,
            ' fldProductProductionMachine DESC".
            strSQL &= " ORDER BY " & strOrderBy

            'open connection
            Using cnTemp As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' open connection
                cnTemp.Open()
                ' create command
                Using cmdTemp As New SqlClient.SqlCommand(strSQL, cnTemp)
                    'Set Command Timeout
                    cmdTemp.CommandTimeout = 30

                    ' pass parameters
                    cmdTemp.Parameters.AddRange(aspParams)
                    'Fill DataTable
                    Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
                        dtTemp = New clsDtProductProduction()
                        daTemp.Fill(dtTemp)
                    End Using
                End Using
                ' close connection
                cnTemp.Close()
            End Using

        Catch exThread As Threading.ThreadAbortException
            ' Do nothing, let it continue...
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductProduction.GetDataTable: " & _
             "Error retrieving data from table ""ProductProduction"": " & ex.Message, ex)
        End Try

        ' return the data table
        Return dtTemp

    End Function

    ''' <summary>
    ''' Multi-row version of the LIKE filter. String values use LIKE with their wildcards, and all
    ''' other values use '='.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtProductProduction
        Dim strSQL As String
        Dim dtTemp As clsDtProductProduction

        Try

            Dim aList As New List(Of String)

            ' create SQL to run
            strSQL = "SELECT [fldProductCode], [fldProductProductionMachine], [fldProductProductionPackedQTY], [fldProductProductionPackedWeight], [fldProductProductionPackets], [fldProductProductionTargetQTY], [fldProductProductionTargetWGT], [fldProductProductionPicked], [fldProductProductionConfigCode] FROM [ProductProduction]"

            ' build parameters
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    'warn user if there is no leading "@"
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The branch depends on the runtime type of each value. For example, a String "%A"
                ' on a code column is a pattern, while an Integer on a quantity column is an exact
                ' match.
                If TypeOf spParam.Value Is String Then
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' An empty ParamArray leaves the SELECT unfiltered, returning every row.
            If aList.Count > 0 Then strSQL &= " WHERE " & Join(aList.ToArray, " AND ")

            'open connection
            Using cnTemp As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' open connection
                cnTemp.Open()
                ' create command
                Using cmdTemp As New SqlClient.SqlCommand(strSQL, cnTemp)
                    'Set Command Timeout
                    cmdTemp.CommandTimeout = 30

                    ' pass parameters
                    cmdTemp.Parameters.AddRange(aspParams)
                    'Fill DataTable
                    Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
                        dtTemp = New clsDtProductProduction()
                        daTemp.Fill(dtTemp)
                    End Using
                End Using
                ' close connection
                cnTemp.Close()
            End Using

        Catch exThread As Threading.ThreadAbortException
            ' Do nothing, let it continue...
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductProduction.GetDataTable: " & _
             "Error retrieving data from table ""ProductProduction"": " & ex.Message, ex)
        End Try

        ' return the data table
        Return dtTemp

    End Function

    ''' <summary>
    ''' Combines the LIKE filter of GetDataTableLike with the ordering rules of GetDataTableSort.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtProductProduction
        Dim strSQL As String
        Dim dtTemp As clsDtProductProduction

        Try

            Dim aList As New List(Of String)

            ' create SQL to run
            strSQL = "SELECT [fldProductCode], [fldProductProductionMachine], [fldProductProductionPackedQTY], [fldProductProductionPackedWeight], [fldProductProductionPackets], [fldProductProductionTargetQTY], [fldProductProductionTargetWGT], [fldProductProductionPicked], [fldProductProductionConfigCode] FROM [ProductProduction]"

            ' build parameters
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    'warn user if there is no leading "@"
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' A Nothing Value is not a String, so it falls to '='.
                If TypeOf spParam.Value Is String Then
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' The WHERE clause goes in first, and the ORDER BY below follows it.
            If aList.Count > 0 Then strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            ' check sort order
            If Not IsValidOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            ' An invalid order throws before the connection opens, and that exception is wrapped
            ' by the general handler.
            strSQL &= " ORDER BY " & strOrderBy

            'open connection
            Using cnTemp As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' open connection
                cnTemp.Open()
                ' create command
                Using cmdTemp As New SqlClient.SqlCommand(strSQL, cnTemp)
                    'Set Command Timeout
                    cmdTemp.CommandTimeout = 30

                    ' pass parameters
                    cmdTemp.Parameters.AddRange(aspParams)
                    'Fill DataTable
                    Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
                        dtTemp = New clsDtProductProduction()
                        daTemp.Fill(dtTemp)
                    End Using
                End Using
                ' close connection
                cnTemp.Close()
            End Using

        Catch exThread As Threading.ThreadAbortException
            ' Do nothing, let it continue...
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductProduction.GetDataTable: " & _
             "Error retrieving data from table ""ProductProduction"": " & ex.Message, ex)
        End Try

        ' return the data table
        Return dtTemp

    End Function

    ''' <summary>
    ''' Returns every row with the given two-part key as a table; the table is empty rather than
    ''' Nothing when the key is absent.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal strfldProductCode As String, ByVal strfldProductProductionMachine As String) As clsDtProductProduction
        Dim strSQL As String
        Dim dtTemp As clsDtProductProduction

        Try

            ' create SQL to run
            strSQL = "SELECT [fldProductCode], [fldProductProductionMachine], [fldProductProductionPackedQTY], [fldProductProductionPackedWeight], [fldProductProductionPackets], [fldProductProductionTargetQTY], [fldProductProductionTargetWGT], [fldProductProductionPicked], [fldProductProductionConfigCode] FROM [ProductProduction] WHERE [fldProductCode] = @fldProductCode AND [fldProductProductionMachine] = @fldProductProductionMachine"

            'open connection
            Using cnTemp As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' open connection
                cnTemp.Open()
                ' create command
                Using cmdTemp As New SqlClient.SqlCommand(strSQL, cnTemp)
                    'Set Command Timeout
                    cmdTemp.CommandTimeout = 30

                    ' pass parameters
                    cmdTemp.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                    ' The AddWithValue types are inferred from the string values, as in the
                    ' key-based GetDataRow.
                    cmdTemp.Parameters.AddWithValue("@fldProductProductionMachine", strfldProductProductionMachine)
                    'Fill DataTable
                    Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
                        ' The table is not disposed here, so ownership passes to the caller.
                        dtTemp = New clsDtProductProduction()
                        daTemp.Fill(dtTemp)
                    End Using
                End Using
                ' close connection
                cnTemp.Close()
            End Using

        Catch exThread As Threading.ThreadAbortException
            ' Do nothing, let it continue...
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductProduction.GetDataTable: " & _
             "Error retrieving data from table ""ProductProduction"": " & ex.Message, ex)
        End Try

        ' return the data table
        Return dtTemp

    End Function

    ''' <summary>
    ''' Key-filtered read with an ORDER BY. The order text is checked first, so a bad order fails
    ''' before any database work.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal strfldProductCode As String, ByVal strfldProductProductionMachine As String) As clsDtProductProduction
        Dim strSQL As String
        Dim dtTemp As clsDtProductProduction

        Try

            ' check sort order
            If Not IsValidOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)

            ' create SQL to run
            strSQL = "SELECT [fldProductCode], [fldProductProductionMachine], [fldProductProductionPackedQTY], [fldProductProductionPackedWeight], [fldProductProductionPackets], [fldProductProductionTargetQTY], [fldProductProductionTargetWGT], [fldProductProductionPicked], [fldProductProductionConfigCode] FROM [ProductProduction] WHERE [fldProductCode] = @fldProductCode AND [fldProductProductionMachine] = @fldProductProductionMachine ORDER BY " & strOrderBy

            'open connection
            Using cnTemp As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' open connection
                cnTemp.Open()
                ' create command
                Using cmdTemp As New SqlClient.SqlCommand(strSQL, cnTemp)
                    'Set Command Timeout
                    cmdTemp.CommandTimeout = 30

                    ' pass parameters
                    cmdTemp.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                    ' Both key placeholders in the fixed SQL are bound here. Missing either would
                    ' make SQL Server report an unsupplied parameter.
                    cmdTemp.Parameters.AddWithValue("@fldProductProductionMachine", strfldProductProductionMachine)
                    'Fill DataTable
                    Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
                        dtTemp = New clsDtProductProduction()
                        daTemp.Fill(dtTemp)
                    End Using
                End Using
                ' close connection
                cnTemp.Close()
            End Using

        Catch exThread As Threading.ThreadAbortException
            ' Do nothing, let it continue...
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductProduction.GetDataTable: " & _
             "Error retrieving data from table ""ProductProduction"": " & ex.Message, ex)
        End Try

        ' return the data table
        Return dtTemp

    End Function

    ''' <summary>
    ''' Reads the whole table into the typed DataSet rather than into a standalone table.
    ''' </summary>
    Friend Shared Overloads Function GetDataSet() As clsDsProductProduction
        Dim strSQL As String
        Dim dsTemp As clsDsProductProduction

        Try

            ' create SQL to run
            strSQL = "SELECT [fldProductCode], [fldProductProductionMachine], [fldProductProductionPackedQTY], [fldProductProductionPackedWeight], [fldProductProductionPackets], [fldProductProductionTargetQTY], [fldProductProductionTargetWGT], [fldProductProductionPicked], [fldProductProductionConfigCode] FROM [ProductProduction]"

            'open connection
            Using cnTemp As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' open connection
                cnTemp.Open()
                ' create command
                Using cmdTemp As New SqlClient.SqlCommand(strSQL, cnTemp)
                    'Set Command Timeout
                    cmdTemp.CommandTimeout = 30

                    'Fill DataSet
                    Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
                        dsTemp = New clsDsProductProduction()
                        ' The rows go into the DataSet table named "ProductProduction". The
                        ' adapter creates that table if the DataSet has none by that name.
                        daTemp.Fill(dsTemp, "ProductProduction")
                    End Using
                End Using
                ' close connection
                cnTemp.Close()
            End Using

        Catch exThread As Threading.ThreadAbortException
            ' Do nothing, let it continue...
            Throw
        Catch ex As Exception
            ' The same wrapping as the other methods, here under the "GetDataSet" prefix.
            Throw New ApplicationException("clsDbProductProduction.GetDataSet: " & _
             "Error retrieving data from table ""ProductProduction"": " & ex.Message, ex)
        End Try

        ' return the data set
        Return dsTemp

    End Function

    ''' <summary>
    ''' Checks that a sort order only lists column names, each optionally followed by ASC or DESC.
    ''' </summary>
    Private Shared Function IsValidOrderBy(ByVal strOrderBy As String) As Boolean
        ' Nothing is rejected outright, so the callers throw "Invalid sort order: " with nothing
        ' after the colon.
        If strOrderBy Is Nothing Then Return False
        ' The pattern accepts one or more comma-separated identifiers, each optionally bracketed
        ' and optionally followed by ASC or DESC in any case. For example, "fldProductCode desc,
        ' [fldProductProductionMachine]" passes, while an empty string, "fldProductCode + 1" or
        ' "fldProductCode DESC NULLS" fail.
        Return System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, _
         "^\s*\[?[A-Za-z_][A-Za-z0-9_]*\]?(\s+(ASC|DESC))?(\s*,\s*\[?[A-Za-z_][A-Za-z0-9_]*\]?(\s+(ASC|DESC))?)*\s*$", _
         System.Text.RegularExpressions.RegexOptions.IgnoreCase)
    End Function

#End Region

End Class
