Imports System.Text.RegularExpressions
Imports System.Data.SqlClient
Partial Friend NotInheritable Class clsDbGiftCardLog

#Region " Class Member Subroutines and Functions - Static (Shared) Select Database Row Function(s) "

    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrGiftCardLog
        'Function which takes a list of parameters and returns the first row of GiftCardLog data
        'matching the selection criteria.

        Dim strSelect As String
        Dim alWhereClauseElements As New List(Of String)
        Dim spParameter As SqlParameter

        Dim drFirstRow As clsDrGiftCardLog = Nothing    'Return Value

        Try
            'Build select cmmand string and optional list of clauses (aka WHERE clauses, or simply WHERE) from the params
            strSelect = "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] FROM [GiftCardLog]"
            For Each spParameter In aspParams
                ' This check runs inside the Try, so the exception reaches the caller wrapped by
                ' the general catch below, with this text appended to that message.
                If spParameter.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                ' Trim strips '@' from both ends of the name, so the remaining text must equal a
                ' GiftCardLog column. Any other name fails at the server and surfaces wrapped as
                ' an ApplicationException.
                alWhereClauseElements.Add("[" & spParameter.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParameter.ParameterName)
            Next
            ' Without this guard an empty list would leave a bare " WHERE " in the text, which is
            ' a syntax error.
            If alWhereClauseElements.Count > 0 Then
                strSelect &= " WHERE " & Join(alWhereClauseElements.ToArray, " AND ")
            End If

            'Create command object
            Using cmdSelect As New SqlCommand(strSelect, scConnection)
                ' Value is in seconds. 30 equals the SqlCommand default, and 0 would mean no
                ' limit.
                cmdSelect.CommandTimeout = 30
                ' A SqlParameter already held by another command's collection is rejected by
                ' AddRange. Build new parameter objects for each call rather than passing the same
                ' ones again.
                cmdSelect.Parameters.AddRange(aspParams)

                'Create data adapter
                Using daSelect As New SqlDataAdapter(cmdSelect)

                    'Create data table
                    Using dtSelect As New clsDtGiftCardLog

                        'Populate data table and return first matching data row.
                        daSelect.Fill(dtSelect)
                        ' The whole matching set is filled before row 0 is taken. With no ORDER
                        ' BY, the server decides which row is first when several match.
                        If dtSelect.Rows.Count > 0 Then
                            ' The cast holds only if clsDtGiftCardLog creates clsDrGiftCardLog
                            ' rows. Otherwise it throws InvalidCastException, which the general
                            ' catch wraps.
                            drFirstRow = DirectCast(dtSelect.Rows(0), clsDbGiftCardLog.clsDrGiftCardLog)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Caught ahead of the general catch so a thread abort propagates unchanged instead of
            ' being wrapped in an ApplicationException.
            Throw

        Catch Exp As Exception
            ' The original exception is kept as InnerException. Callers receive only
            ' ApplicationException from this method, whatever the cause.
            Throw New ApplicationException("clsDbGiftCardLog.GetDataRow: Error retrieving data from table ""GiftCardLog"": " & Exp.Message, Exp)
        End Try

        Return drFirstRow

    End Function

    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrGiftCardLog
        'Function which takes a list of parameters and returns the first row of GiftCardLog data
        'matching the selection criteria.

        Dim strSelect As String
        Dim alWhereClauseElements As New List(Of String)
        Dim spParameter As SqlParameter

        Dim drFirstRow As clsDrGiftCardLog = Nothing    'Return Value

        Try
            'Build select cmmand string and optional list of clauses (aka WHERE clauses, or simply WHERE) from the params
            strSelect = "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] FROM [GiftCardLog]"
            For Each spParameter In aspParams
                If spParameter.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                ' Only the runtime type of Value decides the operator. Guid, numeric and date
                ' values, and DBNull, take the "=" branch. A DBNull value gives "= NULL", which
                ' matches no row under the default ANSI_NULLS setting.
                If TypeOf spParameter.Value Is String Then
                    alWhereClauseElements.Add("[" & spParameter.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParameter.ParameterName)
                Else
                    alWhereClauseElements.Add("[" & spParameter.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParameter.ParameterName)
                End If
            Next
            If alWhereClauseElements.Count > 0 Then
                strSelect &= " WHERE " & Join(alWhereClauseElements.ToArray, " AND ")
            End If

            'Create command object
            Using cmdSelect As New SqlCommand(strSelect, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)

                'Create data adapter
                Using daSelect As New SqlDataAdapter(cmdSelect)

                    'Create data table
                    Using dtSelect As New clsDtGiftCardLog

                        'Populate data table and return first matching data row.
                        daSelect.Fill(dtSelect)
                        If dtSelect.Rows.Count > 0 Then
                            drFirstRow = DirectCast(dtSelect.Rows(0), clsDbGiftCardLog.clsDrGiftCardLog)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch Exp As Exception
            Throw New ApplicationException("clsDbGiftCardLog.GetDataRow: Error retrieving data from table ""GiftCardLog"": " & Exp.Message, Exp)
        End Try

        Return drFirstRow

    End Function


    ''' <summary>
    ''' Fixed query on the key column, so no caller text reaches the SQL. AddWithValue infers
    ''' uniqueidentifier from the Guid. Returns Nothing when the ID is not found.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal guidGiftCardLogID As Guid) As clsDrGiftCardLog
        'Function which takes a gift card log ID and returns the first row of GiftCardLog data
        'matching the selection criteria.

        Dim strSelect As String

        Dim drFirstRow As clsDrGiftCardLog = Nothing

        Try
            'Build select cmmand string
            strSelect = "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] FROM [GiftCardLog]" & _
                " WHERE [GiftCardLogID] = @GiftCardLogID"

            'Create command object
            Using cmdSelect As New SqlCommand(strSelect, scConnection)
                cmdSelect.CommandTimeout = 30

                'Add parameters
                cmdSelect.Parameters.AddWithValue("@GiftCardLogID", guidGiftCardLogID)

                'Create data adapter
                Using daSelect As New SqlDataAdapter(cmdSelect)

                    'Create data table
                    Using dtSelect As New clsDtGiftCardLog

                        'Populate data table and return first matching data row.
                        daSelect.Fill(dtSelect)
                        If dtSelect.Rows.Count > 0 Then
                            drFirstRow = DirectCast(dtSelect.Rows(0), clsDbGiftCardLog.clsDrGiftCardLog)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch Exp As Exception
            Throw New ApplicationException("clsDbGiftCardLog.GetDataRow: Error retrieving data from table ""GiftCardLog"": " & Exp.Message, Exp)
        End Try

        Return drFirstRow

    End Function

#End Region

#Region " Class Member Subroutines and Functions - Static (Shared) Select Database Table Function(s) "

    ''' <summary>
    ''' Unfiltered and unsorted; every row of GiftCardLog is loaded into memory. The table is
    ''' created here and handed to the caller, who owns it. For every method in this class, Fill
    ''' opens a closed connection and closes it again, and leaves an already open connection open.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDtGiftCardLog
        'Function which returns all GiftCardLog data.

        Dim strSelect As String

        Dim dtSelect As clsDtGiftCardLog

        Try
            'Build select cmmand string
            strSelect = "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] FROM [GiftCardLog]"

            'Create command object
            Using cmdSelect As New SqlCommand(strSelect, scConnection)
                cmdSelect.CommandTimeout = 30

                'Create data adapter
                Using daSelect As New SqlDataAdapter(cmdSelect)

                    'Create data table
                    dtSelect = New clsDtGiftCardLog

                    'Populate data table.
                    daSelect.Fill(dtSelect)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch Exp As Exception
            Throw New ApplicationException("clsDbGiftCardLog.GetDataTable: Error retrieving data from table ""GiftCardLog"": " & Exp.Message, Exp)
        End Try

        Return dtSelect

    End Function

    ''' <summary>
    ''' strOrderBy is concatenated into the SQL rather than passed as a parameter, so it goes
    ''' through ValidateOrderByClause first. An invalid value throws before any query is sent and is
    ''' wrapped by the general catch.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDtGiftCardLog
        'Function which returns all GiftCardLog data in the given order.

        Dim strSelect As String

        Dim dtSelect As clsDtGiftCardLog

        Try
            'Build select cmmand string
            strSelect = "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] FROM [GiftCardLog]" & _
                " ORDER BY " & ValidateOrderByClause(strOrderBy)

            'Create command object
            Using cmdSelect As New SqlCommand(strSelect, scConnection)
                cmdSelect.CommandTimeout = 30

                'Create data adapter
                Using daSelect As New SqlDataAdapter(cmdSelect)

                    'Create data table
                    dtSelect = New clsDtGiftCardLog

                    'Populate data table.
                    daSelect.Fill(dtSelect)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch Exp As Exception
            Throw New ApplicationException("clsDbGiftCardLog.GetDataTable: Error retrieving data from table ""GiftCardLog"": " & Exp.Message, Exp)
        End Try

        Return dtSelect

    End Function

    ''' <summary>
    ''' Equality-only filter built the same way as in GetDataRow. An empty parameter list returns
    ''' the whole table, as GetDataTable(scConnection) does. No match gives an empty table, not
    ''' Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtGiftCardLog
        'Function which takes a list of parameters and returns the GiftCardLog data
        'matching the selection criteria.

        Dim strSelect As String
        Dim alWhereClauseElements As New List(Of String)
        Dim spParameter As SqlParameter

        Dim dtSelect As clsDtGiftCardLog

        Try
            'Build select cmmand string and optional list of clauses (aka WHERE clauses, or simply WHERE) from the params
            strSelect = "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] FROM [GiftCardLog]"
            For Each spParameter In aspParams
                If spParameter.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                alWhereClauseElements.Add("[" & spParameter.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParameter.ParameterName)
            Next
            If alWhereClauseElements.Count > 0 Then
                strSelect &= " WHERE " & Join(alWhereClauseElements.ToArray, " AND ")
            End If

            'Create command object
            Using cmdSelect As New SqlCommand(strSelect, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)

                'Create data adapter
                Using daSelect As New SqlDataAdapter(cmdSelect)

                    'Create data table
                    dtSelect = New clsDtGiftCardLog

                    'Populate data table.
                    daSelect.Fill(dtSelect)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch Exp As Exception
            Throw New ApplicationException("clsDbGiftCardLog.GetDataTable: Error retrieving data from table ""GiftCardLog"": " & Exp.Message, Exp)
        End Try

        Return dtSelect

    End Function

    ''' <summary>
    ''' Same filter as GetDataTable with parameters, plus a validated ORDER BY.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtGiftCardLog
        'Function which takes a list of parameters and returns the GiftCardLog data
        'matching the selection criteria.

        Dim strSelect As String
        Dim alWhereClauseElements As New List(Of String)
        Dim spParameter As SqlParameter

        Dim dtSelect As clsDtGiftCardLog

        Try
            'Build select cmmand string and optional list of clauses (aka WHERE clauses, or simply WHERE) from the params
            strSelect = "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] FROM [GiftCardLog]"
            For Each spParameter In aspParams
                If spParameter.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                alWhereClauseElements.Add("[" & spParameter.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParameter.ParameterName)
            Next
            If alWhereClauseElements.Count > 0 Then
                strSelect &= " WHERE " & Join(alWhereClauseElements.ToArray, " AND ")
            End If
            ' ORDER BY must follow the WHERE text, so it is appended only after the filter is
            ' complete.
            strSelect &= " ORDER BY " & ValidateOrderByClause(strOrderBy)

            'Create command object
            Using cmdSelect As New SqlCommand(strSelect, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)

                'Create data adapter
                Using daSelect As New SqlDataAdapter(cmdSelect)

                    'Create data table
                    dtSelect = New clsDtGiftCardLog

                    'Populate data table.
                    daSelect.Fill(dtSelect)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch Exp As Exception
            Throw New ApplicationException("clsDbGiftCardLog.GetDataTable: Error retrieving data from table ""GiftCardLog"": " & Exp.Message, Exp)
        End Try

        Return dtSelect

    End Function

    ''' <summary>
    ''' String values use LIKE and all others use "=", as in GetDataRowLike. The caller supplies any
    ''' wildcards.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtGiftCardLog
        'Function which takes a list of parameters and returns the GiftCardLog data
        'matching the selection criteria.

        Dim strSelect As String
        Dim alWhereClauseElements As New List(Of String)
        Dim spParameter As SqlParameter

        Dim dtSelect As clsDtGiftCardLog

        Try
            'Build select cmmand string and optional list of clauses (aka WHERE clauses, or simply WHERE) from the params
            strSelect = "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] FROM [GiftCardLog]"
            For Each spParameter In aspParams
                If spParameter.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                If TypeOf spParameter.Value Is String Then
                    alWhereClauseElements.Add("[" & spParameter.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParameter.ParameterName)
                Else
                    alWhereClauseElements.Add("[" & spParameter.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParameter.ParameterName)
                End If
            Next
            If alWhereClauseElements.Count > 0 Then
                strSelect &= " WHERE " & Join(alWhereClauseElements.ToArray, " AND ")
            End If

            'Create command object
            Using cmdSelect As New SqlCommand(strSelect, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)

                'Create data adapter
                Using daSelect As New SqlDataAdapter(cmdSelect)

                    'Create data table
                    dtSelect = New clsDtGiftCardLog

                    'Populate data table.
                    daSelect.Fill(dtSelect)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch Exp As Exception
            Throw New ApplicationException("clsDbGiftCardLog.GetDataTable: Error retrieving data from table ""GiftCardLog"": " & Exp.Message, Exp)
        End Try

        Return dtSelect

    End Function

    ''' <summary>
    ''' Combines the LIKE filter with the validated ORDER BY. The sort is appended after WHERE.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtGiftCardLog
        'Function which takes a list of parameters and returns the GiftCardLog data
        'matching the selection criteria.

        Dim strSelect As String
        Dim alWhereClauseElements As New List(Of String)
        Dim spParameter As SqlParameter

        Dim dtSelect As clsDtGiftCardLog

        Try
            'Build select cmmand string and optional list of clauses (aka WHERE clauses, or simply WHERE) from the params
            strSelect = "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] FROM [GiftCardLog]"
            For Each spParameter In aspParams
                If spParameter.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                If TypeOf spParameter.Value Is String Then
                    alWhereClauseElements.Add("[" & spParameter.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParameter.ParameterName)
                Else
                    alWhereClauseElements.Add("[" & spParameter.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParameter.ParameterName)
                End If
            Next
            If alWhereClauseElements.Count > 0 Then
                strSelect &= " WHERE " & Join(alWhereClauseElements.ToArray, " AND ")
            End If
            strSelect &= " ORDER BY " & ValidateOrderByClause(strOrderBy)

            'Create command object
            Using cmdSelect As New SqlCommand(strSelect, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)

                'Create data adapter
                Using daSelect As New SqlDataAdapter(cmdSelect)

                    'Create data table
                    dtSelect = New clsDtGiftCardLog

                    'Populate data table.
                    daSelect.Fill(dtSelect)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch Exp As Exception
            Throw New ApplicationException("clsDbGiftCardLog.GetDataTable: Error retrieving data from table ""GiftCardLog"": " & Exp.Message, Exp)
        End Try

        Return dtSelect

    End Function

    ''' <summary>
    ''' Returns a table even when the ID is not found; it is then empty rather than Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal guidGiftCardLogID As Guid) As clsDtGiftCardLog
        'Function which takes a gift card log ID and returns the GiftCardLog data
        'matching the selection criteria.

        Dim strSelect As String

        Dim dtSelect As clsDtGiftCardLog

        Try
            'Build select cmmand string
            strSelect = "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] FROM [GiftCardLog]" & _
                " WHERE [GiftCardLogID] = @GiftCardLogID"

            'Create command object
            Using cmdSelect As New SqlCommand(strSelect, scConnection)
                cmdSelect.CommandTimeout = 30

                'Add parameters
                cmdSelect.Parameters.AddWithValue("@GiftCardLogID", guidGiftCardLogID)

                'Create data adapter
                Using daSelect As New SqlDataAdapter(cmdSelect)

                    'Create data table
                    dtSelect = New clsDtGiftCardLog

                    'Populate data table.
                    daSelect.Fill(dtSelect)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch Exp As Exception
            Throw New ApplicationException("clsDbGiftCardLog.GetDataTable: Error retrieving data from table ""GiftCardLog"": " & Exp.Message, Exp)
        End Try

        Return dtSelect

    End Function

    ''' <summary>
    ''' The sort applies only among rows that share the given ID.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal guidGiftCardLogID As Guid) As clsDtGiftCardLog
        'Function which takes a gift card log ID and returns the GiftCardLog data
        'matching the selection criteria.

        Dim strSelect As String

        Dim dtSelect As clsDtGiftCardLog

        Try
            'Build select cmmand string
            strSelect = "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] FROM [GiftCardLog]" & _
                " WHERE [GiftCardLogID] = @GiftCardLogID" & _
                " ORDER BY " & ValidateOrderByClause(strOrderBy)

            'Create command object
            Using cmdSelect As New SqlCommand(strSelect, scConnection)
                cmdSelect.CommandTimeout = 30

                'Add parameters
                cmdSelect.Parameters.AddWithValue("@GiftCardLogID", guidGiftCardLogID)

                'Create data adapter
                Using daSelect As New SqlDataAdapter(cmdSelect)

                    'Create data table
                    dtSelect = New clsDtGiftCardLog

                    'Populate data table.
                    daSelect.Fill(dtSelect)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch Exp As Exception
            Throw New ApplicationException("clsDbGiftCardLog.GetDataTable: Error retrieving data from table ""GiftCardLog"": " & Exp.Message, Exp)
        End Try

        Return dtSelect

    End Function

#End Region

#Region " Class Member Subroutines and Functions - Static (Shared) Select Database Datasat Function(s) "

    ''' <summary>
    ''' Filling under the name "GiftCardLog" places the rows in the data set's table of that name.
    ''' If the data set had no such table, Fill would add a new untyped one instead, so the name
    ''' must stay in step with clsDsGiftCardLog.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsGiftCardLog
        'Function which returns all GiftCardLog data.

        Dim strSelect As String

        Dim dsSelect As clsDsGiftCardLog

        Try
            'Build select cmmand string
            strSelect = "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] FROM [GiftCardLog]"

            'Create command object
            Using cmdSelect As New SqlCommand(strSelect, scConnection)
                cmdSelect.CommandTimeout = 30

                'Create data adapter
                Using daSelect As New SqlDataAdapter(cmdSelect)

                    'Create data set
                    dsSelect = New clsDsGiftCardLog

                    'Populate data set.
                    daSelect.Fill(dsSelect, "GiftCardLog")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch Exp As Exception
            Throw New ApplicationException("clsDbGiftCardLog.GetDataSet: Error retrieving data from table ""GiftCardLog"": " & Exp.Message, Exp)
        End Try

        Return dsSelect

    End Function

    ''' <summary>
    ''' Same mapping as GetDataSet. The validated sort decides the row order in the data set's
    ''' table.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDsGiftCardLog
        'Function which returns all GiftCardLog data in the given order.

        Dim strSelect As String

        Dim dsSelect As clsDsGiftCardLog

        Try
            'Build select cmmand string
            strSelect = "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] FROM [GiftCardLog]" & _
                " ORDER BY " & ValidateOrderByClause(strOrderBy)

            'Create command object
            Using cmdSelect As New SqlCommand(strSelect, scConnection)
                cmdSelect.CommandTimeout = 30

                'Create data adapter
                Using daSelect As New SqlDataAdapter(cmdSelect)

                    'Create data set
                    dsSelect = New clsDsGiftCardLog

                    'Populate data set.
                    daSelect.Fill(dsSelect, "GiftCardLog")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch Exp As Exception
            Throw New ApplicationException("clsDbGiftCardLog.GetDataSet: Error retrieving data from table ""GiftCardLog"": " & Exp.Message, Exp)
        End Try

        Return dsSelect

    End Function

    ''' <summary>
    ''' Equality filter as in GetDataTable, with the results loaded into the data set's
    ''' "GiftCardLog" table.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsGiftCardLog
        'Function which takes a list of parameters and returns the GiftCardLog data
        'matching the selection criteria.

        Dim strSelect As String
        Dim alWhereClauseElements As New List(Of String)
        Dim spParameter As SqlParameter

        Dim dsSelect As clsDsGiftCardLog

        Try
            'Build select cmmand string and optional list of clauses (aka WHERE clauses, or simply WHERE) from the params
            strSelect = "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] FROM [GiftCardLog]"
            For Each spParameter In aspParams
                If spParameter.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                alWhereClauseElements.Add("[" & spParameter.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParameter.ParameterName)
            Next
            If alWhereClauseElements.Count > 0 Then
                strSelect &= " WHERE " & Join(alWhereClauseElements.ToArray, " AND ")
            End If

            'Create command object
            Using cmdSelect As New SqlCommand(strSelect, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)

                'Create data adapter
                Using daSelect As New SqlDataAdapter(cmdSelect)

                    'Create data set
                    dsSelect = New clsDsGiftCardLog

                    'Populate data set.
                    daSelect.Fill(dsSelect, "GiftCardLog")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch Exp As Exception
            Throw New ApplicationException("clsDbGiftCardLog.GetDataSet: Error retrieving data from table ""GiftCardLog"": " & Exp.Message, Exp)
        End Try

        Return dsSelect

    End Function

    ''' <summary>
    ''' Equality filter followed by the validated ORDER BY, appended after WHERE.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsGiftCardLog
        'Function which takes a list of parameters and returns the GiftCardLog data
        'matching the selection criteria.

        Dim strSelect As String
        Dim alWhereClauseElements As New List(Of String)
        Dim spParameter As SqlParameter

        Dim dsSelect As clsDsGiftCardLog

        Try
            'Build select cmmand string and optional list of clauses (aka WHERE clauses, or simply WHERE) from the params
            strSelect = "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] FROM [GiftCardLog]"
            For Each spParameter In aspParams
                If spParameter.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                alWhereClauseElements.Add("[" & spParameter.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParameter.ParameterName)
            Next
            If alWhereClauseElements.Count > 0 Then
                strSelect &= " WHERE " & Join(alWhereClauseElements.ToArray, " AND ")
            End If
            strSelect &= " ORDER BY " & ValidateOrderByClause(strOrderBy)

            'Create command object
            Using cmdSelect As New SqlCommand(strSelect, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)

                'Create data adapter
                Using daSelect As New SqlDataAdapter(cmdSelect)

                    'Create data set
                    dsSelect = New clsDsGiftCardLog

                    'Populate data set.
                    daSelect.Fill(dsSelect, "GiftCardLog")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch Exp As Exception
            Throw New ApplicationException("clsDbGiftCardLog.GetDataSet: Error retrieving data from table ""GiftCardLog"": " & Exp.Message, Exp)
        End Try

        Return dsSelect

    End Function

#End Region

    ''' <summary>
    ''' Each comma-separated term, after trimming, must be one of the seven selected columns,
    ''' optionally bracketed and optionally followed by ASC or DESC, in any letter case. Example:
    ''' "TimestampUTC DESC, [NewBalance]" passes; "NewBalance DESC, 1" fails on its second term.
    ''' </summary>
    Private Shared Function ValidateOrderByClause(ByVal strOrderBy As String) As String
        'Accepts only known GiftCardLog columns, each optionally followed by ASC or DESC.

        Dim strTerm As String

        ' VB Split returns one empty term for an empty string or Nothing, and that term fails the
        ' pattern. An empty sort therefore always throws, and a trailing comma fails the same way.
        For Each strTerm In Split(strOrderBy, ",")
            If Not Regex.IsMatch(strTerm.Trim, "^\[?(GiftCardLogID|GiftCardID|TimestampUTC|Operation|AmountAdded|AmountDeducted|NewBalance)\]?(\s+(ASC|DESC))?$", RegexOptions.IgnoreCase) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
        Next

        ' Once every term has passed, the caller's string is returned unchanged, including its
        ' spacing.
        Return strOrderBy

    End Function

End Class
