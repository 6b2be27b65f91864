Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbProductPackaging

#Region "Field Name Constants"

#End Region

#Region "Update"

    Friend Shared Sub Update( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal intProductPackagingID As Integer, _
        ByVal ParamArray aspParams() As SqlParameter)

        ' Declared outside the Try but only assigned inside it.
        Dim strSql As String

        'Build the update list:
        Dim colList As New List(Of String)
        ' The name check below sits inside this Try, so a bad name is also rewrapped. The caller
        ' sees "clsRalbetoDbProductPackaging.Update: Error updating record ... Parameter name missing
        ' leading '@'...".
        Try
            'Iterate through the column parameters:
            For Each sp As SqlParameter In aspParams
                ' With no parameters the SET list is empty, leaving "SET  WHERE". The server
                ' rejects that and it comes back as the wrapped ApplicationException. A caller
                ' parameter named @ProductPackagingID would clash with the key parameter added
                ' below.
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' TrimStart removes only leading '@' characters, whereas the fetch methods use
                ' Trim, which also strips trailing ones.
                colList.Add("[" & sp.ParameterName.TrimStart("@"c) & "] = " & sp.ParameterName)
            Next

            'Build the UPDATE statement:
            strSql = "UPDATE [ProductPackaging] SET " & String.Join(", ", colList.ToArray) & " WHERE [ProductPackagingID] = @ProductPackagingID"

            'Create the command:
            Using cmd As New SqlCommand(strSql, scConnection, stTransaction)
                'Set the timeout to a fixed value:
                cmd.CommandTimeout = 15

                'Create the primary key parameter:
                With cmd.Parameters.Add("@ProductPackagingID", SqlDbType.Int)
                    ' The key is always typed as Int. Callers cannot change its type through
                    ' aspParams.
                    .Value = intProductPackagingID
                End With

                'Add in the column update parameters:
                cmd.Parameters.AddRange(aspParams)

                'Execute the command:
                cmd.ExecuteNonQuery()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            ' An abort passes through as the original exception, not wrapped in an
            ' ApplicationException, so callers can still tell it apart. The same holds in every
            ' method below.
            Throw

        Catch ex As Exception
            'Throw the error:
            Throw New ApplicationException("clsRalbetoDbProductPackaging.Update: Error updating record in table ""ProductPackaging"": " & ex.Message, ex)

        End Try

    End Sub


#End Region

#Region "Single Row Fetch Methods"

    ''' <summary>
    ''' Returns the first row of the whole unfiltered table. With no ORDER BY, SQL does not define
    ''' which row comes first. The whole table is read to take one row. Returns Nothing when the
    ''' table is empty. Each fetch method opens its own connection, so it does not see uncommitted
    ''' changes made through Update in a caller's transaction. It may wait on that transaction's
    ''' locks until the 15-second timeout, which then surfaces as the wrapped ApplicationException.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsRalbetoDrProductPackaging

        ' Stays Nothing when no row is found, which is how callers detect "not found".
        Dim drData As clsRalbetoDrProductPackaging = Nothing

        Try
            'Define the SQL command:
            Dim strSql As String = "SELECT [ProductPackagingID], [ProductPackaging] FROM [ProductPackaging]"

            'Create a data connection:
            Using conData As New SqlConnection(Connection.RalbetoConnectionString)
                'Open the data connection:
                conData.Open()

                'Create a command object:
                Using cmdData As New SqlCommand(strSql, conData)
                    'Set the timeout to 15 seconds:
                    cmdData.CommandTimeout = 15

                    'Create a data adapter:
                    Using daData As New SqlDataAdapter(cmdData)
                        'Create a ProductPackaging data table:
                        Using dtData As New clsRalbetoDtProductPackaging

                            'Fill the data table with the data from the data adapter:
                            daData.Fill(dtData)

                            'Check for a data row:
                            If dtData.Rows.Count > 0 Then
                                'Set the data row object to the first data row of the data table:
                                drData = dtData.Rows(0)
                            End If
                        End Using
                    End Using
                End Using

                'Close the data connection:
                conData.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            'Throw the error:
            Throw New ApplicationException("clsRalbetoDbProductPackaging.GetDataRow: Error retrieving data from table ""ProductPackaging"": " & ex.Message, ex)

        End Try

        'Return the data:
        Return drData

    End Function

    ''' <summary>
    ''' Finds the first row whose columns equal every parameter, joined with AND. With no parameters
    ''' it behaves like the parameterless GetDataRow. The parameter objects are added to this
    ''' command's collection. A SqlParameter can belong to only one collection, so callers must pass
    ''' new parameter objects on each call. A DBNull value gives "= NULL", which matches no row
    ''' under default null handling, so the result is Nothing.
    ''' </summary>
    Friend Shared Function GetDataRow( _
        ByVal ParamArray aspParams() As SqlParameter) _
        As clsRalbetoDrProductPackaging

        ' Stays Nothing when the filter matches no row.
        Dim drData As clsRalbetoDrProductPackaging = Nothing

        Try
            'Initialize the list:
            Dim colList As New List(Of String)

            'Build the SELECT statement:
            Dim strSql As String = "SELECT [ProductPackagingID], [ProductPackaging] FROM [ProductPackaging]"

            'Iterate through the column parameters:
            For Each sp As SqlParameter In aspParams
                ' This throws inside the Try, so it reaches the caller wrapped in the GetDataRow
                ' error text.
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)

                ' Trim removes '@' from both ends. The remainder must be the exact column name, as
                ' in "@ProductPackaging" giving "[ProductPackaging]".
                colList.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next

            'Check for any parameters:
            If colList.Count > 0 Then
                'Add the Where clause to the select string:
                strSql &= " WHERE " & Join(colList.ToArray, " AND ")
            End If

            'Create a data connection:
            Using conData As New SqlConnection(Connection.RalbetoConnectionString)
                'Open the data connection:
                conData.Open()

                'Create a command object:
                Using cmdData As New SqlCommand(strSql, conData)
                    'Set the timeout to 15 seconds:
                    cmdData.CommandTimeout = 15

                    'Add the column filter parameters:
                    cmdData.Parameters.AddRange(aspParams)

                    'Create a data adapter:
                    Using daData As New SqlDataAdapter(cmdData)
                        'Create a ProductPackaging data table:
                        Using dtData As New clsRalbetoDtProductPackaging

                            'Fill the data table with the data from the data adapter:
                            daData.Fill(dtData)

                            'Check for a data row:
                            If dtData.Rows.Count > 0 Then
                                'Set the data row object to the first data row of the data table:
                                drData = dtData.Rows(0)
                            End If
                        End Using
                    End Using
                End Using

                'Close the data connection:
                conData.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            'Throw the error:
            Throw New ApplicationException("clsRalbetoDbProductPackaging.GetDataRow: Error retrieving data from table ""ProductPackaging"": " & ex.Message, ex)

        End Try

        'Return the data:
        Return drData

    End Function

    ''' <summary>
    ''' Same as the filtered GetDataRow, except string values are matched with LIKE. Callers supply
    ''' any wildcards. For example, "Box%" matches "Box 12", while "Box" with no wildcard matches
    ''' only "Box". Non-string values are still compared with "=". The same rule applies on
    ''' parameter reuse: each call needs new SqlParameter objects.
    ''' </summary>
    Friend Shared Function GetDataRowLike( _
        ByVal ParamArray aspParams() As SqlParameter) _
        As clsRalbetoDrProductPackaging

        ' Stays Nothing when no row matches the patterns.
        Dim drData As clsRalbetoDrProductPackaging = Nothing

        Try
            'Initialize the list:
            Dim colList As New List(Of String)

            'Build the SELECT statement:
            Dim strSql As String = "SELECT [ProductPackagingID], [ProductPackaging] FROM [ProductPackaging]"

            'Iterate through the column parameters:
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)

                ' The choice depends on the .NET type of Value, not on SqlDbType. An NVarChar
                ' parameter whose Value is DBNull takes the "=" branch.
                If TypeOf sp.Value Is String Then
                    colList.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    colList.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next

            'Check for any parameters:
            If colList.Count > 0 Then
                'Add the Where clause to the select string:
                strSql &= " WHERE " & Join(colList.ToArray, " AND ")
            End If

            'Create a data connection:
            Using conData As New SqlConnection(Connection.RalbetoConnectionString)
                'Open the data connection:
                conData.Open()

                'Create a command object:
                Using cmdData As New SqlCommand(strSql, conData)
                    'Set the timeout to 15 seconds:
                    cmdData.CommandTimeout = 15

                    'Add the column filter parameters:
                    cmdData.Parameters.AddRange(aspParams)

                    'Create a data adapter:
                    Using daData As New SqlDataAdapter(cmdData)
                        'Create a ProductPackaging data table:
                        Using dtData As New clsRalbetoDtProductPackaging

                            'Fill the data table with the data from the data adapter:
                            daData.Fill(dtData)

                            'Check for a data row:
                            If dtData.Rows.Count > 0 Then
                                'Set the data row object to the first data row of the data table:
                                drData = dtData.Rows(0)
                            End If
                        End Using
                    End Using
                End Using

                'Close the data connection:
                conData.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            'Throw the error:
            Throw New ApplicationException("clsRalbetoDbProductPackaging.GetDataRow: Error retrieving data from table ""ProductPackaging"": " & ex.Message, ex)

        End Try

        'Return the data:
        Return drData

    End Function

    ''' <summary>
    ''' Looks up by ProductPackagingID and returns Nothing when no row has that ID. A plain Integer
    ''' argument binds to this overload rather than the ParamArray one.
    ''' </summary>
    Friend Shared Function GetDataRow( _
        ByVal intProductPackagingID As Integer) _
        As clsRalbetoDrProductPackaging

        ' Stays Nothing when the ID is not present.
        Dim drData As clsRalbetoDrProductPackaging = Nothing

        Try
            'Define the SQL command:
            Dim strSql As String = "SELECT [ProductPackagingID], [ProductPackaging] " & _
                "FROM [ProductPackaging] " & _
                "WHERE [ProductPackagingID] = @ProductPackagingID"

            'Create a data connection:
            Using conData As New SqlConnection(Connection.RalbetoConnectionString)
                'Open the data connection:
                conData.Open()

                'Create a command object:
                Using cmdData As New SqlCommand(strSql, conData)
                    'Set the timeout to 15 seconds:
                    cmdData.CommandTimeout = 15
                    ' AddWithValue infers SqlDbType.Int from the Integer value.
                    cmdData.Parameters.AddWithValue("@ProductPackagingID", intProductPackagingID)

                    'Create a data adapter:
                    Using daData As New SqlDataAdapter(cmdData)
                        'Create a ProductPackaging data table:
                        Using dtData As New clsRalbetoDtProductPackaging

                            'Fill the data table with the data from the data adapter:
                            daData.Fill(dtData)

                            'Check for a data row:
                            If dtData.Rows.Count > 0 Then
                                'Set the data row object to the first data row of the data table:
                                drData = dtData.Rows(0)
                            End If
                        End Using
                    End Using
                End Using

                'Close the data connection:
                conData.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            'Throw the error:
            Throw New ApplicationException("clsRalbetoDbProductPackaging.GetDataRow: Error retrieving data from table ""ProductPackaging"": " & ex.Message, ex)

        End Try

        'Return the data:
        Return drData

    End Function

#End Region

#Region "Table Fetch Methods"

    ''' <summary>
    ''' Returns every row, in no defined order. An empty table comes back as an empty table, not
    ''' Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsRalbetoDtProductPackaging

        ' Left unassigned on purpose. Every path either assigns it inside the Try or throws from
        ' the Catch, so Return only runs after assignment. The same pattern is used in the table
        ' and data set methods below.
        Dim dtData As clsRalbetoDtProductPackaging

        Try
            'Define the SQL command:
            Dim strSql As String = "SELECT [ProductPackagingID], [ProductPackaging] FROM [ProductPackaging]"

            'Create a data connection:
            Using conData As New SqlConnection(Connection.RalbetoConnectionString)
                'Open the data connection:
                conData.Open()

                'Create a command object:
                Using cmdData As New SqlCommand(strSql, conData)
                    'Set the timeout to 15 seconds:
                    cmdData.CommandTimeout = 15

                    'Create a data adapter:
                    Using daData As New SqlDataAdapter(cmdData)
                        'Create a ProductPackaging data table:
                        dtData = New clsRalbetoDtProductPackaging()

                        'Fill the data table with the data from the data adapter:
                        daData.Fill(dtData)
                    End Using
                End Using

                'Close the data connection:
                conData.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            'Throw the error:
            Throw New ApplicationException("clsRalbetoDbProductPackaging.GetDataTable: Error retrieving data from table ""ProductPackaging"": " & ex.Message, ex)

        End Try

        'Return the data:
        Return dtData

    End Function
    ''' <summary>
    ''' strOrderBy is placed into the statement text as written, so it must be a valid ORDER BY
    ''' list, such as "[ProductPackaging] DESC". An empty string leaves the rows unsorted.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsRalbetoDtProductPackaging

        Dim dtData As clsRalbetoDtProductPackaging

        Try
            'Define the SQL command:
            Dim strSql As String = "SELECT [ProductPackagingID], [ProductPackaging] FROM [ProductPackaging] ORDER BY " & OrderByTerm(strOrderBy)

            'Create a data connection:
            Using conData As New SqlConnection(Connection.RalbetoConnectionString)
                'Open the data connection:
                conData.Open()

                'Create a command object:
                Using cmdData As New SqlCommand(strSql, conData)
                    'Set the timeout to 15 seconds:
                    cmdData.CommandTimeout = 15

                    'Create a data adapter:
                    Using daData As New SqlDataAdapter(cmdData)
                        'Create a ProductPackaging data table:
                        dtData = New clsRalbetoDtProductPackaging()

                        'Fill the data table with the data from the data adapter:
                        daData.Fill(dtData)
                    End Using
                End Using

                'Close the data connection:
                conData.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            'Throw the error:
            Throw New ApplicationException("clsRalbetoDbProductPackaging.GetDataTable: Error retrieving data from table ""ProductPackaging"": " & ex.Message, ex)

        End Try

        'Return the data:
        Return dtData

    End Function

    ''' <summary>
    ''' Returns all rows whose columns equal every parameter, joined with AND, or the whole table
    ''' when no parameters are given. Each call needs new SqlParameter objects, because they are
    ''' added to this command's collection.
    ''' </summary>
    Friend Shared Function GetDataTable( _
        ByVal ParamArray aspParams() As SqlParameter) _
        As clsRalbetoDtProductPackaging

        Dim dtData As clsRalbetoDtProductPackaging

        Try
            'Initialize the list:
            Dim colList As New List(Of String)

            'Build the SELECT statement:
            Dim strSql As String = "SELECT [ProductPackagingID], [ProductPackaging] FROM [ProductPackaging]"

            'Iterate through the column parameters:
            For Each sp As SqlParameter In aspParams
                ' This throws inside the Try, so a name without '@' reaches the caller wrapped in
                ' the GetDataTable error text.
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)

                colList.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next

            'Check for any parameters:
            If colList.Count > 0 Then
                'Add the Where clause to the select string:
                strSql &= " WHERE " & Join(colList.ToArray, " AND ")
            End If

            'Create a data connection:
            Using conData As New SqlConnection(Connection.RalbetoConnectionString)
                'Open the data connection:
                conData.Open()

                'Create a command object:
                Using cmdData As New SqlCommand(strSql, conData)
                    'Set the timeout to 15 seconds:
                    cmdData.CommandTimeout = 15

                    'Add the column filter parameters:
                    cmdData.Parameters.AddRange(aspParams)

                    'Create a data adapter:
                    Using daData As New SqlDataAdapter(cmdData)
                        'Create a ProductPackaging data table:
                        dtData = New clsRalbetoDtProductPackaging()

                        'Fill the data table with the data from the data adapter:
                        daData.Fill(dtData)
                    End Using
                End Using

                'Close the data connection:
                conData.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            'Throw the error:
            Throw New ApplicationException("clsRalbetoDbProductPackaging.GetDataTable: Error retrieving data from table ""ProductPackaging"": " & ex.Message, ex)

        End Try

        'Return the data:
        Return dtData

    End Function
    ''' <summary>
    ''' The WHERE clause is appended before ORDER BY, and that order is required by SQL. strOrderBy
    ''' is inserted as written, just as in the single-argument GetDataTableSort.
    ''' </summary>
    Friend Shared Function GetDataTableSort( _
        ByVal strOrderBy As String, _
        ByVal ParamArray aspParams() As SqlParameter) _
        As clsRalbetoDtProductPackaging

        Dim dtData As clsRalbetoDtProductPackaging

        Try
            'Initialize the list:
            Dim colList As New List(Of String)

            'Build the SELECT statement:
            Dim strSql As String = "SELECT [ProductPackagingID], [ProductPackaging] FROM [ProductPackaging]"

            'Iterate through the column parameters:
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)

                colList.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next

            'Check for any parameters:
            If colList.Count > 0 Then
                'Add the Where clause to the select string:
                strSql &= " WHERE " & Join(colList.ToArray, " AND ")
            End If

            'Add the ORDER BY clause:
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Create a data connection:
            Using conData As New SqlConnection(Connection.RalbetoConnectionString)
                'Open the data connection:
                conData.Open()

                'Create a command object:
                Using cmdData As New SqlCommand(strSql, conData)
                    'Set the timeout to 15 seconds:
                    cmdData.CommandTimeout = 15

                    'Add the column filter parameters:
                    cmdData.Parameters.AddRange(aspParams)

                    'Create a data adapter:
                    Using daData As New SqlDataAdapter(cmdData)
                        'Create a ProductPackaging data table:
                        dtData = New clsRalbetoDtProductPackaging()

                        'Fill the data table with the data from the data adapter:
                        daData.Fill(dtData)
                    End Using
                End Using

                'Close the data connection:
                conData.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            'Throw the error:
            Throw New ApplicationException("clsRalbetoDbProductPackaging.GetDataTable: Error retrieving data from table ""ProductPackaging"": " & ex.Message, ex)

        End Try

        'Return the data:
        Return dtData

    End Function

    ''' <summary>
    ''' Like GetDataTable with parameters, but string values use LIKE, so the caller's wildcards
    ''' decide the match. "%Box%" matches any value containing "Box". Non-string values use "=".
    ''' </summary>
    Friend Shared Function GetDataTableLike( _
        ByVal ParamArray aspParams() As SqlParameter) _
        As clsRalbetoDtProductPackaging

        Dim dtData As clsRalbetoDtProductPackaging

        Try
            'Initialize the list:
            Dim colList As New List(Of String)

            'Build the SELECT statement:
            Dim strSql As String = "SELECT [ProductPackagingID], [ProductPackaging] FROM [ProductPackaging]"

            'Iterate through the column parameters:
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)

                ' The test is on the runtime type of Value, so a DBNull string parameter is
                ' compared with "=".
                If TypeOf sp.Value Is String Then
                    colList.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    colList.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next

            'Check for any parameters:
            If colList.Count > 0 Then
                'Add the Where clause to the select string:
                strSql &= " WHERE " & Join(colList.ToArray, " AND ")
            End If

            'Create a data connection:
            Using conData As New SqlConnection(Connection.RalbetoConnectionString)
                'Open the data connection:
                conData.Open()

                'Create a command object:
                Using cmdData As New SqlCommand(strSql, conData)
                    'Set the timeout to 15 seconds:
                    cmdData.CommandTimeout = 15

                    'Add the column filter parameters:
                    cmdData.Parameters.AddRange(aspParams)

                    'Create a data adapter:
                    Using daData As New SqlDataAdapter(cmdData)
                        'Create a ProductPackaging data table:
                        dtData = New clsRalbetoDtProductPackaging()

                        'Fill the data table with the data from the data adapter:
                        daData.Fill(dtData)
                    End Using
                End Using

                'Close the data connection:
                conData.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            'Throw the error:
            Throw New ApplicationException("clsRalbetoDbProductPackaging.GetDataTable: Error retrieving data from table ""ProductPackaging"": " & ex.Message, ex)

        End Try

        'Return the data:
        Return dtData

    End Function
    ''' <summary>
    ''' Combines LIKE matching for string values with a caller-supplied ORDER BY. The WHERE clause
    ''' must stay ahead of ORDER BY in the built text.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort( _
        ByVal strOrderBy As String, _
        ByVal ParamArray aspParams() As SqlParameter) _
        As clsRalbetoDtProductPackaging

        Dim dtData As clsRalbetoDtProductPackaging

        Try
            'Initialize the list:
            Dim colList As New List(Of String)

            'Build the SELECT statement:
            Dim strSql As String = "SELECT [ProductPackagingID], [ProductPackaging] FROM [ProductPackaging]"

            'Iterate through the column parameters:
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)

                ' The test is on the runtime type of Value, so a DBNull string parameter is
                ' compared with "=".
                If TypeOf sp.Value Is String Then
                    colList.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    colList.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next

            'Check for any parameters:
            If colList.Count > 0 Then
                'Add the Where clause to the select string:
                strSql &= " WHERE " & Join(colList.ToArray, " AND ")
            End If

            'Add the ORDER BY clause:
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Create a data connection:
            Using conData As New SqlConnection(Connection.RalbetoConnectionString)
                'Open the data connection:
                conData.Open()

                'Create a command object:
                Using cmdData As New SqlCommand(strSql, conData)
                    'Set the timeout to 15 seconds:
                    cmdData.CommandTimeout = 15

                    'Add the column filter parameters:
                    cmdData.Parameters.AddRange(aspParams)

                    'Create a data adapter:
                    Using daData As New SqlDataAdapter(cmdData)
                        'Create a ProductPackaging data table:
                        dtData = New clsRalbetoDtProductPackaging()

                        'Fill the data table with the data from the data adapter:
                        daData.Fill(dtData)
                    End Using
                End Using

                'Close the data connection:
                conData.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            'Throw the error:
            Throw New ApplicationException("clsRalbetoDbProductPackaging.GetDataTable: Error retrieving data from table ""ProductPackaging"": " & ex.Message, ex)

        End Try

        'Return the data:
        Return dtData

    End Function

    ''' <summary>
    ''' Returns only the rows with this ProductPackagingID, as an empty table when none match.
    ''' </summary>
    Friend Shared Function GetDataTable( _
        ByVal intProductPackagingID As Integer) _
        As clsRalbetoDtProductPackaging

        Dim dtData As clsRalbetoDtProductPackaging

        Try
            'Define the SQL command:
            Dim strSql As String = "SELECT [ProductPackagingID], [ProductPackaging] " & _
                "FROM [ProductPackaging] " & _
                "WHERE [ProductPackagingID] = @ProductPackagingID"

            'Create a data connection:
            Using conData As New SqlConnection(Connection.RalbetoConnectionString)
                'Open the data connection:
                conData.Open()

                'Create a command object:
                Using cmdData As New SqlCommand(strSql, conData)
                    'Set the timeout to 15 seconds:
                    cmdData.CommandTimeout = 15
                    ' AddWithValue infers SqlDbType.Int from the Integer value.
                    cmdData.Parameters.AddWithValue("@ProductPackagingID", intProductPackagingID)

                    'Create a data adapter:
                    Using daData As New SqlDataAdapter(cmdData)
                        'Create a ProductPackaging data table:
                        dtData = New clsRalbetoDtProductPackaging()

                        'Fill the data table with the data from the data adapter:
                        daData.Fill(dtData)
                    End Using
                End Using

                'Close the data connection:
                conData.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            'Throw the error:
            Throw New ApplicationException("clsRalbetoDbProductPackaging.GetDataTable: Error retrieving data from table ""ProductPackaging"": " & ex.Message, ex)

        End Try

        'Return the data:
        Return dtData

    End Function
    ''' <summary>
    ''' The sort text comes first in the argument list here, ahead of the ID. An Integer second
    ''' argument binds to this overload, not the ParamArray one. strOrderBy is inserted as written.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal intProductPackagingID As Integer) As clsRalbetoDtProductPackaging

        Dim dtData As clsRalbetoDtProductPackaging

        Try
            'Define the SQL command:
            Dim strSql As String = "SELECT [ProductPackagingID], [ProductPackaging] " & _
                "FROM [ProductPackaging] " & _
                "WHERE [ProductPackagingID] = @ProductPackagingID " & _
                "ORDER BY " & OrderByTerm(strOrderBy)

            'Create a data connection:
            Using conData As New SqlConnection(Connection.RalbetoConnectionString)
                'Open the data connection:
                conData.Open()

                'Create a command object:
                Using cmdData As New SqlCommand(strSql, conData)
                    'Set the timeout to 15 seconds:
                    cmdData.CommandTimeout = 15
                    cmdData.Parameters.AddWithValue("@ProductPackagingID", intProductPackagingID)

                    'Create a data adapter:
                    Using daData As New SqlDataAdapter(cmdData)
                        'Create a ProductPackaging data table:
                        dtData = New clsRalbetoDtProductPackaging()

                        'Fill the data table with the data from the data adapter:
                        daData.Fill(dtData)
                    End Using
                End Using

                'Close the data connection:
                conData.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            'Throw the error:
            Throw New ApplicationException("clsRalbetoDbProductPackaging.GetDataTable: Error retrieving data from table ""ProductPackaging"": " & ex.Message, ex)

        End Try

        'Return the data:
        Return dtData

    End Function

#End Region

#Region "DataSet Fetch Methods"

    ''' <summary>
    ''' Fills the typed data set under the FieldNameProductPackaging table name. If the data set
    ''' already has a table of that name, Fill loads into it. Otherwise Fill creates one. When the
    ''' table is empty, the result is an empty table, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataSet() As clsRalbetoDsProductPackaging

        Dim dsData As clsRalbetoDsProductPackaging

        Try
            'Define the SQL command:
            Dim strSql As String = "SELECT [ProductPackagingID], [ProductPackaging] FROM [ProductPackaging]"

            'Create a data connection:
            Using conData As New SqlConnection(Connection.RalbetoConnectionString)
                'Open the data connection:
                conData.Open()

                'Create a command object:
                Using cmdData As New SqlCommand(strSql, conData)
                    'Set the timeout to 15 seconds:
                    cmdData.CommandTimeout = 15

                    'Create a data adapter:
                    Using daData As New SqlDataAdapter(cmdData)
                        'Create a ProductPackaging data set:
                        dsData = New clsRalbetoDsProductPackaging()

                        'Fill the data set with the data from the data adapter:
                        daData.Fill(dsData, FieldNameProductPackaging)
                    End Using
                End Using

                'Close the data connection:
                conData.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            'Throw the error:
            Throw New ApplicationException("clsRalbetoDbProductPackaging.GetDataSet: Error retrieving data from table ""ProductPackaging"": " & ex.Message, ex)

        End Try

        'Return the data:
        Return dsData

    End Function
    ''' <summary>
    ''' strOrderBy is inserted as written after the FROM clause, so it must be a valid ORDER BY
    ''' list. An empty string leaves the rows unsorted.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsRalbetoDsProductPackaging

        Dim dsData As clsRalbetoDsProductPackaging

        Try
            'Define the SQL command:
            Dim strSql As String = "SELECT [ProductPackagingID], [ProductPackaging] FROM [ProductPackaging] ORDER BY " & OrderByTerm(strOrderBy)

            'Create a data connection:
            Using conData As New SqlConnection(Connection.RalbetoConnectionString)
                'Open the data connection:
                conData.Open()

                'Create a command object:
                Using cmdData As New SqlCommand(strSql, conData)
                    'Set the timeout to 15 seconds:
                    cmdData.CommandTimeout = 15

                    'Create a data adapter:
                    Using daData As New SqlDataAdapter(cmdData)
                        'Create a ProductPackaging data set:
                        dsData = New clsRalbetoDsProductPackaging()

                        'Fill the data set with the data from the data adapter:
                        daData.Fill(dsData, FieldNameProductPackaging)
                    End Using
                End Using

                'Close the data connection:
                conData.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            'Throw the error:
            Throw New ApplicationException("clsRalbetoDbProductPackaging.GetDataSet: Error retrieving data from table ""ProductPackaging"": " & ex.Message, ex)

        End Try

        'Return the data:
        Return dsData

    End Function

#End Region

End Class
