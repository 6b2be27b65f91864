' Builds and runs parameterised SQL against the Operator table. It has one update that runs inside
' the caller's transaction, and a set of reads that each open their own connection from the shared
' PCS connection string. The reads return the first row, a typed table or a typed data set.
' Filters arrive as SqlParameter objects whose names, minus the leading @, are used as column
' names, so each parameter both picks a column and carries its value; the Like variants switch
' string values to LIKE. Sort expressions pass through ValidatedOrderBy before they are appended
' after ORDER BY. Each data-access method rethrows ThreadAbortException unchanged and wraps any
' other failure in an ApplicationException that holds the original as its inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbOperator
    
    #Region "Update"
    
    ''' <summary>
    ''' Sets the columns named by the parameters on the Operator rows whose fldOperatorCode equals
    ''' shtfldOperatorCode. It borrows the caller's open connection and transaction, so commit,
    ''' rollback and closing stay with the caller. The row count from ExecuteNonQuery is not
    ''' checked, so a code that matches nothing updates zero rows without raising an error.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal shtfldOperatorCode As Int16, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            ' Collects one column assignment per parameter; these are later joined with commas
            ' into the SET list.
            Dim aryParams As New List(Of String)
            
            For Each spParam As SqlParameter In aspParams
                ' The parameter name doubles as the column name, so a name without @ cannot serve
                ' as a placeholder. This throw lands in the general Catch below and reaches the
                ' caller wrapped a second time, with this message inside.
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                
                ' A parameter named @fldOperatorName yields "[fldOperatorName] =
                ' @fldOperatorName". TrimStart strips only leading @ characters, and the brackets
                ' quote the column name.
                aryParams.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next spParam
            
            ' With parameters @fldOperatorName and @fldOperatorActive the text becomes UPDATE
            ' [Operator] SET [fldOperatorName] = @fldOperatorName, [fldOperatorActive] =
            ' @fldOperatorActive WHERE [fldOperatorCode] = @fldOperatorCode. With no parameters
            ' the SET list is empty, SQL Server rejects the statement, and the error comes back
            ' wrapped.
            strSQL = "UPDATE [Operator] SET " & String.Join(", ", aryParams.ToArray) & " WHERE [fldOperatorCode] = @fldOperatorCode"
            
            ' The transaction must be handed to the command once the connection has a pending
            ' local transaction; SqlCommand refuses to run on such a connection without it.
            Using cmdQuery As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Thirty seconds, the same as the SqlCommand default, written out so the limit is
                ' visible here.
                cmdQuery.CommandTimeout = 30
                ' The key is typed SmallInt to match the Int16 argument. It is bound separately
                ' from the caller's parameters, which only supply the SET values.
                cmdQuery.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                
                ' The caller's SqlParameter objects join this command's collection, and a
                ' parameter can belong to only one collection, so callers build fresh instances
                ' for each call.
                cmdQuery.Parameters.AddRange(aspParams)
                
                cmdQuery.ExecuteNonQuery()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            
            #If LOGTHREADABORTS Then
            Trace.WriteLine(PcsFunctions.clsDebug.GetCallingFunction() & " caused " & exThreadAbort.ToString)
            #End If

            ' Rethrown unchanged rather than wrapped. This Catch must stay ahead of the general
            ' one, which would otherwise catch the abort first and wrap it.
            Throw
        Catch ex As Exception
            ' Every other failure, including the missing-@ check above and any SQL Server error,
            ' becomes an ApplicationException that carries the original as InnerException.
            Throw New ApplicationException("clsDbOperator.Update: Error updating record in table ""Operator"": " & ex.Message, ex)
        End Try
    End Sub
    
    #End Region ' Update
    
    #Region "OrderBy"
    
    ''' <summary>
    ''' Checks a sort expression before it is concatenated into ORDER BY, since a sort expression
    ''' cannot be sent as a parameter. Only column names, each with an optional ASC or DESC, are
    ''' allowed. So "[fldOperatorName] DESC, fldOperatorCode" passes, while anything holding a
    ''' semicolon, quote or dash throws.
    ''' </summary>
    Private Shared Function ValidatedOrderBy(ByVal strOrderBy As String) As String
        ' Nothing and the empty string both pass and leave the rows unsorted.
        If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
            ' The callers run this inside their own Try blocks, so this exception reaches their
            ' callers wrapped like any other failure.
            Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
        End If
        
        ' The checked text is handed to OrderByTerm, and its result is what the callers place
        ' after ORDER BY.
        Return OrderByTerm(strOrderBy)
    End Function
    
    #End Region ' OrderBy
    
    #Region "GetDataRow"
    
    ''' <summary>
    ''' Returns the first Operator row with no filter, or Nothing when the table is empty. Without
    ''' ORDER BY, which row comes first is left to SQL Server.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsDrOperator
        Dim objDrOperator As clsDrOperator = Nothing
        
        Try
            Dim strSQL As String
            
            ' Every query in this class spells out the same ten columns, so the typed
            ' clsDtOperator table receives the same shape from each method; adding a column means
            ' changing each of these strings.
            strSQL = "SELECT [fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge] FROM [Operator]"
            
            ' Each read opens its own connection from the shared connection string, so none of
            ' these reads takes part in a caller's transaction.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                
                Using cmdQuery As New SqlCommand(strSQL, scConnection)
                    cmdQuery.CommandTimeout = 30
                    
                    Using daAdapter As New SqlDataAdapter(cmdQuery)
                        Using objDtOperator As New clsDtOperator()
                            ' The connection is already open, so Fill uses it as it is and leaves
                            ' it open afterwards.
                            daAdapter.Fill(objDtOperator)
                            If objDtOperator.Rows.Count > 0 Then
                                ' Only row 0 is kept; any further rows the query returned are
                                ' dropped.
                                objDrOperator = objDtOperator.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                
                ' Closes the connection on the normal path; the Using block also closes it when an
                ' exception leaves early.
                scConnection.Close()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            
            #If LOGTHREADABORTS Then
            Trace.WriteLine(PcsFunctions.clsDebug.GetCallingFunction() & " caused " & exThreadAbort.ToString)
            #End If

            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOperator.GetDataRow: Error retrieving data from table ""Operator"": " & ex.Message, ex)
        End Try
        
        ' Nothing when no row was read. An exception never reaches this line because both Catch
        ' blocks throw.
        Return objDrOperator
    End Function
    
    ''' <summary>
    ''' Returns the first row that matches every parameter by equality, with the conditions ANDed
    ''' together. With no parameters it behaves like the overload without arguments.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDrOperator
        Dim objDrOperator As clsDrOperator = Nothing
        
        Try
            Dim strSQL As String
            ' Holds one condition per parameter. It stays empty when no parameters are passed, and
            ' the WHERE clause is then left off.
            Dim strWhere As New List(Of String)
            
            strSQL = "SELECT [fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge] FROM [Operator]"
            
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim removes @ from both ends of the name, so @fldOperatorActive becomes
                ' "[fldOperatorActive] = @fldOperatorActive".
                strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next spParam
            
            If strWhere.Count > 0 Then
                ' Parameters @fldOperatorMaster and @fldOperatorActive give WHERE
                ' [fldOperatorMaster] = @fldOperatorMaster AND [fldOperatorActive] =
                ' @fldOperatorActive. A parameter whose Value is DBNull matches no rows, since =
                ' never holds for NULL in SQL.
                strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If
            
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                
                Using cmdQuery As New SqlCommand(strSQL, scConnection)
                    cmdQuery.CommandTimeout = 30
                    ' Bound after the WHERE text is built; each placeholder in the text is matched
                    ' to a parameter in the collection by name.
                    cmdQuery.Parameters.AddRange(aspParams)
                    
                    Using daAdapter As New SqlDataAdapter(cmdQuery)
                        Using objDtOperator As New clsDtOperator()
                            daAdapter.Fill(objDtOperator)
                            If objDtOperator.Rows.Count > 0 Then
                                objDrOperator = objDtOperator.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                
                scConnection.Close()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            
            #If LOGTHREADABORTS Then
            Trace.WriteLine(PcsFunctions.clsDebug.GetCallingFunction() & " caused " & exThreadAbort.ToString)
            #End If

            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOperator.GetDataRow: Error retrieving data from table ""Operator"": " & ex.Message, ex)
        End Try
        
        Return objDrOperator
    End Function
    
    ''' <summary>
    ''' Works like GetDataRow with parameters, except that string values are matched with LIKE, so
    ''' the caller supplies any % or _ wildcards. A string without wildcards matches the same text.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDrOperator
        Dim objDrOperator As clsDrOperator = Nothing
        
        Try
            Dim strSQL As String
            Dim strWhere As New List(Of String)
            
            strSQL = "SELECT [fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge] FROM [Operator]"
            
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The choice rests on the runtime type of Value: a String gets LIKE, while a
                ' Short, Boolean, Nothing or DBNull gets =. For example, @fldOperatorName with
                ' Value "Adm%" matches every name starting with Adm, while @fldOperatorCode with
                ' Value 3S matches code 3 only.
                If TypeOf spParam.Value Is String Then
                    strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            
            If strWhere.Count > 0 Then
                ' Mixed conditions still join with AND: @fldOperatorName "J%" and
                ' @fldOperatorActive True give WHERE [fldOperatorName] LIKE @fldOperatorName AND
                ' [fldOperatorActive] = @fldOperatorActive.
                strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If
            
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                
                Using cmdQuery As New SqlCommand(strSQL, scConnection)
                    cmdQuery.CommandTimeout = 30
                    cmdQuery.Parameters.AddRange(aspParams)
                    
                    Using daAdapter As New SqlDataAdapter(cmdQuery)
                        Using objDtOperator As New clsDtOperator()
                            daAdapter.Fill(objDtOperator)
                            If objDtOperator.Rows.Count > 0 Then
                                objDrOperator = objDtOperator.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                
                scConnection.Close()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            
            #If LOGTHREADABORTS Then
            Trace.WriteLine(PcsFunctions.clsDebug.GetCallingFunction() & " caused " & exThreadAbort.ToString)
            #End If

            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOperator.GetDataRow: Error retrieving data from table ""Operator"": " & ex.Message, ex)
        End Try
        
        Return objDrOperator
    End Function
    
    ''' <summary>
    ''' Looks up an operator by code and returns Nothing when no row has that code.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal shtfldOperatorCode As Int16) As clsDrOperator
        Dim objDrOperator As clsDrOperator = Nothing
        
        Try
            Dim strSQL As String
            
            strSQL = "SELECT [fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge] FROM [Operator] WHERE [fldOperatorCode] = @fldOperatorCode"
            
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                
                Using cmdQuery As New SqlCommand(strSQL, scConnection)
                    cmdQuery.CommandTimeout = 30
                    ' AddWithValue infers SmallInt from the Int16 argument, the same type Update
                    ' declares explicitly.
                    cmdQuery.Parameters.AddWithValue("@fldOperatorCode", shtfldOperatorCode)
                    
                    Using daAdapter As New SqlDataAdapter(cmdQuery)
                        Using objDtOperator As New clsDtOperator()
                            daAdapter.Fill(objDtOperator)
                            If objDtOperator.Rows.Count > 0 Then
                                objDrOperator = objDtOperator.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                
                scConnection.Close()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            
            #If LOGTHREADABORTS Then
            Trace.WriteLine(PcsFunctions.clsDebug.GetCallingFunction() & " caused " & exThreadAbort.ToString)
            #End If

            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOperator.GetDataRow: Error retrieving data from table ""Operator"": " & ex.Message, ex)
        End Try
        
        Return objDrOperator
    End Function
    
    #End Region ' GetDataRow
    
    #Region "GetDataTable"
    
    ''' <summary>
    ''' Reads the whole Operator table. An empty table yields a clsDtOperator with no rows, not
    ''' Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsDtOperator
        Dim objDtOperator As clsDtOperator
        
        Try
            Dim strSQL As String
            
            strSQL = "SELECT [fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge] FROM [Operator]"
            
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                
                Using cmdQuery As New SqlCommand(strSQL, scConnection)
                    cmdQuery.CommandTimeout = 30
                    
                    Using daAdapter As New SqlDataAdapter(cmdQuery)
                        ' The table is created inside the Try and returned only on success, so the
                        ' caller owns it and disposes of it.
                        objDtOperator = New clsDtOperator()
                        daAdapter.Fill(objDtOperator)
                    End Using
                End Using
                
                scConnection.Close()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            
            #If LOGTHREADABORTS Then
            Trace.WriteLine(PcsFunctions.clsDebug.GetCallingFunction() & " caused " & exThreadAbort.ToString)
            #End If

            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOperator.GetDataTable: Error retrieving data from table ""Operator"": " & ex.Message, ex)
        End Try
        
        
        Return objDtOperator
    End Function
    
    ''' <summary>
    ''' Returns the whole table in the order given by strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtOperator
        Dim objDtOperator As clsDtOperator
        
        Try
            Dim strSQL As String
            
            ' ValidatedOrderBy runs while this string is built, so a rejected sort expression
            ' throws before any connection is opened.
            strSQL = "SELECT [fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge] FROM [Operator] ORDER BY " & ValidatedOrderBy(strOrderBy)
            
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                
                Using cmdQuery As New SqlCommand(strSQL, scConnection)
                    cmdQuery.CommandTimeout = 30
                    
                    Using daAdapter As New SqlDataAdapter(cmdQuery)
                        objDtOperator = New clsDtOperator()
                        daAdapter.Fill(objDtOperator)
                    End Using
                End Using
                
                scConnection.Close()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            
            #If LOGTHREADABORTS Then
            Trace.WriteLine(PcsFunctions.clsDebug.GetCallingFunction() & " caused " & exThreadAbort.ToString)
            #End If

            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOperator.GetDataTable: Error retrieving data from table ""Operator"": " & ex.Message, ex)
        End Try
        
        
        Return objDtOperator
    End Function
    
    ''' <summary>
    ''' Returns every row that matches all parameters by equality, ANDed together; passing no
    ''' parameters returns the whole table.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDtOperator
        Dim objDtOperator As clsDtOperator
        
        Try
            Dim strSQL As String
            Dim strWhere As New List(Of String)
            
            strSQL = "SELECT [fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge] FROM [Operator]"
            
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The name minus its @ must be a real Operator column, or SQL Server reports an
                ' invalid column name and the error comes back wrapped.
                strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next spParam
            
            If strWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If
            
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                
                Using cmdQuery As New SqlCommand(strSQL, scConnection)
                    cmdQuery.CommandTimeout = 30
                    cmdQuery.Parameters.AddRange(aspParams)
                    
                    Using daAdapter As New SqlDataAdapter(cmdQuery)
                        objDtOperator = New clsDtOperator()
                        daAdapter.Fill(objDtOperator)
                    End Using
                End Using
                
                scConnection.Close()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            
            #If LOGTHREADABORTS Then
            Trace.WriteLine(PcsFunctions.clsDebug.GetCallingFunction() & " caused " & exThreadAbort.ToString)
            #End If

            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOperator.GetDataTable: Error retrieving data from table ""Operator"": " & ex.Message, ex)
        End Try
        
        
        Return objDtOperator
    End Function
    
    ''' <summary>
    ''' Combines the equality filter with a sort. The sort is appended after the WHERE clause
    ''' because SQL requires ORDER BY to come last.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtOperator
        Dim objDtOperator As clsDtOperator
        
        Try
            Dim strSQL As String
            Dim strWhere As New List(Of String)
            
            strSQL = "SELECT [fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge] FROM [Operator]"
            
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next spParam
            
            If strWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If
            
            ' One parameter @fldOperatorActive with the sort "fldOperatorName" gives ... WHERE
            ' [fldOperatorActive] = @fldOperatorActive ORDER BY, followed by the validated sort
            ' text.
            strSQL = strSQL & " ORDER BY " & ValidatedOrderBy(strOrderBy)
            
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                
                Using cmdQuery As New SqlCommand(strSQL, scConnection)
                    cmdQuery.CommandTimeout = 30
                    cmdQuery.Parameters.AddRange(aspParams)
                    
                    Using daAdapter As New SqlDataAdapter(cmdQuery)
                        objDtOperator = New clsDtOperator()
                        daAdapter.Fill(objDtOperator)
                    End Using
                End Using
                
                scConnection.Close()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            
            #If LOGTHREADABORTS Then
            Trace.WriteLine(PcsFunctions.clsDebug.GetCallingFunction() & " caused " & exThreadAbort.ToString)
            #End If

            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOperator.GetDataTable: Error retrieving data from table ""Operator"": " & ex.Message, ex)
        End Try
        
        
        Return objDtOperator
    End Function
    
    ''' <summary>
    ''' Returns all matching rows, with LIKE for string values and = for other values, as in
    ''' GetDataRowLike.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDtOperator
        Dim objDtOperator As clsDtOperator
        
        Try
            Dim strSQL As String
            Dim strWhere As New List(Of String)
            
            strSQL = "SELECT [fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge] FROM [Operator]"
            
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Under LIKE, the characters %, _ and [ inside a string value act as wildcards, so
                ' a string value holding them matches more than its literal text.
                If TypeOf spParam.Value Is String Then
                    strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            
            If strWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If
            
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                
                Using cmdQuery As New SqlCommand(strSQL, scConnection)
                    cmdQuery.CommandTimeout = 30
                    cmdQuery.Parameters.AddRange(aspParams)
                    
                    Using daAdapter As New SqlDataAdapter(cmdQuery)
                        objDtOperator = New clsDtOperator()
                        daAdapter.Fill(objDtOperator)
                    End Using
                End Using
                
                scConnection.Close()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            
            #If LOGTHREADABORTS Then
            Trace.WriteLine(PcsFunctions.clsDebug.GetCallingFunction() & " caused " & exThreadAbort.ToString)
            #End If

            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOperator.GetDataTable: Error retrieving data from table ""Operator"": " & ex.Message, ex)
        End Try
        
        
        Return objDtOperator
    End Function
    
    ''' <summary>
    ''' Combines the LIKE filtering of GetDataTableLike with the validated sort of GetDataTableSort.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtOperator
        Dim objDtOperator As clsDtOperator
        
        Try
            Dim strSQL As String
            Dim strWhere As New List(Of String)
            
            strSQL = "SELECT [fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge] FROM [Operator]"
            
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            
            If strWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If
            
            ' Appended only after the WHERE text, which keeps ORDER BY as the last clause.
            strSQL = strSQL & " ORDER BY " & ValidatedOrderBy(strOrderBy)
            
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                
                Using cmdQuery As New SqlCommand(strSQL, scConnection)
                    cmdQuery.CommandTimeout = 30
                    cmdQuery.Parameters.AddRange(aspParams)
                    
                    Using daAdapter As New SqlDataAdapter(cmdQuery)
                        objDtOperator = New clsDtOperator()
                        daAdapter.Fill(objDtOperator)
                    End Using
                End Using
                
                scConnection.Close()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            
            #If LOGTHREADABORTS Then
            Trace.WriteLine(PcsFunctions.clsDebug.GetCallingFunction() & " caused " & exThreadAbort.ToString)
            #End If

            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOperator.GetDataTable: Error retrieving data from table ""Operator"": " & ex.Message, ex)
        End Try
        
        
        Return objDtOperator
    End Function
    
    ''' <summary>
    ''' Table form of the lookup by code, for callers that want a table rather than a single row. No
    ''' match gives an empty table.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal shtfldOperatorCode As Int16) As clsDtOperator
        Dim objDtOperator As clsDtOperator
        
        Try
            Dim strSQL As String
            
            strSQL = "SELECT [fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge] FROM [Operator] WHERE [fldOperatorCode] = @fldOperatorCode"
            
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                
                Using cmdQuery As New SqlCommand(strSQL, scConnection)
                    cmdQuery.CommandTimeout = 30
                    cmdQuery.Parameters.AddWithValue("@fldOperatorCode", shtfldOperatorCode)
                    
                    Using daAdapter As New SqlDataAdapter(cmdQuery)
                        objDtOperator = New clsDtOperator()
                        daAdapter.Fill(objDtOperator)
                    End Using
                End Using
                
                scConnection.Close()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            
            #If LOGTHREADABORTS Then
            Trace.WriteLine(PcsFunctions.clsDebug.GetCallingFunction() & " caused " & exThreadAbort.ToString)
            #End If

            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOperator.GetDataTable: Error retrieving data from table ""Operator"": " & ex.Message, ex)
        End Try
        
        
        Return objDtOperator
    End Function
    
    ''' <summary>
    ''' Sorts the rows found for one code. The sort expression is still checked even though the
    ''' filter is fixed.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal shtfldOperatorCode As Int16) As clsDtOperator
        Dim objDtOperator As clsDtOperator
        
        Try
            Dim strSQL As String
            
            strSQL = "SELECT [fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge] FROM [Operator] WHERE [fldOperatorCode] = @fldOperatorCode ORDER BY " & ValidatedOrderBy(strOrderBy)
            
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                
                Using cmdQuery As New SqlCommand(strSQL, scConnection)
                    cmdQuery.CommandTimeout = 30
                    cmdQuery.Parameters.AddWithValue("@fldOperatorCode", shtfldOperatorCode)
                    
                    Using daAdapter As New SqlDataAdapter(cmdQuery)
                        objDtOperator = New clsDtOperator()
                        daAdapter.Fill(objDtOperator)
                    End Using
                End Using
                
                scConnection.Close()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            
            #If LOGTHREADABORTS Then
            Trace.WriteLine(PcsFunctions.clsDebug.GetCallingFunction() & " caused " & exThreadAbort.ToString)
            #End If

            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOperator.GetDataTable: Error retrieving data from table ""Operator"": " & ex.Message, ex)
        End Try
        
        
        Return objDtOperator
    End Function
    
    #End Region ' GetDataTable
    
    #Region "GetDataSet"
    
    ''' <summary>
    ''' Fills a new clsDsOperator with the whole Operator table; the caller owns the returned set.
    ''' </summary>
    Friend Shared Function GetDataSet() As clsDsOperator
        Dim objDsOperator As clsDsOperator
        
        Try
            Dim strSQL As String
            
            strSQL = "SELECT [fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge] FROM [Operator]"
            
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                
                Using cmdQuery As New SqlCommand(strSQL, scConnection)
                    cmdQuery.CommandTimeout = 30
                    
                    Using daAdapter As New SqlDataAdapter(cmdQuery)
                        objDsOperator = New clsDsOperator()
                        ' The name "Operator" picks the table in the set that receives the rows:
                        ' Fill uses the set's table of that name and creates one if the set has
                        ' none.
                        daAdapter.Fill(objDsOperator, "Operator")
                    End Using
                End Using
                
                scConnection.Close()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            
            #If LOGTHREADABORTS Then
            Trace.WriteLine(PcsFunctions.clsDebug.GetCallingFunction() & " caused " & exThreadAbort.ToString)
            #End If

            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOperator.GetDataSet: Error retrieving data from table ""Operator"": " & ex.Message, ex)
        End Try
        
        
        Return objDsOperator
    End Function
    
    ''' <summary>
    ''' Data-set form of GetDataTableSort, returning the whole table in the validated order.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsOperator
        Dim objDsOperator As clsDsOperator
        
        Try
            Dim strSQL As String
            
            ' The sort text is concatenated into the SQL rather than bound as a parameter, which
            ' is why it passes through ValidatedOrderBy first.
            strSQL = "SELECT [fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge] FROM [Operator] ORDER BY " & ValidatedOrderBy(strOrderBy)
            
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                
                Using cmdQuery As New SqlCommand(strSQL, scConnection)
                    cmdQuery.CommandTimeout = 30
                    
                    Using daAdapter As New SqlDataAdapter(cmdQuery)
                        objDsOperator = New clsDsOperator()
                        daAdapter.Fill(objDsOperator, "Operator")
                    End Using
                End Using
                
                scConnection.Close()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            
            #If LOGTHREADABORTS Then
            Trace.WriteLine(PcsFunctions.clsDebug.GetCallingFunction() & " caused " & exThreadAbort.ToString)
            #End If

            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOperator.GetDataSet: Error retrieving data from table ""Operator"": " & ex.Message, ex)
        End Try
        
        
        ' Returned only after a successful Fill, since both Catch blocks throw.
        Return objDsOperator
    End Function
    
    #End Region ' GetDataSet
    
End Class
