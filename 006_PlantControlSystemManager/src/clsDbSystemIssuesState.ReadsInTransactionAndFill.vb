Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbSystemIssuesState
    ''' <summary>
    ''' Gets a SystemIssuesStateDataTable object filled with records from the SystemIssuesState table.
    ''' </summary>
    ''' <param name="scConnection">The connection to be used when retrieving the data.</param>
    ''' <param name="stTransaction"></param>
    ''' <param name="aspParams">A list of SqlParameter objects to be used when filtering the data. If more than one SqlParameter object is present in the array, the logic 'AND' will be applied to them; the logic 'OR' cannot be used in this situation.</param>
    ''' <returns>A SystemIssuesStateDataTable object filled with records from the SystemIssuesState table.</returns>
    ''' <remarks>This method uses the N-Tier approach to retrieving data from the database. If no record could be found for the given parameters then an empty SystemIssuesStateDataTable object is returned.</remarks>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtSystemIssuesState

        ' The whole body sits inside the Try, so the '@' check and every database error leave this
        ' method as an ApplicationException built by the general Catch.
        Try

            '*** Declare local variables...
            Dim strSelectCommandText As String
            Dim aspParam As SqlParameter
            Dim aslWheres As New Generic.List(Of String)

            '*** Set the SELECT command text...
            strSelectCommandText = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] FROM [SystemIssuesState]"

            '*** Build the WHERE section of the SQL SELECT statement based on 
            '*** the parameters that've been passed in...
            For Each aspParam In aspParams
                ' The column name comes from the parameter name, so each name must be "@" followed
                ' by a column of SystemIssuesState. A name for an unknown column passes this check
                ' and only fails when SQL Server parses the statement during Fill. Passing Nothing
                ' as the array, or a Nothing element, raises NullReferenceException here, which is
                ' wrapped by the general Catch.
                If Not aspParam.ParameterName.StartsWith("@") Then
                    ' This exception is thrown inside the Try, so the general Catch below wraps
                    ' it. Callers get it as the InnerException of a second ApplicationException,
                    ' with its text appended to that message.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    ' String values are matched with LIKE, so % and _ in the value act as
                    ' wildcards and a literal one must be bracketed, as in "[%]". A Value left as
                    ' Nothing is not a String and takes the '=' branch.
                    If TypeOf (aspParam.Value) Is String Then
                        ' Trim removes '@' from both ends of the name. For example
                        ' "@fldSystemIssuesStateDescription" with value "Open%" gives
                        ' "[fldSystemIssuesStateDescription] LIKE
                        ' @fldSystemIssuesStateDescription", which matches descriptions beginning
                        ' with "Open".
                        aslWheres.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & aspParam.ParameterName)
                    Else
                        ' For example "@fldSystemIssuesStateActive" with value True gives
                        ' "[fldSystemIssuesStateActive] = @fldSystemIssuesStateActive".
                        aslWheres.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"}) & "] = " & aspParam.ParameterName)
                    End If

                End If
            Next aspParam

            '*** Check if a WHERE clause needs to be added...
            If aslWheres.Count > 0 Then
                ' All conditions are joined with AND. With no parameters no WHERE is added, and
                ' every row of the table is returned.
                strSelectCommandText &= " WHERE " & Join(aslWheres.ToArray, " AND ")
            End If

            '*** Set up the command and adapter objects for retrieving the data...
            Using cmdToExecute As SqlCommand = New SqlCommand(strSelectCommandText, scConnection, stTransaction)
                ' The timeout is in seconds. A query that runs longer raises a SqlException, which
                ' is wrapped like any other failure.
                cmdToExecute.CommandTimeout = 30
                ' The caller's own SqlParameter objects are added, so their names match the
                ' placeholders built above. A parameter already held by one SqlParameterCollection
                ' is rejected by another, so the same instances cannot be passed to a later call.
                cmdToExecute.Parameters.AddRange(aspParams)
                Using adapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    '*** Create and fill the returning data table...
                    GetDataTableLike = New clsDtSystemIssuesState()
                    ' Fill opens scConnection if it is closed and closes it again afterwards; a
                    ' connection that was already open is left open. stTransaction must belong to
                    ' scConnection, and may be Nothing only when that connection has no pending
                    ' transaction. No matching rows leaves the new table empty rather than
                    ' Nothing.
                    adapter.Fill(GetDataTableLike)

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' An abort is rethrown unchanged so it reaches callers as itself, instead of being
            ' wrapped in ApplicationException by the next Catch.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException and its message is appended, so SQL
            ' Server error details stay available to callers.
            Throw New ApplicationException("clsDbSystemIssuesState.GetDataTable: Error retrieving data from table ""SystemIssuesState"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Gets a SystemIssuesStateDataTable object filled with records from the SystemIssuesState table
    ''' </summary>
    ''' <param name="scConnection">The connection to be used when retrieving the data.</param>
    ''' <param name="stTransaction"></param>
    ''' <param name="aspParams">A list of SqlParameter objects to be used when filtering the data. If more than one SqlParameter object is present in the array, the logic 'AND' will be applied to them; the logic 'OR' cannot be used in this situation.</param>
    ''' <param name="strOrderBy">Define the Order By statement</param>
    ''' <returns>A SystemIssuesStateDataTable object filled with records from the SystemIssuesState table</returns>
    ''' <remarks>This method uses the N-Tier approach to retrieving data from the database. If no record could be found for the given parameters then an empty SystemIssuesStateDataTable object is returned.</remarks>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
       ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtSystemIssuesState

        ' As in GetDataTableLike, an invalid Order By or parameter name leaves this method wrapped
        ' by the general Catch.
        Try

            '*** Declare local variables...
            Dim strSelectCommandText As String
            Dim aspParam As SqlParameter
            Dim aslWheres As New Generic.List(Of String)

            '*** Set the SELECT command text...
            strSelectCommandText = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] FROM [SystemIssuesState]"

            '*** Build the WHERE section of the SQL SELECT statement based on 
            '*** the parameters that've been passed in...
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    ' Strings use LIKE and all other values use '=', the same rule as
                    ' GetDataTableLike.
                    If TypeOf (aspParam.Value) Is String Then
                        aslWheres.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & aspParam.ParameterName)
                    Else
                        aslWheres.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"}) & "] = " & aspParam.ParameterName)
                    End If
                End If
            Next aspParam

            '*** Check if a WHERE clause needs to be added...
            If aslWheres.Count > 0 Then
                strSelectCommandText &= " WHERE " & Join(aslWheres.ToArray, " AND ")
            End If

            ' ORDER BY must follow the WHERE clause, so it is appended last. CheckOrderBy throws
            ' before any command is built if a part names anything other than a column and an
            ' optional direction.
            strSelectCommandText &= " ORDER BY " & CheckOrderBy(strOrderBy)

            '*** Set up the command and adapter objects for retrieving the data...
            Using cmdToExecute As SqlCommand = New SqlCommand(strSelectCommandText, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' These parameters join this command's collection, so the same instances cannot be
                ' reused in a later call.
                cmdToExecute.Parameters.AddRange(aspParams)
                Using adapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    '*** Create and fill the returning data table...
                    GetDataTableLikeSort = New clsDtSystemIssuesState()
                    ' Rows arrive in the sequence given by the checked Order By.
                    adapter.Fill(GetDataTableLikeSort)

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssuesState.GetDataTable: Error retrieving data from table ""SystemIssuesState"": " & ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' Gets a SystemIssuesStateDataTable object filled with records from the SystemIssuesState table.
    ''' </summary>
    ''' <param name="scConnection">The connection to be used when retrieving the data.</param>
    ''' <param name="stTransaction"></param>
    ''' <param name="lngfldSystemIssuesStateID">The SystemIssuesStateDataTable object ID.</param>
    ''' <returns>A SystemIssuesStateDataTable object filled with records from the SystemIssuesState table.</returns>
    ''' <remarks>This method uses the N-Tier approach to retrieving data from the database. If no data could be found for the given record ID then an empty SystemIssuesStateDataTable object is returned.</remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, ByVal lngfldSystemIssuesStateID As Int64) As clsDtSystemIssuesState

        Try
            '*** Define the SQL SELECT command...
            Dim strSelectCommandText As String = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] FROM [SystemIssuesState] WHERE [fldSystemIssuesStateID] = @fldSystemIssuesStateID"

            '*** Set up the command and adapter objects for retrieving the data...
            Using cmdToExecute As SqlCommand = New SqlCommand(strSelectCommandText, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' The Int64 argument is sent as a bigint parameter rather than placed in the
                ' statement text.
                cmdToExecute.Parameters.AddWithValue("@fldSystemIssuesStateID", lngfldSystemIssuesStateID)
                Using adapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    '*** Create and fill the returning data table...
                    GetDataTable = New clsDtSystemIssuesState()
                    ' An ID with no matching row leaves the table empty.
                    adapter.Fill(GetDataTable)

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssuesState.GetDataTable: Error retrieving data from table ""SystemIssuesState"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Gets a SystemIssuesStateDataTable object filled with records from the SystemIssuesState table
    ''' </summary>
    ''' <param name="scConnection">The connection to be used when retrieving the data.</param>
    ''' <param name="stTransaction"></param>
    ''' <param name="lngfldSystemIssuesStateID">The SystemIssuesStateDataTable object ID.</param>
    ''' <param name="strOrderBy">Define the Order By statement</param>
    ''' <returns>A SystemIssuesStateDataTable object filled with records from the SystemIssuesState table</returns>
    ''' <remarks>This method uses the N-Tier approach to retrieving data from the database. If no data could be found for the given record ID then an empty SystemIssuesStateDataTable object is returned.</remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, ByVal lngfldSystemIssuesStateID As Int64) As clsDtSystemIssuesState

        ' The Order By is checked while the statement string is built inside the Try, so a
        ' rejected one comes out wrapped by the general Catch.
        Try
            '*** Define the SQL SELECT command...
            Dim strSelectCommandText As String = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] FROM [SystemIssuesState] WHERE [fldSystemIssuesStateID] = @fldSystemIssuesStateID ORDER BY " & CheckOrderBy(strOrderBy)

            '*** Set up the command and adapter objects for retrieving the data...
            Using cmdToExecute As SqlCommand = New SqlCommand(strSelectCommandText, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' The same bigint ID parameter is used as in GetDataTable; only the ORDER BY
                ' differs.
                cmdToExecute.Parameters.AddWithValue("@fldSystemIssuesStateID", lngfldSystemIssuesStateID)
                Using adapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    '*** Create and fill the returning data table...
                    GetDataTableSort = New clsDtSystemIssuesState()
                    adapter.Fill(GetDataTableSort)

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssuesState.GetDataTable: Error retrieving data from table ""SystemIssuesState"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Gets a SystemIssuesStateDataSet object filled with records from the SystemIssuesState table
    ''' </summary>
    ''' <param name="scConnection">The connection to be used when retrieving the data.</param>
    ''' <param name="stTransaction"></param>
    ''' <returns>A SystemIssuesStateDataSet object filled with records from the SystemIssuesState table</returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsSystemIssuesState

        ' There is no filter, so every row of the table is returned.
        Try
            '*** Set up the SELECT command text...
            Dim strSelectCommandText As String = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] FROM [SystemIssuesState]"

            '*** Set up the command and adapter objects for retrieving the data...
            Using cmdToExecute As SqlCommand = New SqlCommand(strSelectCommandText, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                Using adapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    '*** Create and fill the returning data table...
                    GetDataSet = New clsDsSystemIssuesState()
                    ' The name "SystemIssuesState" decides which table of the dataset receives the
                    ' rows. If the dataset had no table of that name, Fill would add a new untyped
                    ' table instead.
                    adapter.Fill(GetDataSet, "SystemIssuesState")

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssuesState.GetDataSet: Error retrieving data from table ""SystemIssuesState"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Gets a SystemIssuesStateDataSet object filled with records from the SystemIssuesState table
    ''' </summary>
    ''' <param name="scConnection">The connection to be used when retrieving the data.</param>
    ''' <param name="stTransaction"></param>
    ''' <param name="strOrderBy">Define the Order By statement</param>
    ''' <returns>A SystemIssuesStateDataSet object filled with records from the SystemIssuesState table</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsSystemIssuesState

        ' A rejected Order By is raised before the command exists and is wrapped by the general
        ' Catch.
        Try
            '*** Set up the SELECT command text...
            Dim strSelectCommandText As String = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] FROM [SystemIssuesState] ORDER BY " & CheckOrderBy(strOrderBy)

            '*** Set up the command and adapter objects for retrieving the data...
            Using cmdToExecute As SqlCommand = New SqlCommand(strSelectCommandText, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                Using adapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    '*** Create and fill the returning data table...
                    GetDataSetSort = New clsDsSystemIssuesState()
                    ' Rows go into the dataset table named "SystemIssuesState", in the checked
                    ' order.
                    adapter.Fill(GetDataSetSort, "SystemIssuesState")

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssuesState.GetDataSet: Error retrieving data from table ""SystemIssuesState"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Gets a SystemIssuesStateDataSet object filled with records from the SystemIssuesState table
    ''' </summary>
    ''' <param name="scConnection">The connection to be used when retrieving the data.</param>
    ''' <param name="stTransaction"></param>
    ''' <param name="aspParams">A list of SqlParameter objects to be used when filtering the data. If more than one SqlParameter object is present in the array, the logic 'AND' will be applied to them; the logic 'OR' cannot be used in this situation.</param>
    ''' <returns>A SystemIssuesStateDataSet object filled with records from the SystemIssuesState table</returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsSystemIssuesState

        Try

            '*** Declare local variables...
            Dim strSelectCommandText As String
            Dim aspParam As SqlParameter
            Dim aslWheres As New Generic.List(Of String)

            '*** Set the SELECT command text...
            strSelectCommandText = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] FROM [SystemIssuesState]"

            '*** Build the WHERE section of the SQL SELECT statement based on 
            '*** the parameters that've been passed in...
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    ' Unlike the Like methods, every value here is compared with '=', strings
                    ' included, so % and _ in a value are matched as plain characters.
                    aslWheres.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"}) & "] = " & aspParam.ParameterName)
                End If
            Next aspParam

            '*** Check if a WHERE clause needs to be added...
            If aslWheres.Count > 0 Then
                strSelectCommandText &= " WHERE " & Join(aslWheres.ToArray, " AND ")
            End If

            '*** Set up the command and adapter objects for retrieving the data...
            Using cmdToExecute As SqlCommand = New SqlCommand(strSelectCommandText, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' These parameters join this command's collection, so the same instances cannot be
                ' reused in a later call.
                cmdToExecute.Parameters.AddRange(aspParams)
                Using adapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    '*** Create and fill the returning data table...
                    GetDataSet = New clsDsSystemIssuesState()
                    adapter.Fill(GetDataSet, "SystemIssuesState")

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssuesState.GetDataSet: Error retrieving data from table ""SystemIssuesState"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Gets a SystemIssuesStateDataSet object filled with records from the SystemIssuesState table
    ''' </summary>
    ''' <param name="scConnection">The connection to be used when retrieving the data.</param>
    ''' <param name="stTransaction"></param>
    ''' <param name="strOrderBy">Define the Order By statement</param>
    ''' <param name="aspParams">A list of SqlParameter objects to be used when filtering the data. If more than one SqlParameter object is present in the array, the logic 'AND' will be applied to them; the logic 'OR' cannot be used in this situation.</param>
    ''' <returns>A SystemIssuesStateDataSet object filled with records from the SystemIssuesState table</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsSystemIssuesState

        Try

            '*** Declare local variables...
            Dim strSelectCommandText As String
            Dim aspParam As SqlParameter
            Dim aslWheres As New Generic.List(Of String)

            '*** Set the SELECT command text...
            strSelectCommandText = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] FROM [SystemIssuesState]"

            '*** Build the WHERE section of the SQL SELECT statement based on 
            '*** the parameters that've been passed in...
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    ' Every value is compared with '=', strings included, as in the unsorted
                    ' GetDataSet with parameters.
                    aslWheres.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"}) & "] = " & aspParam.ParameterName)
                End If
            Next aspParam

            '*** Check if a WHERE clause needs to be added...
            If aslWheres.Count > 0 Then
                strSelectCommandText &= " WHERE " & Join(aslWheres.ToArray, " AND ")
            End If

            ' ORDER BY is appended after any WHERE clause; an empty parameter list still yields a
            ' valid "... FROM [SystemIssuesState] ORDER BY ..." statement.
            strSelectCommandText &= " ORDER BY " & CheckOrderBy(strOrderBy)

            '*** Set up the command and adapter objects for retrieving the data...
            Using cmdToExecute As SqlCommand = New SqlCommand(strSelectCommandText, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' The same reuse rule applies to these parameter instances.
                cmdToExecute.Parameters.AddRange(aspParams)
                Using adapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    '*** Create and fill the returning data table...
                    GetDataSetSort = New clsDsSystemIssuesState()
                    adapter.Fill(GetDataSetSort, "SystemIssuesState")

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssuesState.GetDataSet: Error retrieving data from table ""SystemIssuesState"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Gets a SystemIssuesStateDataSet object filled with records from the SystemIssuesState table
    ''' </summary>
    ''' <param name="scConnection">The connection to be used when retrieving the data.</param>
    ''' <param name="stTransaction"></param>
    ''' <param name="aspParams">A list of SqlParameter objects to be used when filtering the data. If more than one SqlParameter object is present in the array, the logic 'AND' will be applied to them; the logic 'OR' cannot be used in this situation.</param>
    ''' <returns>A SystemIssuesStateDataSet object filled with records from the SystemIssuesState table</returns>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsSystemIssuesState

        Try

            '*** Declare local variables...
            Dim strSelectCommandText As String
            Dim aspParam As SqlParameter
            Dim aslWheres As New Generic.List(Of String)

            '*** Set the SELECT command text...
            strSelectCommandText = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] FROM [SystemIssuesState]"

            '*** Build the WHERE section of the SQL SELECT statement based on 
            '*** the parameters that've been passed in...
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    ' Strings use LIKE, so % and _ act as wildcards; all other values use '='.
                    If TypeOf (aspParam.Value) Is String Then
                        aslWheres.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & aspParam.ParameterName)
                    Else
                        aslWheres.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"}) & "] = " & aspParam.ParameterName)
                    End If
                End If
            Next aspParam

            '*** Check if a WHERE clause needs to be added...
            If aslWheres.Count > 0 Then
                strSelectCommandText &= " WHERE " & Join(aslWheres.ToArray, " AND ")
            End If

            '*** Set up the command and adapter objects for retrieving the data...
            Using cmdToExecute As SqlCommand = New SqlCommand(strSelectCommandText, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' These parameter instances join this command's collection and cannot be passed to
                ' a later call.
                cmdToExecute.Parameters.AddRange(aspParams)
                Using adapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    '*** Create and fill the returning data table...
                    GetDataSetLike = New clsDsSystemIssuesState()
                    adapter.Fill(GetDataSetLike, "SystemIssuesState")

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssuesState.GetDataSet: Error retrieving data from table ""SystemIssuesState"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Gets a SystemIssuesStateDataSet object filled with records from the SystemIssuesState table
    ''' </summary>
    ''' <param name="scConnection">The connection to be used when retrieving the data.</param>
    ''' <param name="stTransaction"></param>
    ''' <param name="strOrderBy">Define the Order By statement</param>
    ''' <param name="aspParams">A list of SqlParameter objects to be used when filtering the data. If more than one SqlParameter object is present in the array, the logic 'AND' will be applied to them; the logic 'OR' cannot be used in this situation.</param>
    ''' <returns>A SystemIssuesStateDataSet object filled with records from the SystemIssuesState table</returns>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsSystemIssuesState

        Try

            '*** Declare local variables...
            Dim strSelectCommandText As String
            Dim aspParam As SqlParameter
            Dim aslWheres As New Generic.List(Of String)

            '*** Set the SELECT command text...
            strSelectCommandText = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] FROM [SystemIssuesState]"

            '*** Build the WHERE section of the SQL SELECT statement based on 
            '*** the parameters that've been passed in...
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    ' Strings use LIKE and all other values use '=', the same rule as
                    ' GetDataSetLike.
                    If TypeOf (aspParam.Value) Is String Then
                        aslWheres.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & aspParam.ParameterName)
                    Else
                        aslWheres.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"}) & "] = " & aspParam.ParameterName)
                    End If
                End If
            Next aspParam

            '*** Check if a WHERE clause needs to be added...
            If aslWheres.Count > 0 Then
                strSelectCommandText &= " WHERE " & Join(aslWheres.ToArray, " AND ")
            End If


            ' ORDER BY must come after the WHERE clause, so it is appended last, once CheckOrderBy
            ' has accepted the text.
            strSelectCommandText &= " ORDER BY " & CheckOrderBy(strOrderBy)

            '*** Set up the command and adapter objects for retrieving the data...

            Using cmdToExecute As SqlCommand = New SqlCommand(strSelectCommandText, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' The same reuse rule applies to these parameter instances.
                cmdToExecute.Parameters.AddRange(aspParams)
                Using adapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    '*** Create and fill the returning data table...
                    GetDataSetLikeSort = New clsDsSystemIssuesState()
                    adapter.Fill(GetDataSetLikeSort, "SystemIssuesState")

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssuesState.GetDataSet: Error retrieving data from table ""SystemIssuesState"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Gets a SystemIssuesStateDataSet object filled with records from the SystemIssuesState table.
    ''' </summary>
    ''' <param name="scConnection">The connection to be used when retrieving the data.</param>
    ''' <param name="stTransaction"></param>
    ''' <param name="lngfldSystemIssuesStateID">The SystemIssuesStateDataSet object ID.</param>
    ''' <returns>A SystemIssuesStateDataSet object filled with records from the SystemIssuesState table.</returns>
    ''' <remarks>This method uses the N-Tier approach to retrieving data from the database. If no record could be found for the given record ID then an empty SystemIssuesStateDataSet object is returned.</remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, ByVal lngfldSystemIssuesStateID As Int64) As clsDsSystemIssuesState

        Try
            '*** Define the SQL SELECT command...
            Dim strSelectCommandText As String = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] FROM [SystemIssuesState] WHERE [fldSystemIssuesStateID] = @fldSystemIssuesStateID"

            '*** Set up the command and adapter objects for retrieving the data...
            Using cmdToExecute As SqlCommand = New SqlCommand(strSelectCommandText, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' The ID is sent as a bigint parameter; an ID with no row leaves the dataset table
                ' empty.
                cmdToExecute.Parameters.AddWithValue("@fldSystemIssuesStateID", lngfldSystemIssuesStateID)
                Using adapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    '*** Create and fill the returning data table...
                    GetDataSet = New clsDsSystemIssuesState()
                    adapter.Fill(GetDataSet, "SystemIssuesState")

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssuesState.GetDataSet: Error retrieving data from table ""SystemIssuesState"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a DataSet object filled with the record that has the given record ID
    ''' </summary>
    ''' <param name="scConnection">The connection to be used when retrieving the data.</param>
    ''' <param name="stTransaction"></param>
    ''' <param name="lngfldSystemIssuesStateID"></param>
    ''' <returns>A SystemIssuesStateDataSet object filled with the record that has the given record ID</returns>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldSystemIssuesStateID As Int64) As clsDsSystemIssuesState

        Try

            '*** Set up the SELECT command text...
            Dim strSelectCommandText As String = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] " & _
            "FROM [SystemIssuesState] WHERE [fldSystemIssuesStateID] = @fldSystemIssuesStateID"

            '*** Set up the command and adapter objects for retrieving the data...
            Using cmdToExecute As SqlCommand = New SqlCommand(strSelectCommandText, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' The ID is sent as a bigint parameter. A missing record raises no error, and
                ' callers must check the row count of the table.
                cmdToExecute.Parameters.AddWithValue("@fldSystemIssuesStateID", lngfldSystemIssuesStateID)
                Using adapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    '*** Create and fill the returning data table...
                    GetRecord = New clsDsSystemIssuesState()
                    ' Rows go into the dataset table named "SystemIssuesState"; if nothing
                    ' matches, that table stays empty.
                    adapter.Fill(GetRecord, "SystemIssuesState")

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssuesState.GetRecord: Error retrieving data from table ""SystemIssuesState"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Gets a SystemIssuesStateDataSet object filled with records from the SystemIssuesState table
    ''' </summary>
    ''' <param name="scConnection">The connection to be used when retrieving the data.</param>
    ''' <param name="stTransaction"></param>
    ''' <param name="aspParams">A list of SqlParameter objects to be used when filtering the data. If more than one SqlParameter object is present in the array, the logic 'AND' will be applied to them;</param>
    ''' <returns>A SystemIssuesStateDataSet object filled with records from the SystemIssuesState table</returns>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsSystemIssuesState

        Try

            '*** Declare local variables...
            Dim strSelectCommandText As String
            Dim aspParam As SqlParameter
            Dim aslWheres As New Generic.List(Of String)

            '*** Set the SELECT command text...
            strSelectCommandText = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] FROM [SystemIssuesState]"

            '*** Build the WHERE section of the SQL SELECT statement based on 
            '*** the parameters that've been passed in...
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    ' Every value is compared with '=', strings included; GetRecordLike is the
                    ' variant that uses LIKE for strings.
                    aslWheres.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"}) & "] = " & aspParam.ParameterName)
                End If
            Next aspParam

            '*** Check if a WHERE clause needs to be added...
            If aslWheres.Count > 0 Then
                strSelectCommandText &= " WHERE " & Join(aslWheres.ToArray, " AND ")
            End If

            '*** Set up the command and adapter objects for retrieving the data...
            Using cmdToExecute As SqlCommand = New SqlCommand(strSelectCommandText, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' These parameter instances join this command's collection and cannot be passed to
                ' a later call.
                cmdToExecute.Parameters.AddRange(aspParams)
                Using adapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    '*** Create and fill the returning data table...
                    GetRecord = New clsDsSystemIssuesState()
                    adapter.Fill(GetRecord, "SystemIssuesState")

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssuesState.GetRecord: Error retrieving data from table ""SystemIssuesState"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Gets a SystemIssuesStateDataSet object filled with records from the SystemIssuesState table
    ''' </summary>
    ''' <param name="scConnection">The connection to be used when retrieving the data.</param>
    ''' <param name="stTransaction"></param>
    ''' <param name="aspParams">A list of SqlParameter objects to be used when filtering the data. If more than one SqlParameter object is present in the array, the logic 'AND' will be applied to them;</param>
    ''' <returns>A SystemIssuesStateDataSet object filled with records from the SystemIssuesState table</returns>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsSystemIssuesState

        Try

            '*** Declare local variables...
            Dim strSelectCommandText As String
            Dim aspParam As SqlParameter
            Dim aslWheres As New Generic.List(Of String)

            '*** Set the SELECT command text...
            strSelectCommandText = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] FROM [SystemIssuesState]"

            '*** Build the WHERE section of the SQL SELECT statement based on 
            '*** the parameters that've been passed in...
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    ' Strings use LIKE, so % and _ act as wildcards; all other values use '=',
                    ' unlike GetRecord with parameters.
                    If TypeOf (aspParam.Value) Is String Then
                        aslWheres.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & aspParam.ParameterName)
                    Else
                        aslWheres.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"}) & "] = " & aspParam.ParameterName)
                    End If
                End If
            Next aspParam

            '*** Check if a WHERE clause needs to be added...
            If aslWheres.Count > 0 Then
                strSelectCommandText &= " WHERE " & Join(aslWheres.ToArray, " AND ")
            End If

            '*** Set up the command and adapter objects for retrieving the data...
            Using cmdToExecute As SqlCommand = New SqlCommand(strSelectCommandText, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' The same reuse rule applies to these parameter instances.
                cmdToExecute.Parameters.AddRange(aspParams)
                Using adapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    '*** Create and fill the returning data table...
                    GetRecordLike = New clsDsSystemIssuesState()
                    adapter.Fill(GetRecordLike, "SystemIssuesState")

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssuesState.GetRecord: Error retrieving data from table ""SystemIssuesState"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Fills the data set argument.
    ''' </summary>
    ''' <param name="dsDataSet">A dataset object to be filled with data from the table.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet)

        ' Unlike the other methods, this one opens its own connection from
        ' modGlobals.Connection.PcsConnectionString and runs outside any caller transaction.
        Try

            '*** Define the SQL SELECT command...
            Dim strSelectCommandText As String = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] " & _
                "FROM [SystemIssuesState]"

            '*** Set up the command and adapter objects for retrieving the data...
            Using conToUse As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' A failure to open is wrapped by the general Catch like a query failure.
                conToUse.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSelectCommandText, conToUse)
                    cmdToExecute.CommandTimeout = 30
                    ' Rows are added to the caller's dataset rather than replacing what it holds.
                    ' Calling this twice on the same dataset appends the rows again, unless the
                    ' table has a primary key, in which case rows with matching keys are
                    ' refreshed.
                    Using adapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                        '*** Create and fill the returning data table...
                        adapter.Fill(dsDataSet, "SystemIssuesState")

                    End Using
                End Using
                ' The Using block also closes the connection on disposal, including when Fill
                ' throws.
                conToUse.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssuesState.Fill: Error retrieving data from table ""SystemIssuesState"": " & ex.Message, ex)
        End Try

    End Sub
    ''' <summary>
    ''' Fills the data set argument.
    ''' </summary>
    ''' <param name="dsDataSet">A dataset object to be filled with data from the table.</param>
    ''' <param name="strOrderBy">Define the Order By statement</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String)

        ' The Order By is checked while the statement text is built, before any connection is
        ' opened, so a rejected statement costs no round trip.
        Try

            '*** Define the SQL SELECT command...
            Dim strSelectCommandText As String = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] " & _
                "FROM [SystemIssuesState] ORDER BY " & CheckOrderBy(strOrderBy)

            '*** Set up the command and adapter objects for retrieving the data...
            Using conToUse As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
                conToUse.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSelectCommandText, conToUse)
                    cmdToExecute.CommandTimeout = 30
                    ' As in Fill, rows are added to whatever the caller's dataset already holds.
                    Using adapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                        '*** Create and fill the returning data table...
                        adapter.Fill(dsDataSet, "SystemIssuesState")

                    End Using
                End Using
                conToUse.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssuesState.Fill: Error retrieving data from table ""SystemIssuesState"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Makes sure the Order By statement only names columns of the SystemIssuesState table, each optionally followed by ASC or DESC.
    ''' </summary>
    ''' <param name="strOrderBy">The Order By statement to be checked.</param>
    ''' <returns>The Order By statement, unchanged.</returns>
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String

        '*** Declare local variables...
        Dim astrColumns() As String = {"fldSystemIssuesStateID", "fldSystemIssuesStateDescription", "fldSystemIssuesStateActive"}
        Dim astrDirections() As String = {"ASC", "DESC"}

        ' A Nothing Order By becomes an empty string. That splits into one empty part with no
        ' words, which is rejected, so every Sort method needs at least one column. Commas
        ' separate the parts, so a trailing or doubled comma also gives an empty part and is
        ' rejected the same way.
        For Each strPart As String In If(strOrderBy, "").Split(","c)
            ' Each part is trimmed at both ends, and then only spaces and tabs separate its words.
            ' For example " [fldSystemIssuesStateDescription]  desc" gives the two words
            ' "[fldSystemIssuesStateDescription]" and "desc".
            Dim astrWords() As String = strPart.Trim().Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            ' A part passes only with one or two words. The first must be a column of
            ' SystemIssuesState, compared without case and ignoring surrounding square brackets.
            ' The optional second must be ASC or DESC in any case. "fldSystemIssuesStateID DESC,
            ' fldSystemIssuesStateActive" passes, while "fldSystemIssuesStateID DESC NULLS" fails
            ' because it has three words.
            If astrWords.Length < 1 OrElse astrWords.Length > 2 _
                OrElse Not astrColumns.Contains(astrWords(0).Trim("["c, "]"c), StringComparer.OrdinalIgnoreCase) _
                OrElse (astrWords.Length = 2 AndAlso Not astrDirections.Contains(astrWords(1), StringComparer.OrdinalIgnoreCase)) Then
                ' The message quotes the whole statement as given, not just the part that failed.
                Throw New ApplicationException("Invalid Order By statement: " & strOrderBy)
            End If
        Next

        ' The text is returned exactly as passed in, with its brackets, spacing and case, and
        ' callers append it after " ORDER BY ".
        Return strOrderBy

    End Function

End Class
