' Reads and updates rows of the Specie table, whose columns are SpecieCode, SpecieDescription and
' SpecieActive, through ADO.NET SqlClient commands. The Update overloads run on a connection and
' transaction the caller has already opened, so several writes can commit or roll back together.
' Every read opens its own connection from Connection.RalbetoConnectionString and fills a typed
' row, table or data set. The ParamArray overloads turn each passed SqlParameter name into a
' column reference, so a parameter name minus its "@" must equal a column name, and the sorting
' overloads send the ORDER BY text through ValidatedSpecieOrderBy before concatenating it. Every
' failure except a thread abort is rethrown as an ApplicationException whose message names the
' method and whose inner exception is the original.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbSpecie

    ''' <summary>
    ''' Writes the description and active flag for one species code inside the caller's transaction.
    ''' The caller owns the connection and the transaction, which must be open and belong together,
    ''' and decides when to commit. The affected-row count from ExecuteNonQuery is discarded, so a
    ''' code that matches no row completes without error and changes nothing.
    ''' </summary>
    Friend Shared Sub Update(scConnection As SqlConnection, stTransaction As SqlTransaction, shtSpecieCode As Int16, strSpecieDescription As String, blnSpecieActive As Boolean)

        Try

            Dim strSql As String
            strSql = "UPDATE [Specie] SET [SpecieDescription] = @SpecieDescription, [SpecieActive] = @SpecieActive WHERE [SpecieCode] = @SpecieCode"
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                ' Fifteen seconds is the limit used by every command in this class; a longer wait,
                ' such as a lock held inside the transaction, surfaces as a timeout wrapped by the
                ' handler below.
                scCommand.CommandTimeout = 15
                scCommand.Parameters.Add("@SpecieCode", SqlDbType.SmallInt).Value = shtSpecieCode
                scCommand.Parameters.Add("@SpecieDescription", SqlDbType.VarChar).Value = strSpecieDescription
                scCommand.Parameters.Add("@SpecieActive", SqlDbType.Bit).Value = blnSpecieActive
                scCommand.ExecuteNonQuery()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' ThreadAbortException is rethrown as is, so the general handler below does not wrap
            ' it in an ApplicationException.
            Throw
        Catch ex As Exception
            ' The method prefix is added to the message, while ex stays as the inner exception, so
            ' callers can still reach SqlException details such as error numbers.
            Throw New ApplicationException("clsRalbetoDbSpecie.Update: Error updating record in table ""Specie"": " + ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Runs the same statement as the overload above, but takes the three values from a typed row,
    ''' so a row read by GetDataRow can be edited and written back inside a transaction.
    ''' </summary>
    Friend Shared Sub Update(scConnection As SqlConnection, stTransaction As SqlTransaction, drRow As clsRalbetoDrSpecie)

        Try

            Dim strSql As String
            strSql = "UPDATE [Specie] SET [SpecieDescription] = @SpecieDescription, [SpecieActive] = @SpecieActive WHERE [SpecieCode] = @SpecieCode"
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                ' Item reads the row's current values by column name; a null column in the row
                ' yields DBNull, which the server receives as NULL.
                scCommand.Parameters.Add("@SpecieCode", SqlDbType.SmallInt).Value = drRow.Item(FieldNameSpecieCode)
                scCommand.Parameters.Add("@SpecieDescription", SqlDbType.VarChar).Value = drRow.Item(FieldNameSpecieDescription)
                scCommand.Parameters.Add("@SpecieActive", SqlDbType.Bit).Value = drRow.Item(FieldNameSpecieActive)
                scCommand.ExecuteNonQuery()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecie.Update: Error updating record in table ""Specie"": " + ex.Message, ex)
        End Try

    End Sub

    Friend Shared Sub Update(scConnection As SqlConnection, stTransaction As SqlTransaction, shtSpecieCode As Int16, ParamArray aspParams() As SqlParameter)

        Dim strSql As String
        Dim strSetStatements As New List(Of String)
        Try

            ' Each parameter name without its "@" is used verbatim as a column name, so the name
            ' must match a Specie column or the server rejects the statement. With no parameters
            ' the SET list is empty, the statement is not valid SQL, and the server error comes
            ' back wrapped as an ApplicationException.
            For Each spParameter As SqlParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParameter.ParameterName)
                End If
                ' TrimStart removes only leading "@" characters, so "@SpecieDescription" becomes
                ' the column "[SpecieDescription]" assigned from the parameter of the same name.
                strSetStatements.Add("[" + spParameter.ParameterName.TrimStart("@"c) + "] = " + spParameter.ParameterName)
            Next

            strSql = "UPDATE [Specie] SET " + String.Join(", ", strSetStatements.ToArray) + " WHERE [SpecieCode] = @SpecieCode"
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.Add("@SpecieCode", SqlDbType.SmallInt).Value = shtSpecieCode
                ' The caller's SqlParameter objects are attached to this command. A SqlParameter
                ' already held by another command's collection cannot be added again, so callers
                ' need fresh instances for each call.
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecie.Update: Error updating record in table ""Specie"": " + ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Returns the first row that the unfiltered SELECT yields, or Nothing when the table is empty.
    ''' No ORDER BY is sent, so which row comes first depends on the order the server returns.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsRalbetoDrSpecie

        Dim drSpecieData As clsRalbetoDrSpecie = Nothing

        Try

            Dim strSql As String
            strSql = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] FROM [Specie]"
            ' This connection is separate from any transaction passed to Update, so reads here
            ' take no part in that transaction.
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        Using dtSpecie As New clsRalbetoDtSpecie()
                            sdaDataAdapter.Fill(dtSpecie)
                            ' The adapter fills a typed table; only the row at index 0 is kept and
                            ' returned.
                            If dtSpecie.Rows.Count > 0 Then
                                drSpecieData = dtSpecie.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecie.GetDataRow: Error retrieving data from table ""Specie"": " + ex.Message, ex)
        End Try

        Return drSpecieData

    End Function

    Friend Shared Function GetDataRow(ParamArray aspParams() As SqlParameter) As clsRalbetoDrSpecie

        Dim drSpecieData As clsRalbetoDrSpecie = Nothing

        Try

            Dim strSql As String
            Dim spParam As SqlParameter
            Dim lstWhereStatements As New List(Of String)
            strSql = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] FROM [Specie]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If
                ' Trim removes "@" from both ends, so "@SpecieCode" becomes "SpecieCode", which is
                ' bracketed as the column and compared with the parameter of the same name.
                lstWhereStatements.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
            Next
            ' This check keeps an empty parameter list from leaving a dangling WHERE.
            If lstWhereStatements.Count > 0 Then
                strSql = strSql + " WHERE " + Join(lstWhereStatements.ToArray, " AND ")
            End If
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    ' The same parameter objects that named the columns also supply the values, so
                    ' the names in the SQL text and in the collection agree.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        Using dtSpecie As New clsRalbetoDtSpecie()
                            sdaDataAdapter.Fill(dtSpecie)
                            ' When several rows match, only the first one returned is kept, and
                            ' nothing signals that there were others.
                            If dtSpecie.Rows.Count > 0 Then
                                drSpecieData = dtSpecie.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecie.GetDataRow: Error retrieving data from table ""Specie"": " + ex.Message, ex)
        End Try

        Return drSpecieData

    End Function

    Friend Shared Function GetDataRowLike(ParamArray aspParams() As SqlParameter) As clsRalbetoDrSpecie

        Dim drSpecieData As clsRalbetoDrSpecie = Nothing

        Try

            Dim strSql As String
            Dim spParam As SqlParameter
            Dim lstWhereStatements As New List(Of String)
            strSql = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] FROM [Specie]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If
                ' The choice depends on the runtime type of Value: a String gives LIKE, and
                ' anything else, such as a Boolean or an Int16, keeps "=", so "@SpecieCode" = 3
                ' still matches exactly.
                If TypeOf spParam.Value Is String Then
                    lstWhereStatements.Add("[" + spParam.ParameterName.Trim("@"c) + "] LIKE " + spParam.ParameterName)
                Else
                    lstWhereStatements.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
                End If
            Next
            If lstWhereStatements.Count > 0 Then
                strSql = strSql + " WHERE " + Join(lstWhereStatements.ToArray, " AND ")
            End If
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        Using dtSpecie As New clsRalbetoDtSpecie()
                            sdaDataAdapter.Fill(dtSpecie)
                            If dtSpecie.Rows.Count > 0 Then
                                drSpecieData = dtSpecie.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecie.GetDataRow: Error retrieving data from table ""Specie"": " + ex.Message, ex)
        End Try

        Return drSpecieData

    End Function

    ''' <summary>
    ''' Looks up a single species by code and returns Nothing when no row has that code.
    ''' </summary>
    Friend Shared Function GetDataRow(shtSpecieCode As Int16) As clsRalbetoDrSpecie

        Dim drSpecieData As clsRalbetoDrSpecie = Nothing

        Try

            Dim strSql As String
            strSql = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] FROM [Specie] WHERE [SpecieCode] = @SpecieCode"
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    ' AddWithValue infers the SQL type from the Int16 argument, which gives
                    ' smallint, the same type the Update overloads declare for the key.
                    scCommand.Parameters.AddWithValue("@SpecieCode", shtSpecieCode)
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        Using dtSpecie As New clsRalbetoDtSpecie()
                            sdaDataAdapter.Fill(dtSpecie)
                            If dtSpecie.Rows.Count > 0 Then
                                drSpecieData = dtSpecie.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecie.GetDataRow: Error retrieving data from table ""Specie"": " + ex.Message, ex)
        End Try

        Return drSpecieData

    End Function

    ''' <summary>
    ''' Loads every species row into a new typed table; when there are no rows, an empty table comes
    ''' back, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsRalbetoDtSpecie

        Dim dtSpecie As clsRalbetoDtSpecie
        Try

            Dim strSql As String
            strSql = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] FROM [Specie]"
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        ' The table is created inside the Try and is not disposed, because
                        ' ownership passes to the caller with the return value.
                        dtSpecie = New clsRalbetoDtSpecie()
                        sdaDataAdapter.Fill(dtSpecie)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecie.GetDataTable: Error retrieving data from table ""Specie"": " + ex.Message, ex)
        End Try

        Return dtSpecie

    End Function

    ''' <summary>
    ''' Works like GetDataTable, but the rows are ordered by the caller's ORDER BY text, such as
    ''' "SpecieDescription ASC".
    ''' </summary>
    Friend Shared Function GetDataTableSort(strOrderBy As String) As clsRalbetoDtSpecie

        Dim dtSpecie As clsRalbetoDtSpecie
        Try

            Dim strSql As String
            ' Sort text cannot be passed as a parameter, so it is concatenated, but only after
            ' ValidatedSpecieOrderBy accepts it. A rejection thrown there is caught below and
            ' rewrapped with this method's prefix.
            strSql = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] FROM [Specie] ORDER BY " + ValidatedSpecieOrderBy(strOrderBy)
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        dtSpecie = New clsRalbetoDtSpecie()
                        sdaDataAdapter.Fill(dtSpecie)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecie.GetDataTable: Error retrieving data from table ""Specie"": " + ex.Message, ex)
        End Try

        Return dtSpecie

    End Function

    ''' <summary>
    ''' Returns all rows that equal every parameter, in the order the server returns them, as a
    ''' typed table that is empty when nothing matches.
    ''' </summary>
    Friend Shared Function GetDataTable(ParamArray aspParams() As SqlParameter) As clsRalbetoDtSpecie

        Dim dtSpecie As clsRalbetoDtSpecie
        Try

            Dim strSql As String
            Dim spParam As SqlParameter
            Dim lstWhereStatements As New List(Of String)
            strSql = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] FROM [Specie]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If
                lstWhereStatements.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
            Next
            If lstWhereStatements.Count > 0 Then
                strSql = strSql + " WHERE " + Join(lstWhereStatements.ToArray, " AND ")
            End If
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        dtSpecie = New clsRalbetoDtSpecie()
                        sdaDataAdapter.Fill(dtSpecie)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecie.GetDataTable: Error retrieving data from table ""Specie"": " + ex.Message, ex)
        End Try

        Return dtSpecie

    End Function

    ''' <summary>
    ''' Combines the equality filter with validated sorting; ORDER BY is appended after the optional
    ''' WHERE because SQL requires that order.
    ''' </summary>
    Friend Shared Function GetDataTableSort(strOrderBy As String, ParamArray aspParams() As SqlParameter) As clsRalbetoDtSpecie

        Dim dtSpecie As clsRalbetoDtSpecie
        Try

            Dim strSql As String
            Dim spParam As SqlParameter
            Dim lstWhereStatements As New List(Of String)
            strSql = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] FROM [Specie]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If
                lstWhereStatements.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
            Next
            If lstWhereStatements.Count > 0 Then
                strSql = strSql + " WHERE " + Join(lstWhereStatements.ToArray, " AND ")
            End If
            ' For example, "@SpecieActive" = True with strOrderBy "SpecieCode DESC" builds "...
            ' WHERE [SpecieActive] = @SpecieActive ORDER BY SpecieCode DESC".
            strSql = strSql + " ORDER BY " + ValidatedSpecieOrderBy(strOrderBy)
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        dtSpecie = New clsRalbetoDtSpecie()
                        sdaDataAdapter.Fill(dtSpecie)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecie.GetDataTable: Error retrieving data from table ""Specie"": " + ex.Message, ex)
        End Try

        Return dtSpecie

    End Function

    ''' <summary>
    ''' Returns every matching row, using LIKE for string values and "=" for all others, with the
    ''' same clause building as GetDataRowLike.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ParamArray aspParams() As SqlParameter) As clsRalbetoDtSpecie

        Dim dtSpecie As clsRalbetoDtSpecie
        Try

            Dim strSql As String
            Dim spParam As SqlParameter
            Dim lstWhereStatements As New List(Of String)
            strSql = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] FROM [Specie]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If
                ' A Boolean parameter such as "@SpecieActive" stays an exact match even when
                ' string parameters in the same call use LIKE.
                If TypeOf spParam.Value Is String Then
                    lstWhereStatements.Add("[" + spParam.ParameterName.Trim("@"c) + "] LIKE " + spParam.ParameterName)
                Else
                    lstWhereStatements.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
                End If
            Next
            If lstWhereStatements.Count > 0 Then
                strSql = strSql + " WHERE " + Join(lstWhereStatements.ToArray, " AND ")
            End If
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        dtSpecie = New clsRalbetoDtSpecie()
                        sdaDataAdapter.Fill(dtSpecie)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecie.GetDataTable: Error retrieving data from table ""Specie"": " + ex.Message, ex)
        End Try

        Return dtSpecie

    End Function

    Friend Shared Function GetDataTableLikeSort(strOrderBy As String, ParamArray aspParams() As SqlParameter) As clsRalbetoDtSpecie

        Dim dtSpecie As clsRalbetoDtSpecie
        Try

            Dim strSql As String
            Dim spParam As SqlParameter
            Dim lstWhereStatements As New List(Of String)
            strSql = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] FROM [Specie]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    lstWhereStatements.Add("[" + spParam.ParameterName.Trim("@"c) + "] LIKE " + spParam.ParameterName)
                Else
                    lstWhereStatements.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
                End If
            Next
            If lstWhereStatements.Count > 0 Then
                strSql = strSql + " WHERE " + Join(lstWhereStatements.ToArray, " AND ")
            End If
            strSql = strSql + " ORDER BY " + ValidatedSpecieOrderBy(strOrderBy)
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        dtSpecie = New clsRalbetoDtSpecie()
                        sdaDataAdapter.Fill(dtSpecie)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecie.GetDataTable: Error retrieving data from table ""Specie"": " + ex.Message, ex)
        End Try

        Return dtSpecie

    End Function

    ''' <summary>
    ''' Returns a table holding the rows for one code, or an empty table, for callers that need a
    ''' table rather than the single row from GetDataRow.
    ''' </summary>
    Friend Shared Function GetDataTable(shtSpecieCode As Int16) As clsRalbetoDtSpecie

        Dim dtSpecie As clsRalbetoDtSpecie
        Try

            Dim strSql As String
            strSql = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] FROM [Specie] WHERE [SpecieCode] = @SpecieCode"
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddWithValue("@SpecieCode", shtSpecieCode)
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        dtSpecie = New clsRalbetoDtSpecie()
                        sdaDataAdapter.Fill(dtSpecie)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecie.GetDataTable: Error retrieving data from table ""Specie"": " + ex.Message, ex)
        End Try

        Return dtSpecie

    End Function

    Friend Shared Function GetDataTableSort(strOrderBy As String, shtSpecieCode As Int16) As clsRalbetoDtSpecie

        Dim dtSpecie As clsRalbetoDtSpecie
        Try

            Dim strSql As String
            ' The code filter comes before ORDER BY, so the sort only orders rows that share this
            ' code.
            strSql = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] FROM [Specie] WHERE [SpecieCode] = @SpecieCode ORDER BY " + ValidatedSpecieOrderBy(strOrderBy)
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddWithValue("@SpecieCode", shtSpecieCode)
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        dtSpecie = New clsRalbetoDtSpecie()
                        sdaDataAdapter.Fill(dtSpecie)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecie.GetDataTable: Error retrieving data from table ""Specie"": " + ex.Message, ex)
        End Try

        Return dtSpecie

    End Function

    ''' <summary>
    ''' Fills a typed data set instead of a bare table.
    ''' </summary>
    Friend Shared Function GetDataSet() As clsRalbetoDsSpecie

        Dim dsSpecie As clsRalbetoDsSpecie
        Try

            Dim strSql As String
            strSql = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] FROM [Specie]"
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        dsSpecie = New clsRalbetoDsSpecie()
                        ' The "Specie" source-table name makes the adapter load the rows into the
                        ' data set's table of that name rather than into a default-named table.
                        sdaDataAdapter.Fill(dsSpecie, "Specie")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecie.GetDataSet: Error retrieving data from table ""Specie"": " + ex.Message, ex)
        End Try

        Return dsSpecie

    End Function

    ''' <summary>
    ''' Checks ORDER BY text before it is concatenated into SQL and returns the input unchanged when
    ''' every comma-separated term is one of the three column names. A name may have square brackets
    ''' and may be followed by ASC or DESC, in any letter case.
    ''' </summary>
    Private Shared Function ValidatedSpecieOrderBy(strOrderBy As String) As String

        ' Null and "" are both rejected, so every sort overload needs an explicit order.
        If String.IsNullOrEmpty(strOrderBy) Then
            Throw New ApplicationException("Sort order missing.")
        End If
        ' Splitting on commas checks each term on its own. "SpecieDescription DESC, [SpecieCode]"
        ' passes as two valid terms, while a trailing comma, as in "SpecieCode,", leaves an empty
        ' term that fails the pattern.
        For Each strTerm As String In strOrderBy.Split(","c)
            ' The ^ and $ anchors make the whole term match, so any extra text, such as another
            ' expression, a function call or a semicolon, fails and the complete original string
            ' is reported.
            If Not Regex.IsMatch(strTerm, "^\s*\[?(SpecieCode|SpecieDescription|SpecieActive)\]?(\s+(ASC|DESC))?\s*$", RegexOptions.IgnoreCase) Then
                Throw New ApplicationException("Invalid sort order: " + strOrderBy)
            End If
        Next
        ' The input is returned exactly as given, so the SQL keeps the caller's spacing, brackets
        ' and letter case.
        Return strOrderBy

    End Function

End Class
