' Reads rows of the SecurityLevel table (SecurityLevelID, SecurityLevelDescription,
' SecurityLevelActive) into typed tables, typed data sets or a caller's DataSet, optionally
' filtered and sorted. The Get methods run on the caller's SqlConnection and SqlTransaction and
' return a new container, while the Fill methods open their own connection from
' Connection.RalbetoConnectionString and write into a DataSet the caller supplies. Filters come
' either from a fixed SecurityLevelID argument or from SqlParameter arrays, whose names become the
' column names in the WHERE clause. Every sort string goes through CheckOrderBy before OrderByTerm
' adds it to the SQL text, and every failure except a thread abort is rethrown as an
' ApplicationException that keeps the original exception as InnerException.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports PlantControlSystemManager.modGlobals.Connection

Partial Friend NotInheritable Class clsRalbetoDbSecurityLevel

#Region " Type-Safe Data Access Methods "

#Region " GetDataTableSort "

    ''' <summary>
    ''' Returns the rows whose SecurityLevelID equals intSecurityLevelID as a typed DataTable rather
    ''' than a DataSet, sorted by strOrderBy. The command runs on the caller's connection and
    ''' transaction, so a read inside an open transaction sees that transaction's uncommitted
    ''' changes.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intSecurityLevelID As Integer) As clsRalbetoDtSecurityLevel
        Try
            ' The check runs inside the Try, so a rejected sort string surfaces as an
            ' ApplicationException whose InnerException is the ArgumentException from
            ' CheckOrderBy.
            CheckOrderBy(strOrderBy)

            ' The ID goes in as a parameter, but the sort text can only be concatenated, because
            ' ORDER BY cannot take a parameter. That is why the CheckOrderBy call above must come
            ' first.
            Dim strSQL As String = "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive] FROM [SecurityLevel]" &
                                   " WHERE [SecurityLevelID] = @SecurityLevelID ORDER BY " & OrderByTerm(strOrderBy)

            ' If stTransaction is not Nothing it has to belong to scConnection, or ADO.NET refuses
            ' to run the command. That error is caught below and wrapped.
            Using cmdDataAdapter As New SqlCommand(strSQL, scConnection, stTransaction)
                ' The timeout is 15 seconds, half the 30-second ADO.NET default, so a read blocked
                ' by locks fails sooner.
                cmdDataAdapter.CommandTimeout = 15
                ' AddWithValue infers SqlDbType.Int from the Integer argument.
                cmdDataAdapter.Parameters.AddWithValue("@SecurityLevelID", intSecurityLevelID)

                Using sdaDataAdapter As New SqlDataAdapter(cmdDataAdapter)
                    Dim dtDataTable As New clsRalbetoDtSecurityLevel
                    ' SqlDataAdapter.Fill opens a closed connection itself and closes it again
                    ' afterwards, but it leaves an already open connection open. No matching row
                    ' gives an empty table, not Nothing.
                    sdaDataAdapter.Fill(dtDataTable)
                    Return dtDataTable
                End Using
            End Using

        Catch oaEx As System.Threading.ThreadAbortException
            ' Rethrown unchanged so that a thread abort is not disguised as an
            ' ApplicationException by the general handler below.
            Throw
        Catch e As Exception
            ' The message starts with "clsRalbetoDbSecurityLevel.GetDataTable", not
            ' GetDataTableSort. Search logs for that text when tracing this method.
            Throw New ApplicationException("clsRalbetoDbSecurityLevel.GetDataTable: Error retrieving data from table ""SecurityLevel"": " & e.Message, e)
        End Try
    End Function

#End Region

#Region " GetDataSet (no params - no sort) "

    ''' <summary>
    ''' Returns every row of the table, in whatever order the server produces, inside a new typed
    ''' data set on the caller's connection and transaction.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDsSecurityLevel
        Try
            Dim strSQL As String = "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive] FROM [SecurityLevel]"
            Using cmdDataAdapter As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdDataAdapter.CommandTimeout = 15
                Using sdaDataAdapter As New SqlDataAdapter(cmdDataAdapter)
                    Dim dsDataSet As New clsRalbetoDsSecurityLevel
                    ' Fill writes to the table named "SecurityLevel" inside the typed data set. If
                    ' that name did not match a table the data set defines, Fill would create a
                    ' separate untyped table.
                    sdaDataAdapter.Fill(dsDataSet, "SecurityLevel")
                    Return dsDataSet
                End Using
            End Using

        Catch oaEx As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevel.GetDataSet: Error retrieving data from table ""SecurityLevel"": " & e.Message, e)
        End Try
    End Function

#End Region

#Region " GetDataSetSort (no params) "

    ''' <summary>
    ''' Same full-table read as the parameterless GetDataSet, with the rows ordered by the checked
    ''' strOrderBy. Its error message also names GetDataSet.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDsSecurityLevel
        Try
            CheckOrderBy(strOrderBy)

            ' Build select query
            Dim strSQL As String =
                "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive] FROM [SecurityLevel]" &
                " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdDataAdapter As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdDataAdapter.CommandTimeout = 15
                Using sdaDataAdapter As New SqlDataAdapter(cmdDataAdapter)
                    Dim dsDataSet As New clsRalbetoDsSecurityLevel
                    sdaDataAdapter.Fill(dsDataSet, "SecurityLevel")
                    Return dsDataSet
                End Using
            End Using

        Catch oaEx As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevel.GetDataSet: Error retrieving data from table ""SecurityLevel"": " & e.Message, e)
        End Try
    End Function

#End Region

#Region " GetDataSet (params - filtered and/or sorted) "

    ''' <summary>
    ''' Filters with an equality test for each supplied parameter, joined with AND. With an empty
    ''' ParamArray it returns the whole table, exactly like the parameterless overload.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection,
                                    ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSecurityLevel
        Try

            ' Collects one "[Column] = @Column" condition per parameter, later joined into a
            ' single WHERE clause.
            Dim asWhereParameters As New List(Of String)

            ' Build select query
            Dim strSQL As String =
                "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive] FROM [SecurityLevel]"

            'add all column names to sql select command
            For Each p As SqlParameter In aspParams
                ' The column name comes from the parameter name, so the leading '@' is required.
                ' This throw sits inside the Try, so the caller receives it wrapped a second time,
                ' with "GetDataSet: Error retrieving..." in front of this message.
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                Else
                    ' For example, "@SecurityLevelActive" gives "[SecurityLevelActive] =
                    ' @SecurityLevelActive". Trim removes '@' from both ends of the name, so the
                    ' bracketed text must be a real column name, or the server rejects the query
                    ' when it runs.
                    asWhereParameters.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
                End If
            Next
            ' No parameters means no WHERE clause, so all rows are read. Two parameters such as
            ' @SecurityLevelID and @SecurityLevelActive give "WHERE [SecurityLevelID] =
            ' @SecurityLevelID AND [SecurityLevelActive] = @SecurityLevelActive".
            If asWhereParameters.Count > 0 Then
                strSQL &= " WHERE " & Join(asWhereParameters.ToArray, " AND ")
            End If

            Using cmdDataAdapter As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdDataAdapter.CommandTimeout = 15
                ' The caller's own SqlParameter objects go into this command's collection.
                ' SqlParameterCollection rejects a parameter that already belongs to another
                ' collection, and that error ends up in the catch below.
                cmdDataAdapter.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(cmdDataAdapter)
                    Dim dsDataSet As New clsRalbetoDsSecurityLevel
                    sdaDataAdapter.Fill(dsDataSet, "SecurityLevel")
                    Return dsDataSet
                End Using
            End Using

        Catch oaEx As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevel.GetDataSet: Error retrieving data from table ""SecurityLevel"": " & e.Message, e)
        End Try
    End Function

    ''' <summary>
    ''' Same equality filtering as the ParamArray GetDataSet, followed by an ORDER BY built from the
    ''' checked strOrderBy. The sort string comes first in the argument list because a ParamArray
    ''' must be the last parameter.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection,
                                       ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSecurityLevel
        Try
            CheckOrderBy(strOrderBy)

            Dim asWhereParameters As New List(Of String)

            ' Build select query
            Dim strSQL As String =
                "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive] FROM [SecurityLevel]"

            'add all column names to sql select command
            For Each p As SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                Else
                    asWhereParameters.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
                End If
            Next
            If asWhereParameters.Count > 0 Then
                strSQL &= " WHERE " & Join(asWhereParameters.ToArray, " AND ")
            End If

            ' The sort clause is appended only after the optional WHERE clause, because SQL
            ' requires ORDER BY to follow WHERE.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdDataAdapter As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdDataAdapter.CommandTimeout = 15
                cmdDataAdapter.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(cmdDataAdapter)
                    Dim dsDataSet As New clsRalbetoDsSecurityLevel
                    sdaDataAdapter.Fill(dsDataSet, "SecurityLevel")
                    Return dsDataSet
                End Using
            End Using

        Catch oaEx As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevel.GetDataSet: Error retrieving data from table ""SecurityLevel"": " & e.Message, e)
        End Try
    End Function

#End Region

#Region " GetDataSetLike (params - filtered and/or sorted) "

    ''' <summary>
    ''' Like the ParamArray GetDataSet, except that a parameter holding a String is matched with
    ''' LIKE, so % and _ in its value act as wildcards. Every other value is still compared with
    ''' '='.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection,
                                        ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSecurityLevel
        Try

            Dim asWhereParameters As New List(Of String)

            ' Build select query
            Dim strSQL As String =
                "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive] FROM [SecurityLevel]"

            'add all column names to sql select command
            For Each p As SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                Else
                    ' The choice depends on the runtime type of Value, not on the parameter's
                    ' SqlDbType. A parameter typed as NVarChar whose Value is DBNull or a number
                    ' therefore gets '='.
                    If TypeOf p.Value Is String Then
                        ' With the value "Adm%" this matches any description that starts with
                        ' "Adm". A string with no wildcard behaves almost like an equality test.
                        asWhereParameters.Add("[" & p.ParameterName.Trim("@"c) & "] LIKE " & p.ParameterName)
                    Else
                        ' For example, an Integer @SecurityLevelID gives "[SecurityLevelID] =
                        ' @SecurityLevelID". A DBNull value compared with '=' is never true, so
                        ' such a condition returns no rows.
                        asWhereParameters.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
                    End If
                End If
            Next
            If asWhereParameters.Count > 0 Then
                strSQL &= " WHERE " & Join(asWhereParameters.ToArray, " AND ")
            End If
            Using cmdDataAdapter As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdDataAdapter.CommandTimeout = 15
                cmdDataAdapter.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(cmdDataAdapter)
                    Dim dsDataSet As New clsRalbetoDsSecurityLevel
                    sdaDataAdapter.Fill(dsDataSet, "SecurityLevel")
                    Return dsDataSet
                End Using
            End Using

        Catch oaEx As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevel.GetDataSet: Error retrieving data from table ""SecurityLevel"": " & e.Message, e)
        End Try
    End Function

    ''' <summary>
    ''' Combines the LIKE and equality filtering of GetDataSetLike with an ORDER BY taken from the
    ''' checked strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String,
                                            ByVal scConnection As SqlConnection,
                                       ByVal stTransaction As SqlTransaction,
                                       ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSecurityLevel
        Try
            CheckOrderBy(strOrderBy)

            Dim asWhereParameters As New List(Of String)

            ' Build select query
            Dim strSQL As String =
                "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive] FROM [SecurityLevel]"

            'add all column names to sql select command
            For Each p As SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                Else
                    If TypeOf p.Value Is String Then
                        asWhereParameters.Add("[" & p.ParameterName.Trim("@"c) & "] LIKE " & p.ParameterName)
                    Else
                        asWhereParameters.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
                    End If
                End If
            Next
            If asWhereParameters.Count > 0 Then
                strSQL &= " WHERE " & Join(asWhereParameters.ToArray, " AND ")
            End If

            ' Added after the WHERE clause, for the same ordering reason as in GetDataSetSort.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdDataAdapter As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdDataAdapter.CommandTimeout = 15
                cmdDataAdapter.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(cmdDataAdapter)
                    Dim dsDataSet As New clsRalbetoDsSecurityLevel
                    sdaDataAdapter.Fill(dsDataSet, "SecurityLevel")
                    Return dsDataSet
                End Using
            End Using

        Catch oaEx As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevel.GetDataSet: Error retrieving data from table ""SecurityLevel"": " & e.Message, e)
        End Try
    End Function

#End Region

#Region " GetDataSet (columns - filtered and/or sorted) "

    ''' <summary>
    ''' Returns the rows whose SecurityLevelID equals the given value, unsorted, in a typed data set
    ''' on the caller's connection and transaction.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intSecurityLevelID As Integer) As clsRalbetoDsSecurityLevel
        Try
            Dim strSQL As String = "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive] FROM [SecurityLevel]" &
                                   " WHERE [SecurityLevelID] = @SecurityLevelID"

            Using cmdDataAdapter As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdDataAdapter.CommandTimeout = 15
                cmdDataAdapter.Parameters.AddWithValue("@SecurityLevelID", intSecurityLevelID)

                Using sdaDataAdapter As New SqlDataAdapter(cmdDataAdapter)
                    Dim dsDataSet As New clsRalbetoDsSecurityLevel
                    sdaDataAdapter.Fill(dsDataSet, "SecurityLevel")
                    Return dsDataSet
                End Using
            End Using

        Catch oaEx As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevel.GetDataSet: Error retrieving data from table ""SecurityLevel"": " & e.Message, e)
        End Try
    End Function

#End Region

#Region " GetRecord "

    ''' <summary>
    ''' Runs the same query as GetDataSet with an Integer ID and also returns a whole data set, not
    ''' a single row. It differs only in the method name given in its error message.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intSecurityLevelID As Integer) As clsRalbetoDsSecurityLevel
        Try
            Dim strSQL As String = "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive] FROM [SecurityLevel]" &
                                   " WHERE [SecurityLevelID] = @SecurityLevelID"
            Using cmdDataAdapter As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdDataAdapter.CommandTimeout = 15
                cmdDataAdapter.Parameters.AddWithValue("@SecurityLevelID", intSecurityLevelID)

                Using sdaDataAdapter As New SqlDataAdapter(cmdDataAdapter)
                    Dim dsDataSet As New clsRalbetoDsSecurityLevel
                    sdaDataAdapter.Fill(dsDataSet, "SecurityLevel")
                    Return dsDataSet
                End Using
            End Using

        Catch oaEx As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevel.GetRecord: Error retrieving data from table ""SecurityLevel"": " & e.Message, e)
        End Try
    End Function

#End Region

#Region " GetRecord (params - filtered and sorted) "

    ''' <summary>
    ''' Same equality filtering as the ParamArray GetDataSet, with no ORDER BY. An empty ParamArray
    ''' again reads every row, so the result may hold more than one record.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSecurityLevel
        Try

            Dim asWhereParameters As New List(Of String)

            ' Build select query
            Dim strSQL As String =
                "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive] FROM [SecurityLevel]"

            'add all column names to sql select command
            For Each p As SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                Else
                    asWhereParameters.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
                End If
            Next
            If asWhereParameters.Count > 0 Then
                strSQL &= " WHERE " & Join(asWhereParameters.ToArray, " AND ")
            End If

            Using cmdDataAdapter As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdDataAdapter.CommandTimeout = 15
                cmdDataAdapter.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(cmdDataAdapter)
                    Dim dsDataSet As New clsRalbetoDsSecurityLevel
                    sdaDataAdapter.Fill(dsDataSet, "SecurityLevel")
                    Return dsDataSet
                End Using
            End Using

        Catch oaEx As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevel.GetRecord: Error retrieving data from table ""SecurityLevel"": " & e.Message, e)
        End Try
    End Function
#End Region

#Region " GetRecord (params) "

    ''' <summary>
    ''' Record-named counterpart of GetDataSetLike: a String value filters with LIKE, and any other
    ''' value filters with '='.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection,
                                ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSecurityLevel
        Try

            Dim asWhereParameters As New List(Of String)

            ' Build select query
            Dim strSQL As String =
                "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive] FROM [SecurityLevel]"

            'add all column names to sql select command
            For Each p As SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                Else
                    ' The parentheses around p.Value do not change the TypeOf test. It works the
                    ' same as in GetDataSetLike.
                    If TypeOf (p.Value) Is String Then
                        asWhereParameters.Add("[" & p.ParameterName.Trim("@"c) & "] LIKE " & p.ParameterName)
                    Else
                        asWhereParameters.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
                    End If

                End If
            Next
            If asWhereParameters.Count > 0 Then
                strSQL &= " WHERE " & Join(asWhereParameters.ToArray, " AND ")
            End If

            Using cmdDataAdapter As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdDataAdapter.CommandTimeout = 15
                cmdDataAdapter.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(cmdDataAdapter)
                    Dim dsDataSet As New clsRalbetoDsSecurityLevel
                    sdaDataAdapter.Fill(dsDataSet, "SecurityLevel")
                    Return dsDataSet
                End Using
            End Using

        Catch oaEx As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevel.GetRecord: Error retrieving data from table ""SecurityLevel"": " & e.Message, e)
        End Try
    End Function

#End Region

#Region " Fill (no params - no sort) "

    ''' <summary>
    ''' Unlike the Get methods, this reads the whole table through a connection it opens and closes
    ''' itself, with no transaction. It therefore does not see uncommitted changes made in a
    ''' caller's transaction.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
        Try
            Dim strSQL As String = "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive] FROM [SecurityLevel]"
            ' The connection string comes from the shared Connection module, so every Fill method
            ' reads the database that module points at.
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using cmdDataAdapter As New SqlCommand(strSQL, scConnection)
                    cmdDataAdapter.CommandTimeout = 15

                    Using sdaDataAdapter As New SqlDataAdapter(cmdDataAdapter)
                        ' Rows are added to any rows the DataSet's "SecurityLevel" table already
                        ' holds, and the table is created if it is missing. If the table has a
                        ' primary key, incoming rows with a matching key update the existing rows
                        ' instead of being added again.
                        sdaDataAdapter.Fill(dsDataSet, "SecurityLevel")
                    End Using
                End Using

                ' Only the success path reaches this explicit Close. On an exception, disposing
                ' the connection at End Using closes it instead.
                scConnection.Close()
            End Using
        Catch oaEx As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevel.Fill: Error retrieving data from table ""SecurityLevel"": " & e.Message, e)
        End Try
    End Sub

#End Region

#Region " Fill (no params) "

    ''' <summary>
    ''' Whole-table Fill ordered by strOrderBy. The sort check runs before any connection is opened,
    ''' so a rejected sort string never reaches the database.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
        Try
            CheckOrderBy(strOrderBy)

            Dim strSQL As String = "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive] FROM [SecurityLevel] ORDER BY " & OrderByTerm(strOrderBy)
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using cmdDataAdapter As New SqlCommand(strSQL, scConnection)
                    cmdDataAdapter.CommandTimeout = 15

                    Using sdaDataAdapter As New SqlDataAdapter(cmdDataAdapter)
                        sdaDataAdapter.Fill(dsDataSet, "SecurityLevel")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch oaEx As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevel.Fill: Error retrieving data from table ""SecurityLevel"": " & e.Message, e)
        End Try
    End Sub

#End Region

#Region " Fill (column - filtered and sorted - variable length) "

    ''' <summary>
    ''' Equality-filtered Fill into the caller's DataSet. It builds the WHERE clause the same way as
    ''' the ParamArray GetDataSet, and an empty ParamArray reads every row.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        Try

            Dim asWhereParameters As New List(Of String)
            Dim strSQL As String = "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive] FROM [SecurityLevel]"

            'add all column names to sql select command
            For Each p As SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                Else
                    asWhereParameters.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
                End If
            Next
            If asWhereParameters.Count > 0 Then
                strSQL &= " WHERE " & Join(asWhereParameters.ToArray, " AND ")
            End If

            ' The connection is opened only after the SQL has been built, so a parameter name
            ' without '@' fails without touching the database.
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using cmdDataAdapter As New SqlCommand(strSQL, scConnection)
                    cmdDataAdapter.CommandTimeout = 15
                    cmdDataAdapter.Parameters.AddRange(aspParams)

                    Using sdaDataAdapter As New SqlDataAdapter(cmdDataAdapter)
                        sdaDataAdapter.Fill(dsDataSet, "SecurityLevel")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch oaEx As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevel.Fill: Error retrieving data from table ""SecurityLevel"": " & e.Message, e)
        End Try
    End Sub

    ''' <summary>
    ''' Equality-filtered and sorted Fill. It follows the same steps as the ParamArray
    ''' GetDataSetSort but uses its own connection instead of the caller's transaction.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        Try
            CheckOrderBy(strOrderBy)

            Dim asWhereParameters As New List(Of String)
            Dim strSQL As String = "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive] FROM [SecurityLevel]"

            'add all column names to sql select command
            For Each p As SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                Else
                    asWhereParameters.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
                End If
            Next
            If asWhereParameters.Count > 0 Then
                strSQL &= " WHERE " & Join(asWhereParameters.ToArray, " AND ")
            End If

            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using cmdDataAdapter As New SqlCommand(strSQL, scConnection)
                    cmdDataAdapter.CommandTimeout = 15
                    cmdDataAdapter.Parameters.AddRange(aspParams)

                    Using sdaDataAdapter As New SqlDataAdapter(cmdDataAdapter)
                        sdaDataAdapter.Fill(dsDataSet, "SecurityLevel")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch oaEx As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevel.Fill: Error retrieving data from table ""SecurityLevel"": " & e.Message, e)
        End Try
    End Sub

#End Region


#Region " FillLike (column - filtered and sorted - variable length) "

    ''' <summary>
    ''' Fill version of GetDataSetLike: a String value uses LIKE, so its wildcards apply, and any
    ''' other value uses '='. Matching rows are added to the caller's DataSet.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        Try

            Dim asWhereParameters As New List(Of String)
            Dim strSQL As String = "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive] FROM [SecurityLevel]"

            'add all column names to sql select command
            For Each p As SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                Else
                    ' As in the other Like methods, only the runtime type of Value decides between
                    ' LIKE and '='.
                    If TypeOf p.Value Is String Then
                        asWhereParameters.Add("[" & p.ParameterName.Trim("@"c) & "] LIKE " & p.ParameterName)
                    Else
                        asWhereParameters.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
                    End If

                End If
            Next
            If asWhereParameters.Count > 0 Then
                strSQL &= " WHERE " & Join(asWhereParameters.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using cmdDataAdapter As New SqlCommand(strSQL, scConnection)
                    cmdDataAdapter.CommandTimeout = 15
                    cmdDataAdapter.Parameters.AddRange(aspParams)

                    Using sdaDataAdapter As New SqlDataAdapter(cmdDataAdapter)
                        sdaDataAdapter.Fill(dsDataSet, "SecurityLevel")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch oaEx As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevel.Fill: Error retrieving data from table ""SecurityLevel"": " & e.Message, e)
        End Try
    End Sub

#End Region

#Region " Sort expression check "

    ''' <summary>
    ''' Checks a sort expression before it is pasted into SQL text, since ORDER BY cannot take a
    ''' parameter. Only column names, each with an optional ASC or DESC, pass.
    ''' "[SecurityLevelDescription] DESC, SecurityLevelID" passes, while anything with a
    ''' semicolon, quote, hyphen or parenthesis throws ArgumentException.
    ''' </summary>
    Private Shared Sub CheckOrderBy(ByVal strOrderBy As String)
        ' Nothing skips the check and an empty string matches the pattern, so both pass here.
        If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
            ' Every caller runs this check inside its own Try, so this ArgumentException reaches
            ' the caller as the InnerException of an ApplicationException. No SQL has been run at
            ' that point.
            Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
        End If
    End Sub

#End Region

#End Region

End Class
