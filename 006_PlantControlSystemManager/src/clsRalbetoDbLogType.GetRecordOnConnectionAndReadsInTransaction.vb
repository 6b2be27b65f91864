Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbLogType

    ''' <summary>
    ''' The method will return the matching records from the database as a strongly-typed datasets. An exception will be thrown
    ''' in case of errors while retrieving data from the database.
    ''' </summary><param name="scConnection"></param><param name="aspParams">An array of SqlParameters (it can be an empty array, to retrieve all 
    ''' data from the table). Each parameter name must match a database column name.
    ''' It throws an Exception if a parameter's Values, ParameterName, properties or the parameter's name are not a database column name.
    ''' There is no validation of Value set against the .SqlDbType of the parameter. When constructing the parameter it is up to the 
    ''' developer to ensure that the Value can be cast to the value of SqlDbType otherwise a database error will be incurred.
    ''' </param><returns>It returns a datasets complying with Schema of table Log Type</returns><remarks>It throws an Exception if there is any error while retrieving data from the database</remarks>
    ''' <example>This example retrieves data from the table LogType for record with fldLogTypeID = 1:
    ''' <code>Dim dst As clsRalbetoDsLogType = clsRalbetoDbLogType.GetRecord(Connection,
    '''    New SqlParameter() With { .ParameterName = "@fldLogTypeID", .SqlDbType = SqlDbType.Int, .Value = 1 }
    ''' )
    '''</code></example>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsLogType
        ' Unlike the overloads that take stTransaction, this command carries no transaction.
        ' It cannot run on a connection that has a local transaction pending, because
        ' SqlCommand requires that transaction to be set.
        Try
            ' create the DataAdapter & DataSet 
            Dim strSQL As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType]"

            ' Add a where clause
            Dim lstCriteria As New List(Of String)
            For Each p As SqlParameter In aspParams

                If Not (p.ParameterName.StartsWith("@")) Then
                    ' This exception is raised inside the Try, so the general Catch below
                    ' wraps it again. Callers receive an ApplicationException whose message
                    ' starts with "clsRalbetoDbLogType.GetRecord: Error retrieving data", with
                    ' this one as InnerException.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                Else


                    ' Trim removes '@' from both ends, so "@fldLogTypeID" gives the column
                    ' [fldLogTypeID] and the same name serves as the placeholder. Each
                    ' parameter name must therefore equal a LogType column name apart from the
                    ' leading '@'. Any other name reaches the server as an unknown column.
                    lstCriteria.Add("[" & p.ParameterName.Trim("@") & "] = " & p.ParameterName)
                End If

            Next
            If lstCriteria.Count > 0 Then
                ' With two parameters the text becomes "... FROM [LogType] WHERE
                ' [fldLogTypeID] = @fldLogTypeID AND [fldLogTypeActive] = @fldLogTypeActive".
                ' An empty array adds no WHERE clause and returns every row.
                strSQL &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
            End If

            ' add the parameters
            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                ' 15 seconds, half the ADO.NET default of 30. A query that runs longer raises
                ' a SqlException, which the Catch below wraps.
                cmdSelect.CommandTimeout = 15
                ' The caller's SqlParameter objects become members of this command's
                ' collection. ADO.NET rejects a parameter that already belongs to another
                ' SqlParameterCollection, so the same instances cannot be passed to a second
                ' call.
                cmdSelect.Parameters.AddRange(aspParams)

                Using daData As New SqlDataAdapter(cmdSelect)
                    ' create the strongly-typed DataSet 
                    Dim dsData As New clsRalbetoDsLogType
                    ' fill the DataSet with the data from the table
                    daData.Fill(dsData, "LogType")
                    ' Filling with the name "LogType" loads the rows into the typed set's
                    ' table of that name instead of a new table called "Table". Fill opens a
                    ' closed connection and closes it again afterwards, and leaves an open
                    ' connection open.
                    Return dsData
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown unchanged so a thread abort is not wrapped in ApplicationException.
            ' Every other exception is wrapped, with the original kept as InnerException.
            Throw
        Catch ex As System.Exception
            ' oops, something went wrong
            Throw New ApplicationException("clsRalbetoDbLogType.GetRecord: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' The method will return the matching records from the database as a strongly-typed datasets. An exception will be thrown
    ''' in case of errors while retrieving data from the database.
    ''' </summary><param name="scConnection"></param><param name="aspParams">An array of SqlParameters (it can be an empty array, to retrieve all 
    ''' data from the table). Each parameter name must match a database column name.
    ''' It throws an Exception if a parameter's Values, ParameterName, properties or the parameter's name are not a database column name.
    ''' There is no validation of Value set against the .SqlDbType of the parameter. When constructing the parameter it is up to the 
    ''' developer to ensure that the Value can be cast to the value of SqlDbType otherwise a database error will be incurred.
    ''' </param><returns>It returns a datasets complying with Schema of table Log Type. It uses the "LIKE" operator when a string
    ''' parameter is used in the query.</returns><remarks>It throws an Exception if there is any error while retrieving data from the database</remarks>
    ''' <example>This example retrieves data from the table LogType for record with fldLogTypeID = 1:
    ''' <code>Dim dst As clsRalbetoDsLogType = clsRalbetoDbLogType.GetRecordLike(Connection,
    '''    New SqlParameter() With { .ParameterName = "@fldLogTypeID", .SqlDbType = SqlDbType.Int, .Value = 1 }
    ''' )
    '''</code></example>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsLogType
        ' Same rules as GetRecord, except that string values are matched with LIKE and all
        ' other values with "=".
        Try
            ' create the DataAdapter & DataSet 
            Dim strSQL As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType]"

            ' Add a where clause
            Dim lstCriteria As New List(Of String)
            For Each p As SqlParameter In aspParams

                If Not (p.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                Else
                    If (TypeOf (p.Value) Is String) Then
                        ' A String value switches this column to LIKE, so the caller supplies
                        ' any wildcards. "%Alarm%" matches anywhere in the column. An
                        ' underscore or bracket in the value is read as a pattern character,
                        ' not literally. A Nothing or DBNull value is not a String, so it
                        ' falls to "=".
                        lstCriteria.Add("[" & p.ParameterName.Trim("@") & "] LIKE " & p.ParameterName)
                    Else
                        lstCriteria.Add("[" & p.ParameterName.Trim("@") & "] = " & p.ParameterName)
                    End If
                End If

            Next
            If lstCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
            End If

            ' add the parameters
            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)

                Using daData As New SqlDataAdapter(cmdSelect)
                    ' create the strongly-typed DataSet 
                    Dim dsData As New clsRalbetoDsLogType
                    ' fill the DataSet with the data from the table
                    daData.Fill(dsData, "LogType")
                    Return dsData
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            ' oops, something went wrong
            Throw New ApplicationException("clsRalbetoDbLogType.GetRecord: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns the first row of the whole table, or Nothing when the table is empty. When
    ''' stTransaction is not Nothing, scConnection must be open and own that transaction.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDbLogType.clsRalbetoDrLogType

        ' Stays Nothing when the query returns no rows, and that Nothing is what callers
        ' receive.
        Dim drReturn As clsRalbetoDbLogType.clsRalbetoDrLogType = Nothing
        Try
            ' create the select command 
            Dim strSQL As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType]"
            ' create the DataAdapter & DataTable 
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15

                Using daData As New SqlDataAdapter(cmdSelect)
                    Using dtData As New clsRalbetoDtLogType
                        daData.Fill(dtData)

                        If dtData.Rows.Count > 0 Then
                            ' Only the first row is kept. With no ORDER BY the server decides
                            ' which row comes first, so with several rows the choice is not
                            ' fixed. Rows(0) is typed as DataRow and is converted here to the
                            ' typed row class.
                            drReturn = dtData.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            ' oops, something went wrong
            Throw New ApplicationException("clsRalbetoDbLogType.GetDataRow: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try
        Return drReturn
    End Function

    ''' <summary>
    ''' Same filtering rules as GetRecord, but returns only the first matching row, or Nothing
    ''' when no row matches.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbLogType.clsRalbetoDrLogType

        Dim drReturn As clsRalbetoDbLogType.clsRalbetoDrLogType = Nothing
        Try
            ' create the select command 
            Dim strSQL As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType]"

            ' Add a where clause
            Dim lstCriteria As New List(Of String)
            For Each p As SqlParameter In aspParams

                If Not (p.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                Else


                    lstCriteria.Add("[" & p.ParameterName.Trim("@") & "] = " & p.ParameterName)
                End If

            Next
            If lstCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
            End If

            ' create the DataAdapter & DataTable 
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)

                Using daData As New SqlDataAdapter(cmdSelect)
                    Using dtData As New clsRalbetoDtLogType
                        daData.Fill(dtData)

                        If dtData.Rows.Count > 0 Then
                            drReturn = dtData.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            ' oops, something went wrong
            Throw New ApplicationException("clsRalbetoDbLogType.GetDataRow: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try
        Return drReturn
    End Function

    ''' <summary>
    ''' With LIKE, a pattern such as "%Error%" can match several descriptions. Only the first
    ''' row returned is kept.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbLogType.clsRalbetoDrLogType

        Dim drReturn As clsRalbetoDbLogType.clsRalbetoDrLogType = Nothing
        Try
            ' create the select command 
            Dim strSQL As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType]"

            ' Add a where clause
            Dim lstCriteria As New List(Of String)
            For Each p As SqlParameter In aspParams

                If Not (p.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                Else
                    If (TypeOf (p.Value) Is String) Then
                        lstCriteria.Add("[" & p.ParameterName.Trim("@") & "] LIKE " & p.ParameterName)
                    Else
                        lstCriteria.Add("[" & p.ParameterName.Trim("@") & "] = " & p.ParameterName)
                    End If
                End If

            Next
            If lstCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
            End If

            ' create the DataAdapter & DataTable 
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)

                Using daData As New SqlDataAdapter(cmdSelect)
                    Using dtData As New clsRalbetoDtLogType
                        daData.Fill(dtData)

                        If dtData.Rows.Count > 0 Then
                            drReturn = dtData.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            ' oops, something went wrong
            Throw New ApplicationException("clsRalbetoDbLogType.GetDataRow: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try
        Return drReturn
    End Function

    ''' <summary>
    ''' Looks up by fldLogTypeID and returns Nothing when no row has that number.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intfldLogTypeID As Integer) As clsRalbetoDbLogType.clsRalbetoDrLogType

        Dim drReturn As clsRalbetoDbLogType.clsRalbetoDrLogType = Nothing
        Try
            ' create the select command 
            Dim strSQL As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType] WHERE [fldLogTypeID] = @fldLogTypeID"
            ' create the DataAdapter & DataTable 
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15
                ' AddWithValue infers SqlDbType.Int from the Integer argument, which matches
                ' the fixed placeholder in the WHERE clause.
                cmdSelect.Parameters.AddWithValue("@fldLogTypeID", intfldLogTypeID)

                Using daData As New SqlDataAdapter(cmdSelect)
                    Using dtData As New clsRalbetoDtLogType
                        daData.Fill(dtData)

                        If dtData.Rows.Count > 0 Then
                            drReturn = dtData.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            ' oops, something went wrong
            Throw New ApplicationException("clsRalbetoDbLogType.GetDataRow: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try
        Return drReturn
    End Function

    ''' <summary>
    ''' Returns all rows. An empty LogType table yields an empty clsRalbetoDtLogType, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDbLogType.clsRalbetoDtLogType

        Try
            ' create the select command 
            Dim strSQL As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType]"
            ' create the DataAdapter & DataTable 
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15

                Using daData As New SqlDataAdapter(cmdSelect)
                    ' fill the DataTable with the data from the table
                    Dim dtData As New clsRalbetoDtLogType
                    daData.Fill(dtData)
                    Return dtData
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            ' oops, something went wrong
            Throw New ApplicationException("clsRalbetoDbLogType.GetDataTable: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' strOrderBy passes through ValidateOrderBy before the command is built. Nothing or a
    ''' disallowed character throws, and the Catch below wraps that exception.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDbLogType.clsRalbetoDtLogType

        Try
            ' create the select command 
            Dim strSQL As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType] ORDER BY " & ValidateOrderBy(strOrderBy)
            ' create the DataAdapter & DataTable 
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15

                Using daData As New SqlDataAdapter(cmdSelect)
                    ' fill the DataTable with the data from the table
                    Dim dtData As New clsRalbetoDtLogType
                    daData.Fill(dtData)
                    Return dtData
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            ' oops, something went wrong
            Throw New ApplicationException("clsRalbetoDbLogType.GetDataTable: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try
    End Function

    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbLogType.clsRalbetoDtLogType

        Try
            ' create the select command 
            Dim strSQL As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType]"

            ' Add a where clause
            Dim lstCriteria As New List(Of String)
            For Each p As SqlParameter In aspParams

                If Not (p.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                Else


                    lstCriteria.Add("[" & p.ParameterName.Trim("@") & "] = " & p.ParameterName)
                End If

            Next
            If lstCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
            End If

            ' create the DataAdapter & DataTable 
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)

                Using daData As New SqlDataAdapter(cmdSelect)
                    ' fill the DataTable with the data from the table
                    Dim dtData As New clsRalbetoDtLogType
                    daData.Fill(dtData)
                    Return dtData
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            ' oops, something went wrong
            Throw New ApplicationException("clsRalbetoDbLogType.GetDataTable: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Equality filters from aspParams plus a caller-chosen sort. With an empty array it sorts
    ''' the whole table.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbLogType.clsRalbetoDtLogType

        Try
            ' create the select command 
            Dim strSQL As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType]"

            ' Add a where clause
            Dim lstCriteria As New List(Of String)
            For Each p As SqlParameter In aspParams

                If Not (p.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                Else


                    lstCriteria.Add("[" & p.ParameterName.Trim("@") & "] = " & p.ParameterName)
                End If

            Next
            If lstCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
            End If

            ' ORDER BY must follow the WHERE clause, so it is appended only after the
            ' criteria.
            strSQL &= " ORDER BY " & ValidateOrderBy(strOrderBy)
            ' create the DataAdapter & DataTable 
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)

                Using daData As New SqlDataAdapter(cmdSelect)
                    ' fill the DataTable with the data from the table
                    Dim dtData As New clsRalbetoDtLogType
                    daData.Fill(dtData)
                    Return dtData
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            ' oops, something went wrong
            Throw New ApplicationException("clsRalbetoDbLogType.GetDataTable: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Table form of the LIKE filter. It returns every matching row rather than only the first.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbLogType.clsRalbetoDtLogType

        Try
            ' create the select command 
            Dim strSQL As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType]"

            ' Add a where clause
            Dim lstCriteria As New List(Of String)
            For Each p As SqlParameter In aspParams

                If Not (p.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                Else
                    If (TypeOf (p.Value) Is String) Then
                        lstCriteria.Add("[" & p.ParameterName.Trim("@") & "] LIKE " & p.ParameterName)
                    Else
                        lstCriteria.Add("[" & p.ParameterName.Trim("@") & "] = " & p.ParameterName)
                    End If
                End If

            Next
            If lstCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
            End If

            ' create the DataAdapter & DataTable 
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)

                Using daData As New SqlDataAdapter(cmdSelect)
                    ' fill the DataTable with the data from the table
                    Dim dtData As New clsRalbetoDtLogType
                    daData.Fill(dtData)
                    Return dtData
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            ' oops, something went wrong
            Throw New ApplicationException("clsRalbetoDbLogType.GetDataTable: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' LIKE filters plus a sort. The ORDER BY text is checked by ValidateOrderBy just as in the
    ''' equality variant.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbLogType.clsRalbetoDtLogType

        Try
            ' create the select command 
            Dim strSQL As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType]"

            ' Add a where clause
            Dim lstCriteria As New List(Of String)
            For Each p As SqlParameter In aspParams

                If Not (p.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                Else
                    If (TypeOf (p.Value) Is String) Then
                        lstCriteria.Add("[" & p.ParameterName.Trim("@") & "] LIKE " & p.ParameterName)
                    Else
                        lstCriteria.Add("[" & p.ParameterName.Trim("@") & "] = " & p.ParameterName)
                    End If
                End If

            Next
            If lstCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
            End If

            strSQL &= " ORDER BY " & ValidateOrderBy(strOrderBy)
            ' create the DataAdapter & DataTable 
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)

                Using daData As New SqlDataAdapter(cmdSelect)
                    ' fill the DataTable with the data from the table
                    Dim dtData As New clsRalbetoDtLogType
                    daData.Fill(dtData)
                    Return dtData
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            ' oops, something went wrong
            Throw New ApplicationException("clsRalbetoDbLogType.GetDataTable: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Holds the rows whose fldLogTypeID equals the argument, possibly none.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intfldLogTypeID As Integer) As clsRalbetoDbLogType.clsRalbetoDtLogType

        Try
            ' create the select command 
            Dim strSQL As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType] WHERE [fldLogTypeID] = @fldLogTypeID"
            ' create the DataAdapter & DataTable 
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddWithValue("@fldLogTypeID", intfldLogTypeID)

                Using daData As New SqlDataAdapter(cmdSelect)
                    ' fill the DataTable with the data from the table
                    Dim dtData As New clsRalbetoDtLogType
                    daData.Fill(dtData)
                    Return dtData
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            ' oops, something went wrong
            Throw New ApplicationException("clsRalbetoDbLogType.GetDataTable: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' The sort only changes the result when several rows share the requested fldLogTypeID.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intfldLogTypeID As Integer) As clsRalbetoDbLogType.clsRalbetoDtLogType

        Try
            ' create the select command 
            Dim strSQL As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType] WHERE [fldLogTypeID] = @fldLogTypeID ORDER BY " & ValidateOrderBy(strOrderBy)
            ' create the DataAdapter & DataTable 
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddWithValue("@fldLogTypeID", intfldLogTypeID)

                Using daData As New SqlDataAdapter(cmdSelect)
                    ' fill the DataTable with the data from the table
                    Dim dtData As New clsRalbetoDtLogType
                    daData.Fill(dtData)
                    Return dtData
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            ' oops, something went wrong
            Throw New ApplicationException("clsRalbetoDbLogType.GetDataTable: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Whole table as a typed DataSet, loaded into its "LogType" table.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDsLogType

        Try
            ' create the DataAdapter & DataSet 
            Dim strSQL As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType]"
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15

                Using daData As New SqlDataAdapter(cmdSelect)
                    ' create the strongly-typed DataSet 
                    Dim dsData As New clsRalbetoDsLogType
                    ' fill the DataSet with the data from the table
                    daData.Fill(dsData, "LogType")
                    Return dsData
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            ' oops, something went wrong
            Throw New ApplicationException("clsRalbetoDbLogType.GetDataSet: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Sorted form of GetDataSet. It rejects the same strOrderBy values as the other sort
    ''' methods.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDsLogType

        Try
            ' create the DataAdapter & DataSet 
            Dim strSQL As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType] ORDER BY " & ValidateOrderBy(strOrderBy)
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15

                Using daData As New SqlDataAdapter(cmdSelect)
                    ' create the strongly-typed DataSet 
                    Dim dsData As New clsRalbetoDsLogType
                    ' fill the DataSet with the data from the table
                    daData.Fill(dsData, "LogType")
                    Return dsData
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            ' oops, something went wrong
            Throw New ApplicationException("clsRalbetoDbLogType.GetDataSet: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try
    End Function

    ' only column names, brackets, commas, dots and sort keywords may be used in an ORDER BY clause
    Private Shared Function ValidateOrderBy(ByVal strOrderBy As String) As String
        ' Accepts a comma-separated list of column names, each plain or in square brackets,
        ' optionally dotted, and optionally followed by ASC or DESC.
        ' "[fldLogTypeDescription] DESC, fldLogTypeID" passes.
        ' An empty string, Nothing, or text holding a semicolon, quote, dash or parenthesis
        ' throws here. Names are not checked against the table, so an unknown column name still
        ' passes and fails later at the server.
        If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, SortListPattern) Then
            Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
        End If
        ' Returned unchanged because the callers append it straight into the SQL text. Column
        ' names in ORDER BY cannot be sent as SqlParameters, so this check is the
        ' only gate on that part of the statement.
        Return strOrderBy
    End Function

End Class
