' Reads rows of the CallTransaction table into DataSets through SqlDataAdapter, in three groups of
' methods. The methods taking a connection and a transaction return a new
' clsRalbetoDsCallTransaction. The methods taking only a DataSet open their own connection from
' modGlobals.Connection.RalbetoConnectionString and fill the caller's DataSet, and the methods
' taking a caller's connection do the same on that connection without a transaction. Every query
' selects the same seven columns into a table named CallTransaction. Filter methods turn each
' SqlParameter name into a WHERE term joined with AND, Sort methods send the ORDER BY text through
' CheckOrderBy first, and any failure except a thread abort comes out as an ApplicationException
' that keeps the original as its inner exception.
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports PlantControlSystemManager.clsRalbetoDsCallTransaction

Partial Friend NotInheritable Class clsRalbetoDbCallTransaction

#Region " Methods "

    ''' <summary>
    ''' Runs inside the caller's transaction, so it sees that transaction's uncommitted changes;
    ''' stTransaction must belong to scConnection, because SqlCommand refuses to execute with a
    ''' transaction from another connection. The result is a new typed dataset whose CallTransaction
    ''' table holds the rows whose CallTransactionID equals the argument, so an unknown ID gives an
    ''' empty table rather than Nothing.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intCallTransactionID As Integer) As clsRalbetoDsCallTransaction
        ' Purpose : Retrieves the dataset corresponding to record matching the primary key specified from the table.

        Try
            ' The same seven-column list appears in every query here and in CheckOrderBy's list of
            ' allowed columns, so a change to the table's columns has to be made in all of them.
            Dim strSQL As String = "SELECT [CallTransactionID], [CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID] FROM [CallTransaction]" & _
                      " WHERE [CallTransactionID] = @CallTransactionID"

            Using sqlCmd As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Fifteen seconds, half of SqlCommand's default of thirty, after which the command
                ' fails and the error is wrapped below.
                sqlCmd.CommandTimeout = 15

                ' AddWithValue infers an Int parameter from the Integer argument, and the ID is
                ' sent as a value, never pasted into the SQL text.
                sqlCmd.Parameters.AddWithValue("@CallTransactionID", intCallTransactionID)

                Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                    Dim dsDataSet = New clsRalbetoDsCallTransaction
                    ' Naming the source table "CallTransaction" makes the adapter load into the
                    ' dataset's table of that name instead of a new table called "Table".
                    sdaAdapter.Fill(dsDataSet, "CallTransaction")
                    ' Returning from inside the nested Using blocks still disposes the adapter and
                    ' the command; only the dataset passes to the caller.
                    Return dsDataSet
                End Using
            End Using

        Catch expThreadAbort As System.Threading.ThreadAbortException
            ' Rethrown as itself so that a thread abort is not turned into the
            ' ApplicationException below.
            Throw

        Catch expException As Exception
            ' The wrapper's message carries the method name, the table name and the original
            ' message, and the original exception is kept as InnerException for its stack trace.
            Throw New ApplicationException("clsRalbetoDbCallTransaction.GetDataSet: Error retrieving data from table ""CallTransaction"": " & expException.Message, expException)
        End Try

    End Function

    ''' <summary>
    ''' Runs the same query as GetDataSet and returns the whole typed dataset, not a single row;
    ''' callers read the row from its CallTransaction table, which is empty when no row has this ID.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intCallTransactionID As Integer) As clsRalbetoDsCallTransaction
        ' Purpose : Retrieves the record matching the primary key specified from the table and it casts it to it's respective structure type.

        Try
            Dim strSQL As String = "SELECT [CallTransactionID], [CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID] FROM [CallTransaction]" & _
                      " WHERE [CallTransactionID] = @CallTransactionID"

            Using sqlCmd As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 15

                sqlCmd.Parameters.AddWithValue("@CallTransactionID", intCallTransactionID)

                Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                    Dim dsDataSet = New clsRalbetoDsCallTransaction
                    sdaAdapter.Fill(dsDataSet, "CallTransaction")
                    Return dsDataSet
                End Using
            End Using

        Catch expThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch expException As Exception
            Throw New ApplicationException("clsRalbetoDbCallTransaction.GetRecord: Error retrieving data from table ""CallTransaction"": " & expException.Message, expException)
        End Try

    End Function

    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDsCallTransaction
        ' Purpose : Retrieves the row matching the conditions specified by the parameters and it casts it to it's respective structure type.

        Try
            Dim slsParts As New List(Of String)

            Dim strSQL As String = "SELECT [CallTransactionID], [CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID] FROM [CallTransaction]"

            For Each spParam As SqlParameter In aspParams
                ' This throw is inside the Try, so it leaves the method wrapped by the general
                ' Catch, with the text "Parameter name missing leading '@'. Parameter: EmployeeID"
                ' appended to the GetRecord error prefix.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The column name is the parameter name with '@' trimmed from both ends, so the
                ' name must match a column exactly or SQL Server rejects the query when it runs.
                slsParts.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' Without parameters no WHERE is added, so the query returns every row rather than
            ' none.
            If slsParts.Count > 0 Then
                strSQL += " WHERE " & Join(slsParts.ToArray, " AND ")
            End If

            Using sqlCmd As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 15

                ' The caller's own SqlParameter objects are attached, so their names match the
                ' placeholders written into the text. A SqlParameter can belong to only one
                ' parameter collection at a time, so each call needs fresh parameter objects.
                sqlCmd.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                    Dim dsDataSet = New clsRalbetoDsCallTransaction
                    sdaAdapter.Fill(dsDataSet, "CallTransaction")
                    Return dsDataSet
                End Using
            End Using

        Catch expThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch expException As Exception
            Throw New ApplicationException("clsRalbetoDbCallTransaction.GetRecord: Error retrieving data from table ""CallTransaction"": " & expException.Message, expException)
        End Try

    End Function

    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDsCallTransaction
        ' Purpose : Retrieves the row matching the conditions specified by the parameters and it casts it to it's respective structure type.

        Try
            Dim slsParts As New List(Of String)

            Dim strSQL As String = "SELECT [CallTransactionID], [CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID] FROM [CallTransaction]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf TypeOf spParam.Value Is String Then
                    slsParts.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    slsParts.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If slsParts.Count > 0 Then
                strSQL += " WHERE " & Join(slsParts.ToArray, " AND ")
            End If

            Using sqlCmd As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 15

                sqlCmd.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                    Dim dsDataSet = New clsRalbetoDsCallTransaction
                    sdaAdapter.Fill(dsDataSet, "CallTransaction")
                    Return dsDataSet
                End Using
            End Using

        Catch expThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch expException As Exception
            Throw New ApplicationException("clsRalbetoDbCallTransaction.GetRecord: Error retrieving data from table ""CallTransaction"": " & expException.Message, expException)
        End Try

    End Function

    ''' <summary>
    ''' Opens its own connection from modGlobals.Connection.RalbetoConnectionString on each call; no
    ''' transaction is used.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
        ' Purpose : Retrieves the entire dataset from the table.

        Try
            ' SqlDataAdapter.Fill adds to any CallTransaction table already in dsDataSet. A second
            ' call appends the rows again unless that table has a primary key, in which case rows
            ' with matching keys are refreshed instead.
            Dim strSQL As String = "SELECT [CallTransactionID], [CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID] FROM [CallTransaction]"

            ' The Using block disposes the connection even when Fill throws, so an exception does
            ' not leave it open.
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                Using sqlCmd As New SqlCommand(strSQL, scConnection)
                    sqlCmd.CommandTimeout = 15

                    Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                        sdaAdapter.Fill(dsDataSet, "CallTransaction")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch expThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch expException As Exception
            Throw New ApplicationException("clsRalbetoDbCallTransaction.Fill: Error retrieving data from table ""CallTransaction"": " & expException.Message, expException)
        End Try

    End Sub

    ''' <summary>
    ''' ORDER BY cannot be sent as a SQL parameter, so the caller's text is checked by CheckOrderBy
    ''' and then pasted in. For example, "CallDate DESC, EmployeeID" gives "... ORDER BY CallDate
    ''' DESC, EmployeeID".
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
        ' Purpose : Retrieves the entire dataset from the table.

        Try
            ' CheckOrderBy runs while the text is built, before any connection opens, so a bad
            ' sort expression costs no round trip; its exception is wrapped with the
            ' "clsRalbetoDbCallTransaction.Fill" prefix used by this method's Catch.
            Dim strSQL As String = "SELECT [CallTransactionID], [CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID] FROM [CallTransaction] ORDER BY " & CheckOrderBy(strOrderBy)

            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                Using sqlCmd As New SqlCommand(strSQL, scConnection)
                    sqlCmd.CommandTimeout = 15

                    Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                        sdaAdapter.Fill(dsDataSet, "CallTransaction")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch expThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch expException As Exception
            Throw New ApplicationException("clsRalbetoDbCallTransaction.Fill: Error retrieving data from table ""CallTransaction"": " & expException.Message, expException)
        End Try

    End Sub

    ''' <summary>
    ''' Equality filter on its own connection, with no transaction; the WHERE text is built the same
    ''' way as in the parameter overload of GetRecord.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams As SqlParameter())
        ' Purpose : Retrieves the rows satisfying the conditions defined by the parameters from the table.

        Try
            Dim slsParts As New List(Of String)

            Dim strSQL As String = "SELECT [CallTransactionID], [CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID] FROM [CallTransaction]"

            ' Every name is checked and turned into a WHERE term before the connection opens, so a
            ' name without '@' fails without touching the database.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                slsParts.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If slsParts.Count > 0 Then
                strSQL += " WHERE " & Join(slsParts.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                Using sqlCmd As New SqlCommand(strSQL, scConnection)
                    sqlCmd.CommandTimeout = 15

                    sqlCmd.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                        sdaAdapter.Fill(dsDataSet, "CallTransaction")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch expThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch expException As Exception
            Throw New ApplicationException("clsRalbetoDbCallTransaction.Fill: Error retrieving data from table ""CallTransaction"": " & expException.Message, expException)
        End Try

    End Sub

    ''' <summary>
    ''' Equality filter plus sort on its own connection.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams As SqlParameter())
        ' Purpose : Retrieves the rows satisfying the conditions defined by the parameters from the table.

        Try
            Dim slsParts As New List(Of String)

            Dim strSQL As String = "SELECT [CallTransactionID], [CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID] FROM [CallTransaction]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                slsParts.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If slsParts.Count > 0 Then
                strSQL += " WHERE " & Join(slsParts.ToArray, " AND ")
            End If

            ' ORDER BY is appended only after the optional WHERE, the order SQL requires, and with
            ' no parameters the text becomes "FROM [CallTransaction] ORDER BY ...".
            strSQL = strSQL & " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                Using sqlCmd As New SqlCommand(strSQL, scConnection)
                    sqlCmd.CommandTimeout = 15

                    sqlCmd.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                        sdaAdapter.Fill(dsDataSet, "CallTransaction")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch expThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch expException As Exception
            Throw New ApplicationException("clsRalbetoDbCallTransaction.Fill: Error retrieving data from table ""CallTransaction"": " & expException.Message, expException)
        End Try

    End Sub

    ''' <summary>
    ''' String values are matched with LIKE and the caller supplies the wildcards; all other values,
    ''' including Nothing and DBNull.Value, are matched with "="; it opens its own connection.
    ''' </summary>
    Friend Overloads Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams As SqlParameter())
        ' Purpose : Retrieves the rows satisfying the LIKE conditions defined by the parameters from the table.

        Try
            Dim slsParts As New List(Of String)

            Dim strSQL As String = "SELECT [CallTransactionID], [CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID] FROM [CallTransaction]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf TypeOf spParam.Value Is String Then
                    ' For example, "@CallNote" = "Call%" keeps the rows whose note starts with
                    ' "Call".
                    slsParts.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    slsParts.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If slsParts.Count > 0 Then
                strSQL += " WHERE " & Join(slsParts.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                Using sqlCmd As New SqlCommand(strSQL, scConnection)
                    sqlCmd.CommandTimeout = 15

                    sqlCmd.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                        sdaAdapter.Fill(dsDataSet, "CallTransaction")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch expThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch expException As Exception
            Throw New ApplicationException("clsRalbetoDbCallTransaction.Fill: Error retrieving data from table ""CallTransaction"": " & expException.Message, expException)
        End Try

    End Sub

    ''' <summary>
    ''' The LIKE-or-equality filter of FillLike followed by the CheckOrderBy-checked ORDER BY, on
    ''' its own connection.
    ''' </summary>
    Friend Overloads Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams As SqlParameter())
        ' Purpose : Retrieves the rows satisfying the LIKE conditions defined by the parameters from the table.

        Try
            Dim slsParts As New List(Of String)

            Dim strSQL As String = "SELECT [CallTransactionID], [CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID] FROM [CallTransaction]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf TypeOf spParam.Value Is String Then
                    slsParts.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    slsParts.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If slsParts.Count > 0 Then
                strSQL += " WHERE " & Join(slsParts.ToArray, " AND ")
            End If

            ' The sort text is validated only here, after the WHERE terms are built, so a bad
            ' parameter name is reported before a bad sort expression.
            strSQL = strSQL & " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                Using sqlCmd As New SqlCommand(strSQL, scConnection)
                    sqlCmd.CommandTimeout = 15

                    sqlCmd.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                        sdaAdapter.Fill(dsDataSet, "CallTransaction")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch expThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch expException As Exception
            Throw New ApplicationException("clsRalbetoDbCallTransaction.Fill: Error retrieving data from table ""CallTransaction"": " & expException.Message, expException)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the rows with one CallTransactionID into the caller's DataSet on a new connection,
    ''' with the same add-or-refresh rule for existing rows as the other Fill methods.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal intCallTransactionID As Integer)
        ' Purpose : Retrieves the dataset corresponding to record matching the primary key specified from the table.

        Try
            Dim strSQL As String = "SELECT [CallTransactionID], [CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID] FROM [CallTransaction]" & _
                           " WHERE [CallTransactionID] = @CallTransactionID"

            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                Using sqlCmd As New SqlCommand(strSQL, scConnection)
                    sqlCmd.CommandTimeout = 15

                    sqlCmd.Parameters.AddWithValue("@CallTransactionID", intCallTransactionID)

                    Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                        sdaAdapter.Fill(dsDataSet, "CallTransaction")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch expThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch expException As Exception
            Throw New ApplicationException("clsRalbetoDbCallTransaction.Fill: Error retrieving data from table ""CallTransaction"": " & expException.Message, expException)
        End Try

    End Sub

    ''' <summary>
    ''' Filters by the ID and sorts the rows by the checked ORDER BY text, on a new connection.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal intCallTransactionID As Integer)
        ' Purpose : Retrieves the dataset corresponding to record matching the primary key specified from the table.

        Try
            Dim strSQL As String = "SELECT [CallTransactionID], [CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID] FROM [CallTransaction]" & _
                           " WHERE [CallTransactionID] = @CallTransactionID ORDER BY " & CheckOrderBy(strOrderBy)

            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                Using sqlCmd As New SqlCommand(strSQL, scConnection)
                    sqlCmd.CommandTimeout = 15

                    sqlCmd.Parameters.AddWithValue("@CallTransactionID", intCallTransactionID)

                    Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                        sdaAdapter.Fill(dsDataSet, "CallTransaction")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch expThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch expException As Exception
            Throw New ApplicationException("clsRalbetoDbCallTransaction.Fill: Error retrieving data from table ""CallTransaction"": " & expException.Message, expException)
        End Try

    End Sub
#Region " Overloading "

    ''' <summary>
    ''' Uses the caller's connection without a transaction. SqlDataAdapter.Fill opens a closed
    ''' connection and closes it again afterwards, and leaves an open one open. The connection must
    ''' not have a pending local transaction, since this command is not given one and SqlCommand
    ''' refuses to run without it.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)
        ' Purpose : Retrieves the entire dataset from the table.

        Try
            Dim strSQL As String = "SELECT [CallTransactionID], [CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID] FROM [CallTransaction]"

            Using sqlCmd As New SqlCommand(strSQL, scConnection)
                sqlCmd.CommandTimeout = 15

                Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                    sdaAdapter.Fill(dsDataSet, "CallTransaction")
                End Using
            End Using

        Catch expThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch expException As Exception
            Throw New ApplicationException("clsRalbetoDbCallTransaction.Fill: Error retrieving data from table ""CallTransaction"": " & expException.Message, expException)
        End Try

    End Sub

    ''' <summary>
    ''' Sorted read of every row on the caller's connection, with no transaction; the sort text is
    ''' checked before the command is built.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)
        ' Purpose : Retrieves the entire dataset from the table.

        Try
            Dim strSQL As String = "SELECT [CallTransactionID], [CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID] FROM [CallTransaction] ORDER BY " & CheckOrderBy(strOrderBy)

            Using sqlCmd As New SqlCommand(strSQL, scConnection)
                sqlCmd.CommandTimeout = 15

                Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                    sdaAdapter.Fill(dsDataSet, "CallTransaction")
                End Using
            End Using

        Catch expThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch expException As Exception
            Throw New ApplicationException("clsRalbetoDbCallTransaction.Fill: Error retrieving data from table ""CallTransaction"": " & expException.Message, expException)
        End Try

    End Sub

    ''' <summary>
    ''' Equality filter on the caller's connection; the same parameter-name rules apply, and the
    ''' connection's open or closed state is left as it was found.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter())
        ' Purpose : Retrieves the rows satisfying the conditions defined by the parameters from the table.

        Try
            Dim slsParts As New List(Of String)

            Dim strSQL As String = "SELECT [CallTransactionID], [CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID] FROM [CallTransaction]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                slsParts.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If slsParts.Count > 0 Then
                strSQL += " WHERE " & Join(slsParts.ToArray, " AND ")
            End If

            Using sqlCmd As New SqlCommand(strSQL, scConnection)
                sqlCmd.CommandTimeout = 15

                sqlCmd.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                    sdaAdapter.Fill(dsDataSet, "CallTransaction")
                End Using
            End Using

        Catch expThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch expException As Exception
            Throw New ApplicationException("clsRalbetoDbCallTransaction.Fill: Error retrieving data from table ""CallTransaction"": " & expException.Message, expException)
        End Try

    End Sub

    ''' <summary>
    ''' Equality filter plus checked sort on the caller's connection, with no transaction.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter())
        ' Purpose : Retrieves the rows satisfying the conditions defined by the parameters from the table.

        Try
            Dim slsParts As New List(Of String)

            Dim strSQL As String = "SELECT [CallTransactionID], [CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID] FROM [CallTransaction]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                slsParts.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If slsParts.Count > 0 Then
                strSQL += " WHERE " & Join(slsParts.ToArray, " AND ")
            End If

            strSQL = strSQL & " ORDER BY " & CheckOrderBy(strOrderBy)

            Using sqlCmd As New SqlCommand(strSQL, scConnection)
                sqlCmd.CommandTimeout = 15

                sqlCmd.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                    sdaAdapter.Fill(dsDataSet, "CallTransaction")
                End Using
            End Using

        Catch expThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch expException As Exception
            Throw New ApplicationException("clsRalbetoDbCallTransaction.Fill: Error retrieving data from table ""CallTransaction"": " & expException.Message, expException)
        End Try

    End Sub

    ''' <summary>
    ''' Returns its argument unchanged when it is valid, so the text pasted into the query keeps the
    ''' caller's brackets, case and spacing. For example, "[CallDate] desc, EmployeeID" passes,
    ''' while "CallDate; DROP" fails because "CallDate;" is not a column name.
    ''' </summary>
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        ' Purpose : Accepts only column names of the table, each optionally followed by ASC or DESC.

        Dim astrColumns As String() = {"CallTransactionID", "CallDate", "CallCompleted", "CallNote", "CallOrder", "EmployeeID", "CompanyContactID"}

        ' VB Split on ","; an empty string yields one empty part and "CallDate," yields a trailing
        ' empty part, and both fail the word count below.
        For Each strPart As String In Split(strOrderBy, ",")
            ' Only spaces separate words, so "CallDate" followed by a tab and "DESC" stays one
            ' word, is not found in the column list, and is rejected.
            Dim astrWords As String() = strPart.Trim.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            ' A part must be a column alone or a column plus a direction; "CallDate DESC NULLS"
            ' has three words and "CallDate + 1" has three, so both are rejected.
            Dim blnValid As Boolean = astrWords.Length = 1 OrElse astrWords.Length = 2

            If blnValid Then
                Dim strColumn As String = astrWords(0)
                ' Strips a single pair of brackets, so "[CallNote]" is checked as "CallNote",
                ' while "[CallNote" keeps its bracket and fails the lookup.
                If strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then
                    strColumn = strColumn.Substring(1, strColumn.Length - 2)
                End If
                ' Case-insensitive, so "calldate" is accepted and passed on as written.
                blnValid = astrColumns.Contains(strColumn, StringComparer.OrdinalIgnoreCase)
                If blnValid AndAlso astrWords.Length = 2 Then
                    ' The second word may only be ASC or DESC, in any case.
                    blnValid = String.Equals(astrWords(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(astrWords(1), "DESC", StringComparison.OrdinalIgnoreCase)
                End If
            End If

            ' The message repeats the whole original expression, not just the failing part.
            If Not blnValid Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
        Next

        Return strOrderBy
    End Function

#End Region

#End Region

End Class
