' Reads the Identity table's fldIdentityTable and fldIdentityNumber columns and returns them as a
' typed row, a typed DataTable or a typed DataSet. Each method builds its own SELECT text, opens
' its own SqlConnection from Connection.PcsConnectionString, fills a new clsDtIdentity or
' clsDsIdentity through a SqlDataAdapter, and disposes the connection, command and adapter before
' returning, so no database object is shared between calls. Filters come either as one key string
' or as a ParamArray of SqlParameters whose names, minus the '@', become bracketed column names,
' and the Like variants compare String values with LIKE. Every sort string passes through
' CheckIdentityOrderBy before it is appended. Any failure other than a thread abort reaches the
' caller as an ApplicationException that wraps the original exception.
Imports System.data.SqlClient

Partial Friend NotInheritable Class clsDbIdentity

#Region " Methods to return a Typed DataRow "

    ''' <summary>
    ''' Return a typed DataRow structure for a single row from the 
    ''' table based on the table's primary key fields
    ''' </summary>
    ''' <param name="strfldIdentityTable"></param>
    ''' <returns>clsDrIdentity</returns>
    ''' <remarks>Auto-generated</remarks>
    Friend Shared Function GetDataRow( _
     ByVal strfldIdentityTable As String) As clsDrIdentity
        ' Starts as Nothing, so an unknown key or an empty table returns Nothing instead of a row;
        ' callers must test for Nothing before reading any field.
        GetDataRow = Nothing
        Try
            Dim strSQL As String

            ' The key is sent as the @fldIdentityTable parameter rather than joined into the text,
            ' so quotes or brackets in the key are matched as ordinary characters.
            strSQL = "SELECT [fldIdentityTable], [fldIdentityNumber] " _
             & "FROM [Identity] " _
             & "WHERE [fldIdentityTable] = @fldIdentityTable"

            ' A fresh connection for each call; End Using disposes it even when Fill throws and
            ' the Close below is skipped.
            Using savedConnection As New SqlConnection(Connection.PcsConnectionString)
                savedConnection.Open()
                Using sqlCommand As New SqlCommand(strSQL, savedConnection)
                    ' Thirty seconds, after which the query fails with a timeout error that the
                    ' general catch below wraps.
                    sqlCommand.CommandTimeout = 30
                    ' AddWithValue takes NVarChar from the String value; a key of Nothing leaves
                    ' the parameter without a value, which SQL Server reports as a parameter that
                    ' was not supplied, and that error also comes back wrapped.
                    sqlCommand.Parameters.AddWithValue( _
                     "@fldIdentityTable", strfldIdentityTable)
                    Using sqlAdapter As New SqlDataAdapter(sqlCommand)
                        Using dtIdentity As New clsDtIdentity()
                            ' Because the connection is already open, Fill uses it as it is and
                            ' leaves it open afterwards.
                            sqlAdapter.Fill(dtIdentity)
                            ' Only Rows(0) is returned; if several rows shared the key, the others
                            ' would be dropped.
                            If (dtIdentity.Rows.Count > 0) Then
                                ' The cast depends on clsDtIdentity creating its rows as
                                ' clsDrIdentity, and the row is taken before the table's Using
                                ' block ends.
                                GetDataRow = CType(dtIdentity.Rows(0), clsDrIdentity)
                            End If
                        End Using
                    End Using
                End Using
                savedConnection.Close()

            End Using

        Catch threadException As Threading.ThreadAbortException
            ' A thread abort is rethrown as it is, so the catch below never wraps it and callers
            ' still see a ThreadAbortException.
            Throw

        Catch ex As Exception
            ' Any other failure, such as a bad connection string, a timeout or a SQL error, is
            ' wrapped with the method name and the inner message, and the original stays reachable
            ' through InnerException.
            Throw New ApplicationException( _
             "clsDbIdentity.GetDataRow: Error retrieving data " _
             & "from table ""Identity"": " _
             & ex.Message, ex)

        End Try
    End Function

#End Region

#Region " Methods to return a Typed DataTable "

    ''' <summary>
    ''' Return a typed DataTable structure containing many rows 
    ''' from the table
    ''' </summary>
    ''' <returns>clsDtIdentity</returns>
    ''' <remarks>Auto-generated</remarks>
    Friend Shared Function GetDataTable() As clsDtIdentity
        ' Returns every row of Identity in whatever order the server produces, since no ORDER BY
        ' is sent; an empty table gives an empty clsDtIdentity, not Nothing.
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldIdentityTable], [fldIdentityNumber] " _
             & "FROM [Identity]"

            Using savedConnection As New SqlConnection(Connection.PcsConnectionString)
                savedConnection.Open()
                Using sqlCommand As New SqlCommand(strSQL, savedConnection)
                    sqlCommand.CommandTimeout = 30
                    Using sqlAdapter As New SqlDataAdapter(sqlCommand)
                        ' Assigning the function name lets Fill load rows straight into the object
                        ' that is returned; nothing here disposes it, so the caller owns it.
                        GetDataTable = New clsDtIdentity()
                        ' An empty result leaves the table with zero rows instead of raising an
                        ' error.
                        sqlAdapter.Fill(GetDataTable)
                    End Using
                End Using
                savedConnection.Close()

            End Using

        Catch threadException As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbIdentity.GetDataTable: Error retrieving data " _
             & "from table ""Identity"": " _
             & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' Return a typed DataTable structure containing many rows 
    ''' from the table and to be sorted in the order specified 
    ''' in the parameter string
    ''' </summary>
    ''' <param name="strOrderBy"></param>
    ''' <returns>clsDtIdentity</returns>
    ''' <remarks>Auto-generated</remarks>
    Friend Shared Function GetDataTableSort( _
     ByVal strOrderBy As String) As clsDtIdentity
        ' The sort text is checked before the connection opens, so an empty or invalid order fails
        ' without contacting the database.
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldIdentityTable], [fldIdentityNumber] " _
             & "FROM [Identity] " _
             & "ORDER BY " & CheckIdentityOrderBy(strOrderBy)

            Using savedConnection As New SqlConnection(Connection.PcsConnectionString)
                savedConnection.Open()
                Using sqlCommand As New SqlCommand(strSQL, savedConnection)
                    sqlCommand.CommandTimeout = 30
                    Using sqlAdapter As New SqlDataAdapter(sqlCommand)
                        GetDataTableSort = New clsDtIdentity()
                        sqlAdapter.Fill(GetDataTableSort)
                    End Using
                End Using
                savedConnection.Close()

            End Using

        Catch threadException As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbIdentity.GetDataTable: Error retrieving data " _
             & "from table ""Identity"": " _
             & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' Return a typed DataTable structure containing many rows 
    ''' from the table and filtered by the parameter list
    ''' </summary>
    ''' <param name="aspParams"></param>
    ''' <returns>clsDtIdentity</returns>
    ''' <remarks>Auto-generated</remarks>
    Friend Shared Function GetDataTable( _
     ByVal ParamArray aspParams() As SqlParameter) _
     As clsDtIdentity
        ' Each parameter names a column through its ParameterName and supplies the value to match,
        ' and all conditions are joined with AND; passing no parameters sends no WHERE and returns
        ' the whole table, while a call written as GetDataTable() with no arguments resolves to
        ' the parameterless overload.
        Try
            Dim strSQL As String
            Dim sp As SqlParameter
            Dim strConditions As New List(Of String)

            strSQL = "SELECT [fldIdentityTable], [fldIdentityNumber] " _
             & "FROM [Identity]"

            ' Build parameterized conditions
            For Each sp In aspParams
                ' This check runs before any SQL is sent, but because it throws inside the Try,
                ' the caller receives it wrapped in the retrieval error with this text inside the
                ' message.
                If (Not (sp.ParameterName.StartsWith("@"))) Then
                    Throw New ApplicationException( _
                     "Parameter name missing leading '@'. " _
                     & "Parameter: " & sp.ParameterName)
                End If
                ' Trim strips '@' from both ends of the name to form the column, so
                ' '@fldIdentityNumber' gives '[fldIdentityNumber] = @fldIdentityNumber'; the full
                ' name stays as the placeholder, so it must also match a real column.
                strConditions.Add( _
                 "[" & sp.ParameterName.Trim( _
                 New Char() {"@"}) & "] = " & sp.ParameterName)
            Next

            ' Append conditions to the SQL statement
            If (strConditions.Count > 0) Then
                ' Two parameters @fldIdentityTable and @fldIdentityNumber give ' WHERE
                ' [fldIdentityTable] = @fldIdentityTable AND [fldIdentityNumber] =
                ' @fldIdentityNumber'.
                strSQL &= " WHERE " & String.Join( _
                 " AND ", strConditions.ToArray)
            End If

            Using savedConnection As New SqlConnection(Connection.PcsConnectionString)
                savedConnection.Open()
                Using sqlCommand As New SqlCommand(strSQL, savedConnection)
                    sqlCommand.CommandTimeout = 30
                    ' The same SqlParameter objects that produced the placeholders are attached
                    ' here, so every placeholder in the text has a value to bind to.
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sqlAdapter As New SqlDataAdapter(sqlCommand)
                        GetDataTable = New clsDtIdentity()
                        ' A filter that matches nothing still returns a typed table, just with
                        ' zero rows.
                        sqlAdapter.Fill(GetDataTable)
                    End Using
                End Using
                savedConnection.Close()

            End Using

        Catch threadException As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbIdentity.GetDataTable: Error retrieving data " _
             & "from table ""Identity"": " _
             & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' Return a typed DataTable structure containing many rows 
    ''' from the table and filtered by the parameter list, then 
    ''' sorted in the order specified in the parameter string
    ''' </summary>
    ''' <param name="strOrderBy"></param>
    ''' <param name="aspParams"></param>
    ''' <returns>clsDtIdentity</returns>
    ''' <remarks>Auto-generated</remarks>
    Friend Shared Function GetDataTableSort( _
     ByVal strOrderBy As String, _
     ByVal ParamArray aspParams() As SqlParameter) _
     As clsDtIdentity
        ' Combines the AND filter of the ParamArray overload with a checked ORDER BY; a call with
        ' two String arguments resolves to the key overload further down instead, because a String
        ' cannot bind to a SqlParameter.
        Try
            Dim strSQL As String
            Dim sp As SqlParameter
            Dim strConditions As New List(Of String)

            strSQL = "SELECT [fldIdentityTable], [fldIdentityNumber] " _
             & "FROM [Identity]"

            ' Build parameterized conditions
            For Each sp In aspParams
                If (Not (sp.ParameterName.StartsWith("@"))) Then
                    Throw New ApplicationException( _
                     "Parameter name missing leading '@'. " _
                     & "Parameter: " & sp.ParameterName)
                End If
                strConditions.Add( _
                 "[" & sp.ParameterName.Trim( _
                 New Char() {"@"}) & "] = " & sp.ParameterName)
            Next

            ' Append conditions to the SQL statement
            If (strConditions.Count > 0) Then
                ' The WHERE clause is completed before the ORDER BY is added, since ORDER BY must
                ' come last in the statement.
                strSQL &= " WHERE " & String.Join( _
                 " AND ", strConditions.ToArray)
            End If

            ' CheckIdentityOrderBy returns its input unchanged once every part passes, so the text
            ' sent is exactly what the caller wrote.
            strSQL &= " ORDER BY " & CheckIdentityOrderBy(strOrderBy)

            Using savedConnection As New SqlConnection(Connection.PcsConnectionString)
                savedConnection.Open()
                Using sqlCommand As New SqlCommand(strSQL, savedConnection)
                    sqlCommand.CommandTimeout = 30
                    ' Parameters are attached only after the text is final, so the placeholders in
                    ' the WHERE clause and the attached values line up one for one.
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sqlAdapter As New SqlDataAdapter(sqlCommand)
                        GetDataTableSort = New clsDtIdentity()
                        sqlAdapter.Fill(GetDataTableSort)
                    End Using
                End Using
                savedConnection.Close()

            End Using

        Catch threadException As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbIdentity.GetDataTable: Error retrieving data " _
             & "from table ""Identity"": " _
             & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' Return a typed DataTable structure containing many rows 
    ''' from the table and filtered by the parameter list using 
    ''' the "LIKE" condition for any fields that contain a value
    ''' that is a String (VarChar) type
    ''' </summary>
    ''' <param name="aspParams"></param>
    ''' <returns>clsDtIdentity</returns>
    ''' <remarks>Auto-generated</remarks>
    Friend Shared Function GetDataTableLike( _
     ByVal ParamArray aspParams() As SqlParameter) _
     As clsDtIdentity
        ' Builds the filter as the equality overload does, except that a parameter whose Value is
        ' a String is compared with LIKE, so the caller puts any % or _ wildcards in the value
        ' itself; a String with no wildcards behaves like an exact match.
        Try
            Dim strSQL As String
            Dim sp As SqlParameter
            Dim strConditions As New List(Of String)

            strSQL = "SELECT [fldIdentityTable], [fldIdentityNumber] " _
             & "FROM [Identity]"

            ' Build parameterized conditions
            For Each sp In aspParams
                If (Not (sp.ParameterName.StartsWith("@"))) Then
                    Throw New ApplicationException( _
                     "Parameter name missing leading '@'. " _
                     & "Parameter: " & sp.ParameterName)
                End If

                ' The test looks at the runtime type of Value, not at SqlDbType: a String value
                ' 'Pla%' gives '[fldIdentityTable] LIKE @fldIdentityTable' and matches every key
                ' starting with 'Pla', while an Integer, Nothing or DBNull value falls to the
                ' equality branch.
                If (TypeOf (sp.Value) Is String) Then
                    strConditions.Add( _
                     "[" & sp.ParameterName.Trim( _
                     New Char() {"@"}) _
                     & "] LIKE " & sp.ParameterName)
                Else
                    ' Non-string values, such as a number for fldIdentityNumber, keep the plain
                    ' equality test.
                    strConditions.Add( _
                     "[" & sp.ParameterName.Trim( _
                     New Char() {"@"}) _
                     & "] = " & sp.ParameterName)
                End If
            Next

            ' Append conditions to the SQL statement
            If (strConditions.Count > 0) Then
                strSQL &= " WHERE " & String.Join( _
                 " AND ", strConditions.ToArray)
            End If

            Using savedConnection As New SqlConnection(Connection.PcsConnectionString)
                savedConnection.Open()
                Using sqlCommand As New SqlCommand(strSQL, savedConnection)
                    sqlCommand.CommandTimeout = 30
                    ' The LIKE pattern reaches the server as a parameter value, so wildcard
                    ' characters in it are read by LIKE and not as part of the statement text.
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sqlAdapter As New SqlDataAdapter(sqlCommand)
                        GetDataTableLike = New clsDtIdentity()
                        sqlAdapter.Fill(GetDataTableLike)
                    End Using
                End Using
                savedConnection.Close()

            End Using

        Catch threadException As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbIdentity.GetDataTable: Error retrieving data " _
             & "from table ""Identity"": " _
             & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' Return a typed DataTable structure containing many rows 
    ''' from the table and filtered by the parameter list using 
    ''' the "LIKE" condition for any fields that contain a value
    ''' that is a String (VarChar) type, then sorted in the 
    ''' order specified in the parameter string
    ''' </summary>
    ''' <param name="strOrderBy"></param>
    ''' <param name="aspParams"></param>
    ''' <returns>clsDtIdentity</returns>
    ''' <remarks>Auto-generated</remarks>
    Friend Shared Function GetDataTableLikeSort( _
     ByVal strOrderBy As String, _
     ByVal ParamArray aspParams() As SqlParameter) _
     As clsDtIdentity
        ' Applies the LIKE or equality split of GetDataTableLike and then a checked ORDER BY; the
        ' parameter checks run first, so a name without '@' is reported even when the sort text is
        ' also invalid.
        Try
            Dim strSQL As String
            Dim sp As SqlParameter
            Dim strConditions As New List(Of String)

            strSQL = "SELECT [fldIdentityTable], [fldIdentityNumber] " _
             & "FROM [Identity]"

            ' Build parameterized conditions
            For Each sp In aspParams
                If (Not (sp.ParameterName.StartsWith("@"))) Then
                    Throw New ApplicationException( _
                     "Parameter name missing leading '@'. " _
                     & "Parameter: " & sp.ParameterName)
                End If

                ' The operator follows the value's runtime type on each call, so the same
                ' parameter name can produce LIKE on one call and '=' on another if its Value
                ' changes type.
                If (TypeOf (sp.Value) Is String) Then
                    strConditions.Add( _
                     "[" & sp.ParameterName.Trim( _
                     New Char() {"@"}) _
                     & "] LIKE " & sp.ParameterName)
                Else
                    strConditions.Add( _
                     "[" & sp.ParameterName.Trim( _
                     New Char() {"@"}) _
                     & "] = " & sp.ParameterName)
                End If
            Next

            ' Append conditions to the SQL statement
            If (strConditions.Count > 0) Then
                strSQL &= " WHERE " & String.Join( _
                 " AND ", strConditions.ToArray)
            End If

            ' With 'fldIdentityTable ASC' and one String parameter @fldIdentityTable, the
            ' statement ends '... WHERE [fldIdentityTable] LIKE @fldIdentityTable ORDER BY
            ' fldIdentityTable ASC'.
            strSQL &= " ORDER BY " & CheckIdentityOrderBy(strOrderBy)

            Using savedConnection As New SqlConnection(Connection.PcsConnectionString)
                savedConnection.Open()
                Using sqlCommand As New SqlCommand(strSQL, savedConnection)
                    sqlCommand.CommandTimeout = 30
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sqlAdapter As New SqlDataAdapter(sqlCommand)
                        GetDataTableLikeSort = New clsDtIdentity()
                        sqlAdapter.Fill(GetDataTableLikeSort)
                    End Using
                End Using
                savedConnection.Close()

            End Using

        Catch threadException As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbIdentity.GetDataTable: Error retrieving data " _
             & "from table ""Identity"": " _
             & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' Return a typed DataTable structure for a single row from the 
    ''' table based on the table's primary key fields
    ''' </summary>
    ''' <param name="strfldIdentityTable"></param>
    ''' <returns>clsDtIdentity</returns>
    ''' <remarks>Auto-generated</remarks>
    Friend Shared Function GetDataTable( _
     ByVal strfldIdentityTable As String) _
     As clsDtIdentity
        ' Does the same lookup as GetDataRow but returns the whole typed table, which holds zero
        ' rows when the key is not found, so callers test Rows.Count instead of Nothing.
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldIdentityTable], [fldIdentityNumber] " _
             & "FROM [Identity] " _
             & "WHERE [fldIdentityTable] = @fldIdentityTable"

            Using savedConnection As New SqlConnection(Connection.PcsConnectionString)
                savedConnection.Open()
                Using sqlCommand As New SqlCommand(strSQL, savedConnection)
                    sqlCommand.CommandTimeout = 30
                    ' A single String argument resolves to this overload, and a SqlParameter
                    ' argument resolves to the ParamArray overload.
                    sqlCommand.Parameters.AddWithValue( _
                     "@fldIdentityTable", strfldIdentityTable)
                    Using sqlAdapter As New SqlDataAdapter(sqlCommand)
                        GetDataTable = New clsDtIdentity()
                        ' The table is filled in full, so if the key matched several rows, all of
                        ' them would be returned here.
                        sqlAdapter.Fill(GetDataTable)
                    End Using
                End Using
                savedConnection.Close()

            End Using

        Catch threadException As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbIdentity.GetDataTable: Error retrieving data " _
             & "from table ""Identity"": " _
             & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' Return a typed DataTable structure for a single row from 
    ''' the table based on the table's primary key fields, then 
    ''' sorted in the order specified in the parameter string
    ''' </summary>
    ''' <param name="strOrderBy"></param>
    ''' <param name="strfldIdentityTable"></param>
    ''' <returns>clsDtIdentity</returns>
    ''' <remarks>Auto-generated</remarks>
    Friend Shared Function GetDataTableSort( _
     ByVal strOrderBy As String, _
     ByVal strfldIdentityTable As String) _
     As clsDtIdentity
        ' The sort text comes first and the key second; swapping two String arguments would pass
        ' the key to CheckIdentityOrderBy, which rejects anything that is not a column name with
        ' an optional direction.
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldIdentityTable], [fldIdentityNumber] " _
             & "FROM [Identity] " _
             & "WHERE [fldIdentityTable] = @fldIdentityTable " _
             & "ORDER BY " & CheckIdentityOrderBy(strOrderBy)

            Using savedConnection As New SqlConnection(Connection.PcsConnectionString)
                savedConnection.Open()
                Using sqlCommand As New SqlCommand(strSQL, savedConnection)
                    sqlCommand.CommandTimeout = 30
                    sqlCommand.Parameters.AddWithValue( _
                     "@fldIdentityTable", strfldIdentityTable)
                    Using sqlAdapter As New SqlDataAdapter(sqlCommand)
                        GetDataTableSort = New clsDtIdentity()
                        ' Sorting a single-key lookup still runs the check, so an invalid order
                        ' fails even when at most one row would come back.
                        sqlAdapter.Fill(GetDataTableSort)
                    End Using
                End Using
                savedConnection.Close()

            End Using

        Catch threadException As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbIdentity.GetDataTable: Error retrieving data " _
             & "from table ""Identity"": " _
             & ex.Message, ex)

        End Try
    End Function

#End Region

#Region " Methods to return a Typed DataSet "

    ''' <summary>
    ''' Return a typed DataSet structure containing many rows from the table
    ''' </summary>
    ''' <returns>clsDsIdentity</returns>
    ''' <remarks>Auto-generated</remarks>
    Friend Shared Function GetDataSet() As clsDsIdentity
        ' Loads the whole table into a new clsDsIdentity instead of a bare DataTable, with no
        ' filter and no ORDER BY.
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldIdentityTable], [fldIdentityNumber] " _
             & "FROM [Identity]"

            Using savedConnection As New SqlConnection(Connection.PcsConnectionString)
                savedConnection.Open()
                Using sqlCommand As New SqlCommand(strSQL, savedConnection)
                    sqlCommand.CommandTimeout = 30
                    Using sqlAdapter As New SqlDataAdapter(sqlCommand)
                        GetDataSet = New clsDsIdentity()
                        ' The source name 'Identity' tells Fill which DataTable in the DataSet
                        ' receives the rows, and the adapter adds a table with that name if the
                        ' DataSet has none, so it must match the typed DataSet's table for that
                        ' table to be filled.
                        sqlAdapter.Fill(GetDataSet, "Identity")
                    End Using
                End Using
                savedConnection.Close()

            End Using

        Catch threadException As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbIdentity.GetDataSet: Error retrieving data " _
             & "from table ""Identity"": " _
             & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' Return a typed DataSet structure containing many rows 
    ''' from the table and to be sorted in the order specified 
    ''' in the parameter string
    ''' </summary>
    ''' <param name="strOrderBy"></param>
    ''' <returns>clsDsIdentity</returns>
    ''' <remarks>Auto-generated</remarks>
    Friend Shared Function GetDataSetSort( _
     ByVal strOrderBy As String) As clsDsIdentity
        ' Uses the same checked ORDER BY as GetDataTableSort but fills a DataSet; Fill adds the
        ' rows in the order the server returns them.
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldIdentityTable], [fldIdentityNumber] " _
             & "FROM [Identity] " _
             & "ORDER BY " & CheckIdentityOrderBy(strOrderBy)

            Using savedConnection As New SqlConnection(Connection.PcsConnectionString)
                savedConnection.Open()
                Using sqlCommand As New SqlCommand(strSQL, savedConnection)
                    sqlCommand.CommandTimeout = 30
                    Using sqlAdapter As New SqlDataAdapter(sqlCommand)
                        GetDataSetSort = New clsDsIdentity()
                        ' The rows go into the DataSet table named 'Identity', as in GetDataSet.
                        sqlAdapter.Fill(GetDataSetSort, "Identity")
                    End Using
                End Using
                savedConnection.Close()

            End Using

        Catch threadException As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbIdentity.GetDataSet: Error retrieving data " _
             & "from table ""Identity"": " _
             & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' Return a typed DataSet structure containing many rows 
    ''' from the table and filtered by the parameter list
    ''' </summary>
    ''' <param name="aspParams"></param>
    ''' <returns>clsDsIdentity</returns>
    ''' <remarks>Auto-generated</remarks>
    Friend Shared Function GetDataSet( _
     ByVal ParamArray aspParams() As SqlParameter) As clsDsIdentity
        ' Builds the same AND filter as the DataTable ParamArray overload; with no parameters it
        ' returns the whole table.
        Try
            Dim strSQL As String
            Dim sp As SqlParameter
            Dim strConditions As New List(Of String)

            strSQL = "SELECT [fldIdentityTable], [fldIdentityNumber] " _
             & "FROM [Identity]"

            ' Build parameterized conditions
            For Each sp In aspParams
                ' A Nothing entry in the array fails at this line with a NullReferenceException,
                ' which is then wrapped like any other error.
                If (Not (sp.ParameterName.StartsWith("@"))) Then
                    Throw New ApplicationException( _
                     "Parameter name missing leading '@'. " _
                     & "Parameter: " & sp.ParameterName)
                End If
                ' The column name inside the brackets is taken from the parameter name as given,
                ' so the parameter name must match a real Identity column.
                strConditions.Add( _
                 "[" & sp.ParameterName.Trim( _
                 New Char() {"@"}) & "] = " & sp.ParameterName)
            Next

            ' Append conditions to the SQL statement
            If (strConditions.Count > 0) Then
                strSQL &= " WHERE " & String.Join( _
                 " AND ", strConditions.ToArray)
            End If

            Using savedConnection As New SqlConnection(Connection.PcsConnectionString)
                savedConnection.Open()
                Using sqlCommand As New SqlCommand(strSQL, savedConnection)
                    sqlCommand.CommandTimeout = 30
                    ' The values are bound to the placeholders by name, so their order in the
                    ' array does not matter.
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sqlAdapter As New SqlDataAdapter(sqlCommand)
                        GetDataSet = New clsDsIdentity()
                        sqlAdapter.Fill(GetDataSet, "Identity")
                    End Using
                End Using
                savedConnection.Close()

            End Using

        Catch threadException As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbIdentity.GetDataSet: Error retrieving data " _
             & "from table ""Identity"": " _
             & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' Return a typed DataSet structure containing many rows 
    ''' from the table and filtered by the parameter list, then 
    ''' sorted in the order specified in the parameter string
    ''' </summary>
    ''' <param name="strOrderBy"></param>
    ''' <param name="aspParams"></param>
    ''' <returns>clsDsIdentity</returns>
    ''' <remarks>Auto-generated</remarks>
    Friend Shared Function GetDataSetSort( _
     ByVal strOrderBy As String, _
     ByVal ParamArray aspParams() As SqlParameter) As clsDsIdentity
        ' Applies the AND filter and then the checked ORDER BY, and fills the 'Identity' table of
        ' a new clsDsIdentity.
        Try
            Dim strSQL As String
            Dim sp As SqlParameter
            Dim strConditions As New List(Of String)

            strSQL = "SELECT [fldIdentityTable], [fldIdentityNumber] " _
             & "FROM [Identity]"

            ' Build parameterized conditions
            For Each sp In aspParams
                If (Not (sp.ParameterName.StartsWith("@"))) Then
                    Throw New ApplicationException( _
                     "Parameter name missing leading '@'. " _
                     & "Parameter: " & sp.ParameterName)
                End If
                strConditions.Add( _
                 "[" & sp.ParameterName.Trim( _
                 New Char() {"@"}) & "] = " & sp.ParameterName)
            Next

            ' Append conditions to the SQL statement
            If (strConditions.Count > 0) Then
                strSQL &= " WHERE " & String.Join( _
                 " AND ", strConditions.ToArray)
            End If

            ' The sort check runs after the filter loop, so an '@' error in a parameter is
            ' reported before any sort error.
            strSQL &= " ORDER BY " & CheckIdentityOrderBy(strOrderBy)

            Using savedConnection As New SqlConnection(Connection.PcsConnectionString)
                savedConnection.Open()
                Using sqlCommand As New SqlCommand(strSQL, savedConnection)
                    sqlCommand.CommandTimeout = 30
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sqlAdapter As New SqlDataAdapter(sqlCommand)
                        GetDataSetSort = New clsDsIdentity()
                        ' Rows reach the DataSet in the order given by the ORDER BY.
                        sqlAdapter.Fill(GetDataSetSort, "Identity")
                    End Using
                End Using
                savedConnection.Close()

            End Using

        Catch threadException As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbIdentity.GetDataSet: Error retrieving data " _
             & "from table ""Identity"": " _
             & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' Return a typed DataSet structure containing many rows 
    ''' from the table and filtered by the parameter list using 
    ''' the "LIKE" condition for any fields that contain a value
    ''' that is a String (VarChar) type
    ''' </summary>
    ''' <param name="aspParams"></param>
    ''' <returns>clsDsIdentity</returns>
    ''' <remarks>Auto-generated</remarks>
    Friend Shared Function GetDataSetLike( _
     ByVal ParamArray aspParams() As SqlParameter) As clsDsIdentity
        ' Uses the same LIKE or equality rule as GetDataTableLike, with the result placed in a
        ' DataSet instead of a bare table.
        Try
            Dim strSQL As String
            Dim sp As SqlParameter
            Dim strConditions As New List(Of String)

            strSQL = "SELECT [fldIdentityTable], [fldIdentityNumber] " _
             & "FROM [Identity]"

            ' Build parameterized conditions
            For Each sp In aspParams
                If (Not (sp.ParameterName.StartsWith("@"))) Then
                    Throw New ApplicationException( _
                     "Parameter name missing leading '@'. " _
                     & "Parameter: " & sp.ParameterName)
                End If

                ' Only a Value whose runtime type is String switches to LIKE; for example, the
                ' number 7 for @fldIdentityNumber gives '[fldIdentityNumber] =
                ' @fldIdentityNumber'.
                If (TypeOf (sp.Value) Is String) Then
                    strConditions.Add( _
                     "[" & sp.ParameterName.Trim( _
                     New Char() {"@"}) _
                     & "] LIKE " & sp.ParameterName)
                Else
                    strConditions.Add( _
                     "[" & sp.ParameterName.Trim( _
                     New Char() {"@"}) _
                     & "] = " & sp.ParameterName)
                End If
            Next

            ' Append conditions to the SQL statement
            If (strConditions.Count > 0) Then
                strSQL &= " WHERE " & String.Join( _
                 " AND ", strConditions.ToArray)
            End If

            Using savedConnection As New SqlConnection(Connection.PcsConnectionString)
                savedConnection.Open()
                Using sqlCommand As New SqlCommand(strSQL, savedConnection)
                    sqlCommand.CommandTimeout = 30
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sqlAdapter As New SqlDataAdapter(sqlCommand)
                        GetDataSetLike = New clsDsIdentity()
                        ' Even when every pattern matches nothing, a clsDsIdentity is returned
                        ' rather than Nothing.
                        sqlAdapter.Fill(GetDataSetLike, "Identity")
                    End Using
                End Using
                savedConnection.Close()

            End Using

        Catch threadException As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbIdentity.GetDataSet: Error retrieving data " _
             & "from table ""Identity"": " _
             & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' Return a typed DataSet structure containing many rows 
    ''' from the table and filtered by the parameter list using 
    ''' the "LIKE" condition for any fields that contain a value
    ''' that is a String (VarChar) type, then sorted in the 
    ''' order specified in the parameter string
    ''' </summary>
    ''' <param name="strOrderBy"></param>
    ''' <param name="aspParams"></param>
    ''' <returns>clsDsIdentity</returns>
    ''' <remarks>Auto-generated</remarks>
    Friend Shared Function GetDataSetLikeSort( _
     ByVal strOrderBy As String, _
     ByVal ParamArray aspParams() As SqlParameter) As clsDsIdentity
        ' Applies the LIKE filter, appends the checked sort and fills a DataSet, combining
        ' GetDataSetLike with GetDataSetSort.
        Try
            Dim strSQL As String
            Dim sp As SqlParameter
            Dim strConditions As New List(Of String)

            strSQL = "SELECT [fldIdentityTable], [fldIdentityNumber] " _
             & "FROM [Identity]"

            ' Build parameterized conditions
            For Each sp In aspParams
                If (Not (sp.ParameterName.StartsWith("@"))) Then
                    Throw New ApplicationException( _
                     "Parameter name missing leading '@'. " _
                     & "Parameter: " & sp.ParameterName)
                End If

                ' A String value without wildcards, such as 'Plant', matches only that exact key.
                If (TypeOf (sp.Value) Is String) Then
                    strConditions.Add( _
                     "[" & sp.ParameterName.Trim( _
                     New Char() {"@"}) _
                     & "] LIKE " & sp.ParameterName)
                Else
                    strConditions.Add( _
                     "[" & sp.ParameterName.Trim( _
                     New Char() {"@"}) _
                     & "] = " & sp.ParameterName)
                End If
            Next

            ' Append conditions to the SQL statement
            If (strConditions.Count > 0) Then
                strSQL &= " WHERE " & String.Join( _
                 " AND ", strConditions.ToArray)
            End If

            ' Any exception from CheckIdentityOrderBy is raised inside the Try and reaches the
            ' caller wrapped in the retrieval error.
            strSQL &= " ORDER BY " & CheckIdentityOrderBy(strOrderBy)

            Using savedConnection As New SqlConnection(Connection.PcsConnectionString)
                savedConnection.Open()
                Using sqlCommand As New SqlCommand(strSQL, savedConnection)
                    sqlCommand.CommandTimeout = 30
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sqlAdapter As New SqlDataAdapter(sqlCommand)
                        GetDataSetLikeSort = New clsDsIdentity()
                        sqlAdapter.Fill(GetDataSetLikeSort, "Identity")
                    End Using
                End Using
                savedConnection.Close()

            End Using

        Catch threadException As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbIdentity.GetDataSet: Error retrieving data " _
             & "from table ""Identity"": " _
             & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' Return a typed DataSet structure for a single row from the 
    ''' table based on the table's primary key fields
    ''' </summary>
    ''' <param name="strfldIdentityTable"></param>
    ''' <returns>clsDsIdentity</returns>
    ''' <remarks>Auto-generated</remarks>
    Friend Shared Function GetDataSet( _
     ByVal strfldIdentityTable As String) As clsDsIdentity
        ' Performs the key lookup into a DataSet; with no match the DataSet comes back holding no
        ' rows rather than as Nothing.
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldIdentityTable], [fldIdentityNumber] " _
             & "FROM [Identity] " _
             & "WHERE [fldIdentityTable] = @fldIdentityTable"

            Using savedConnection As New SqlConnection(Connection.PcsConnectionString)
                savedConnection.Open()
                Using sqlCommand As New SqlCommand(strSQL, savedConnection)
                    sqlCommand.CommandTimeout = 30
                    sqlCommand.Parameters.AddWithValue( _
                     "@fldIdentityTable", strfldIdentityTable)
                    Using sqlAdapter As New SqlDataAdapter(sqlCommand)
                        GetDataSet = New clsDsIdentity()
                        ' The rows again go to the DataSet table named 'Identity', as in the other
                        ' DataSet methods.
                        sqlAdapter.Fill(GetDataSet, "Identity")
                    End Using
                End Using
                savedConnection.Close()

            End Using

        Catch threadException As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbIdentity.GetDataSet: Error retrieving data " _
             & "from table ""Identity"": " _
             & ex.Message, ex)

        End Try
    End Function

#End Region

#Region " Sort order check "

    ''' <summary>
    ''' Make sure that a sort order names only the table's own 
    ''' fields, each with an optional ASC or DESC
    ''' </summary>
    ''' <param name="strOrderBy"></param>
    ''' <returns>The unchanged sort order</returns>
    Private Shared Function CheckIdentityOrderBy( _
     ByVal strOrderBy As String) As String
        ' Nothing and the empty string both throw, so every Sort method needs an order; callers
        ' that want no order use the overloads without Sort.
        If (String.IsNullOrEmpty(strOrderBy)) Then
            Throw New ApplicationException("Sort order missing.")
        End If

        ' Each comma-separated part is one sort key, so 'fldIdentityNumber DESC,
        ' [fldIdentityTable]' gives the parts 'fldIdentityNumber DESC' and ' [fldIdentityTable]'.
        For Each strPart As String In strOrderBy.Split(","c)
            ' Splitting on spaces and tabs with empty entries removed makes extra spacing
            ' harmless; other whitespace, such as a line break, stays inside a word and then fails
            ' the checks below.
            Dim strWords() As String = strPart.Split( _
             New Char() {" "c, ControlChars.Tab}, _
             StringSplitOptions.RemoveEmptyEntries)

            ' A part must be a field alone or a field plus one direction: the empty part after a
            ' trailing comma in 'fldIdentityTable,' has zero words, 'fldIdentityNumber DESC NULLS'
            ' has three, and both throw.
            If (strWords.Length < 1 OrElse strWords.Length > 2) Then
                Throw New ApplicationException( _
                 "Invalid sort order: " & strOrderBy)
            End If

            ' Square brackets are trimmed only for the comparison, so '[fldIdentityTable]' and
            ' 'fldIdentityTable' both pass.
            Dim strField As String = strWords(0).Trim( _
             New Char() {"["c, "]"c})
            ' Field names are compared without regard to case and must be one of the table's two
            ' columns; anything else throws before the sort text is added to any SQL.
            If (Not String.Equals(strField, "fldIdentityTable", _
              StringComparison.OrdinalIgnoreCase) _
             AndAlso Not String.Equals(strField, "fldIdentityNumber", _
              StringComparison.OrdinalIgnoreCase)) Then
                Throw New ApplicationException( _
                 "Invalid sort order: " & strOrderBy)
            End If

            ' The optional second word must be ASC or DESC in any case, so 'desc' passes and
            ' 'DOWN' throws.
            If (strWords.Length = 2 _
             AndAlso Not String.Equals(strWords(1), "ASC", _
              StringComparison.OrdinalIgnoreCase) _
             AndAlso Not String.Equals(strWords(1), "DESC", _
              StringComparison.OrdinalIgnoreCase)) Then
                Throw New ApplicationException( _
                 "Invalid sort order: " & strOrderBy)
            End If
        Next

        ' The caller's string is returned as it is, not rebuilt, so its spacing, brackets and
        ' letter case appear in the SQL unchanged.
        Return strOrderBy
    End Function

#End Region

End Class
