' Loads, deletes and filters rows of the State table, whose columns are StateID and StateName. The
' ParamStateID, ParamStateName and LikeParamStateName functions build SqlParameters. The Fill,
' FillSort, FillLike, FillLikeSort and Delete overloads turn each parameter's name, minus its '@',
' into a column condition in the SQL WHERE clause and bind the same objects to the command.
' LookupDataRowFromTable and LookupDataTableFromTable instead turn parameters into a
' DataTable.Select expression over rows already in memory. Most overloads run on the caller's
' connection and transaction, while two Delete overloads open their own connection from
' modGlobals.Connection.RalbetoConnectionString. Every database and lookup routine rethrows
' ThreadAbortException as is and wraps any other exception in an ApplicationException that keeps
' the original as InnerException.
Imports System.Data.SqlClient
Imports System.Globalization

Partial Friend NotInheritable Class clsRalbetoDbState

#Region "Subs"

#Region "Sub Fill"

    ''' <summary>
    ''' Reads every State row into the DataSet table named "State" on the caller's connection and
    ''' transaction. The adapter creates that table if it is missing. Otherwise it adds to it: rows
    ''' are appended, or refreshed by key when the table has a primary key, so repeated calls on a
    ''' keyless table duplicate rows.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        Try
            Dim strSQL As String = "SELECT [StateID], [StateName] FROM [State]"


            Using cm As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                ' The command gets 15 seconds to complete before the provider gives up and throws
                ' a timeout error, which the outer Catch then wraps.
                cm.CommandTimeout = 15
                Using da As New SqlDataAdapter(cm)
                    da.Fill(dsDataSet, "State")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Catch clauses are tested top to bottom and the general Exception clause would also
            ' match a thread abort, so this clause must stay first to let the abort pass through
            ' unwrapped.
            Throw

        Catch ex As Exception
            ' The table name and the provider's message go into the new message, and the original
            ' exception stays available as InnerException for the full detail and stack.
            Throw New ApplicationException("clsRalbetoDbState.Fill: Error retrieving data from table ""State"": " & ex.Message, ex)
        End Try
    End Sub
#End Region

#Region "Sub FillSort"

    ''' <summary>
    ''' Same as the plain Fill, except that the result of OrderByTerm(strOrderBy) is placed after
    ''' ORDER BY, so the rows arrive in the DataSet in that order.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        Try
            Dim strSQL As String = "SELECT [StateID], [StateName] FROM [State] ORDER BY " & OrderByTerm(strOrderBy)


            Using cm As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cm.CommandTimeout = 15
                Using da As New SqlDataAdapter(cm)
                    da.Fill(dsDataSet, "State")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbState.Fill: Error retrieving data from table ""State"": " & ex.Message, ex)
        End Try
    End Sub
#End Region

#Region "Sub FillParams"

    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String, spParam As SqlParameter
            Dim astrWhere As New List(Of String)

            strSQL = "SELECT [StateID], [StateName] FROM [State]"

            For Each spParam In aspParams
                ' Each name must start with '@' because the same text serves as the SQL
                ' placeholder, and the text after it serves as the column name. A bad name aborts
                ' before any SQL runs, and the outer Catch wraps this error again.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim("@"c) strips '@' from both ends of the name, so "@StateName" becomes the
                ' bracketed column [StateName] compared with the placeholder @StateName.
                astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            Using cm As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cm.CommandTimeout = 15
                ' The same parameter objects the WHERE text was built from are attached here, so
                ' names and placeholders always line up. A SqlParameterCollection refuses a
                ' parameter that another collection still holds, so callers should pass newly
                ' built parameters on each call.
                cm.Parameters.AddRange(aspParams)
                Using da As New SqlDataAdapter(cm)
                    da.Fill(dsDataSet, "State")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbState.Fill: Error retrieving data from table ""State"": " & ex.Message, ex)
        End Try
    End Sub
#End Region

#Region "Sub FillSortParams"

    ''' <summary>
    ''' Combines the parameter filter of the ParamArray Fill with the sort of FillSort.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String, spParam As SqlParameter
            Dim astrWhere As New List(Of String)

            strSQL = "SELECT [StateID], [StateName] FROM [State]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            ' ORDER BY has to follow the WHERE clause in T-SQL, so it is appended only after the
            ' conditions have been joined.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cm As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cm.CommandTimeout = 15
                cm.Parameters.AddRange(aspParams)
                Using da As New SqlDataAdapter(cm)
                    da.Fill(dsDataSet, "State")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbState.Fill: Error retrieving data from table ""State"": " & ex.Message, ex)
        End Try
    End Sub
#End Region

#Region "Sub FillWildcardParams"

    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String, spParam As SqlParameter
            Dim astrWhere As New List(Of String)

            strSQL = "SELECT [StateID], [StateName] FROM [State]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The choice depends on the runtime type of Value, not on SqlDbType. A DBNull or
                ' Nothing value therefore takes the "=" branch, and a plain ParamStateName string
                ' takes LIKE, matching as a pattern only where the string itself holds wildcards.
                If TypeOf spParam.Value Is String Then
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            Using cm As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cm.CommandTimeout = 15
                cm.Parameters.AddRange(aspParams)
                Using da As New SqlDataAdapter(cm)
                    da.Fill(dsDataSet, "State")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbState.Fill: Error retrieving data from table ""State"": " & ex.Message, ex)
        End Try
    End Sub
#End Region

#Region "Sub FillWildcardSortParams"

    ''' <summary>
    ''' Combines the LIKE filtering of FillLike with the ORDER BY of FillSort, with the sort again
    ''' appended after the WHERE clause.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String, spParam As SqlParameter
            Dim astrWhere As New List(Of String)

            strSQL = "SELECT [StateID], [StateName] FROM [State]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cm As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cm.CommandTimeout = 15
                cm.Parameters.AddRange(aspParams)
                Using da As New SqlDataAdapter(cm)
                    da.Fill(dsDataSet, "State")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbState.Fill: Error retrieving data from table ""State"": " & ex.Message, ex)
        End Try
    End Sub
#End Region

#Region "Sub FillByState"

    ''' <summary>
    ''' Reads the rows whose StateID equals intStateID. AddWithValue infers the SQL Int type from
    ''' the Int32 argument. If no row matches, the "State" table is still created if missing, and no
    ''' rows are added.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intStateID As Int32)
        Try
            Dim strSQL As String = "SELECT [StateID], [StateName] FROM [State] WHERE [StateID] = @StateID"


            Using cm As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cm.CommandTimeout = 15
                cm.Parameters.AddWithValue("@StateID", intStateID)
                Using da As New SqlDataAdapter(cm)
                    da.Fill(dsDataSet, "State")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbState.Fill: Error retrieving data from table ""State"": " & ex.Message, ex)
        End Try
    End Sub
#End Region

#Region "Sub Delete"

    ''' <summary>
    ''' Deletes by StateID on a connection it opens itself, so the delete runs and commits on its
    ''' own, outside any transaction the caller holds. An ID that matches no row deletes nothing and
    ''' raises no error, because the affected-row count from ExecuteNonQuery is ignored.
    ''' </summary>
    Friend Shared Sub Delete(ByVal intStateID As Int32)
        Try
            Dim strSQL As String = "DELETE FROM [State] WHERE [StateID] = @StateID"

            ' The Using block disposes the connection even when the command throws, so a failed
            ' delete does not leave the connection open.
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                ' Setup the command
                Using cm As SqlCommand = New SqlCommand(strSQL, scConnection)
                    cm.CommandTimeout = 15
                    cm.Parameters.AddWithValue("@StateID", intStateID)
                    cm.ExecuteNonQuery()
                End Using

                ' Close before the end of Using is harmless: Dispose on an already closed
                ' connection does nothing more.
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbState.Delete: Error deleting data from table ""State"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "Sub DeleteParams"

    ''' <summary>
    ''' Deletes the rows that match every parameter, joined with AND, on its own connection. With no
    ''' parameters no WHERE is added, so every row in State is deleted.
    ''' </summary>
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String, spParam As SqlParameter
            Dim astrWhere As New List(Of String)

            strSQL = "DELETE FROM [State]"

            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                ' Create the WHERE clause
                For Each spParam In aspParams
                    ' The name check runs after the connection is open. A bad name throws inside
                    ' the Using block, which still closes the connection before the outer Catch
                    ' wraps the error.
                    If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                Next

                If astrWhere.Count > 0 Then
                    strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
                End If

                ' Setup the command
                Using cm As SqlCommand = New SqlCommand(strSQL, scConnection)
                    cm.CommandTimeout = 15
                    cm.Parameters.AddRange(aspParams)
                    cm.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbState.Delete: Error deleting data from table ""State"": " & ex.Message, ex)
        End Try
    End Sub

#End Region


#Region "Sub DeleteTransaction"

    ''' <summary>
    ''' Deletes by StateID on the caller's connection, which must already be open, because
    ''' ExecuteNonQuery does not open it and this method does not close it. No transaction is set on
    ''' the command, so if the connection has a pending local transaction, ADO.NET refuses to
    ''' execute and throws InvalidOperationException.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal intStateID As Int32)
        Try
            Dim strSQL As String = "DELETE FROM [State] WHERE [StateID] = @StateID"

            Using cm As SqlCommand = New SqlCommand(strSQL, scConnection)
                cm.CommandTimeout = 15
                cm.Parameters.AddWithValue("@StateID", intStateID)
                cm.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbState.Delete: Error deleting data from table ""State"": " & ex.Message, ex)
        End Try
    End Sub
#End Region

#Region "Sub DeleteParamsTransaction"

    ''' <summary>
    ''' Parameter-filtered delete on the caller's open connection without a transaction. The same
    ''' rules as the StateID overload apply, and an empty parameter list removes every row.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String, spParam As SqlParameter
            Dim astrWhere As New List(Of String)

            strSQL = "DELETE FROM [State]"

            ' Create the WHERE clause
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            ' Setup the command
            Using cm As SqlCommand = New SqlCommand(strSQL, scConnection)
                cm.CommandTimeout = 15
                cm.Parameters.AddRange(aspParams)
                cm.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbState.Delete: Error deleting data from table ""State"": " & ex.Message, ex)
        End Try
    End Sub
#End Region

#Region "Sub DeleteParamsTransaction"

    ''' <summary>
    ''' Deletes by StateID inside the caller's transaction. The removal becomes permanent only when
    ''' the caller commits and is undone by a rollback. The connection must be the one the
    ''' transaction belongs to.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intStateID As Int32)
        Try
            Dim strSQL As String = "DELETE FROM [State] WHERE [StateID] = @StateID"


            Using cm As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cm.CommandTimeout = 15
                cm.Parameters.AddWithValue("@StateID", intStateID)
                cm.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbState.Delete: Error deleting data from table ""State"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Parameter-filtered delete inside the caller's transaction. As with the other delete
    ''' overloads, zero parameters means no WHERE, so all rows in State are removed within that
    ''' transaction.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String, spParam As SqlParameter
            Dim astrWhere As New List(Of String)

            strSQL = "DELETE FROM [State]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            Using cm As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cm.CommandTimeout = 15
                cm.Parameters.AddRange(aspParams)
                cm.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbState.Delete: Error deleting data from table ""State"": " & ex.Message, ex)
        End Try
    End Sub
#End Region

#End Region

#Region "Functions"

    Partial Friend Class clsRalbetoDtState
        Inherits TypedTableBase(Of clsRalbetoDrState)

        ''' <summary>
        ''' Backing fields returned by StateIDColumn and StateNameColumn.
        ''' </summary>
        Private m_dcStateID As DataColumn
        Private m_dcStateName As DataColumn

#Region "Constructors"

        ''' <summary>
        ''' Names the table "State", the name the Fill methods load into, and builds its schema
        ''' through InitClass between BeginInit and EndInit. Those two calls treat the setup as one
        ''' initialization, so validation is deferred until it is complete.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.TableName = "State"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies table-level settings only, not columns or rows, from another table. The source
        ''' must belong to a DataSet, because its DataSet is read. CaseSensitive, Locale and
        ''' Namespace are copied only when the source overrides its DataSet's value, compared for
        ''' Locale by culture name such as "en-US", so inherited settings stay inherited.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            Me.TableName = table.TableName
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If table.Locale.ToString <> table.DataSet.Locale.ToString Then
                Me.Locale = table.Locale
            End If
            If table.Namespace <> table.DataSet.Namespace Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        ''' <summary>
        ''' Serialization constructor: the base restores the table from the stream, then InitVars
        ''' runs on the restored table.
        ''' </summary>
        Protected Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub
#End Region

#Region "Columns"

        ''' <summary>
        '''  clsRalbetoDtState.StateIDColumn ()
        ''' </summary>
        Public ReadOnly Property StateIDColumn() As DataColumn
            Get
                Return Me.m_dcStateID
            End Get
        End Property

        ''' <summary>
        '''  clsRalbetoDtState.StateNameColumn ()
        ''' </summary>
        Public ReadOnly Property StateNameColumn() As DataColumn
            Get
                Return Me.m_dcStateName
            End Get
        End Property
#End Region

#Region "Rows"

        ''' <summary>
        ''' Counts all rows in Rows, including rows marked Deleted that have not yet been accepted,
        ''' so it can exceed the number of rows a Select returns.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As clsRalbetoDrState
            Get
                ' The cast throws InvalidCastException if the row is not a clsRalbetoDrState. An index
                ' outside 0 to Count - 1 throws from Rows.
                Return CType(Me.Rows(index), clsRalbetoDrState)
            End Get
        End Property
#End Region

#Region "Events"

        ''' <summary>
        ''' Occurs when the clsRalbetoDbState.State table is about to be changed
        ''' </summary>
        Public Event StateRowChanging As StateRowChangeEventHandler

        ''' <summary>
        ''' Occurs after the clsRalbetoDbState.State table has been changed
        ''' </summary>
        Public Event StateRowChanged As StateRowChangeEventHandler

        ''' <summary>
        ''' Occurs when the clsRalbetoDbState.State table is about to be deleted
        ''' </summary>
        Public Event StateRowDeleting As StateRowChangeEventHandler

        ''' <summary>
        ''' Occurs after the clsRalbetoDbState.State table has been deleted
        ''' </summary>
        Public Event StateRowDeleted As StateRowChangeEventHandler

#End Region

    End Class

#Region "Lookup Functions"

#Region "LookupDataRowFromTable"

    ''' <summary>
    ''' Searches rows already in dtTable instead of the database, using a DataTable.Select
    ''' expression with values written in as literals. The column name is the parameter name minus
    ''' its first character, left unbracketed. Returns the first matching row, or Nothing when none
    ''' match.
    ''' </summary>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsRalbetoDtState, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrState
        Dim spParam As SqlParameter
        Dim astrWhere As New List(Of String)
        Try

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' String is tested before IsNumeric so that a string such as "12" is compared as
                ' text, not as a number. Single quotes are doubled, so O'Brien becomes StateName =
                ' 'O''Brien'.
                If TypeOf spParam.Value Is String Then
                    astrWhere.Add(spParam.ParameterName.Substring(1) & " = '" & CType(spParam.Value, String).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    ' CType of a Boolean to String yields "True" or "False", which the Select
                    ' expression syntax reads as boolean literals.
                    astrWhere.Add(spParam.ParameterName.Substring(1) & " = " & CType(CType(spParam.Value, Boolean), String))
                ElseIf TypeOf spParam.Value Is DateTime Then
                    ' Dates are written in #...# form with the invariant culture, so the
                    ' month-first layout and the separators do not change with the thread's
                    ' culture.
                    astrWhere.Add(String.Format(DateTimeFormatInfo.InvariantInfo, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    ' Invariant formatting keeps the decimal point as '.', so 3.5 is written as "=
                    ' 3.5" even under a culture that uses a comma.
                    astrWhere.Add(String.Format(NumberFormatInfo.InvariantInfo, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is System.Guid Then
                    astrWhere.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
                Else
                    ' Any other value type, such as a byte array, cannot be written as a literal,
                    ' so it stops the lookup. The error is then wrapped by the outer Catch.
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next

            ' With no parameters the joined filter is an empty string, and Select with an empty
            ' filter returns all current rows. Rows marked Deleted are left out by Select's
            ' default row-state filter.
            Dim adrFound() As clsRalbetoDrState = dtTable.Select(String.Join(" AND ", astrWhere.ToArray))
            ' Select returns an empty array rather than Nothing when nothing matches, so the
            ' Length test is the one that decides.
            If adrFound Is Nothing OrElse adrFound.Length = 0 Then Return Nothing
            Return adrFound(0)
        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbState.LookupDataRowFromTable: Error filtering data in table ""State"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "LookupDataTableFromTable"

    ''' <summary>
    ''' Applies the same filter building as LookupDataRowFromTable, but copies every match into a
    ''' new clsRalbetoDtState. It returns an empty table, not Nothing, when nothing matches.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsRalbetoDtState, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtState
        Dim spParam As SqlParameter
        Dim astrWhere As New List(Of String)
        Try
            Dim dtReturnTable As New clsRalbetoDtState
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    astrWhere.Add(spParam.ParameterName.Substring(1) & " = '" & CType(spParam.Value, String).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    astrWhere.Add(spParam.ParameterName.Substring(1) & " = " & CType(CType(spParam.Value, Boolean), String))
                ElseIf TypeOf spParam.Value Is DateTime Then
                    astrWhere.Add(String.Format(DateTimeFormatInfo.InvariantInfo, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    astrWhere.Add(String.Format(NumberFormatInfo.InvariantInfo, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is System.Guid Then
                    astrWhere.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next

            Dim adrFound() As clsRalbetoDrState = dtTable.Select(String.Join(" AND ", astrWhere.ToArray))
            If Not adrFound Is Nothing Then
                Dim drFound As clsRalbetoDrState
                For Each drFound In adrFound
                    ' ImportRow copies the row's values and RowState into the new table, so
                    ' dtTable itself is not changed.
                    dtReturnTable.ImportRow(drFound)
                Next
            End If
            Return dtReturnTable
        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbState.LookupDataTableFromTable: Error filtering data in table ""State"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#End Region

#Region "Param Functions"

#Region "ParamStateID"

    Friend Shared Function ParamStateID(ByVal intStateID As Int32) As SqlParameter
        Dim spParam As SqlParameter

        spParam = New SqlParameter
        spParam.ParameterName = "@StateID"
        spParam.SqlDbType = SqlDbType.Int
        spParam.Value = intStateID
        Return spParam
    End Function

#End Region

#Region "ParamStateName"

    Friend Shared Function ParamStateName(ByVal strStateName As String) As SqlParameter
        Dim spParam As SqlParameter

        spParam = New SqlParameter
        spParam.ParameterName = "@StateName"
        spParam.SqlDbType = SqlDbType.VarChar
        spParam.Value = strStateName
        Return spParam
    End Function


    ''' <summary>
    ''' Builds the pattern parameter for FillLike and FillLikeSort, which choose LIKE because the
    ''' value is a String. Passed to a plain Fill or a Delete, the surrounding % signs would be
    ''' compared literally with "=".
    ''' </summary>
    Friend Shared Function LikeParamStateName(ByVal strStateName As String) As SqlParameter
        Dim spParam As SqlParameter

        spParam = New SqlParameter
        spParam.ParameterName = "@StateName"
        spParam.SqlDbType = SqlDbType.VarChar
        ' The value is wrapped in % so it matches anywhere in the name, and a literal %, _
        ' or [ is bracketed so it is not read as a wildcard, e.g. "50%" becomes "%50[%]%". A
        ' Nothing argument throws on Replace.
        spParam.Value = "%" & EscapeLikeWildcards(strStateName) & "%"
        Return spParam
    End Function

#End Region

#End Region

#End Region

End Class
