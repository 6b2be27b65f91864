' Reads rows of the LotSchedule table into a DataSet and deletes rows from it, through overloads
' that differ only in what the caller supplies: an ID, a list of SqlParameters, a sort, a
' connection or a transaction. The parameter-list overloads turn each parameter name, minus its
' '@', into a column test joined with AND, and the "Like" variants compare string values with LIKE
' instead of =. The "Sort" variants add an ORDER BY built by OrderByTerm after any WHERE. Each
' Fill writes into the DataSet table "LotSchedule" on the caller's connection. The Delete
' overloads without a connection argument open their own connection from
' modGlobals.Connection.PcsConnectionString. Each method wraps its failures in an
' ApplicationException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbLotSchedule
#Region "Fill"

    ''' <summary>
    ''' Uses the caller's connection with no transaction, so it can't be used while that connection
    ''' has an open SqlTransaction; the overload further down that takes stTransaction covers that
    ''' case.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            ' Collects one "[column] op @name" term per parameter, in the order the parameters
            ' were passed.
            Dim selectionList As List(Of String) = New List(Of String)
            strSQL = "SELECT [fldLotScheduleID], [fldLotScheduleDeliveryDate], [fldLotScheduleKillDate], [fldLotScheduleBoneDate], [fldLotScheduleClosed], [fldProducerID], [fldAgentID], [fldProcessorID], [fldLotScheduleNote], [fldLotScheduleCount], [fldLotScheduleMalePrice], [fldLotScheduleFemalePrice], [fldLotScheduleBone], [fldLotScheduleOver], [fldSpecieCode], [fldGradeFedCode] FROM [LotSchedule]"
            For Each parameter As SqlParameter In aspParams
                ' The column name is taken from the parameter name, so a name without '@' could
                ' not be turned into both a column and a placeholder.
                If parameter.ParameterName.StartsWith("@") = False Then
                    ' This exception is caught by the general Catch below and wrapped again, so
                    ' callers see "clsDbLotSchedule.Fill: Error retrieving data ...: Parameter
                    ' name missing leading '@'. Parameter: ..." with this exception as
                    ' InnerException.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
                End If
                ' Only String values get LIKE, so the caller puts any wildcards (% or _) in the
                ' value itself; a Long, Date or DBNull.Value goes to the = branch.
                If TypeOf parameter.Value Is String Then
                     selectionList.Add("[" & parameter.ParameterName.Trim("@"c) & "] LIKE " & parameter.ParameterName)
                Else
                    ' Trim("@"c) strips the '@' to give the column name, e.g. "@fldProducerID"
                    ' gives "[fldProducerID] = @fldProducerID".
                    selectionList.Add("[" & parameter.ParameterName.Trim("@"c) & "] = " & parameter.ParameterName)
                End If
            Next
            ' With no parameters there is no WHERE, and every row of LotSchedule is read.
            If selectionList.Count > 0 Then
                ' Example: @fldProducerID = 12 and @fldLotScheduleNote = "Late%" give " WHERE
                ' [fldProducerID] = @fldProducerID AND [fldLotScheduleNote] LIKE
                ' @fldLotScheduleNote".
                strSQL &= " WHERE " & Join(selectionList.ToArray, " AND ")
            End If
            ' strOrderBy goes into the statement as SQL text, not as a parameter. It must be a
            ' valid ORDER BY list, such as "[fldLotScheduleKillDate] DESC".
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            ' Fill opens the connection itself if it is closed and closes it again afterwards; an
            ' already open connection is left open.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                ' Thirty seconds, the same value used by every command in this class.
                cmdToExecute.CommandTimeout = 30
                ' The caller's SqlParameter objects themselves are bound, so each placeholder
                ' written into the WHERE text above has its value by the same name.
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    ' Rows are added to the "LotSchedule" table of the DataSet, which is created
                    ' if absent; if it already holds rows and has a primary key, matching rows are
                    ' refreshed rather than duplicated.
                    daAdapter.Fill(dsDataSet, "LotSchedule")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown as is so a thread abort isn't turned into the ApplicationException below.
            Throw
        Catch ex As Exception
                ' Every overload in the Fill region uses this same "clsDbLotSchedule.Fill" prefix,
                ' so the overload that failed shows only in the stack trace of the inner
                ' exception.
                Throw New ApplicationException("clsDbLotSchedule.Fill: Error retrieving data from table ""LotSchedule"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Reads the rows whose fldLotScheduleID equals the given value; if none matches, no rows are
    ''' added.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
        ByVal scConnection As SqlConnection, _
        ByVal lngfldLotScheduleID As Long)
        Try
            ' This column list is repeated word for word in every Fill overload, so a column added
            ' to the table must be added to each string for all overloads to return the same
            ' shape.
            Dim strSQL As String = "SELECT [fldLotScheduleID], [fldLotScheduleDeliveryDate], [fldLotScheduleKillDate], [fldLotScheduleBoneDate], [fldLotScheduleClosed], [fldProducerID], [fldAgentID], [fldProcessorID], [fldLotScheduleNote], [fldLotScheduleCount], [fldLotScheduleMalePrice], [fldLotScheduleFemalePrice], [fldLotScheduleBone], [fldLotScheduleOver], [fldSpecieCode], [fldGradeFedCode] FROM [LotSchedule] WHERE [fldLotScheduleID] = @fldLotScheduleID"
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Long, so the value is sent as bigint.
                cmdToExecute.Parameters.AddWithValue("@fldLotScheduleID", lngfldLotScheduleID)
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "LotSchedule")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
                Throw New ApplicationException("clsDbLotSchedule.Fill: Error retrieving data from table ""LotSchedule"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same ID lookup as Fill above, with the caller's ORDER BY text appended after the WHERE.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal lngfldLotScheduleID As Long)
        Try
            ' ORDER BY has to come after WHERE, so the sort term is appended at the very end of
            ' the statement.
            Dim strSQL As String = "SELECT [fldLotScheduleID], [fldLotScheduleDeliveryDate], [fldLotScheduleKillDate], [fldLotScheduleBoneDate], [fldLotScheduleClosed], [fldProducerID], [fldAgentID], [fldProcessorID], [fldLotScheduleNote], [fldLotScheduleCount], [fldLotScheduleMalePrice], [fldLotScheduleFemalePrice], [fldLotScheduleBone], [fldLotScheduleOver], [fldSpecieCode], [fldGradeFedCode] FROM [LotSchedule] WHERE [fldLotScheduleID] = @fldLotScheduleID ORDER BY " & OrderByTerm(strOrderBy)
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddWithValue("@fldLotScheduleID", lngfldLotScheduleID)
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "LotSchedule")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
                Throw New ApplicationException("clsDbLotSchedule.Fill: Error retrieving data from table ""LotSchedule"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Reads every row of LotSchedule inside the caller's transaction, so rows changed but not yet
    ''' committed in that transaction are visible.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction)
        Try
            Dim strSQL As String = "SELECT [fldLotScheduleID], [fldLotScheduleDeliveryDate], [fldLotScheduleKillDate], [fldLotScheduleBoneDate], [fldLotScheduleClosed], [fldProducerID], [fldAgentID], [fldProcessorID], [fldLotScheduleNote], [fldLotScheduleCount], [fldLotScheduleMalePrice], [fldLotScheduleFemalePrice], [fldLotScheduleBone], [fldLotScheduleOver], [fldSpecieCode], [fldGradeFedCode] FROM [LotSchedule]"
            ' When the connection has an active transaction, SqlCommand throws unless that same
            ' transaction is passed here.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "LotSchedule")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
                Throw New ApplicationException("clsDbLotSchedule.Fill: Error retrieving data from table ""LotSchedule"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Reads every row, in the given order, inside the caller's transaction.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction)
        Try
            Dim strSQL As String = "SELECT [fldLotScheduleID], [fldLotScheduleDeliveryDate], [fldLotScheduleKillDate], [fldLotScheduleBoneDate], [fldLotScheduleClosed], [fldProducerID], [fldAgentID], [fldProcessorID], [fldLotScheduleNote], [fldLotScheduleCount], [fldLotScheduleMalePrice], [fldLotScheduleFemalePrice], [fldLotScheduleBone], [fldLotScheduleOver], [fldSpecieCode], [fldGradeFedCode] FROM [LotSchedule] ORDER BY " & OrderByTerm(strOrderBy)
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "LotSchedule")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
                Throw New ApplicationException("clsDbLotSchedule.Fill: Error retrieving data from table ""LotSchedule"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Unlike FillLike, strings here are matched with = as well, so a value like "Late%" matches
    ''' only that exact text.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim selectionList As List(Of String) = New List(Of String)
            strSQL = "SELECT [fldLotScheduleID], [fldLotScheduleDeliveryDate], [fldLotScheduleKillDate], [fldLotScheduleBoneDate], [fldLotScheduleClosed], [fldProducerID], [fldAgentID], [fldProcessorID], [fldLotScheduleNote], [fldLotScheduleCount], [fldLotScheduleMalePrice], [fldLotScheduleFemalePrice], [fldLotScheduleBone], [fldLotScheduleOver], [fldSpecieCode], [fldGradeFedCode] FROM [LotSchedule]"
            For Each parameter As SqlParameter In aspParams
                If parameter.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
                End If
                ' Same term as in the other overloads, but always with = whatever the value's
                ' type.
                selectionList.Add("[" & parameter.ParameterName.Trim("@"c) & "] = " & parameter.ParameterName)
            Next
            If selectionList.Count > 0 Then
                strSQL &= " WHERE " & Join(selectionList.ToArray, " AND ")
            End If
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "LotSchedule")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
                Throw New ApplicationException("clsDbLotSchedule.Fill: Error retrieving data from table ""LotSchedule"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Equality filter plus ORDER BY, inside the caller's transaction.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim selectionList As List(Of String) = New List(Of String)
            strSQL = "SELECT [fldLotScheduleID], [fldLotScheduleDeliveryDate], [fldLotScheduleKillDate], [fldLotScheduleBoneDate], [fldLotScheduleClosed], [fldProducerID], [fldAgentID], [fldProcessorID], [fldLotScheduleNote], [fldLotScheduleCount], [fldLotScheduleMalePrice], [fldLotScheduleFemalePrice], [fldLotScheduleBone], [fldLotScheduleOver], [fldSpecieCode], [fldGradeFedCode] FROM [LotSchedule]"
            For Each parameter As SqlParameter In aspParams
                If parameter.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
                End If
                selectionList.Add("[" & parameter.ParameterName.Trim("@"c) & "] = " & parameter.ParameterName)
            Next
            If selectionList.Count > 0 Then
                strSQL &= " WHERE " & Join(selectionList.ToArray, " AND ")
            End If
            ' Appended after the optional WHERE, so the statement stays valid whether or not any
            ' parameters were given.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "LotSchedule")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
                Throw New ApplicationException("clsDbLotSchedule.Fill: Error retrieving data from table ""LotSchedule"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Transactional version of the LIKE filter: String values use LIKE and all other values use =.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim selectionList As List(Of String) = New List(Of String)
            strSQL = "SELECT [fldLotScheduleID], [fldLotScheduleDeliveryDate], [fldLotScheduleKillDate], [fldLotScheduleBoneDate], [fldLotScheduleClosed], [fldProducerID], [fldAgentID], [fldProcessorID], [fldLotScheduleNote], [fldLotScheduleCount], [fldLotScheduleMalePrice], [fldLotScheduleFemalePrice], [fldLotScheduleBone], [fldLotScheduleOver], [fldSpecieCode], [fldGradeFedCode] FROM [LotSchedule]"
            For Each parameter As SqlParameter In aspParams
                If parameter.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
                End If

                ' The choice depends on the runtime type of Value, so a string column searched
                ' with a non-String value (e.g. a Char) gets = instead of LIKE.
                If TypeOf parameter.Value Is String Then
                     selectionList.Add("[" & parameter.ParameterName.Trim("@"c) & "] LIKE " & parameter.ParameterName)
                Else
                    selectionList.Add("[" & parameter.ParameterName.Trim("@"c) & "] = " & parameter.ParameterName)
                End If
            Next
            If selectionList.Count > 0 Then
                strSQL &= " WHERE " & Join(selectionList.ToArray, " AND ")
            End If
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "LotSchedule")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
                Throw New ApplicationException("clsDbLotSchedule.Fill: Error retrieving data from table ""LotSchedule"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Combines the LIKE filter, the ORDER BY and the caller's transaction; it builds the same text
    ''' as FillLikeSort at the top of the file.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim selectionList As List(Of String) = New List(Of String)
            strSQL = "SELECT [fldLotScheduleID], [fldLotScheduleDeliveryDate], [fldLotScheduleKillDate], [fldLotScheduleBoneDate], [fldLotScheduleClosed], [fldProducerID], [fldAgentID], [fldProcessorID], [fldLotScheduleNote], [fldLotScheduleCount], [fldLotScheduleMalePrice], [fldLotScheduleFemalePrice], [fldLotScheduleBone], [fldLotScheduleOver], [fldSpecieCode], [fldGradeFedCode] FROM [LotSchedule]"
            For Each parameter As SqlParameter In aspParams
                If parameter.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
                End If

                If TypeOf parameter.Value Is String Then
                     selectionList.Add("[" & parameter.ParameterName.Trim("@"c) & "] LIKE " & parameter.ParameterName)
                Else
                    selectionList.Add("[" & parameter.ParameterName.Trim("@"c) & "] = " & parameter.ParameterName)
                End If
            Next
            If selectionList.Count > 0 Then
                strSQL &= " WHERE " & Join(selectionList.ToArray, " AND ")
            End If
            ' Ends up as e.g. "... WHERE [fldLotScheduleNote] LIKE @fldLotScheduleNote ORDER BY "
            ' followed by the OrderByTerm result.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "LotSchedule")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
                Throw New ApplicationException("clsDbLotSchedule.Fill: Error retrieving data from table ""LotSchedule"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' ID lookup run inside the caller's transaction.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal lngfldLotScheduleID As Long)
        Try
            Dim strSQL As String = "SELECT [fldLotScheduleID], [fldLotScheduleDeliveryDate], [fldLotScheduleKillDate], [fldLotScheduleBoneDate], [fldLotScheduleClosed], [fldProducerID], [fldAgentID], [fldProcessorID], [fldLotScheduleNote], [fldLotScheduleCount], [fldLotScheduleMalePrice], [fldLotScheduleFemalePrice], [fldLotScheduleBone], [fldLotScheduleOver], [fldSpecieCode], [fldGradeFedCode] FROM [LotSchedule] WHERE [fldLotScheduleID] = @fldLotScheduleID"
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddWithValue("@fldLotScheduleID", lngfldLotScheduleID)
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "LotSchedule")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
                Throw New ApplicationException("clsDbLotSchedule.Fill: Error retrieving data from table ""LotSchedule"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "Delete"

    ''' <summary>
    ''' Opens its own connection, so the delete runs outside any transaction the caller may hold and
    ''' takes effect at once.
    ''' </summary>
    Friend Shared Sub Delete( _
        ByVal lngfldLotScheduleID As Long)
        Try
            Dim strSQL As String = "DELETE FROM [LotSchedule] WHERE [fldLotScheduleID] = @fldLotScheduleID"
            ' The connection is disposed at End Using even if Open or the command throws.
            Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddWithValue("@fldLotScheduleID", lngfldLotScheduleID)
                    ' The affected row count is ignored, so an ID that matches nothing completes
                    ' without error.
                    cmdToExecute.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLotSchedule.Delete: Error deleting data from table ""LotSchedule"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Deletes the rows matching every parameter by equality, on a new connection.
    ''' </summary>
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim selectionList As List(Of String) = New List(Of String)
            strSQL = "DELETE FROM [LotSchedule]"
            Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                ' Names are checked only after the connection is open; a bad name throws here and
                ' the Using still disposes the connection.
                For Each parameter As SqlParameter In aspParams
                    If parameter.ParameterName.StartsWith("@") = False Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
                    End If
                    selectionList.Add("[" & parameter.ParameterName.Trim("@"c) & "] = " & parameter.ParameterName)
                Next
                ' With no parameters the statement has no WHERE and removes every row in
                ' LotSchedule.
                If selectionList.Count > 0 Then
                    strSQL &= " WHERE " & Join(selectionList.ToArray, " AND ")
                End If
                Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddRange(aspParams)
                    cmdToExecute.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLotSchedule.Delete: Error deleting data from table ""LotSchedule"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' ExecuteNonQuery, unlike Fill, does not open the connection, so the caller must pass an open
    ''' one with no active transaction.
    ''' </summary>
    Friend Shared Sub Delete( _
        ByVal scConnection As SqlConnection, _
        ByVal lngfldLotScheduleID As Long)
        Try
            Dim strSQL As String = "DELETE FROM [LotSchedule] WHERE [fldLotScheduleID] = @fldLotScheduleID"
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddWithValue("@fldLotScheduleID", lngfldLotScheduleID)
                cmdToExecute.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLotSchedule.Delete: Error deleting data from table ""LotSchedule"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Equality delete on the caller's open connection; an empty parameter list removes all rows.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim selectionList As List(Of String) = New List(Of String)
            strSQL = "DELETE FROM [LotSchedule]"
            For Each parameter As SqlParameter In aspParams
                If parameter.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
                End If
                selectionList.Add("[" & parameter.ParameterName.Trim("@"c) & "] = " & parameter.ParameterName)
            Next
            If selectionList.Count > 0 Then
                strSQL &= " WHERE " & Join(selectionList.ToArray, " AND ")
            End If
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                cmdToExecute.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLotSchedule.Delete: Error deleting data from table ""LotSchedule"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes by ID as part of the caller's transaction, so the row is removed for good only when
    ''' that transaction commits.
    ''' </summary>
    Friend Shared Sub Delete( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal lngfldLotScheduleID As Long)
        Try
            Dim strSQL As String = "DELETE FROM [LotSchedule] WHERE [fldLotScheduleID] = @fldLotScheduleID"
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddWithValue("@fldLotScheduleID", lngfldLotScheduleID)
                cmdToExecute.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLotSchedule.Delete: Error deleting data from table ""LotSchedule"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Transactional equality delete; with no parameters every row goes, subject to the caller's
    ''' commit or rollback.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim selectionList As List(Of String) = New List(Of String)
            strSQL = "DELETE FROM [LotSchedule]"
            For Each parameter As SqlParameter In aspParams
                If parameter.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
                End If
                selectionList.Add("[" & parameter.ParameterName.Trim("@"c) & "] = " & parameter.ParameterName)
            Next
            If selectionList.Count > 0 Then
                strSQL &= " WHERE " & Join(selectionList.ToArray, " AND ")
            End If
            ' The transaction must belong to scConnection, or SqlCommand throws when the statement
            ' runs.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                cmdToExecute.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLotSchedule.Delete: Error deleting data from table ""LotSchedule"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

End Class
