' Holds a typed DataTable and DataRow for the ReturnTemplates table, plus shared helpers that
' delete rows from the database, filter rows already loaded into memory, and build SqlParameters.
' Callers get a parameter from one of the Param shortcuts and pass it to Delete or to a Lookup
' method. The parameter name, without its leading '@', is used as the column name in the WHERE
' clause or Select filter. Delete works against the database through the given connection. The
' Lookup methods only work on a clsRalbetoDtReturnTemplates that is already filled.
Partial Friend NotInheritable Class clsRalbetoDbReturnTemplates

#Region " Generated Code "

    ''' <summary>
    ''' Typed table with two required columns. Its column fields must match the table's real
    ''' columns: InitClass creates them for a new table, and InitVars finds them by name after
    ''' deserialization or Clone.
    ''' </summary>
    Friend Class clsRalbetoDtReturnTemplates
        Inherits TypedTableBase(Of clsRalbetoDrReturnTemplates)

        ''' <summary>
        ''' Cached column references used by the typed row accessors. They stay Nothing until
        ''' InitClass or InitVars has run.
        ''' </summary>
        Private m_dcReturnTemplateID As DataColumn
        Private m_dcReturnTemplateText As DataColumn

        Public Sub New()
            MyBase.New()
            TableName = "ReturnTemplates"
            ' BeginInit/EndInit wrap schema creation so the column additions are treated as one
            ' initialisation step.
            BeginInit()
            InitClass()
            EndInit()
        End Sub

        ''' <summary>
        ''' Copies only table-level settings from an existing table, not its columns or rows. It
        ''' reads table.DataSet, so the source table must belong to a DataSet.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New()
            TableName = table.TableName
            ' CaseSensitive, Locale and Namespace are set only where the source table differs from
            ' its DataSet, so values it inherits from the DataSet are not fixed here.
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                [Namespace] = table.Namespace
            End If
            Prefix = table.Prefix
            MinimumCapacity = table.MinimumCapacity
        End Sub

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            ' The base constructor restores the columns from the serialized data, so the cached
            ' fields must be looked up again by name.
            InitVars()
        End Sub

        Public ReadOnly Property ReturnTemplateIDColumn() As DataColumn
            Get
                Return m_dcReturnTemplateID
            End Get
        End Property

        Public ReadOnly Property ReturnTemplateTextColumn() As DataColumn
            Get
                Return m_dcReturnTemplateText
            End Get
        End Property

        ''' <summary>
        ''' Number of rows in the Rows collection, including rows marked deleted but not yet
        ''' accepted.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Casts the base row to the typed row. This works because NewRowFromBuilder makes every
        ''' row a clsRalbetoDrReturnTemplates.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As clsRalbetoDrReturnTemplates
            Get
                Return CType(Rows(index), clsRalbetoDrReturnTemplates)
            End Get
        End Property

        ''' <summary>
        ''' Typed versions of the four row events. The On... overrides below raise them after the
        ''' base DataTable events.
        ''' </summary>
        Public Event ReturnTemplatesRowChanging As ReturnTemplatesRowChangeEventHandler

        Public Event ReturnTemplatesRowChanged As ReturnTemplatesRowChangeEventHandler

        Public Event ReturnTemplatesRowDeleting As ReturnTemplatesRowChangeEventHandler

        Public Event ReturnTemplatesRowDeleted As ReturnTemplatesRowChangeEventHandler

        ''' <summary>
        ''' Adds a row built earlier, for example from NewReturnTemplatesRow, and has the same null
        ''' checks as the value overload.
        ''' </summary>
        Public Overloads Sub AddReturnTemplatesRow(ByVal row As clsRalbetoDrReturnTemplates)
            Rows.Add(row)
        End Sub

        Public Overloads Function AddReturnTemplatesRow(ByVal ReturnTemplateID As Integer, ByVal ReturnTemplateText As String) As clsRalbetoDrReturnTemplates
            Dim rowclsRalbetoDrReturnTemplates As clsRalbetoDrReturnTemplates = CType(NewRow(), clsRalbetoDrReturnTemplates)
            ' The order of the values must match the order of the columns in InitClass: ID first,
            ' then Text. For example (3, "Returned") sets ReturnTemplateID = 3 and
            ' ReturnTemplateText = "Returned".
            Dim columnValuesArray() As Object = New Object() {ReturnTemplateID, ReturnTemplateText}
            rowclsRalbetoDrReturnTemplates.ItemArray = columnValuesArray
            Rows.Add(rowclsRalbetoDrReturnTemplates)
            Return rowclsRalbetoDrReturnTemplates
        End Function

        Public Overrides Function Clone() As DataTable
            Dim cln As clsRalbetoDtReturnTemplates = CType(MyBase.Clone, clsRalbetoDtReturnTemplates)
            ' The base clone copies the schema into a new instance. InitVars then points the
            ' cached fields at the clone's own columns, so its typed accessors do not read the
            ' source table's columns.
            cln.InitVars()
            Return cln
        End Function

        Protected Overrides Function CreateInstance() As DataTable
            Return New clsRalbetoDtReturnTemplates()
        End Function

        ''' <summary>
        ''' Looks up columns by the FieldName constants. If a column with that name is missing, the
        ''' field stays Nothing and the typed row properties fail on it.
        ''' </summary>
        Friend Sub InitVars()
            m_dcReturnTemplateID = MyBase.Columns(FieldNameReturnTemplateID)
            m_dcReturnTemplateText = MyBase.Columns(FieldNameReturnTemplateText)
        End Sub

        ''' <summary>
        ''' Defines the schema: an Int32 ID column and a String text column, in this order.
        ''' AddReturnTemplatesRow depends on this order.
        ''' </summary>
        Private Sub InitClass()
            m_dcReturnTemplateID = New DataColumn(FieldNameReturnTemplateID, GetType([Int32]), Nothing, MappingType.Element)
            ' Both columns refuse DBNull, so adding a row that leaves either value empty is
            ' rejected by the DataTable.
            m_dcReturnTemplateID.AllowDBNull = False
            MyBase.Columns.Add(m_dcReturnTemplateID)
            m_dcReturnTemplateText = New DataColumn(FieldNameReturnTemplateText, GetType([String]), Nothing, MappingType.Element)
            m_dcReturnTemplateText.AllowDBNull = False
            MyBase.Columns.Add(m_dcReturnTemplateText)
        End Sub

        Public Function NewReturnTemplatesRow() As clsRalbetoDrReturnTemplates
            Return CType(NewRow(), clsRalbetoDrReturnTemplates)
        End Function

        ''' <summary>
        ''' The DataTable creates every new row through this method, which is what makes the casts
        ''' to clsRalbetoDrReturnTemplates elsewhere succeed.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsRalbetoDrReturnTemplates(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsRalbetoDrReturnTemplates)
        End Function

        ''' <summary>
        ''' The base handler runs first. The typed event is raised only when something has
        ''' subscribed to it, and it wraps the same row and action.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (ReturnTemplatesRowChangedEvent) Is Nothing) Then
                RaiseEvent ReturnTemplatesRowChanged(Me, New clsRalbetoDtReturnTemplatesRowChangeEventArgs(CType(e.Row, clsRalbetoDrReturnTemplates), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (ReturnTemplatesRowChangingEvent) Is Nothing) Then
                RaiseEvent ReturnTemplatesRowChanging(Me, New clsRalbetoDtReturnTemplatesRowChangeEventArgs(CType(e.Row, clsRalbetoDrReturnTemplates), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (ReturnTemplatesRowDeletedEvent) Is Nothing) Then
                RaiseEvent ReturnTemplatesRowDeleted(Me, New clsRalbetoDtReturnTemplatesRowChangeEventArgs(CType(e.Row, clsRalbetoDrReturnTemplates), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (ReturnTemplatesRowDeletingEvent) Is Nothing) Then
                RaiseEvent ReturnTemplatesRowDeleting(Me, New clsRalbetoDtReturnTemplatesRowChangeEventArgs(CType(e.Row, clsRalbetoDrReturnTemplates), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove takes the row out of the collection immediately. It does not mark it Deleted
        ''' for a later database update.
        ''' </summary>
        Public Sub RemoveReturnTemplatesRow(ByVal row As clsRalbetoDrReturnTemplates)
            Rows.Remove(row)
        End Sub

        Public Delegate Sub ReturnTemplatesRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDtReturnTemplatesRowChangeEventArgs)

    End Class

    ''' <summary>
    ''' Typed row that exposes both columns as strongly typed properties. It reads and writes
    ''' through the owning table's cached columns.
    ''' </summary>
    Friend Class clsRalbetoDrReturnTemplates
        Inherits DataRow

        Private m_dtReturnTemplates As clsRalbetoDtReturnTemplates

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' The owning table is saved once when the row is built. That table is always a
            ' clsRalbetoDtReturnTemplates because its NewRowFromBuilder creates this row.
            m_dtReturnTemplates = CType(Table, clsRalbetoDtReturnTemplates)
        End Sub

        Public Property ReturnTemplateID() As Integer
            Get
                ' Casts the stored value straight to Int32. The column refuses DBNull, so a value
                ' is expected to be present.
                Return (CType(Me(m_dtReturnTemplates.ReturnTemplateIDColumn), [Int32]))
            End Get
            Set(ByVal value As Integer)
                Me(m_dtReturnTemplates.ReturnTemplateIDColumn) = value
            End Set
        End Property

        Public Property ReturnTemplateText() As String
            Get
                Return (CType(Me(m_dtReturnTemplates.ReturnTemplateTextColumn), [String]))
            End Get
            Set(ByVal value As String)
                Me(m_dtReturnTemplates.ReturnTemplateTextColumn) = value
            End Set
        End Property

    End Class

#End Region

#Region " Delete Methods "

    ''' <summary>
    ''' Deletes rows within table [ReturnTemplates]
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal intReturnTemplateID As Integer)

        Try
            '------------------------------------------------------------------
            ' Build DELETE SQL statement
            '------------------------------------------------------------------
            Dim strSql As String = "DELETE FROM [ReturnTemplates] WHERE [ReturnTemplateID] = @ReturnTemplateID"

            ' Runs on the caller's connection, which must already be open. Disposing the command
            ' does not close that connection.
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)

                ' Timeout in seconds for the DELETE before SqlClient gives up.
                scCommand.CommandTimeout = 15

                ' ReturnTemplateID
                scCommand.Parameters.AddWithValue("@ReturnTemplateID", intReturnTemplateID)

                '------------------------------------------------------------------
                ' Execute DELETE SQL statement
                '------------------------------------------------------------------
                scCommand.ExecuteNonQuery()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException

            ' Re-throw a thread abort as it is raised to stop the background thread when reports are cancelled
            Throw

        Catch ex As Exception

            ' Wraps any other failure with the method name and table name, and keeps the original
            ' exception as InnerException.
            Throw New ApplicationException("clsRalbetoDbReturnTemplates.Delete: Error deleting data from table ""ReturnTemplates"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Deletes rows within table [ReturnTemplates]
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' Builds a WHERE clause with one equality test per parameter, joined by AND. If no
        ' parameters are given, no WHERE is added and every row of ReturnTemplates is deleted.
        Try

            Dim alsClauses As New List(Of String)

            '------------------------------------------------------------------
            ' Build DELETE SQL statement
            '------------------------------------------------------------------
            Dim strSql As String = "DELETE FROM [ReturnTemplates]"

            For Each spParam As SqlClient.SqlParameter In aspParams

                If (Not spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                ' Strips '@' from the name to get the bracketed column, then compares it with the
                ' parameter itself. For example, ParamReturnTemplateID(5) gives
                ' "[ReturnTemplateID] = @ReturnTemplateID".
                alsClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

            Next

            ' Two parameters, ID and Text, give "WHERE [ReturnTemplateID] = @ReturnTemplateID AND
            ' [ReturnTemplateText] = @ReturnTemplateText".
            If (alsClauses.Count > 0) Then strSql &= " WHERE " & Join(alsClauses.ToArray, " AND ")

            ' The caller's SqlParameter objects are added to this command as they are. A parameter
            ' already held by another command's collection is rejected, so each call needs new
            ' parameters, as the Param shortcuts create.
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)

                scCommand.CommandTimeout = 15

                ' Add parameter values
                scCommand.Parameters.AddRange(aspParams)

                '------------------------------------------------------------------
                ' Execute DELETE SQL statement
                '------------------------------------------------------------------
                scCommand.ExecuteNonQuery()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException

            ' Re-throw a thread abort as it is raised to stop the background thread when reports are cancelled
            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbReturnTemplates.Delete: Error deleting data from table ""ReturnTemplates"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Deletes rows within table [ReturnTemplates]
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intReturnTemplateID As Integer)

        ' Same as the single-ID Delete, but the command is enlisted in the caller's transaction.
        ' The deletion is therefore committed or rolled back with that transaction.
        Try
            '------------------------------------------------------------------
            ' Build DELETE SQL statement
            '------------------------------------------------------------------
            Dim strSql As String = "DELETE FROM [ReturnTemplates] WHERE [ReturnTemplateID] = @ReturnTemplateID"

            ' The transaction must belong to scConnection, or SqlClient refuses to execute the
            ' command.
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

                scCommand.CommandTimeout = 15

                ' ReturnTemplateID
                scCommand.Parameters.AddWithValue("@ReturnTemplateID", intReturnTemplateID)

                '------------------------------------------------------------------
                ' Execute DELETE SQL statement
                '------------------------------------------------------------------
                scCommand.ExecuteNonQuery()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException

            ' Re-throw a thread abort as it is raised to stop the background thread when reports are cancelled
            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbReturnTemplates.Delete: Error deleting data from table ""ReturnTemplates"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Deletes rows within table [ReturnTemplates]
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' Parameter-driven Delete inside the caller's transaction. With no parameters it still
        ' removes every row, but that can be undone by rolling back.
        Try

            Dim alsClauses As New List(Of String)

            '------------------------------------------------------------------
            ' Build DELETE SQL statement
            '------------------------------------------------------------------
            Dim strSql As String = "DELETE FROM [ReturnTemplates]"

            For Each spParam As SqlClient.SqlParameter In aspParams

                If (Not spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                alsClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

            Next

            ' The clause-joining rule is the same as in the non-transaction overload, so both
            ' produce the same SQL for the same parameters.
            If (alsClauses.Count > 0) Then strSql &= " WHERE " & Join(alsClauses.ToArray, " AND ")

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

                scCommand.CommandTimeout = 15

                ' Add parameter values
                scCommand.Parameters.AddRange(aspParams)

                '------------------------------------------------------------------
                ' Execute DELETE SQL statement
                '------------------------------------------------------------------
                scCommand.ExecuteNonQuery()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException

            ' Re-throw a thread abort as it is raised to stop the background thread when reports are cancelled
            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbReturnTemplates.Delete: Error deleting data from table ""ReturnTemplates"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#Region " Lookup Methods "

    ''' <summary>
    ''' Filters the rows already loaded in dtTable with DataTable.Select and returns the first
    ''' match, or Nothing if no row matches. No database call is made. With no parameters the filter
    ''' is empty, so every row matches and the first row of the table is returned.
    ''' </summary>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsRalbetoDtReturnTemplates, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDrReturnTemplates

        Dim alsClauses As New List(Of String)
        Dim drReturn As clsRalbetoDrReturnTemplates

        Try

            ' Each parameter becomes one DataTable expression, written in the form its value's
            ' runtime type needs. The expressions are joined with AND.
            For Each spParam As SqlClient.SqlParameter In aspParams

                Dim strFilterText As String

                If (Not spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                ' Strings are checked before IsNumeric, so numeric-looking text such as "12" is
                ' still quoted. Single quotes are doubled: O'Brien becomes 'O''Brien'.
                If (TypeOf spParam.Value Is String) Then

                    strFilterText = spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'"

                ElseIf (TypeOf spParam.Value Is Boolean) Then

                    strFilterText = spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value))

                ElseIf (TypeOf spParam.Value Is DateTime) Then

                    ' Dates are enclosed in # and written month-first with the invariant culture,
                    ' down to seven fractional-second digits, so the filter does not depend on the
                    ' machine's regional settings.
                    strFilterText = String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value)

                ElseIf (IsNumeric(spParam.Value)) Then

                    ' Invariant formatting keeps '.' as the decimal separator. For example,
                    ' ParamReturnTemplateID(7) gives "ReturnTemplateID = 7".
                    strFilterText = String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value)

                ElseIf (TypeOf spParam.Value Is Guid) Then

                    strFilterText = spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'"

                Else

                    ' Any other value type stops the whole lookup. The catch below wraps this
                    ' exception with the method name.
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")

                End If

                alsClauses.Add(strFilterText)

            Next

            ' Select returns base DataRows, but the cast to the typed array works because every
            ' row in this table is a clsRalbetoDrReturnTemplates.
            Dim adrRows() As clsRalbetoDrReturnTemplates = CType(dtTable.Select(String.Join(" AND ", alsClauses.ToArray)), clsRalbetoDrReturnTemplates())

            ' When several rows match, only the first in the array Select returns is given back.
            ' The rest are ignored.
            If ((adrRows Is Nothing) OrElse (adrRows.Length = 0)) Then

                drReturn = Nothing

            Else

                drReturn = adrRows(0)

            End If

        Catch exThreadAbort As Threading.ThreadAbortException

            ' Re-throw a thread abort as it is raised to stop the background thread when reports are cancelled
            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbReturnTemplates.LookupDataRowFromTable: Error filtering data in table ""ReturnTemplates"": " & ex.Message, ex)

        End Try

        Return drReturn

    End Function

    ''' <summary>
    ''' Builds the same filter as LookupDataRowFromTable and returns every matching row, copied into
    ''' a new typed table. The source table is not changed. With no parameters, every row is copied.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsRalbetoDtReturnTemplates, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtReturnTemplates

        Dim alsClauses As New List(Of String)
        Dim dtReturn As clsRalbetoDtReturnTemplates

        Try

            ' A new instance runs InitClass, so the result has the same columns as the source even
            ' when nothing matches. No matches gives an empty table, not Nothing.
            dtReturn = New clsRalbetoDtReturnTemplates

            For Each spParam As SqlClient.SqlParameter In aspParams

                Dim strFilterText As String

                If (Not spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                If (TypeOf spParam.Value Is String) Then

                    strFilterText = spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'"

                ElseIf (TypeOf spParam.Value Is Boolean) Then

                    strFilterText = spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value))

                ElseIf (TypeOf spParam.Value Is DateTime) Then

                    strFilterText = String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value)

                ElseIf (IsNumeric(spParam.Value)) Then

                    strFilterText = String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value)

                ElseIf (TypeOf spParam.Value Is Guid) Then

                    strFilterText = spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'"

                Else

                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")

                End If

                alsClauses.Add(strFilterText)

            Next

            ' The filter rules are the same as in LookupDataRowFromTable: quoted strings,
            ' #-enclosed dates, and invariant numbers.
            Dim adrRows() As clsRalbetoDrReturnTemplates = CType(dtTable.Select(String.Join(" AND ", alsClauses.ToArray)), clsRalbetoDrReturnTemplates())

            If (Not adrRows Is Nothing) Then

                For Each drRow As clsRalbetoDrReturnTemplates In adrRows
                    ' ImportRow copies values and row state into dtReturn. The returned rows are
                    ' copies, so editing them does not change dtTable.
                    dtReturn.ImportRow(drRow)
                Next

            End If

        Catch exThreadAbort As Threading.ThreadAbortException

            ' Re-throw a thread abort as it is raised to stop the background thread when reports are cancelled
            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbReturnTemplates.LookupDataTableFromTable: Error filtering data in table ""ReturnTemplates"": " & ex.Message, ex)

        End Try

        Return dtReturn

    End Function

#End Region

#Region " SqlParameter Creation Shortcut Methods "

    ''' <summary>
    ''' Builds the integer parameter whose name, after its '@', matches the ReturnTemplateID column.
    ''' Delete and the Lookups use it as an equality filter on that column.
    ''' </summary>
    Friend Shared Function ParamReturnTemplateID(ByVal intReturnTemplateID As Integer) As SqlClient.SqlParameter

        Return New SqlClient.SqlParameter() With _
            { _
                .ParameterName = "@ReturnTemplateID", _
                .SqlDbType = SqlDbType.Int, _
                .Value = intReturnTemplateID _
            }

    End Function

    ''' <summary>
    ''' Text parameter of type VarChar named after the ReturnTemplateText column, for use as an
    ''' equality filter.
    ''' </summary>
    Friend Shared Function ParamReturnTemplateText(ByVal strReturnTemplateText As String) As SqlClient.SqlParameter

        Return New SqlClient.SqlParameter() With _
            { _
                .ParameterName = "@ReturnTemplateText", _
                .SqlDbType = SqlDbType.VarChar, _
                .Value = strReturnTemplateText _
            }

    End Function

    ''' <summary>
    ''' The text passes through EscapeLikeWildcards and is wrapped in '%' on both sides. For
    ''' example, "box" becomes "%" &amp; EscapeLikeWildcards("box") &amp; "%". The name is the same
    ''' as the equality parameter, so it points at the same column.
    ''' </summary>
    Friend Shared Function LikeParamReturnTemplateText(ByVal strReturnTemplateText As String) As SqlClient.SqlParameter

        Return New SqlClient.SqlParameter() With _
            { _
                .ParameterName = "@ReturnTemplateText", _
                .SqlDbType = SqlDbType.VarChar, _
                .Value = "%" & EscapeLikeWildcards(strReturnTemplateText) & "%" _
            }

    End Function

#End Region

End Class
