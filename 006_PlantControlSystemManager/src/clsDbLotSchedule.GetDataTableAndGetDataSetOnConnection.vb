' Reads rows of the LotSchedule table into typed results. The GetDataTable family fills a
' clsDtLotSchedule, and the GetDataSet family fills the "LotSchedule" table inside a
' clsDsLotSchedule. Every accessor selects the same sixteen columns and then narrows them in one
' of three ways: no filter at all, one WHERE condition per caller-supplied SqlParameter (equality,
' or LIKE for string values in the Like variants), or a single fldLotScheduleID match. The Sort
' variants append an ORDER BY whose text must first pass CheckOrderBy. The caller owns the
' SqlConnection, and any failure other than a thread abort is wrapped in an ApplicationException.
Partial Friend NotInheritable Class clsDbLotSchedule

#Region "Table Accessors"

    ''' <summary>
    ''' Table Accessor
    ''' </summary>
    ''' <param name="scConnection">SqlConnection</param>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As clsDtLotSchedule

        ' All work sits inside this Try, including the CheckOrderBy call in the string below, so a
        ' rejected sort expression reaches the caller as an ApplicationException wrapping the
        ' ArgumentException. SqlDataAdapter.Fill opens scConnection if it is closed and closes it
        ' again afterwards, but an already-open connection stays open. The connection is never
        ' disposed here. The Using blocks release only the command and the adapter once the filled
        ' table has been returned.
        Try

            ' Build SQL Select statement
            Dim strSQL As String _
                = "SELECT " _
                    & "[fldLotScheduleID], " _
                    & "[fldLotScheduleDeliveryDate], " _
                    & "[fldLotScheduleKillDate], " _
                    & "[fldLotScheduleBoneDate], " _
                    & "[fldLotScheduleClosed], " _
                    & "[fldProducerID], " _
                    & "[fldAgentID], " _
                    & "[fldProcessorID], " _
                    & "[fldLotScheduleNote], " _
                    & "[fldLotScheduleCount], " _
                    & "[fldLotScheduleMalePrice], " _
                    & "[fldLotScheduleFemalePrice], " _
                    & "[fldLotScheduleBone], " _
                    & "[fldLotScheduleOver], " _
                    & "[fldSpecieCode], " _
                    & "[fldGradeFedCode] " _
                & "FROM [LotSchedule] " _
                & "ORDER BY " & CheckOrderBy(strOrderBy)

            ' Setup the command object
            Using oCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                ' Set command timeout
                oCommand.CommandTimeout = 30

                ' Setup the data adapter
                Using oDataAdapter As New SqlClient.SqlDataAdapter(oCommand)

                    ' Create table object
                    Dim oTable As New clsDtLotSchedule

                    ' Get data
                    oDataAdapter.Fill(oTable)

                    ' Return results
                    Return oTable

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException

            ' A thread abort is rethrown unchanged instead of being turned into an ordinary
            ' ApplicationException, and the bare Throw keeps the original stack trace.
            Throw

        Catch ex As Exception

            ' Every other failure is wrapped with the table name and the original message
            ' appended: SQL errors, an expired 30-second CommandTimeout, or a bad sort expression.
            ' The original exception is kept as InnerException, so callers can still inspect, for
            ' example, a SqlException number.
            Throw New ApplicationException("clsDbLotSchedule.GetDataTable: " _
                & "Error retrieving data from table ""LotSchedule"": " _
                & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Table Accessor
    ''' </summary>
    ''' <param name="scConnection">SqlConnection</param>
    ''' <param name="aspParams">SqlParameter array</param>
    Friend Shared Function GetDataTable( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
            As clsDtLotSchedule

        ' Equality-filtered read. With no arguments the ParamArray is an empty array, the loop
        ' adds nothing, and every row is returned. If the caller explicitly passes Nothing for the
        ' array, the For Each fails and the failure surfaces through the general catch.
        Try

            ' Build SQL Select statement
            Dim strSQL As String _
                = "SELECT " _
                    & "[fldLotScheduleID], " _
                    & "[fldLotScheduleDeliveryDate], " _
                    & "[fldLotScheduleKillDate], " _
                    & "[fldLotScheduleBoneDate], " _
                    & "[fldLotScheduleClosed], " _
                    & "[fldProducerID], " _
                    & "[fldAgentID], " _
                    & "[fldProcessorID], " _
                    & "[fldLotScheduleNote], " _
                    & "[fldLotScheduleCount], " _
                    & "[fldLotScheduleMalePrice], " _
                    & "[fldLotScheduleFemalePrice], " _
                    & "[fldLotScheduleBone], " _
                    & "[fldLotScheduleOver], " _
                    & "[fldSpecieCode], " _
                    & "[fldGradeFedCode] " _
                & "FROM [LotSchedule]"

            ' Collects one "column = @column" condition per parameter. The conditions are later
            ' joined with AND, so a row must satisfy all of them.
            Dim lst As New List(Of String)

            ' Each parameter's name doubles as the column name, so a parameter must be named after
            ' a LotSchedule column; for example, "@fldProducerID" filters on [fldProducerID]. A
            ' name that matches no column makes SQL Server fail with an invalid column error,
            ' which is then wrapped below.
            For Each sp As SqlClient.SqlParameter In aspParams
                ' This throw happens inside the Try, so the caller sees it wrapped in a second
                ' ApplicationException carrying the "Error retrieving data" prefix.
                If sp.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' Trim("@") strips '@' from both ends of the name to get the column, and the
                ' untrimmed name is reused as the placeholder, so "@fldAgentID" gives
                ' "[fldAgentID] = @fldAgentID". Only the name enters the SQL text; the value
                ' travels separately as a parameter.
                lst.Add("[" & sp.ParameterName.Trim("@") & "] = " & sp.ParameterName)
            Next

            ' Zero conditions means no WHERE clause at all. With parameters @fldProducerID and
            ' @fldAgentID, the query ends "FROM [LotSchedule] WHERE [fldProducerID] =
            ' @fldProducerID AND [fldAgentID] = @fldAgentID".
            If lst.Count > 0 Then
                ' Join places " AND " only between items, so a single parameter yields one
                ' condition with no dangling AND.
                strSQL &= " WHERE " & Join(lst.ToArray, " AND ")
            End If

            ' Setup the command object
            Using oCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                ' Set command timeout
                oCommand.CommandTimeout = 30
                ' The same SqlParameter objects named in the WHERE text are attached here, so each
                ' placeholder resolves to its value. SqlClient refuses a SqlParameter that already
                ' belongs to another command's parameter collection, so callers should create
                ' fresh parameters for each call.
                oCommand.Parameters.AddRange(aspParams)

                ' Setup the data adapter
                Using oDataAdapter As New SqlClient.SqlDataAdapter(oCommand)

                    ' Create table object
                    Dim oTable As New clsDtLotSchedule

                    ' Get data
                    oDataAdapter.Fill(oTable)

                    ' Return results
                    Return oTable

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' The prefix is the same for every GetDataTable overload, so the InnerException and
            ' its stack trace are what identify which query failed.
            Throw New ApplicationException("clsDbLotSchedule.GetDataTable: " _
                & "Error retrieving data from table ""LotSchedule"": " _
                & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Table Accessor
    ''' </summary>
    ''' <param name="scConnection">SqlConnection</param>
    ''' <param name="aspParams">SqlParameter array</param>
    Friend Shared Function GetDataTableSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
            As clsDtLotSchedule

        ' Combines the equality filter of GetDataTable with a validated sort. The WHERE text is
        ' built first and ORDER BY is appended after it, because SQL requires ORDER BY to follow
        ' the WHERE clause.
        Try

            ' Build SQL Select statement
            Dim strSQL As String _
                = "SELECT " _
                    & "[fldLotScheduleID], " _
                    & "[fldLotScheduleDeliveryDate], " _
                    & "[fldLotScheduleKillDate], " _
                    & "[fldLotScheduleBoneDate], " _
                    & "[fldLotScheduleClosed], " _
                    & "[fldProducerID], " _
                    & "[fldAgentID], " _
                    & "[fldProcessorID], " _
                    & "[fldLotScheduleNote], " _
                    & "[fldLotScheduleCount], " _
                    & "[fldLotScheduleMalePrice], " _
                    & "[fldLotScheduleFemalePrice], " _
                    & "[fldLotScheduleBone], " _
                    & "[fldLotScheduleOver], " _
                    & "[fldSpecieCode], " _
                    & "[fldGradeFedCode] " _
                & "FROM [LotSchedule]"

            ' The conditions are built exactly as in the unsorted overload, so the same rule
            ' applies: each parameter name, minus '@', must be a LotSchedule column.
            Dim lst As New List(Of String)

            For Each sp As SqlClient.SqlParameter In aspParams
                If sp.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                lst.Add("[" & sp.ParameterName.Trim("@") & "] = " & sp.ParameterName)
            Next

            ' With no parameters this reduces to an unfiltered sorted read: "FROM [LotSchedule]
            ' ORDER BY ...".
            If lst.Count > 0 Then
                strSQL &= " WHERE " & Join(lst.ToArray, " AND ")
            End If

            ' The leading space is required because neither "FROM [LotSchedule]" nor the last
            ' condition ends with one. For example, strOrderBy "fldLotScheduleKillDate DESC" with
            ' parameter @fldProducerID gives "... WHERE [fldProducerID] = @fldProducerID ORDER BY
            ' " followed by whatever CheckOrderBy returns for that text.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            ' Setup the command object
            Using oCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                ' Set command timeout
                oCommand.CommandTimeout = 30
                ' SqlClient binds parameters by name, so attaching them after the command text is
                ' complete works regardless of the order of the conditions.
                oCommand.Parameters.AddRange(aspParams)

                ' Setup the data adapter
                Using oDataAdapter As New SqlClient.SqlDataAdapter(oCommand)

                    ' Create table object
                    Dim oTable As New clsDtLotSchedule

                    ' Get data
                    oDataAdapter.Fill(oTable)

                    ' Return results
                    Return oTable

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbLotSchedule.GetDataTable: " _
                & "Error retrieving data from table ""LotSchedule"": " _
                & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Table Accessor
    ''' </summary>
    ''' <param name="scConnection">SqlConnection</param>
    ''' <param name="aspParams">SqlParameter array</param>
    Friend Shared Function GetDataTableLike( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
            As clsDtLotSchedule

        ' Works like GetDataTable, except that string-valued parameters are matched with LIKE. A
        ' value such as "Sm%" matches any text starting with "Sm", and '%', '_' and '[' inside a
        ' value act as pattern characters, not literals. Values of other types keep the exact '='
        ' test.
        Try

            ' Build SQL Select statement
            Dim strSQL As String _
                = "SELECT " _
                    & "[fldLotScheduleID], " _
                    & "[fldLotScheduleDeliveryDate], " _
                    & "[fldLotScheduleKillDate], " _
                    & "[fldLotScheduleBoneDate], " _
                    & "[fldLotScheduleClosed], " _
                    & "[fldProducerID], " _
                    & "[fldAgentID], " _
                    & "[fldProcessorID], " _
                    & "[fldLotScheduleNote], " _
                    & "[fldLotScheduleCount], " _
                    & "[fldLotScheduleMalePrice], " _
                    & "[fldLotScheduleFemalePrice], " _
                    & "[fldLotScheduleBone], " _
                    & "[fldLotScheduleOver], " _
                    & "[fldSpecieCode], " _
                    & "[fldGradeFedCode] " _
                & "FROM [LotSchedule]"

            Dim lst As New List(Of String)

            For Each sp As SqlClient.SqlParameter In aspParams
                If sp.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' The operator is chosen from the runtime type of sp.Value, not from the
                ' parameter's SqlDbType. A parameter typed as VarChar but holding Nothing or
                ' DBNull.Value is not a String, so it gets '='. For example, @fldSpecieCode = "B%"
                ' gives "[fldSpecieCode] LIKE @fldSpecieCode", while @fldAgentID = 7 gives
                ' "[fldAgentID] = @fldAgentID".
                If TypeOf sp.Value Is String Then
                    ' No wildcards are added here, so the caller decides the pattern; for a
                    ' contains-search, the caller passes "%" & text & "%" as the value.
                    lst.Add("[" & sp.ParameterName.Trim("@") & "] LIKE " & sp.ParameterName)
                Else
                    lst.Add("[" & sp.ParameterName.Trim("@") & "] = " & sp.ParameterName)
                End If
            Next

            If lst.Count > 0 Then
                strSQL &= " WHERE " & Join(lst.ToArray, " AND ")
            End If

            ' Setup the command object
            Using oCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                ' Set command timeout
                oCommand.CommandTimeout = 30
                ' Values are attached exactly as supplied, with no escaping, which is what lets
                ' caller-supplied wildcards take effect.
                oCommand.Parameters.AddRange(aspParams)

                ' Setup the data adapter
                Using oDataAdapter As New SqlClient.SqlDataAdapter(oCommand)

                    ' Create table object
                    Dim oTable As New clsDtLotSchedule

                    ' Get data
                    oDataAdapter.Fill(oTable)

                    ' Return results
                    Return oTable

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbLotSchedule.GetDataTable: " _
                & "Error retrieving data from table ""LotSchedule"": " _
                & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Table Accessor
    ''' </summary>
    ''' <param name="scConnection">SqlConnection</param>
    ''' <param name="aspParams">SqlParameter array</param>
    Friend Shared Function GetDataTableLikeSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
            As clsDtLotSchedule

        ' Like filtering plus a validated sort: conditions come first, then ORDER BY, in the same
        ' order as the sorted equality overload.
        Try

            ' Build SQL Select statement
            Dim strSQL As String _
                = "SELECT " _
                    & "[fldLotScheduleID], " _
                    & "[fldLotScheduleDeliveryDate], " _
                    & "[fldLotScheduleKillDate], " _
                    & "[fldLotScheduleBoneDate], " _
                    & "[fldLotScheduleClosed], " _
                    & "[fldProducerID], " _
                    & "[fldAgentID], " _
                    & "[fldProcessorID], " _
                    & "[fldLotScheduleNote], " _
                    & "[fldLotScheduleCount], " _
                    & "[fldLotScheduleMalePrice], " _
                    & "[fldLotScheduleFemalePrice], " _
                    & "[fldLotScheduleBone], " _
                    & "[fldLotScheduleOver], " _
                    & "[fldSpecieCode], " _
                    & "[fldGradeFedCode] " _
                & "FROM [LotSchedule]"

            Dim lst As New List(Of String)

            For Each sp As SqlClient.SqlParameter In aspParams
                If sp.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' Same operator choice as GetDataTableLike: only values that are Strings at run
                ' time get LIKE.
                If TypeOf sp.Value Is String Then
                    lst.Add("[" & sp.ParameterName.Trim("@") & "] LIKE " & sp.ParameterName)
                Else
                    lst.Add("[" & sp.ParameterName.Trim("@") & "] = " & sp.ParameterName)
                End If
            Next

            If lst.Count > 0 Then
                strSQL &= " WHERE " & Join(lst.ToArray, " AND ")
            End If

            ' The command object is created only after this line, so if CheckOrderBy rejects the
            ' text, nothing has been sent to the server.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            ' Setup the command object
            Using oCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                ' Set command timeout
                oCommand.CommandTimeout = 30
                oCommand.Parameters.AddRange(aspParams)

                ' Setup the data adapter
                Using oDataAdapter As New SqlClient.SqlDataAdapter(oCommand)

                    ' Create table object
                    Dim oTable As New clsDtLotSchedule

                    ' Get data
                    oDataAdapter.Fill(oTable)

                    ' Return results
                    Return oTable

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbLotSchedule.GetDataTable: " _
                & "Error retrieving data from table ""LotSchedule"": " _
                & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Table Accessor
    ''' </summary>
    ''' <param name="scConnection">SqlConnection</param>
    ''' <param name="lngfldLotScheduleID">Long</param>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldLotScheduleID As Long) As clsDtLotSchedule

        ' By-key read. The ID is always sent as the parameter @fldLotScheduleID, so no
        ' caller-built names are involved. The returned table holds the rows whose
        ' fldLotScheduleID equals the value, and it is empty, not Nothing, when no row matches.
        Try

            ' Build SQL Select statement
            Dim strSQL As String _
                = "SELECT " _
                    & "[fldLotScheduleID], " _
                    & "[fldLotScheduleDeliveryDate], " _
                    & "[fldLotScheduleKillDate], " _
                    & "[fldLotScheduleBoneDate], " _
                    & "[fldLotScheduleClosed], " _
                    & "[fldProducerID], " _
                    & "[fldAgentID], " _
                    & "[fldProcessorID], " _
                    & "[fldLotScheduleNote], " _
                    & "[fldLotScheduleCount], " _
                    & "[fldLotScheduleMalePrice], " _
                    & "[fldLotScheduleFemalePrice], " _
                    & "[fldLotScheduleBone], " _
                    & "[fldLotScheduleOver], " _
                    & "[fldSpecieCode], " _
                    & "[fldGradeFedCode] " _
                & "FROM [LotSchedule] " _
                & "WHERE [fldLotScheduleID] = @fldLotScheduleID"

            ' Setup the command object
            Using oCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                ' Set command timeout
                oCommand.CommandTimeout = 30

                ' AddWithValue infers SqlDbType.BigInt from the Long. The name must stay identical
                ' to the placeholder in the WHERE text above, or SQL Server reports an undeclared
                ' variable.
                oCommand.Parameters.AddWithValue("@fldLotScheduleID", lngfldLotScheduleID)

                ' Setup the data adapter
                Using oDataAdapter As New SqlClient.SqlDataAdapter(oCommand)

                    ' Create table object
                    Dim oTable As New clsDtLotSchedule

                    ' Get data
                    oDataAdapter.Fill(oTable)

                    ' Return results
                    Return oTable

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbLotSchedule.GetDataTable: " _
                & "Error retrieving data from table ""LotSchedule"": " _
                & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Table Accessor
    ''' </summary>
    ''' <param name="scConnection">SqlConnection</param>
    ''' <param name="lngfldLotScheduleID">Long</param>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldLotScheduleID As Long) As clsDtLotSchedule

        ' Same single-ID lookup with an ORDER BY appended after the WHERE. The sort text still
        ' goes through CheckOrderBy, so an invalid expression fails before the query runs even
        ' though the filter is by ID.
        Try

            ' Build SQL Select statement
            Dim strSQL As String _
                = "SELECT " _
                    & "[fldLotScheduleID], " _
                    & "[fldLotScheduleDeliveryDate], " _
                    & "[fldLotScheduleKillDate], " _
                    & "[fldLotScheduleBoneDate], " _
                    & "[fldLotScheduleClosed], " _
                    & "[fldProducerID], " _
                    & "[fldAgentID], " _
                    & "[fldProcessorID], " _
                    & "[fldLotScheduleNote], " _
                    & "[fldLotScheduleCount], " _
                    & "[fldLotScheduleMalePrice], " _
                    & "[fldLotScheduleFemalePrice], " _
                    & "[fldLotScheduleBone], " _
                    & "[fldLotScheduleOver], " _
                    & "[fldSpecieCode], " _
                    & "[fldGradeFedCode] " _
                & "FROM [LotSchedule] " _
                & "WHERE [fldLotScheduleID] = @fldLotScheduleID " _
                & "ORDER BY " & CheckOrderBy(strOrderBy)

            ' Setup the command object
            Using oCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                ' Set command timeout
                oCommand.CommandTimeout = 30

                ' The ORDER BY text contains no placeholders, so this is the only parameter the
                ' command needs.
                oCommand.Parameters.AddWithValue("@fldLotScheduleID", lngfldLotScheduleID)

                ' Setup the data adapter
                Using oDataAdapter As New SqlClient.SqlDataAdapter(oCommand)

                    ' Create table object
                    Dim oTable As New clsDtLotSchedule

                    ' Get data
                    oDataAdapter.Fill(oTable)

                    ' Return results
                    Return oTable

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbLotSchedule.GetDataTable: " _
                & "Error retrieving data from table ""LotSchedule"": " _
                & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' DataSet Accessor
    ''' </summary>
    ''' <param name="scConnection">SqlClient.SqlConnection</param>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection) As clsDsLotSchedule

        ' Instead of a bare table, this fills the table named "LotSchedule" inside a new
        ' clsDsLotSchedule and returns the whole DataSet. No ORDER BY is sent, so row order is
        ' whatever the server returns.
        Try

            ' Build SQL Select statement
            Dim strSQL As String _
                = "SELECT " _
                    & "[fldLotScheduleID], " _
                    & "[fldLotScheduleDeliveryDate], " _
                    & "[fldLotScheduleKillDate], " _
                    & "[fldLotScheduleBoneDate], " _
                    & "[fldLotScheduleClosed], " _
                    & "[fldProducerID], " _
                    & "[fldAgentID], " _
                    & "[fldProcessorID], " _
                    & "[fldLotScheduleNote], " _
                    & "[fldLotScheduleCount], " _
                    & "[fldLotScheduleMalePrice], " _
                    & "[fldLotScheduleFemalePrice], " _
                    & "[fldLotScheduleBone], " _
                    & "[fldLotScheduleOver], " _
                    & "[fldSpecieCode], " _
                    & "[fldGradeFedCode] " _
                & "FROM [LotSchedule]"

            ' Setup the command object
            Using oCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                ' Set command timeout
                oCommand.CommandTimeout = 30

                ' Setup the data adapter
                Using oDataAdapter As New SqlClient.SqlDataAdapter(oCommand)

                    ' Create DataSet
                    Dim oDataSet As New clsDsLotSchedule

                    ' Get data
                    oDataAdapter.Fill(oDataSet, "LotSchedule")

                    ' Return results
                    Return oDataSet

                End Using
            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' DataSet accessors use the GetDataSet prefix, so the prefix tells the two families
            ' apart but not the overloads within each family.
            Throw New ApplicationException("clsDbLotSchedule.GetDataSet: " _
                & "Error retrieving data from table ""LotSchedule"": " _
                & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' DataSet Accessor
    ''' </summary>
    ''' <param name="scConnection">SqlClient.SqlConnection</param>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As clsDsLotSchedule

        ' Because Fill is given the name "LotSchedule", the sorted rows land in that table of the
        ' DataSet. If the DataSet has no table by that name, the adapter creates one.
        Try

            ' Build SQL Select statement
            Dim strSQL As String _
                = "SELECT " _
                    & "[fldLotScheduleID], " _
                    & "[fldLotScheduleDeliveryDate], " _
                    & "[fldLotScheduleKillDate], " _
                    & "[fldLotScheduleBoneDate], " _
                    & "[fldLotScheduleClosed], " _
                    & "[fldProducerID], " _
                    & "[fldAgentID], " _
                    & "[fldProcessorID], " _
                    & "[fldLotScheduleNote], " _
                    & "[fldLotScheduleCount], " _
                    & "[fldLotScheduleMalePrice], " _
                    & "[fldLotScheduleFemalePrice], " _
                    & "[fldLotScheduleBone], " _
                    & "[fldLotScheduleOver], " _
                    & "[fldSpecieCode], " _
                    & "[fldGradeFedCode] " _
                & "FROM [LotSchedule] " _
                & "ORDER BY " & CheckOrderBy(strOrderBy)

            ' Setup the command object
            Using oCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                ' Set command timeout
                oCommand.CommandTimeout = 30

                ' Setup the data adapter
                Using oDataAdapter As New SqlClient.SqlDataAdapter(oCommand)

                    ' Create DataSet
                    Dim oDataSet As New clsDsLotSchedule

                    ' Get data
                    oDataAdapter.Fill(oDataSet, "LotSchedule")

                    ' Return results
                    Return oDataSet

                End Using
            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbLotSchedule.GetDataSet: " _
                & "Error retrieving data from table ""LotSchedule"": " _
                & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' DataSet Accessor
    ''' </summary>
    ''' <param name="scConnection">SqlClient.SqlConnection</param>
    ''' <param name="aspParams">SqlParameter Array</param>
    Friend Shared Function GetDataSet( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
            As clsDsLotSchedule

        ' Building the WHERE text is identical to GetDataTable with parameters; only the fill
        ' target differs.
        Try

            ' Build SQL Select statement
            Dim strSQL As String _
                = "SELECT " _
                    & "[fldLotScheduleID], " _
                    & "[fldLotScheduleDeliveryDate], " _
                    & "[fldLotScheduleKillDate], " _
                    & "[fldLotScheduleBoneDate], " _
                    & "[fldLotScheduleClosed], " _
                    & "[fldProducerID], " _
                    & "[fldAgentID], " _
                    & "[fldProcessorID], " _
                    & "[fldLotScheduleNote], " _
                    & "[fldLotScheduleCount], " _
                    & "[fldLotScheduleMalePrice], " _
                    & "[fldLotScheduleFemalePrice], " _
                    & "[fldLotScheduleBone], " _
                    & "[fldLotScheduleOver], " _
                    & "[fldSpecieCode], " _
                    & "[fldGradeFedCode] " _
                & "FROM [LotSchedule]"

            Dim lst As New List(Of String)

            For Each sp As SqlClient.SqlParameter In aspParams
                ' A name such as "fldAgentID" without the '@' is rejected here, before any SQL is
                ' sent.
                If sp.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                lst.Add("[" & sp.ParameterName.Trim("@") & "] = " & sp.ParameterName)
            Next

            If lst.Count > 0 Then
                strSQL &= " WHERE " & Join(lst.ToArray, " AND ")
            End If

            ' Setup the command object
            Using oCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                ' Set command timeout
                oCommand.CommandTimeout = 30
                oCommand.Parameters.AddRange(aspParams)

                ' Setup the data adapter
                Using oDataAdapter As New SqlClient.SqlDataAdapter(oCommand)

                    ' Create DataSet
                    Dim oDataSet As New clsDsLotSchedule

                    ' Get data
                    oDataAdapter.Fill(oDataSet, "LotSchedule")

                    ' Return results
                    Return oDataSet

                End Using
            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbLotSchedule.GetDataSet: " _
                & "Error retrieving data from table ""LotSchedule"": " _
                & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' DataSet Accessor
    ''' </summary>
    ''' <param name="scConnection">SqlClient.SqlConnection</param>
    ''' <param name="aspParams">SqlParameter Array</param>
    Friend Shared Function GetDataSetSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
            As clsDsLotSchedule

        ' Equality filter plus sort into a DataSet; WHERE precedes ORDER BY as in the
        ' table-returning sorted overload.
        Try

            ' Build SQL Select statement
            Dim strSQL As String _
                = "SELECT " _
                    & "[fldLotScheduleID], " _
                    & "[fldLotScheduleDeliveryDate], " _
                    & "[fldLotScheduleKillDate], " _
                    & "[fldLotScheduleBoneDate], " _
                    & "[fldLotScheduleClosed], " _
                    & "[fldProducerID], " _
                    & "[fldAgentID], " _
                    & "[fldProcessorID], " _
                    & "[fldLotScheduleNote], " _
                    & "[fldLotScheduleCount], " _
                    & "[fldLotScheduleMalePrice], " _
                    & "[fldLotScheduleFemalePrice], " _
                    & "[fldLotScheduleBone], " _
                    & "[fldLotScheduleOver], " _
                    & "[fldSpecieCode], " _
                    & "[fldGradeFedCode] " _
                & "FROM [LotSchedule]"

            Dim lst As New List(Of String)

            For Each sp As SqlClient.SqlParameter In aspParams
                If sp.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' Two parameters with the same name produce a repeated condition and a repeated
                ' parameter declaration, which makes the query fail; that failure is reported
                ' through the general catch.
                lst.Add("[" & sp.ParameterName.Trim("@") & "] = " & sp.ParameterName)
            Next

            If lst.Count > 0 Then
                strSQL &= " WHERE " & Join(lst.ToArray, " AND ")
            End If

            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            ' Setup the command object
            Using oCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                ' Set command timeout
                oCommand.CommandTimeout = 30
                oCommand.Parameters.AddRange(aspParams)

                ' Setup the data adapter
                Using oDataAdapter As New SqlClient.SqlDataAdapter(oCommand)

                    ' Create DataSet
                    Dim oDataSet As New clsDsLotSchedule

                    ' Get data
                    oDataAdapter.Fill(oDataSet, "LotSchedule")

                    ' Return results
                    Return oDataSet

                End Using
            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbLotSchedule.GetDataSet: " _
                & "Error retrieving data from table ""LotSchedule"": " _
                & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' DataSet Accessor
    ''' </summary>
    ''' <param name="scConnection">SqlClient.SqlConnection</param>
    ''' <param name="aspParams">SqlParameter Array</param>
    Friend Shared Function GetDataSetLike( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
            As clsDsLotSchedule

        ' Like-filtered DataSet read: String values use LIKE and all others use '=', as in
        ' GetDataTableLike.
        Try

            ' Build SQL Select statement
            Dim strSQL As String _
                = "SELECT " _
                    & "[fldLotScheduleID], " _
                    & "[fldLotScheduleDeliveryDate], " _
                    & "[fldLotScheduleKillDate], " _
                    & "[fldLotScheduleBoneDate], " _
                    & "[fldLotScheduleClosed], " _
                    & "[fldProducerID], " _
                    & "[fldAgentID], " _
                    & "[fldProcessorID], " _
                    & "[fldLotScheduleNote], " _
                    & "[fldLotScheduleCount], " _
                    & "[fldLotScheduleMalePrice], " _
                    & "[fldLotScheduleFemalePrice], " _
                    & "[fldLotScheduleBone], " _
                    & "[fldLotScheduleOver], " _
                    & "[fldSpecieCode], " _
                    & "[fldGradeFedCode] " _
                & "FROM [LotSchedule]"

            Dim lst As New List(Of String)

            For Each sp As SqlClient.SqlParameter In aspParams
                If sp.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' Numeric parameters such as @fldProcessorID always get '=', because only a String
                ' value switches the condition to a pattern match.
                If TypeOf sp.Value Is String Then
                    lst.Add("[" & sp.ParameterName.Trim("@") & "] LIKE " & sp.ParameterName)
                Else
                    lst.Add("[" & sp.ParameterName.Trim("@") & "] = " & sp.ParameterName)
                End If
            Next

            ' Conditions are only ever joined with AND, so alternatives such as two producers need
            ' separate calls.
            If lst.Count > 0 Then
                strSQL &= " WHERE " & Join(lst.ToArray, " AND ")
            End If

            ' Setup the command object
            Using oCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                ' Set command timeout
                oCommand.CommandTimeout = 30
                oCommand.Parameters.AddRange(aspParams)

                ' Setup the data adapter
                Using oDataAdapter As New SqlClient.SqlDataAdapter(oCommand)

                    ' Create DataSet
                    Dim oDataSet As New clsDsLotSchedule

                    ' Get data
                    oDataAdapter.Fill(oDataSet, "LotSchedule")

                    ' Return results
                    Return oDataSet

                End Using
            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbLotSchedule.GetDataSet: " _
                & "Error retrieving data from table ""LotSchedule"": " _
                & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' DataSet Accessor
    ''' </summary>
    ''' <param name="scConnection">SqlClient.SqlConnection</param>
    ''' <param name="aspParams">SqlParameter Array</param>
    Friend Shared Function GetDataSetLikeSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
            As clsDsLotSchedule

        ' Like filter, sort and DataSet target combined. The SQL is assembled in the fixed order
        ' SELECT, FROM, WHERE, ORDER BY.
        Try

            ' Build SQL Select statement
            Dim strSQL As String _
                = "SELECT " _
                    & "[fldLotScheduleID], " _
                    & "[fldLotScheduleDeliveryDate], " _
                    & "[fldLotScheduleKillDate], " _
                    & "[fldLotScheduleBoneDate], " _
                    & "[fldLotScheduleClosed], " _
                    & "[fldProducerID], " _
                    & "[fldAgentID], " _
                    & "[fldProcessorID], " _
                    & "[fldLotScheduleNote], " _
                    & "[fldLotScheduleCount], " _
                    & "[fldLotScheduleMalePrice], " _
                    & "[fldLotScheduleFemalePrice], " _
                    & "[fldLotScheduleBone], " _
                    & "[fldLotScheduleOver], " _
                    & "[fldSpecieCode], " _
                    & "[fldGradeFedCode] " _
                & "FROM [LotSchedule]"

            Dim lst As New List(Of String)

            For Each sp As SqlClient.SqlParameter In aspParams
                If sp.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                If TypeOf sp.Value Is String Then
                    lst.Add("[" & sp.ParameterName.Trim("@") & "] LIKE " & sp.ParameterName)
                Else
                    lst.Add("[" & sp.ParameterName.Trim("@") & "] = " & sp.ParameterName)
                End If
            Next

            If lst.Count > 0 Then
                strSQL &= " WHERE " & Join(lst.ToArray, " AND ")
            End If

            ' Example: with strOrderBy Nothing and @fldLotScheduleNote = "%late%", the query ends
            ' "WHERE [fldLotScheduleNote] LIKE @fldLotScheduleNote ORDER BY (SELECT NULL)".
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            ' Setup the command object
            Using oCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                ' Set command timeout
                oCommand.CommandTimeout = 30
                oCommand.Parameters.AddRange(aspParams)

                ' Setup the data adapter
                Using oDataAdapter As New SqlClient.SqlDataAdapter(oCommand)

                    ' Create DataSet
                    Dim oDataSet As New clsDsLotSchedule

                    ' Get data
                    oDataAdapter.Fill(oDataSet, "LotSchedule")

                    ' Return results
                    Return oDataSet

                End Using
            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' An invalid sort, a bad parameter name and an SQL error all surface as this one
            ' ApplicationException type. The InnerException type (ArgumentException,
            ' ApplicationException or SqlException) tells them apart.
            Throw New ApplicationException("clsDbLotSchedule.GetDataSet: " _
                & "Error retrieving data from table ""LotSchedule"": " _
                & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Allows only column names, brackets, commas and sort directions in an ORDER BY expression
    ''' </summary>
    ''' <param name="strOrderBy">ORDER BY expression</param>
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String

        ' Nothing is not checked; callers place the result directly after "ORDER BY", so it
        ' comes back as (SELECT NULL) and leaves the rows unsorted.
        If strOrderBy Is Nothing Then Return "(SELECT NULL)"

        ' Only column names, each with an optional ASC or DESC, pass. Quotes, semicolons, hyphens
        ' and parentheses are rejected, so the text cannot close the statement or add a comment.
        ' For example, "[fldLotScheduleKillDate] DESC, fldProducerID" passes, but "fldAgentID;
        ' SELECT 1" fails on the ';'. The dot allows qualified names such as
        ' [LotSchedule].[fldLotScheduleID].
        If Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
            ' Raised before any SQL is sent. Each method above calls CheckOrderBy inside its Try,
            ' so callers receive this exception as the InnerException of an ApplicationException.
            Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
        End If

        ' Only text that matched the pattern reaches OrderByTerm, and its result is what the
        ' callers place after "ORDER BY".
        Return OrderByTerm(strOrderBy)

    End Function

#End Region

End Class
