Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbMSABoning

    ''' <summary>
    ''' Gets data from the MSABoning table.
    ''' </summary>
    ''' <param name="strOrderBy">Sort order (column names followed by ASC (ascending) or DESC (descending). E.g. Name DESC</param>
    ''' <param name="scConnection">SqlConnection: Connection to use e.g. SqlConnection</param>
    ''' <param name="stTransaction">SqlTransaction: The transaction to use. Specify Nothing if not called within a transaction.</param>
    ''' <returns>Strongly typed data table.</returns>
    ''' <remarks>Throws an exception if an error occurs.</remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                     ByVal scConnection As SqlConnection, _
                                     ByVal stTransaction As SqlTransaction) _
                                     As clsDtMSABoning
        ' Every method in this class reads the same twenty columns of MSABoning. They differ only
        ' in filtering, in sorting, and in whether rows land in a table or a data set. A column
        ' added to or renamed in the table has to be changed in every SELECT list here.
        Try

            ' strOrderBy is appended as is after ORDER BY, so it must be a valid sort list such as
            ' "fldMSABoningGroupNo ASC". An empty value leaves the rows unsorted; a malformed value
            ' makes the query fail, and the failure surfaces as the ApplicationException below.
            Dim strSQL As String = _
                "SELECT " & _
                "[fldMSABoningGroupID], " & _
                "[fldMSABoningGroupMCMin], " & _
                "[fldMSABoningGroupMCMax], " & _
                "[fldMSABoningGroupPHMin], " & _
                "[fldMSABoningGroupPHMax], " & _
                "[fldMSABoningGroupRFTMin], " & _
                "[fldMSABoningGroupRFTMax], " & _
                "[fldMSABoningGroupOSSMin], " & _
                "[fldMSABoningGroupOSSMax], " & _
                "[fldMSABoningGroupMinWeight], " & _
                "[fldMSABoningGroupMaxWeight], " & _
                "[fldMSABoningGroupEMAMin], " & _
                "[fldMSABoningGroupEMAMAx], " & _
                "[fldMSABoningGroupEQSRef], " & _
                "[fldMSABoningGroupDescription], " & _
                "[fldMSABoningGroupLoinTempMin], " & _
                "[fldMSABoningGroupLoinTempMax], " & _
                "[fldMSABoningGroupActive], " & _
                "[fldMSABoningGroupNo], " & _
                "[fldMSABoningGroupBrand] " & _
                "FROM [MSABoning] " & _
                "ORDER BY " & OrderByTerm(strOrderBy)

            ' Both the connection and the transaction are given to the command. When the
            ' connection has a pending transaction, SqlClient refuses to run a command whose
            ' Transaction is not that one. Callers inside a transaction must pass it; otherwise
            ' Nothing is accepted.
            Using scCommand As New SqlCommand(strSQL, _
                Connection:=scConnection, _
                Transaction:=stTransaction)

                ' Thirty seconds, the same as the SqlCommand default. A query running longer
                ' raises a SqlException, which is wrapped below.
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dt As New clsDtMSABoning
                    ' Fill opens the connection if it is closed and closes it again afterwards; an
                    ' already open connection is left open. Result columns are matched to the
                    ' typed table's columns by name, and a selected column the table lacks is
                    ' added to it. The SELECT names should therefore match clsDtMSABoning. No rows
                    ' gives an empty table, never Nothing.
                    sdaAdapter.Fill(dt)
                    ' Returning from inside the Using blocks still disposes the adapter and the
                    ' command. The filled table does not depend on either.
                    Return dt
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            ' The abort is rethrown unchanged so that the handler below does not wrap it as an
            ' ApplicationException.
            Throw

        Catch Ex As System.Exception
            ' Every other failure, SQL errors and timeouts included, is wrapped with the table
            ' name and the original message. The original exception is kept as InnerException.
            Throw New System.ApplicationException( _
                "clsDbMSABoning.GetDataTable: " & _
                "Error retrieving data from table ""MSABoning"": " & Ex.Message, _
                Ex)

        End Try

    End Function

    ''' <summary>
    ''' Gets data from the MSABoning table.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection: Connection to use e.g. SqlConnection</param>
    ''' <param name="stTransaction">SqlTransaction: The transaction to use. Specify Nothing if not called within a transaction.</param>
    ''' <param name="aspParams">One or more SqlParameter objects (parameter name, value) to use in the WHERE clause</param>
    ''' <returns>Strongly typed data table.</returns>
    ''' <remarks>Throws an exception if an error occurs.  Note that there needs to be one parameter and value for every parameter in the WHERE clause.</remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                                     ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) _
                                     As clsDtMSABoning
        Try

            Dim strSQL As String = "SELECT " & _
                "[fldMSABoningGroupID], " & _
                "[fldMSABoningGroupMCMin], " & _
                "[fldMSABoningGroupMCMax], " & _
                "[fldMSABoningGroupPHMin], " & _
                "[fldMSABoningGroupPHMax], " & _
                "[fldMSABoningGroupRFTMin], " & _
                "[fldMSABoningGroupRFTMax], " & _
                "[fldMSABoningGroupOSSMin], " & _
                "[fldMSABoningGroupOSSMax], " & _
                "[fldMSABoningGroupMinWeight], " & _
                "[fldMSABoningGroupMaxWeight], " & _
                "[fldMSABoningGroupEMAMin], " & _
                "[fldMSABoningGroupEMAMAx], " & _
                "[fldMSABoningGroupEQSRef], " & _
                "[fldMSABoningGroupDescription], " & _
                "[fldMSABoningGroupLoinTempMin], " & _
                "[fldMSABoningGroupLoinTempMax], " & _
                "[fldMSABoningGroupActive], " & _
                "[fldMSABoningGroupNo], " & _
                "[fldMSABoningGroupBrand] " & _
                "FROM [MSABoning]"

            ' Each parameter name doubles as its column name. A parameter "@fldMSABoningGroupNo"
            ' gives "[fldMSABoningGroupNo] = @fldMSABoningGroupNo". Adding
            ' "@fldMSABoningGroupActive" gives "... = @fldMSABoningGroupNo AND
            ' [fldMSABoningGroupActive] = @fldMSABoningGroupActive". Every condition is joined by
            ' AND, so a row must match all of them.
            Dim aList As New System.Collections.Generic.List(Of String)
            For Each x As SqlParameter In aspParams

                ' Without the leading '@' the name would be read by SQL Server as a column, not a
                ' parameter. This throw sits inside the Try, so the caller gets it wrapped by the
                ' handler at the end of the method. A Nothing element in aspParams fails here with
                ' a NullReferenceException, which is wrapped the same way.
                If x.ParameterName.StartsWith("@") = False Then _
                    Throw New System.ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & x.ParameterName)
                ' Trim removes every '@' from both ends of the name, leaving the bare column name
                ' inside the brackets.
                aList.Add("[" & x.ParameterName.Trim(New Char() {"@"c}) & "] = " & x.ParameterName)
            Next
            ' With no parameters, no WHERE clause is added and every row in the table is returned.
            If aList.Count > 0 Then
                strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, _
                Connection:=scConnection, _
                Transaction:=stTransaction)

                scCommand.CommandTimeout = 30
                ' The placeholders written above and the parameters added here come from the same
                ' array, so they match one for one in name and count.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dt As New clsDtMSABoning
                    sdaAdapter.Fill(dt)
                    Return dt
                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw

        Catch Ex As System.Exception
            Throw New System.ApplicationException( _
                 "clsDbMSABoning.GetDataTable: " & _
                 "Error retrieving data from table ""MSABoning"": " & Ex.Message, _
                 Ex)

        End Try

    End Function

    ''' <summary>
    ''' Gets data from the MSABoning table.
    ''' </summary>
    ''' <param name="strOrderBy">Sort order (column names followed by ASC (ascending) or DESC (descending). E.g. Name DESC</param>
    ''' <param name="scConnection">SqlConnection: Connection to use e.g. SqlConnection</param>
    ''' <param name="stTransaction">SqlTransaction: The transaction to use. Specify Nothing if not called within a transaction.</param>
    ''' <param name="aspParams">One or more SqlParameter objects (parameter name, value) to use in the WHERE clause</param>
    ''' <returns>Strongly typed data table.</returns>
    ''' <remarks>Throws an exception if an error occurs.  Note that there needs to be one parameter and value for every parameter in the WHERE clause.</remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                     ByVal scConnection As SqlConnection, _
                                     ByVal stTransaction As SqlTransaction, _
                                     ByVal ParamArray aspParams() As SqlParameter) _
                                     As clsDtMSABoning
        Try

            Dim strSQL As String = "SELECT " & _
                "[fldMSABoningGroupID], " & _
                "[fldMSABoningGroupMCMin], " & _
                "[fldMSABoningGroupMCMax], " & _
                "[fldMSABoningGroupPHMin], " & _
                "[fldMSABoningGroupPHMax], " & _
                "[fldMSABoningGroupRFTMin], " & _
                "[fldMSABoningGroupRFTMax], " & _
                "[fldMSABoningGroupOSSMin], " & _
                "[fldMSABoningGroupOSSMax], " & _
                "[fldMSABoningGroupMinWeight], " & _
                "[fldMSABoningGroupMaxWeight], " & _
                "[fldMSABoningGroupEMAMin], " & _
                "[fldMSABoningGroupEMAMAx], " & _
                "[fldMSABoningGroupEQSRef], " & _
                "[fldMSABoningGroupDescription], " & _
                "[fldMSABoningGroupLoinTempMin], " & _
                "[fldMSABoningGroupLoinTempMax], " & _
                "[fldMSABoningGroupActive], " & _
                "[fldMSABoningGroupNo], " & _
                 "[fldMSABoningGroupBrand] " & _
               "FROM [MSABoning]"

            ' The WHERE clause is built the same way as in the unsorted parameter overload of
            ' GetDataTable.
            Dim aList As New System.Collections.Generic.List(Of String)
            For Each x As SqlParameter In aspParams

                If x.ParameterName.StartsWith("@") = False Then _
                    Throw New System.ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & x.ParameterName)
                aList.Add("[" & x.ParameterName.Trim(New Char() {"@"c}) & "] = " & x.ParameterName)
            Next
            If aList.Count > 0 Then
                strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If

            ' SQL Server requires ORDER BY after WHERE, so the sort is appended only once the
            ' filter is complete.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, _
                Connection:=scConnection, _
                Transaction:=stTransaction)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dt As New clsDtMSABoning
                    sdaAdapter.Fill(dt)
                    Return dt
                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw

        Catch Ex As System.Exception
            Throw New System.ApplicationException( _
                 "clsDbMSABoning.GetDataTable: " & _
                 "Error retrieving data from table ""MSABoning"": " & Ex.Message, _
                 Ex)

        End Try

    End Function

    ''' <summary>
    ''' Gets data from the MSABoning table.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection: Connection to use e.g. SqlConnection</param>
    ''' <param name="stTransaction">SqlTransaction: The transaction to use. Specify Nothing if not called within a transaction.</param>
    ''' <param name="aspParams">One or more SqlParameter objects (parameter name, value) to use in the WHERE clause</param>
    ''' <returns>Strongly typed data table.</returns>
    ''' <remarks>Throws an exception if an error occurs.  Note that there needs to be one parameter and value for every parameter in the WHERE clause.
    ''' LIKE is used for any strings.
    ''' </remarks>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, _
                                             ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) _
                                             As clsDtMSABoning
        Try

            Dim strSQL As String = "SELECT " & _
                "[fldMSABoningGroupID], " & _
                "[fldMSABoningGroupMCMin], " & _
                "[fldMSABoningGroupMCMax], " & _
                "[fldMSABoningGroupPHMin], " & _
                "[fldMSABoningGroupPHMax], " & _
                "[fldMSABoningGroupRFTMin], " & _
                "[fldMSABoningGroupRFTMax], " & _
                "[fldMSABoningGroupOSSMin], " & _
                "[fldMSABoningGroupOSSMax], " & _
                "[fldMSABoningGroupMinWeight], " & _
                "[fldMSABoningGroupMaxWeight], " & _
                "[fldMSABoningGroupEMAMin], " & _
                "[fldMSABoningGroupEMAMAx], " & _
                "[fldMSABoningGroupEQSRef], " & _
                "[fldMSABoningGroupDescription], " & _
                "[fldMSABoningGroupLoinTempMin], " & _
                "[fldMSABoningGroupLoinTempMax], " & _
                "[fldMSABoningGroupActive], " & _
                "[fldMSABoningGroupNo], " & _
                  "[fldMSABoningGroupBrand] " & _
                "FROM [MSABoning]"

            Dim aList As New System.Collections.Generic.List(Of String)
            ' The '@' check and the name-to-column rule are the same as in GetDataTable. Only the
            ' comparison operator differs.
            For Each x As SqlParameter In aspParams

                If x.ParameterName.StartsWith("@") = False Then _
                    Throw New System.ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & x.ParameterName)
                ' The choice between LIKE and = depends on the runtime type of Value, not on the
                ' parameter's SqlDbType. A string value such as "Grade%" matches by pattern, with
                ' % and _ as wildcards. A string without wildcards matches that text only.
                ' Numbers, booleans and DBNull use =.
                If TypeOf x.Value Is String Then
                    aList.Add("[" & x.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & x.ParameterName)
                Else
                    ' DBNull.Value is not a String, so it lands here. Under SQL Server's default
                    ' ANSI_NULLS setting, "= NULL" matches no rows.
                    aList.Add("[" & x.ParameterName.Trim(New Char() {"@"c}) & "] = " & x.ParameterName)
                End If
            Next
            If aList.Count > 0 Then
                strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, _
                Connection:=scConnection, _
                Transaction:=stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dt As New clsDtMSABoning
                    sdaAdapter.Fill(dt)
                    Return dt
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw

        Catch Ex As System.Exception
            Throw New System.ApplicationException( _
              "clsDbMSABoning.GetDataTable: " & _
              "Error retrieving data from table ""MSABoning"": " & Ex.Message, _
              Ex)
        End Try

    End Function

    ''' <summary>
    ''' Gets data from the MSABoning table.
    ''' </summary>
    ''' <param name="strOrderBy">Sort order (column names followed by ASC (ascending) or DESC (descending). E.g. Name DESC</param>
    ''' <param name="scConnection">SqlConnection: Connection to use e.g. SqlConnection</param>
    ''' <param name="stTransaction">SqlTransaction: The transaction to use. Specify Nothing if not called within a transaction.</param>
    ''' <param name="aspParams">One or more SqlParameter objects (parameter name, value) to use in the WHERE clause</param>
    ''' <returns>Strongly typed data table.</returns>
    ''' <remarks>Throws an exception if an error occurs.  Note that there needs to be one parameter and value for every parameter in the WHERE clause.
    ''' LIKE is used for any strings.
    ''' </remarks>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
                                             ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) _
                                             As clsDtMSABoning
        Try

            Dim strSQL As String = "SELECT " & _
                "[fldMSABoningGroupID], " & _
                "[fldMSABoningGroupMCMin], " & _
                "[fldMSABoningGroupMCMax], " & _
                "[fldMSABoningGroupPHMin], " & _
                "[fldMSABoningGroupPHMax], " & _
                "[fldMSABoningGroupRFTMin], " & _
                "[fldMSABoningGroupRFTMax], " & _
                "[fldMSABoningGroupOSSMin], " & _
                "[fldMSABoningGroupOSSMax], " & _
                "[fldMSABoningGroupMinWeight], " & _
                "[fldMSABoningGroupMaxWeight], " & _
                "[fldMSABoningGroupEMAMin], " & _
                "[fldMSABoningGroupEMAMAx], " & _
                "[fldMSABoningGroupEQSRef], " & _
                "[fldMSABoningGroupDescription], " & _
                "[fldMSABoningGroupLoinTempMin], " & _
                "[fldMSABoningGroupLoinTempMax], " & _
                "[fldMSABoningGroupActive], " & _
                "[fldMSABoningGroupNo], " & _
                      "[fldMSABoningGroupBrand] " & _
                "FROM [MSABoning]"

            Dim aList As New System.Collections.Generic.List(Of String)
            For Each x As SqlParameter In aspParams

                If x.ParameterName.StartsWith("@") = False Then _
                    Throw New System.ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & x.ParameterName)
                ' This uses the same LIKE rule as GetDataTableLike: string values match by
                ' pattern, and all other values match by equality.
                If TypeOf x.Value Is String Then
                    aList.Add("[" & x.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & x.ParameterName)
                Else
                    aList.Add("[" & x.ParameterName.Trim(New Char() {"@"c}) & "] = " & x.ParameterName)
                End If
            Next
            If aList.Count > 0 Then
                strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If
            ' The sort is appended after the filter, since ORDER BY has to come last.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, _
                Connection:=scConnection, _
                Transaction:=stTransaction)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dt As New clsDtMSABoning
                    sdaAdapter.Fill(dt)
                    Return dt
                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw

        Catch Ex As System.Exception
            Throw New System.ApplicationException( _
              "clsDbMSABoning.GetDataTable: " & _
              "Error retrieving data from table ""MSABoning"": " & Ex.Message, _
              Ex)
        End Try

    End Function

    ''' <summary>
    ''' Gets data from the MSABoning table.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection: Connection to use e.g. SqlConnection</param>
    ''' <param name="stTransaction">SqlTransaction: The transaction to use. Specify Nothing if not called within a transaction.</param>
    ''' <param name="intfldMSABoningGroupID">Int32: Value to match.</param>
    ''' <returns>Strongly typed data table.</returns>
    ''' <remarks>Throws an exception if an error occurs.</remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                                     ByVal stTransaction As SqlTransaction, _
                                     ByVal intfldMSABoningGroupID As Int32) _
                                     As clsDtMSABoning
        ' Returns only rows whose fldMSABoningGroupID equals the given value. No match gives an
        ' empty table.
        Try
            Dim strSQL As String = "SELECT " & _
                "[fldMSABoningGroupID], " & _
                "[fldMSABoningGroupMCMin], " & _
                "[fldMSABoningGroupMCMax], " & _
                "[fldMSABoningGroupPHMin], " & _
                "[fldMSABoningGroupPHMax], " & _
                "[fldMSABoningGroupRFTMin], " & _
                "[fldMSABoningGroupRFTMax], " & _
                "[fldMSABoningGroupOSSMin], " & _
                "[fldMSABoningGroupOSSMax], " & _
                "[fldMSABoningGroupMinWeight], " & _
                "[fldMSABoningGroupMaxWeight], " & _
                "[fldMSABoningGroupEMAMin], " & _
                "[fldMSABoningGroupEMAMAx], " & _
                "[fldMSABoningGroupEQSRef], " & _
                "[fldMSABoningGroupDescription], " & _
                "[fldMSABoningGroupLoinTempMin], " & _
                "[fldMSABoningGroupLoinTempMax], " & _
                "[fldMSABoningGroupActive], " & _
                "[fldMSABoningGroupNo], " & _
                  "[fldMSABoningGroupBrand] " & _
                "FROM [MSABoning] " & _
                "WHERE [fldMSABoningGroupID] = @fldMSABoningGroupID"

            Using scCommand As New SqlCommand(strSQL, _
                Connection:=scConnection, _
                Transaction:=stTransaction)

                scCommand.CommandTimeout = 30
                ' AddWithValue infers SqlDbType.Int from the Int32 argument. The name must match
                ' the placeholder in the WHERE text above.
                scCommand.Parameters.AddWithValue("@fldMSABoningGroupID", intfldMSABoningGroupID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dt As New clsDtMSABoning
                    sdaAdapter.Fill(dt)
                    Return dt
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw

        Catch Ex As System.Exception
            Throw New System.ApplicationException( _
                 "clsDbMSABoning.GetDataTable: " & _
                 "Error retrieving data from table ""MSABoning"": " & Ex.Message, _
                 Ex)
        End Try

    End Function

    ''' <summary>
    ''' Gets data from the MSABoning table.
    ''' </summary>
    ''' <param name="strOrderBy">Sort order (column names followed by ASC (ascending) or DESC (descending). E.g. Name DESC</param>
    ''' <param name="scConnection">SqlConnection: Connection to use e.g. SqlConnection</param>
    ''' <param name="stTransaction">SqlTransaction: The transaction to use. Specify Nothing if not called within a transaction.</param>
    ''' <param name="intfldMSABoningGroupID">Int32: Value to match.</param>
    ''' <returns>Strongly typed data table.</returns>
    ''' <remarks>Throws an exception if an error occurs.</remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                     ByVal scConnection As SqlConnection, _
                                     ByVal stTransaction As SqlTransaction, _
                                     ByVal intfldMSABoningGroupID As Int32) _
                                     As clsDtMSABoning
        Try
            ' This uses the same filter as the ID overload of GetDataTable, with ORDER BY placed
            ' after the WHERE clause.
            Dim strSQL As String = "SELECT " & _
                "[fldMSABoningGroupID], " & _
                "[fldMSABoningGroupMCMin], " & _
                "[fldMSABoningGroupMCMax], " & _
                "[fldMSABoningGroupPHMin], " & _
                "[fldMSABoningGroupPHMax], " & _
                "[fldMSABoningGroupRFTMin], " & _
                "[fldMSABoningGroupRFTMax], " & _
                "[fldMSABoningGroupOSSMin], " & _
                "[fldMSABoningGroupOSSMax], " & _
                "[fldMSABoningGroupMinWeight], " & _
                "[fldMSABoningGroupMaxWeight], " & _
                "[fldMSABoningGroupEMAMin], " & _
                "[fldMSABoningGroupEMAMAx], " & _
                "[fldMSABoningGroupEQSRef], " & _
                "[fldMSABoningGroupDescription], " & _
                "[fldMSABoningGroupLoinTempMin], " & _
                "[fldMSABoningGroupLoinTempMax], " & _
                "[fldMSABoningGroupActive], " & _
                "[fldMSABoningGroupNo], " & _
                "[fldMSABoningGroupBrand] " & _
                "FROM [MSABoning] " & _
                "WHERE [fldMSABoningGroupID] = @fldMSABoningGroupID " & _
                "ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, _
                Connection:=scConnection, _
                Transaction:=stTransaction)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldMSABoningGroupID", intfldMSABoningGroupID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dt As New clsDtMSABoning
                    sdaAdapter.Fill(dt)
                    Return dt
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw

        Catch Ex As System.Exception
            Throw New System.ApplicationException( _
                 "clsDbMSABoning.GetDataTable: " & _
                 "Error retrieving data from table ""MSABoning"": " & Ex.Message, _
                 Ex)
        End Try

    End Function
    ''' <summary>
    ''' Returns a strongly-typed DataSet for the MSABoning object.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection: Connection to use e.g. SqlConnection</param>
    ''' <param name="stTransaction">SqlTransaction: The transaction to use. Specify Nothing if not called within a transaction.</param>
    ''' <returns>Typed data set</returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                     ByVal stTransaction As SqlTransaction) _
                                     As clsDsMSABoning
        Try

            Dim strSQL As String = "SELECT " & _
                "[fldMSABoningGroupID], " & _
                "[fldMSABoningGroupMCMin], " & _
                "[fldMSABoningGroupMCMax], " & _
                "[fldMSABoningGroupPHMin], " & _
                "[fldMSABoningGroupPHMax], " & _
                "[fldMSABoningGroupRFTMin], " & _
                "[fldMSABoningGroupRFTMax], " & _
                "[fldMSABoningGroupOSSMin], " & _
                "[fldMSABoningGroupOSSMax], " & _
                "[fldMSABoningGroupMinWeight], " & _
                "[fldMSABoningGroupMaxWeight], " & _
                "[fldMSABoningGroupEMAMin], " & _
                "[fldMSABoningGroupEMAMAx], " & _
                "[fldMSABoningGroupEQSRef], " & _
                "[fldMSABoningGroupDescription], " & _
                "[fldMSABoningGroupLoinTempMin], " & _
                "[fldMSABoningGroupLoinTempMax], " & _
                "[fldMSABoningGroupActive], " & _
                "[fldMSABoningGroupNo], " & _
                 "[fldMSABoningGroupBrand] " & _
                "FROM [MSABoning]"

            Using scCommand As New SqlCommand(strSQL, _
                Connection:=scConnection, _
                Transaction:=stTransaction)

                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim ds As New clsDsMSABoning
                    ' Rows go into the data set's table named "MSABoning". If clsDsMSABoning has
                    ' no table by that name, Fill creates a new untyped table instead of filling
                    ' the typed one. The name here must therefore match the typed table's name.
                    sdaAdapter.Fill(ds, "MSABoning")
                    Return ds
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw

        Catch Ex As System.Exception
            Throw New System.ApplicationException( _
                "clsDbMSABoning.GetDataSet: " & _
                "Error retrieving data from table ""MSABoning"": " & Ex.Message, _
                Ex)

        End Try

    End Function

    ''' <summary>
    ''' Returns a DataSet containing records in the MSABoning table.
    ''' </summary>
    ''' <param name="strOrderBy">Sort order (column names followed by ASC (ascending) or DESC (descending). E.g. Name DESC</param>
    ''' <param name="scConnection">SqlConnection: Connection to use e.g. SqlConnection</param>
    ''' <param name="stTransaction">SqlTransaction: The transaction to use. Specify Nothing if not called within a transaction.</param>
    ''' <returns>Typed data set</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlConnection, _
                                          ByVal stTransaction As SqlTransaction) _
                                          As clsDsMSABoning
        Try

            Dim strSQL As String = "SELECT " & _
                "[fldMSABoningGroupID], " & _
                "[fldMSABoningGroupMCMin], " & _
                "[fldMSABoningGroupMCMax], " & _
                "[fldMSABoningGroupPHMin], " & _
                "[fldMSABoningGroupPHMax], " & _
                "[fldMSABoningGroupRFTMin], " & _
                "[fldMSABoningGroupRFTMax], " & _
                "[fldMSABoningGroupOSSMin], " & _
                "[fldMSABoningGroupOSSMax], " & _
                "[fldMSABoningGroupMinWeight], " & _
                "[fldMSABoningGroupMaxWeight], " & _
                "[fldMSABoningGroupEMAMin], " & _
                "[fldMSABoningGroupEMAMAx], " & _
                "[fldMSABoningGroupEQSRef], " & _
                "[fldMSABoningGroupDescription], " & _
                "[fldMSABoningGroupLoinTempMin], " & _
                "[fldMSABoningGroupLoinTempMax], " & _
                "[fldMSABoningGroupActive], " & _
                "[fldMSABoningGroupNo], " & _
                "[fldMSABoningGroupBrand] " & _
                "FROM [MSABoning] " & _
                "ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, _
                Connection:=scConnection, _
                Transaction:=stTransaction)

                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim ds As New clsDsMSABoning
                    ' The same table name rule as in GetDataSet applies: the name must match the
                    ' typed table in clsDsMSABoning.
                    sdaAdapter.Fill(ds, "MSABoning")
                    Return ds
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw

        Catch Ex As System.Exception
            Throw New System.ApplicationException( _
              "clsDbMSABoning.GetDataSet: " & _
              "Error retrieving data from table ""MSABoning"": " & Ex.Message, _
              Ex)
        End Try

    End Function


    ''' <summary>
    ''' Returns a DataSet containing records from the MSABoning table.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection: Connection to use e.g. SqlConnection</param>
    ''' <param name="stTransaction">SqlTransaction: The transaction to use. Specify Nothing if not called within a transaction.</param>
    ''' <param name="aspParams">One or more SqlParameter objects (parameter name, value) to use in the WHERE clause</param>
    ''' <returns>Typed data set</returns>
    ''' <remarks>Throws an exception if an error occurs.  Note that there needs to be one parameter and value for every parameter in the WHERE clause.</remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                     ByVal stTransaction As SqlTransaction, _
                                     ByVal ParamArray aspParams() As SqlParameter) _
                                     As clsDsMSABoning
        Try

            Dim strSQL As String = "SELECT " & _
                "[fldMSABoningGroupID], " & _
                "[fldMSABoningGroupMCMin], " & _
                "[fldMSABoningGroupMCMax], " & _
                "[fldMSABoningGroupPHMin], " & _
                "[fldMSABoningGroupPHMax], " & _
                "[fldMSABoningGroupRFTMin], " & _
                "[fldMSABoningGroupRFTMax], " & _
                "[fldMSABoningGroupOSSMin], " & _
                "[fldMSABoningGroupOSSMax], " & _
                "[fldMSABoningGroupMinWeight], " & _
                "[fldMSABoningGroupMaxWeight], " & _
                "[fldMSABoningGroupEMAMin], " & _
                "[fldMSABoningGroupEMAMAx], " & _
                "[fldMSABoningGroupEQSRef], " & _
                "[fldMSABoningGroupDescription], " & _
                "[fldMSABoningGroupLoinTempMin], " & _
                "[fldMSABoningGroupLoinTempMax], " & _
                "[fldMSABoningGroupActive], " & _
                "[fldMSABoningGroupNo], " & _
                "[fldMSABoningGroupBrand] " & _
                 "FROM [MSABoning]"

            ' The WHERE clause is built as in GetDataTable. With no parameters, every row is
            ' returned.
            Dim aList As New System.Collections.Generic.List(Of String)
            For Each x As SqlParameter In aspParams

                If x.ParameterName.StartsWith("@") = False Then _
                    Throw New System.ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & x.ParameterName)
                aList.Add("[" & x.ParameterName.Trim(New Char() {"@"c}) & "] = " & x.ParameterName)
            Next
            If aList.Count > 0 Then
                strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, _
                Connection:=scConnection, _
                Transaction:=stTransaction)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim ds As New clsDsMSABoning
                    ' The rows go into the "MSABoning" table of the typed data set, as in
                    ' GetDataSet.
                    sdaAdapter.Fill(ds, "MSABoning")
                    Return ds
                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw

        Catch Ex As System.Exception
            Throw New System.ApplicationException( _
                 "clsDbMSABoning.GetDataSet: " & _
                 "Error retrieving data from table ""MSABoning"": " & Ex.Message, _
                 Ex)

        End Try

    End Function

    ''' <summary>
    ''' Returns a DataSet containing records in the MSABoning table.
    ''' </summary>
    ''' <param name="strOrderBy">Sort order (column names followed by ASC (ascending) or DESC (descending). E.g. Name DESC</param>
    ''' <param name="scConnection">SqlConnection: Connection to use e.g. SqlConnection</param>
    ''' <param name="stTransaction">SqlTransaction: The transaction to use. Specify Nothing if not called within a transaction.</param>
    ''' <param name="aspParams">One or more SqlParameter objects (parameter name, value) to use in the WHERE clause</param>
    ''' <returns>Typed data set</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlConnection, _
                                          ByVal stTransaction As SqlTransaction, _
                                          ByVal ParamArray aspParams() As SqlParameter) _
                                          As clsDsMSABoning
        Try

            Dim strSQL As String = "SELECT " & _
                "[fldMSABoningGroupID], " & _
                "[fldMSABoningGroupMCMin], " & _
                "[fldMSABoningGroupMCMax], " & _
                "[fldMSABoningGroupPHMin], " & _
                "[fldMSABoningGroupPHMax], " & _
                "[fldMSABoningGroupRFTMin], " & _
                "[fldMSABoningGroupRFTMax], " & _
                "[fldMSABoningGroupOSSMin], " & _
                "[fldMSABoningGroupOSSMax], " & _
                "[fldMSABoningGroupMinWeight], " & _
                "[fldMSABoningGroupMaxWeight], " & _
                "[fldMSABoningGroupEMAMin], " & _
                "[fldMSABoningGroupEMAMAx], " & _
                "[fldMSABoningGroupEQSRef], " & _
                "[fldMSABoningGroupDescription], " & _
                "[fldMSABoningGroupLoinTempMin], " & _
                "[fldMSABoningGroupLoinTempMax], " & _
                "[fldMSABoningGroupActive], " & _
                "[fldMSABoningGroupNo], " & _
                "[fldMSABoningGroupBrand] " & _
                "FROM [MSABoning]"

            Dim aList As New System.Collections.Generic.List(Of String)
            For Each x As SqlParameter In aspParams

                If x.ParameterName.StartsWith("@") = False Then _
                    Throw New System.ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & x.ParameterName)
                aList.Add("[" & x.ParameterName.Trim(New Char() {"@"c}) & "] = " & x.ParameterName)
            Next
            If aList.Count > 0 Then
                strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If
            ' The sort follows the WHERE clause, as SQL Server requires.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, _
                Connection:=scConnection, _
                Transaction:=stTransaction)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim ds As New clsDsMSABoning
                    sdaAdapter.Fill(ds, "MSABoning")
                    Return ds
                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw

        Catch Ex As System.Exception
            Throw New System.ApplicationException( _
                 "clsDbMSABoning.GetDataSet: " & _
                 "Error retrieving data from table ""MSABoning"": " & Ex.Message, _
                 Ex)

        End Try

    End Function

End Class
