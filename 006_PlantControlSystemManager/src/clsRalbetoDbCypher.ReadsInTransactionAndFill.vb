Imports System.Data.SqlClient
Partial Friend NotInheritable Class clsRalbetoDbCypher

    '****************************************************************************************************
    '* DataTable
    '****************************************************************************************************
    Friend Shared Function GetDataTableLikeSort(  _
            ByVal strOrderBy As String,  _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams As SqlParameter() _
            ) As clsRalbetoDtCypher
        ' Return value declaration.
        Dim dtDataTable As clsRalbetoDtCypher
        ' Returns the rows of [Cypher] matching every parameter as a typed table, sorted by
        ' strOrderBy. Anything else fails on the server and comes back wrapped.
        Dim strCommandText As String
        Dim aspParam As SqlParameter
        Dim aListWheres As New List(Of String)

        ' Every failure leaves as an ApplicationException that carries the original as
        ' InnerException, including the '@' check. ThreadAbortException alone is rethrown
        ' unchanged.
        Try
            ' Define the SQL command text.
            strCommandText = "SELECT [CyhperType] FROM [Cypher]"

            ' Build the WHERE portion of the SQL command text.
            For Each aspParam In aspParams
                ' This check runs inside the Try, so the caller gets this exception wrapped once
                ' more by the catch below. This message then appears as the inner exception.
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    ' Check if the parameter is string, than compare with LIKE operator
                    If TypeOf aspParam.Value Is String Then
                        ' The parameter name does double duty. Without its '@' it becomes the
                        ' column, and as written it stays the placeholder, so "@CyhperType" gives
                        ' "[CyhperType] LIKE @CyhperType". A name that is not a column of [Cypher]
                        ' fails only when the server runs the query.
                        aListWheres.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                    Else
                        ' Non-string values use "=", and so do Nothing and DBNull, since neither
                        ' is a String. Under SQL Server's default ANSI_NULLS setting, a NULL
                        ' compared with "=" matches no row.
                        aListWheres.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                    End If
                End If
            Next
            If aListWheres.Count > 0 Then
                ' Every condition must hold, so two parameters give "... WHERE [A] LIKE @A AND [B]
                ' = @B". With no parameters the WHERE is left out and every row is read.
                strCommandText = strCommandText & " WHERE " & Join(aListWheres.ToArray(), " AND ")
            End If
            ' Build the ORDER BY clause
            strCommandText &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Initialize the command object.
            Using cmdCommand As SqlCommand = New SqlCommand(strCommandText, scConnection, stTransaction)
                ' The timeout is in seconds. Running past it throws, and the catch below wraps
                ' that error.
                cmdCommand.CommandTimeout = 15
                ' The caller's SqlParameter objects themselves are attached to this command.
                ' AddRange throws if one already belongs to another command's collection, and that
                ' includes objects passed to an earlier call, so each call needs its own
                ' parameters.
                cmdCommand.Parameters.AddRange(aspParams)
                ' Initialize the data adapter.
                Using daDataAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
                    ' Fill the data set with data.
                    dtDataTable = New clsRalbetoDtCypher
                    ' Runs on the caller's connection and transaction. Fill opens a closed
                    ' connection and closes it again afterwards. When a transaction is passed, the
                    ' connection must already be open and must be the one the transaction belongs
                    ' to.
                    daDataAdapter.Fill(dtDataTable)
                End Using
            End Using
        Catch expException As System.Threading.ThreadAbortException
            ' Re-throw thread exceptions.
            Throw
        Catch expException As Exception
            ' Construct and throw a new exception.
            Throw New System.ApplicationException("clsRalbetoDbCypher.GetDataTable: Error retrieving data from table ""Cypher"": " & expException.Message, expException)
        End Try

        ' This line is reached only when the Try completes, because both catches throw, so the
        ' table is always assigned. No match gives an empty table, not Nothing.
        Return (dtDataTable)
    End Function
   
    ' The following subroutines are designed to retrieve data from the database.
    Friend Shared Function GetDataTable( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal strCyhperType As String) As clsRalbetoDtCypher
        ' Return value declaration.
        Dim dtDataTable As clsRalbetoDtCypher
        ' Reads the rows whose [CyhperType] equals strCyhperType exactly, with no wildcards. The
        ' table may hold zero rows or several, so callers should check its row count.
        Dim strCommandText As String

        Try
            ' Define the SQL command text.
            strCommandText = "SELECT [CyhperType] FROM [Cypher] WHERE [CyhperType] = @CyhperType"

            ' Initialize the command object.

            Using cmdCommand As SqlCommand = New SqlCommand(strCommandText, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 15
                ' AddWithValue takes the SQL type from the String argument. A Nothing argument
                ' leaves the parameter without a value, so the server rejects the query and the
                ' error arrives wrapped.
                cmdCommand.Parameters.AddWithValue("@CyhperType", strCyhperType)
                ' Initialize the data adapter.
                Using daDataAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
                    ' Fill the data set with data.
                    dtDataTable = New clsRalbetoDtCypher
                    daDataAdapter.Fill(dtDataTable)
                End Using
            End Using
        Catch expException As System.Threading.ThreadAbortException
            ' Re-throw thread exceptions.
            Throw
        Catch expException As Exception
            ' Construct and throw a new exception.
            Throw New System.ApplicationException("clsRalbetoDbCypher.GetDataTable: Error retrieving data from table ""Cypher"": " & expException.Message, expException)
        End Try

        Return (dtDataTable)
    End Function
    ''' <summary>
    ''' Same query as GetDataTable, plus strOrderBy appended as is after ORDER BY. It must be a
    ''' valid, non-empty SQL sort list.
    ''' </summary>
    Friend Shared Function GetDataTableSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal strCyhperType As String) As clsRalbetoDtCypher
        ' Return value declaration.
        Dim dtDataTable As clsRalbetoDtCypher
        Dim strCommandText As String

        Try
            ' Define the SQL command text.
            strCommandText = "SELECT [CyhperType] FROM [Cypher] WHERE [CyhperType] = @CyhperType ORDER BY " & OrderByTerm(strOrderBy)

            ' Initialize the command object.
            Using cmdCommand As SqlCommand = New SqlCommand(strCommandText, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 15
                cmdCommand.Parameters.AddWithValue("@CyhperType", strCyhperType)
                ' Initialize the data adapter.
                Using daDataAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
                    ' Fill the data set with data.
                    dtDataTable = New clsRalbetoDtCypher
                    daDataAdapter.Fill(dtDataTable)
                End Using
            End Using
        Catch expException As System.Threading.ThreadAbortException
            ' Re-throw thread exceptions.
            Throw
        Catch expException As Exception
            ' Construct and throw a new exception.
            Throw New System.ApplicationException("clsRalbetoDbCypher.GetDataTable: Error retrieving data from table ""Cypher"": " & expException.Message, expException)
        End Try

        Return (dtDataTable)
    End Function

    '****************************************************************************************************
    '* DataSet
    '****************************************************************************************************
    Friend Shared Function GetDataSet( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction) As clsRalbetoDsCypher
        ' Return value declaration.
        Dim dsDataSet As clsRalbetoDsCypher
        ' Reads every row of [Cypher] into the "Cypher" table of a new typed data set. An empty
        ' table gives a data set whose table has no rows.
        Dim strCommandText As String

        Try
            ' Define the SQL command text.
            strCommandText = "SELECT [CyhperType] FROM [Cypher]"

            ' Initialize the command object.
            Using cmdCommand As SqlCommand = New SqlCommand(strCommandText, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 15
                ' Initialize the data adapter.
                Using daDataAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
                    ' Fill the data set with data.
                    dsDataSet = New clsRalbetoDsCypher
                    ' Passing "Cypher" makes Fill load the data set's own table of that name.
                    ' Without it, Fill would create a separate table called "Table" and leave the
                    ' typed table empty.
                    daDataAdapter.Fill(dsDataSet, "Cypher")
                End Using
            End Using
        Catch expException As System.Threading.ThreadAbortException
            ' Re-throw thread exceptions.
            Throw
        Catch expException As Exception
            ' Construct and throw a new exception.
            Throw New System.ApplicationException("clsRalbetoDbCypher.GetDataSet: Error retrieving data from table ""Cypher"": " & expException.Message, expException)
        End Try

        Return (dsDataSet)
    End Function
    ''' <summary>
    ''' Reads every row, sorted by strOrderBy, which is appended as is and must be a valid SQL sort
    ''' list.
    ''' </summary>
    Friend Shared Function GetDataSetSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction) As clsRalbetoDsCypher
        ' Return value declaration.
        Dim dsDataSet As clsRalbetoDsCypher
        Dim strCommandText As String

        Try
            ' Define the SQL command text.
            strCommandText = "SELECT [CyhperType] FROM [Cypher] ORDER BY " & OrderByTerm(strOrderBy)

            ' Initialize the command object.
            Using cmdCommand As SqlCommand = New SqlCommand(strCommandText, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 15
                ' Initialize the data adapter.
                Using daDataAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
                    ' Fill the data set with data.
                    dsDataSet = New clsRalbetoDsCypher
                    daDataAdapter.Fill(dsDataSet, "Cypher")
                End Using
            End Using
        Catch expException As System.Threading.ThreadAbortException
            ' Re-throw thread exceptions.
            Throw
        Catch expException As Exception
            ' Construct and throw a new exception.
            Throw New System.ApplicationException("clsRalbetoDbCypher.GetDataSet: Error retrieving data from table ""Cypher"": " & expException.Message, expException)
        End Try

        Return (dsDataSet)
    End Function
    ''' <summary>
    ''' Filters on each parameter with "=" only, whatever the value's type. An empty array reads the
    ''' whole table.
    ''' </summary>
    Friend Shared Function GetDataSet( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams As SqlParameter() _
            ) As clsRalbetoDsCypher
        ' Return value declaration.
        Dim dsDataSet As clsRalbetoDsCypher
        Dim strCommandText As String
        Dim aspParam As SqlParameter
        Dim listWheres As New List(Of String)

        Try
            ' Define the SQL command text.
            strCommandText = "SELECT [CyhperType] FROM [Cypher]"

            ' Build the WHERE portion of the SQL command text.
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If

                ' Every parameter is compared with "=", so '%' and '_' in a string value are
                ' matched literally and never act as wildcards.
                listWheres.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
            Next
            If (listWheres.Count > 0) Then
                strCommandText &= " WHERE " & Join(listWheres.ToArray(), " AND ")
            End If

            ' Initialize the command object.
            Using cmdCommand As SqlCommand = New SqlCommand(strCommandText, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 15
                cmdCommand.Parameters.AddRange(aspParams)
                ' Initialize the data adapter.
                Using daDataAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
                    ' Fill the data set with data.
                    dsDataSet = New clsRalbetoDsCypher
                    daDataAdapter.Fill(dsDataSet, "Cypher")
                End Using
            End Using
        Catch expException As System.Threading.ThreadAbortException
            ' Re-throw thread exceptions.
            Throw
        Catch expException As Exception
            ' Construct and throw a new exception.
            Throw New System.ApplicationException("clsRalbetoDbCypher.GetDataSet: Error retrieving data from table ""Cypher"": " & expException.Message, expException)
        End Try

        Return (dsDataSet)
    End Function
    ''' <summary>
    ''' Exact-match filter like GetDataSet, then ORDER BY strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataSetSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams As SqlParameter() _
            ) As clsRalbetoDsCypher
        ' Return value declaration.
        Dim dsDataSet As clsRalbetoDsCypher
        Dim strCommandText As String
        Dim aspParam As SqlParameter
        Dim listWheres As New List(Of String)

        Try
            ' Define the SQL command text.
            strCommandText = "SELECT [CyhperType] FROM [Cypher]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If

                listWheres.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
            Next

            If (listWheres.Count > 0) Then
                strCommandText &= " WHERE " & Join(listWheres.ToArray(), " AND ")
            End If
            ' The ORDER BY must come after the WHERE, so it is added only once the conditions are
            ' in place.
            strCommandText &= " ORDER BY " & OrderByTerm(strOrderBy)
            ' Initialize the command object.
            Using cmdCommand As SqlCommand = New SqlCommand(strCommandText, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 15
                cmdCommand.Parameters.AddRange(aspParams)
                ' Initialize the data adapter.
                Using daDataAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
                    ' Fill the data set with data.
                    dsDataSet = New clsRalbetoDsCypher
                    daDataAdapter.Fill(dsDataSet, "Cypher")
                End Using
            End Using
        Catch expException As System.Threading.ThreadAbortException
            ' Re-throw thread exceptions.
            Throw
        Catch expException As Exception
            ' Construct and throw a new exception.
            Throw New System.ApplicationException("clsRalbetoDbCypher.GetDataSet: Error retrieving data from table ""Cypher"": " & expException.Message, expException)
        End Try

        Return (dsDataSet)
    End Function

    ' The following subroutines are designed to retrieve data from the database.
    Friend Shared Function GetDataSetLike( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams As SqlParameter() _
            ) As clsRalbetoDsCypher
        ' Return value declaration.
        Dim dsDataSet As clsRalbetoDsCypher
        ' Same as GetDataSet with parameters, except that String values are compared with LIKE and
        ' other values with "=".
        Dim strCommandText As String
        Dim aspParam As SqlParameter
        Dim listWheres As New List(Of String)

        Try
            ' Define the SQL command text.
            strCommandText = "SELECT [CyhperType] FROM [Cypher]"

            ' Build the WHERE portion of the SQL command text.
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    ' Check if the parameter is string, than compare with LIKE operator
                    If TypeOf aspParam.Value Is String Then
                        listWheres.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                    Else
                        listWheres.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                    End If
                End If
            Next
            If (listWheres.Count > 0) Then
                strCommandText &= " WHERE " & Join(listWheres.ToArray(), " AND ")
            End If

            ' Initialize the command object.
            Using cmdCommand As SqlCommand = New SqlCommand(strCommandText, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 15
                cmdCommand.Parameters.AddRange(aspParams)
                ' Initialize the data adapter.
                Using daDataAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
                    ' Fill the data set with data.
                    dsDataSet = New clsRalbetoDsCypher
                    daDataAdapter.Fill(dsDataSet, "Cypher")
                End Using
            End Using
        Catch expException As System.Threading.ThreadAbortException
            ' Re-throw thread exceptions.
            Throw
        Catch expException As Exception
            ' Construct and throw a new exception.
            Throw New System.ApplicationException("clsRalbetoDbCypher.GetDataSet: Error retrieving data from table ""Cypher"": " & expException.Message, expException)
        End Try

        Return (dsDataSet)
    End Function
    ''' <summary>
    ''' LIKE filter as in GetDataSetLike, then ORDER BY strOrderBy, which is appended as is.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams As SqlParameter() _
            ) As clsRalbetoDsCypher
        ' Return value declaration.
        Dim dsDataSet As clsRalbetoDsCypher
        Dim strCommandText As String
        Dim aspParam As SqlParameter
        Dim listWheres As New List(Of String)

        Try
            ' Define the SQL command text.
            strCommandText = "SELECT [CyhperType] FROM [Cypher]"

            ' Build the WHERE portion of the SQL command text.
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    ' Check if the parameter is string, than compare with LIKE operator
                    If TypeOf aspParam.Value Is String Then
                        listWheres.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                    Else
                        listWheres.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                    End If
                End If
            Next
            If (listWheres.Count > 0) Then
                strCommandText &= " WHERE " & Join(listWheres.ToArray(), " AND ")
            End If
            ' Build the ORDER BY clause
            strCommandText &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Initialize the command object.
            Using cmdCommand As SqlCommand = New SqlCommand(strCommandText, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 15
                cmdCommand.Parameters.AddRange(aspParams)
                ' Initialize the data adapter.
                Using daDataAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
                    ' Fill the data set with data.
                    dsDataSet = New clsRalbetoDsCypher
                    daDataAdapter.Fill(dsDataSet, "Cypher")
                End Using
            End Using
        Catch expException As System.Threading.ThreadAbortException
            ' Re-throw thread exceptions.
            Throw
        Catch expException As Exception
            ' Construct and throw a new exception.
            Throw New System.ApplicationException("clsRalbetoDbCypher.GetDataSet: Error retrieving data from table ""Cypher"": " & expException.Message, expException)
        End Try

        Return (dsDataSet)
    End Function

    ''' <summary>
    ''' Equality lookup on [CyhperType] that returns a data set instead of a table. It runs the same
    ''' query as GetRecord.
    ''' </summary>
    Friend Shared Function GetDataSet( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal strCyhperType As String) As clsRalbetoDsCypher
        ' Return value declaration.
        Dim dsDataSet As clsRalbetoDsCypher
        Dim strCommandText As String

        Try
            ' Define the SQL command text.
            strCommandText = "SELECT [CyhperType] FROM [Cypher] WHERE [CyhperType] = @CyhperType"

            ' Initialize the command object.
            Using cmdCommand As SqlCommand = New SqlCommand(strCommandText, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 15
                cmdCommand.Parameters.AddWithValue("@CyhperType", strCyhperType)
                ' Initialize the data adapter.
                Using daDataAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
                    ' Fill the data set with data.
                    dsDataSet = New clsRalbetoDsCypher
                    daDataAdapter.Fill(dsDataSet, "Cypher")
                End Using
            End Using
        Catch expException As System.Threading.ThreadAbortException
            ' Re-throw thread exceptions.
            Throw
        Catch expException As Exception
            ' Construct and throw a new exception.
            Throw New System.ApplicationException("clsRalbetoDbCypher.GetDataSet: Error retrieving data from table ""Cypher"": " & expException.Message, expException)
        End Try

        Return (dsDataSet)
    End Function

    '****************************************************************************************************
    '* Record
    '****************************************************************************************************
    Friend Shared Function GetRecord( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal strCyhperType As String) As clsRalbetoDsCypher
        ' Return value declaration.
        Dim dsDataSet As clsRalbetoDsCypher
        ' Despite its name, this returns a whole data set. Its "Cypher" table holds every row
        ' whose [CyhperType] matches, which can be none.
        Dim strCommandText As String

        Try
            ' Define the SQL command text.
            strCommandText = "SELECT [CyhperType] FROM [Cypher] WHERE [CyhperType] = @CyhperType"

            ' Initialize the command object.
            Using cmdCommand As SqlCommand = New SqlCommand(strCommandText, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 15
                ' A Nothing strCyhperType sends no parameter value, so the query fails and comes
                ' back wrapped.
                cmdCommand.Parameters.AddWithValue("@CyhperType", strCyhperType)
                ' Initialize the data adapter.
                Using daDataAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
                    ' Fill the data set with data.
                    dsDataSet = New clsRalbetoDsCypher
                    daDataAdapter.Fill(dsDataSet, "Cypher")
                End Using
            End Using
        Catch expException As System.Threading.ThreadAbortException
            ' Re-throw thread exceptions.
            Throw
        Catch expException As Exception
            ' Construct and throw a new exception.
            Throw New System.ApplicationException("clsRalbetoDbCypher.GetRecord: Error retrieving data from table ""Cypher"": " & expException.Message, expException)
        End Try

        Return (dsDataSet)
    End Function
    ''' <summary>
    ''' Exact-match filter on every parameter. The result can hold any number of rows, all of them
    ''' when no parameters are given.
    ''' </summary>
    Friend Shared Function GetRecord( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams As SqlParameter() _
            ) As clsRalbetoDsCypher
        ' Return value declaration.
        Dim dsDataSet As clsRalbetoDsCypher
        Dim strCommandText As String
        Dim aspParam As SqlParameter
        Dim listWheres As New List(Of String)

        Try
            ' Define the SQL command text.
            strCommandText = "SELECT [CyhperType] FROM [Cypher]"

            ' Build the WHERE portion of the SQL command text.
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If

                listWheres.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
            Next
            If (listWheres.Count > 0) Then
                strCommandText &= " WHERE " & Join(listWheres.ToArray(), " AND ")
            End If

            ' Initialize the command object.
            Using cmdCommand As SqlCommand = New SqlCommand(strCommandText, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 15
                cmdCommand.Parameters.AddRange(aspParams)
                ' Initialize the data adapter.
                Using daDataAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
                    ' Fill the data set with data.
                    dsDataSet = New clsRalbetoDsCypher
                    daDataAdapter.Fill(dsDataSet, "Cypher")
                End Using
            End Using
        Catch expException As System.Threading.ThreadAbortException
            ' Re-throw thread exceptions.
            Throw
        Catch expException As Exception
            ' Construct and throw a new exception.
            Throw New System.ApplicationException("clsRalbetoDbCypher.GetRecord: Error retrieving data from table ""Cypher"": " & expException.Message, expException)
        End Try

        Return (dsDataSet)
    End Function

    ' The following subroutines are designed to retrieve data from the database.
    Friend Shared Function GetRecordLike( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams As SqlParameter() _
            ) As clsRalbetoDsCypher
        ' Return value declaration.
        Dim dsDataSet As clsRalbetoDsCypher
        ' Like GetRecord with parameters, except that String values are compared with LIKE.
        Dim strCommandText As String
        Dim aspParam As SqlParameter
        Dim listWheres As New List(Of String)

        Try
            ' Define the SQL command text.
            strCommandText = "SELECT [CyhperType] FROM [Cypher]"

            ' Build the WHERE portion of the SQL command text.
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    ' Check if the parameter is string, than compare with LIKE operator
                    If TypeOf aspParam.Value Is String Then
                        listWheres.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                    Else
                        listWheres.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                    End If
                End If
            Next
            If (listWheres.Count > 0) Then
                strCommandText &= " WHERE " & Join(listWheres.ToArray(), " AND ")
            End If

            ' Initialize the command object.
            Using cmdCommand As SqlCommand = New SqlCommand(strCommandText, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 15
                cmdCommand.Parameters.AddRange(aspParams)
                ' Initialize the data adapter.
                Using daDataAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
                    ' Fill the data set with data.
                    dsDataSet = New clsRalbetoDsCypher
                    daDataAdapter.Fill(dsDataSet, "Cypher")
                End Using
            End Using
        Catch expException As System.Threading.ThreadAbortException
            ' Re-throw thread exceptions.
            Throw
        Catch expException As Exception
            ' Construct and throw a new exception.
            Throw New System.ApplicationException("clsRalbetoDbCypher.GetRecord: Error retrieving data from table ""Cypher"": " & expException.Message, expException)
        End Try

        Return (dsDataSet)
    End Function

    '****************************************************************************************************
    '* Fill a table with all data
    '****************************************************************************************************
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
        ' Works on its own connection built from RalbetoConnectionString, outside any transaction a
        ' caller may hold. Rows go into the caller's "Cypher" table, which Fill creates if it is
        ' missing. Existing rows stay, and when the table has a primary key, rows with a matching
        ' key are refreshed instead of added twice.
        Dim strCommandText As String

        Try
            ' Define the SQL command text.
            strCommandText = "SELECT [CyhperType] FROM [Cypher]"

            ' Initialize the connection object.
            Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                ' One connection is opened here and serves the whole Fill. The Using disposes it
                ' even when Fill throws.
                scConnection.Open()
                ' Initialize the command object.
                Using cmdCommand As SqlCommand = New SqlCommand(strCommandText, scConnection)
                    cmdCommand.CommandTimeout = 15
                    ' Initialize the data adapter.
                    Using daDataAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
                        ' Fill the data set with data.
                        daDataAdapter.Fill(dsDataSet, "Cypher")
                    End Using
                End Using
                ' This close runs only on success. The Dispose at End Using covers the failure
                ' path.
                scConnection.Close()
            End Using
        Catch expException As System.Threading.ThreadAbortException
            ' Re-throw thread exceptions.
            Throw
        Catch expException As Exception
            ' Construct and throw a new exception.
            Throw New System.ApplicationException("clsRalbetoDbCypher.Fill: Error retrieving data from table ""Cypher"": " & expException.Message, expException)
        End Try
    End Sub
    ''' <summary>
    ''' Fills the caller's data set with all rows sorted by strOrderBy on a connection of its own.
    ''' The sort order holds only for the rows added by this call, not for rows already in the
    ''' table.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
        Dim strCommandText As String

        Try
            ' Define the SQL command text.
            strCommandText = "SELECT [CyhperType] FROM [Cypher] ORDER BY " & OrderByTerm(strOrderBy)

            ' Initialize the connection object.
            Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                ' Initialize the command object.
                Using cmdCommand As SqlCommand = New SqlCommand(strCommandText, scConnection)
                    cmdCommand.CommandTimeout = 15
                    ' Initialize the data adapter.
                    Using daDataAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
                        ' Fill the data set with data.
                        daDataAdapter.Fill(dsDataSet, "Cypher")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch expException As System.Threading.ThreadAbortException
            ' Re-throw thread exceptions.
            Throw
        Catch expException As Exception
            ' Construct and throw a new exception.
            Throw New System.ApplicationException("clsRalbetoDbCypher.Fill: Error retrieving data from table ""Cypher"": " & expException.Message, expException)
        End Try
    End Sub
    ''' <summary>
    ''' Same as Fill, narrowed by an exact-match condition per parameter. The parameter objects end
    ''' up attached to this method's command.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams As SqlParameter())
        Dim strCommandText As String
        Dim aspParam As SqlParameter
        Dim aListWheres As New List(Of String)

        Try
            ' Define the SQL command text.
            strCommandText = "SELECT [CyhperType] FROM [Cypher]"

            ' Build the WHERE portion of the SQL command text.
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If

                aListWheres.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
            Next

            If (aListWheres.Count > 0) Then
                strCommandText = strCommandText & " WHERE " & Join(aListWheres.ToArray(), " AND ")
            End If

            ' Initialize the connection object.
            Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                ' Initialize the command object.
                Using cmdCommand As SqlCommand = New SqlCommand(strCommandText, scConnection)
                    cmdCommand.CommandTimeout = 15
                    ' These parameters join a command that is disposed when the call ends, so
                    ' passing the same objects to any later call makes AddRange throw.
                    cmdCommand.Parameters.AddRange(aspParams)
                    ' Initialize the data adapter.
                    Using daDataAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
                        ' Fill the data set with data.
                        daDataAdapter.Fill(dsDataSet, "Cypher")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch expException As System.Threading.ThreadAbortException
            ' Re-throw thread exceptions.
            Throw
        Catch expException As Exception
            ' Construct and throw a new exception.
            Throw New System.ApplicationException("clsRalbetoDbCypher.Fill: Error retrieving data from table ""Cypher"": " & expException.Message, expException)
        End Try
    End Sub
    ''' <summary>
    ''' Combines the exact-match filter with ORDER BY strOrderBy on a connection of its own. The
    ''' rules for strOrderBy and the parameters are the same as for the other sorted methods.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams As SqlParameter())
        Dim strCommandText As String
        Dim aspParam As SqlParameter
        Dim aListWheres As New List(Of String)

        Try
            ' Define the SQL command text.
            strCommandText = "SELECT [CyhperType] FROM [Cypher]"

            ' Build the WHERE portion of the SQL command text.
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If

                aListWheres.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
            Next

            If (aListWheres.Count > 0) Then
                strCommandText = strCommandText & " WHERE " & Join(aListWheres.ToArray(), " AND ")
            End If

            ' Append the sorted clause
            strCommandText = strCommandText & " ORDER BY " & OrderByTerm(strOrderBy)

            ' Initialize the connection object.
            Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                ' Initialize the command object.
                Using cmdCommand As SqlCommand = New SqlCommand(strCommandText, scConnection)
                    cmdCommand.CommandTimeout = 15
                    cmdCommand.Parameters.AddRange(aspParams)
                    ' Initialize the data adapter.
                    Using daDataAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
                        ' Fill the data set with data.
                        daDataAdapter.Fill(dsDataSet, "Cypher")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch expException As System.Threading.ThreadAbortException
            ' Re-throw thread exceptions.
            Throw
        Catch expException As Exception
            ' Construct and throw a new exception.
            Throw New System.ApplicationException("clsRalbetoDbCypher.Fill: Error retrieving data from table ""Cypher"": " & expException.Message, expException)
        End Try
    End Sub

End Class
