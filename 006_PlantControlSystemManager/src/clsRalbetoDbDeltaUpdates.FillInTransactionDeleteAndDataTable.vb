' Reads and deletes rows of the DeltaUpdates table through ADO.NET, and filters rows already
' loaded into its typed DataTable. Members that take a SqlParameter list turn each parameter name,
' minus its leading '@', into a column name and join the conditions with AND, so "@Operation"
' filters on Operation. The Param helpers at the end build parameters named this way. Fill
' overloads load rows into the "DeltaUpdates" table of a caller's DataSet, and Delete overloads
' open their own connection or use the caller's connection and optional transaction. Database
' errors other than ThreadAbortException are rethrown as ApplicationException with the original
' error as InnerException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbDeltaUpdates

#Region "Fill method with SortBy"

    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strSQL As String
            Dim astrWhere As New List(Of String)

            strSQL = _
                "SELECT " & _
                    "[DeltaID], " & _
                    "[UpdatedTable], " & _
                    "[PrimaryKey], " & _
                    "[Operation] " & _
                "FROM " & _
                    "[DeltaUpdates]"

            For Each spParam As SqlParameter In aspParams
                ' The check runs inside the Try, so the outer Catch wraps this
                ' ApplicationException again and its message ends up after the "Error retrieving
                ' data" text.
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim("@"c) strips '@' from both ends, so "@PrimaryKey" gives the column
                ' [PrimaryKey], while the placeholder keeps the full name so it binds to the
                ' parameter added below.
                astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If astrWhere.Count > 0 Then
                 ' Conditions are joined with AND, so a row must match every parameter.
                 strSQL &= " WHERE " & String.Join(" AND ", astrWhere.ToArray)
            End If

            ' strOrderBy is appended exactly as given.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                ' CommandTimeout is in seconds, so a query running longer than 15 seconds fails
                ' and is reported through the Catch below.
                scCommand.CommandTimeout = 15

                ' The caller's parameter objects are added unchanged, so their names must match
                ' the placeholders built above one for one.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    ' Fill adds to the table named "DeltaUpdates" in the DataSet, creating it if
                    ' absent. Repeated calls append rows, or refresh matching rows when that table
                    ' has a primary key.
                    sdaDataAdapter.Fill(dsDataSet, "DeltaUpdates")
                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' An abort is rethrown as is, so it is not hidden inside the ApplicationException
            ' wrapping used for other errors.
            Throw
        Catch ex As Exception
            ' Every fill overload reports itself as "Fill" in this message, so the text alone does
            ' not say which overload failed.
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.Fill: Error retrieving data from table ""DeltaUpdates"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region "FillLike method"

    ''' <summary>
    ''' Like FillSort, but string values are compared with LIKE and other values with '=', and no
    ''' ORDER BY is added, so row order is whatever the server returns. A value built by
    ''' LikeParamUpdatedTable carries '%' at both ends and matches anywhere in the column. A plain
    ''' string matches as equality unless it contains LIKE wildcard characters.
    ''' </summary>
    Friend Overloads Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strSQL As String
            Dim astrWhere As New List(Of String)

            strSQL = _
                "SELECT " & _
                    "[DeltaID], " & _
                    "[UpdatedTable], " & _
                    "[PrimaryKey], " & _
                    "[Operation] " & _
                "FROM " & _
                    "[DeltaUpdates]"

            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The choice depends on the runtime Value, not on SqlDbType, so a Nothing or
                ' DBNull value is not a String and gets '='.
                If TypeOf spParam.Value Is String Then
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If astrWhere.Count > 0 Then
                 strSQL &= " WHERE " & String.Join(" AND ", astrWhere.ToArray)
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 15

                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "DeltaUpdates")
                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.Fill: Error retrieving data from table ""DeltaUpdates"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region "FillLike method with Sort By"

    Friend Overloads Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strSQL As String
            Dim astrWhere As New List(Of String)

            strSQL = _
                "SELECT " & _
                    "[DeltaID], " & _
                    "[UpdatedTable], " & _
                    "[PrimaryKey], " & _
                    "[Operation] " & _
                "FROM " & _
                    "[DeltaUpdates]"

            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If astrWhere.Count > 0 Then
                 strSQL &= " WHERE " & String.Join(" AND ", astrWhere.ToArray)
            End If

            ' strOrderBy is appended as given, and an empty string leaves the rows unsorted.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 15

                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "DeltaUpdates")
                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.Fill: Error retrieving data from table ""DeltaUpdates"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region "Fill method with DeltaID"

    ''' <summary>
    ''' Loads the rows whose DeltaID equals intDeltaID into dsDataSet, running inside stTransaction,
    ''' so it sees that transaction's uncommitted changes.
    ''' </summary>
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intDeltaID As Integer)

        Try

            Dim strSQL As String

            strSQL = _
                "SELECT " & _
                    "[DeltaID], " & _
                    "[UpdatedTable], " & _
                    "[PrimaryKey], " & _
                    "[Operation] " & _
                "FROM " & _
                    "[DeltaUpdates] " & _
                "WHERE " & _
                    "[DeltaID] = @DeltaID"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 15

                ' AddWithValue infers SqlDbType.Int from the Integer argument.
                scCommand.Parameters.AddWithValue("@DeltaID", intDeltaID)

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "DeltaUpdates")
                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.Fill: Error retrieving data from table ""DeltaUpdates"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region "Delete method with DeltaID"

    ''' <summary>
    ''' Deletes by DeltaID on a connection it opens from
    ''' modGlobals.Connection.RalbetoConnectionString. Without a transaction the delete takes effect
    ''' at once and is not rolled back with any caller transaction. A DeltaID that matches no row
    ''' deletes nothing and raises no error.
    ''' </summary>
    Friend Shared Sub Delete(ByVal intDeltaID As Integer)

        Try

            Dim strSQL As String

            strSQL = _
                "DELETE FROM " & _
                    "[DeltaUpdates] " & _
                "WHERE " & _
                    "[DeltaID] = @DeltaID"

            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                ' The connection must be open before ExecuteNonQuery, which does not open it
                ' itself.
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddWithValue("@DeltaID", intDeltaID)
                    scCommand.ExecuteNonQuery()
                End Using

                ' Using disposes the connection anyway, so it is also released when
                ' ExecuteNonQuery throws and this line is skipped.
                scConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.Delete: Error deleting data from table ""DeltaUpdates"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region "Delete method with Parameters"

    ''' <summary>
    ''' Deletes the rows matching every parameter on its own connection. With no parameters the text
    ''' stays "DELETE FROM [DeltaUpdates]" and all rows in the table are removed.
    ''' </summary>
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strSQL As String
            Dim astrWhere As New List(Of String)

            strSQL = _
                "DELETE FROM " & _
                    "[DeltaUpdates]"

            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                scConnection.Open()

                ' Names are checked after the connection is opened, so a bad name still opens and
                ' then releases a connection before the exception is wrapped.
                For Each spParam As SqlParameter In aspParams
                    If spParam.ParameterName.StartsWith("@") = False Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                    End If
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                Next
                If astrWhere.Count > 0 Then
                     strSQL &= " WHERE " & String.Join(" AND ", astrWhere.ToArray)
                End If

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)
                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.Delete: Error deleting data from table ""DeltaUpdates"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region "Delete method that takes connection and DeltaID"

    ''' <summary>
    ''' Deletes by DeltaID on the caller's connection, which must already be open. No transaction is
    ''' set, so if the connection has a pending local transaction SqlCommand refuses to run and the
    ''' error comes back wrapped.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal intDeltaID As Integer)

        Try

            Dim strSQL As String

            strSQL = _
                "DELETE FROM " & _
                    "[DeltaUpdates] " & _
                "WHERE " & _
                    "[DeltaID] = @DeltaID"

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@DeltaID", intDeltaID)
                ' The connection is neither opened nor closed here; the caller owns it.
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.Delete: Error deleting data from table ""DeltaUpdates"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region "Delete method that takes connection and Parameters"

    ''' <summary>
    ''' Same filter rules as the parameter overload that opens its own connection, but on the
    ''' caller's open connection and with no transaction. An empty parameter list removes every row.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strSQL As String
            Dim astrWhere As New List(Of String)

            strSQL = _
                "DELETE FROM " & _
                    "[DeltaUpdates]"

            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If astrWhere.Count > 0 Then
                 strSQL &= " WHERE " & String.Join(" AND ", astrWhere.ToArray)
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.Delete: Error deleting data from table ""DeltaUpdates"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region "Delete method that takes connection, transaction and DeltaID"

    ''' <summary>
    ''' The command is enlisted in stTransaction, so the delete becomes permanent only when the
    ''' caller commits and is undone by a rollback. stTransaction must belong to scConnection.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intDeltaID As Integer)

        Try

            Dim strSQL As String

            strSQL = _
                "DELETE FROM " & _
                    "[DeltaUpdates] " & _
                "WHERE " & _
                    "[DeltaID] = @DeltaID"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@DeltaID", intDeltaID)
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.Delete: Error deleting data from table ""DeltaUpdates"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region "Delete method that takes connection, transaction and Parameters"

    ''' <summary>
    ''' Parameter-driven delete within the caller's transaction. An empty list deletes all rows, but
    ''' only once the transaction commits.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strSQL As String
            Dim astrWhere As New List(Of String)

            strSQL = _
                "DELETE FROM " & _
                    "[DeltaUpdates]"

            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If astrWhere.Count > 0 Then
                 strSQL &= " WHERE " & String.Join(" AND ", astrWhere.ToArray)
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.Delete: Error deleting data from table ""DeltaUpdates"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region "ClsRalbetoDtDeltaUpdates"

    ''' <summary>
    ''' Represents the strongly named DataTable class.
    ''' </summary>
    Partial Friend Class clsRalbetoDtDeltaUpdates
        Inherits TypedTableBase(Of clsRalbetoDrDeltaUpdates)

#Region "Column Fields"

        ''' <summary>
        ''' Column references returned by the DeltaIDColumn, UpdatedTableColumn, PrimaryKeyColumn
        ''' and OperationColumn properties.
        ''' </summary>
        Private m_dcDeltaID As DataColumn

        Private m_dcUpdatedTable As DataColumn

        Private m_dcPrimaryKey As DataColumn

        Private m_dcOperation As DataColumn

#End Region

        ''' <summary>
        ''' Names the table "DeltaUpdates", the same name the Fill overloads pass to
        ''' SqlDataAdapter.Fill, so a DataSet holding this table receives rows into it.
        ''' </summary>
        Public Sub New()

            MyBase.New()

            'The table name.
            TableName = "DeltaUpdates"

            'Initialize properties, fields and events.
            BeginInit()
            ' InitClass runs between BeginInit and EndInit, so the table finishes initialization
            ' once, after all of InitClass's changes.
            InitClass()
            EndInit()

        End Sub

        ''' <summary>
        ''' Copies the name and settings of an existing table. CaseSensitive, Locale and Namespace
        ''' are taken only when they differ from the owning DataSet's values, so settings the source
        ''' inherits stay inherited here. table.DataSet must not be Nothing, or these comparisons
        ''' throw.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)

            MyBase.New()

            'Table name.
            TableName = table.TableName

            'Case sensitivity.
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
                CaseSensitive = table.CaseSensitive
            End If

            'CultureInfo.
            If table.Locale.ToString <> table.DataSet.Locale.ToString Then Locale = table.Locale

            'Namespace.
            If table.Namespace <> table.DataSet.Namespace Then Me.Namespace = table.Namespace

            'Prefix.
            Prefix = table.Prefix

            'MinimumCapacity.
            MinimumCapacity = table.MinimumCapacity

        End Sub

        ''' <summary>
        ''' Called when a serialized table is restored; InitVars runs after the base constructor has
        ''' read the table from info.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

            MyBase.New(info, context)

            'Initialize data columns.
            InitVars()

        End Sub

#Region "Properties"

        Public ReadOnly Property DeltaIDColumn() As DataColumn
            Get
                Return m_dcDeltaID
            End Get
        End Property

        Public ReadOnly Property UpdatedTableColumn() As DataColumn
            Get
                Return m_dcUpdatedTable
            End Get
        End Property

        Public ReadOnly Property PrimaryKeyColumn() As DataColumn
            Get
                Return m_dcPrimaryKey
            End Get
        End Property

        Public ReadOnly Property OperationColumn() As DataColumn
            Get
                Return m_dcOperation
            End Get
        End Property

        ''' <summary>
        ''' Equals Rows.Count, which also counts rows marked Deleted that have not yet been
        ''' accepted.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Rows.Count
            End Get
        End Property

        Public Default ReadOnly Property Item(ByVal index As Integer) As clsRalbetoDrDeltaUpdates
            Get
                ' Every row must be a clsRalbetoDrDeltaUpdates, or CType throws InvalidCastException.
                ' An index out of range fails in Rows.
                Return CType(Rows(index), clsRalbetoDrDeltaUpdates)
            End Get
        End Property

#End Region

#Region "Events"

        Public Event DeltaUpdatesRowChanging As DeltaUpdatesRowChangeEventHandler

#End Region

    End Class

#End Region

#Region "LookupDataRowFromTable"

    ''' <summary>
    ''' Filters rows already in dtTable with a DataTable.Select expression built from the parameters
    ''' and returns the first match, or Nothing. Column names are written without brackets and
    ''' values as literals. With no parameters the expression is empty, Select returns all rows and
    ''' the first row of the table is returned.
    ''' </summary>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsRalbetoDtDeltaUpdates, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrDeltaUpdates

        Dim astrWhere As New List(Of String)

        Try

            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Test order matters: String and Boolean come before IsNumeric, which also returns
                ' True for numeric strings and Booleans. So "12" stays a quoted string and True
                ' stays a Boolean literal.
                If TypeOf spParam.Value Is String Then
                    ' Substring(1) drops only the first character, the '@' checked above. Quotes
                    ' are doubled, so O'Brien becomes UpdatedTable = 'O''Brien'.
                    astrWhere.Add(spParam.ParameterName.Substring(1) & " = '" & CType(spParam.Value, String).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    ' Concatenating a Boolean yields "True" or "False", which the expression
                    ' parser reads as Boolean literals.
                    astrWhere.Add(spParam.ParameterName.Substring(1) & " = " & CBool(spParam.Value))
                ElseIf TypeOf spParam.Value Is DateTime Then
                    ' ToString would be culture-specific, causing problems if run on a non-US machine
                    astrWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    ' ToString would be culture-specific, causing problems if run on a non-US machine
                    astrWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is Guid Then
                    ' The Guid is written in its hyphenated text form inside single quotes, the
                    ' same as a string literal.
                    astrWhere.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
                Else
                    ' A Nothing value also reaches this branch, where GetType fails and the Catch
                    ' wraps that error instead of this message.
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next

            ' Every condition must hold, because they are joined with AND. Select leaves out rows
            ' marked Deleted.
            Dim adrRows() As clsRalbetoDrDeltaUpdates = dtTable.Select(String.Join(" AND ", astrWhere.ToArray))

            ' No match gives Nothing rather than an exception, so callers must test the result.
            If adrRows Is Nothing OrElse adrRows.Length = 0 Then
                Return Nothing
            End If

            ' With several matches only the first row in Select's order is returned; the rest are
            ' ignored.
            Return adrRows(0)

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.LookupDataRowFromTable: Error filtering data in table ""DeltaUpdates"": " & ex.Message, ex)
        End Try
        
    End Function

#End Region

#Region "LookupDataTableFromTable"

    ''' <summary>
    ''' Uses the same expression building as LookupDataRowFromTable, but copies every matching row
    ''' into a new table. The result is separate from dtTable, so editing its rows leaves the source
    ''' rows unchanged.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsRalbetoDtDeltaUpdates, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtDeltaUpdates

        Dim astrWhere As New List(Of String)

        Try

            ' The parameterless constructor names the result "DeltaUpdates", the same name the
            ' parameterless constructor gives dtTable.
            Dim dtResults As New clsRalbetoDtDeltaUpdates

            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    astrWhere.Add(spParam.ParameterName.Substring(1) & " = '" & CType(spParam.Value, String).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    astrWhere.Add(spParam.ParameterName.Substring(1) & " = " & CBool(spParam.Value))
                ElseIf TypeOf spParam.Value Is DateTime Then
                    ' ToString would be culture-specific, causing problems if run on a non-US machine
                    astrWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    ' ToString would be culture-specific, causing problems if run on a non-US machine
                    astrWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is Guid Then
                    astrWhere.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next

            Dim adrRows() As clsRalbetoDrDeltaUpdates = dtTable.Select(String.Join(" AND ", astrWhere.ToArray))

            If adrRows IsNot Nothing Then
                For Each drDeltaUpdates As clsRalbetoDrDeltaUpdates In adrRows
                    ' ImportRow copies the row's values and RowState, so an Added or Modified row
                    ' keeps that state in the result.
                    dtResults.ImportRow(drDeltaUpdates)
                Next
            End If

            ' No match returns an empty table, not Nothing.
            Return dtResults

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.LookupDataTableFromTable: Error filtering data in table ""DeltaUpdates"": " & ex.Message, ex)
        End Try
        
    End Function

#End Region

#Region "Parameter Methods"

    ''' <summary>
    ''' Each helper names its parameter after a column with a leading '@', which is the shape Fill,
    ''' Delete and Lookup require to build their conditions.
    ''' </summary>
    Friend Shared Function ParamDeltaID(ByVal intDeltaID As Integer) As SqlParameter
        Return New SqlParameter() With {
            .ParameterName = "@DeltaID",
            .SqlDbType = SqlDbType.Int,
            .Value = intDeltaID}
    End Function

    ''' <summary>
    ''' No Size is set, so the provider takes the size from the value.
    ''' </summary>
    Friend Shared Function ParamUpdatedTable(ByVal strUpdatedTable As String) As SqlParameter
        Return New SqlParameter() With {
            .ParameterName = "@UpdatedTable",
            .SqlDbType = SqlDbType.VarChar,
            .Value = strUpdatedTable}
    End Function

    ''' <summary>
    ''' Wraps the escaped text in '%' for the LIKE test in FillLike and FillLikeSort. Passed to a
    ''' Lookup function or a Delete, the value is compared with '=', and the '%' characters match
    ''' literally.
    ''' </summary>
    Friend Shared Function LikeParamUpdatedTable(ByVal strUpdatedTable As String) As SqlParameter
        Return New SqlParameter() With {
            .ParameterName = "@UpdatedTable",
            .SqlDbType = SqlDbType.VarChar,
            .Value = "%" & EscapeLikeWildcards(strUpdatedTable) & "%"}
    End Function

    ''' <summary>
    ''' ParamPrimaryKey and ParamOperation carry Integer values typed as SqlDbType.Int, so the
    ''' Lookup functions write them through the invariant-culture numeric branch.
    ''' </summary>
    Friend Shared Function ParamPrimaryKey(ByVal intPrimaryKey As Integer) As SqlParameter
        Return New SqlParameter() With {
            .ParameterName = "@PrimaryKey",
            .SqlDbType = SqlDbType.Int,
            .Value = intPrimaryKey}
    End Function

    Friend Shared Function ParamOperation(ByVal intOperation As Integer) As SqlParameter
        Return New SqlParameter() With {
            .ParameterName = "@Operation",
            .SqlDbType = SqlDbType.Int,
            .Value = intOperation}
    End Function

#End Region

End Class
