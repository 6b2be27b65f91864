' Deletes rows from the SQL Server [Calendar] table and filters in-memory copies of it, through a
' typed DataTable and DataRow pair that carries its four columns. The Param... factories build
' named, typed SqlParameter objects. The delete overload and both lookup functions read each
' parameter's name, minus the leading "@", as a column name. They turn those parameters into a
' parameterized WHERE clause or into a DataTable.Select filter expression. Every database or
' filter error is rethrown as an ApplicationException that wraps the original, except
' ThreadAbortException, which passes through unchanged.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Globalization
Imports System.Runtime.Serialization
Imports System.Threading
Imports Microsoft.Win32

Partial Friend NotInheritable Class clsDbCalendar

    ''' <summary>
    ''' Runs on the caller's connection and transaction, so the caller must have opened the
    ''' connection and decides whether to commit. Deleting an ID that does not exist affects zero
    ''' rows and raises no error.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intCalendarID As Integer)
        Try
            Dim strSql As String = "DELETE FROM [Calendar] WHERE [CalendarID] = @CalendarID"
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@CalendarID", intCalendarID)
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As ThreadAbortException
            ' Rethrown as is so that an aborting thread is not turned into an ordinary wrapped
            ' error by the general handler below.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCalendar.Delete: Error deleting data from table ""Calendar"": " & ex.Message, ex)
        End Try
    End Sub

    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)
            strSql = "DELETE FROM [Calendar]"
            For Each spParam In aspParams
                ' This check runs inside the Try, so a badly named parameter reaches the caller
                ' wrapped in the "Error deleting" ApplicationException.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim strips "@" from both ends of the name to form the bracketed column name,
                ' while the original name stays as the placeholder it binds to.
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters, no WHERE clause is added and the statement applies to every row
            ' of the table.
            If lstWhere.Count > 0 Then
                strSql = strSql & " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' The caller's parameter objects themselves go into the command, so their names
                ' must match the placeholders built above.
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCalendar.Delete: Error deleting data from table ""Calendar"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a filter in DataColumn expression syntax and returns only the first matching row, or
    ''' Nothing when no row matches. With no parameters the filter is an empty string, which Select
    ''' treats as matching all rows.
    ''' </summary>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtCalendar, ByVal ParamArray aspParams() As SqlParameter) As clsDrCalendar
        Dim lstFilter As New List(Of String)
        Try
            Dim spParam As SqlParameter
            Dim adrRows() As clsDrCalendar
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The order of the tests matters. String comes before IsNumeric so that a
                ' numeric-looking string such as "12" is still quoted. Single quotes are doubled,
                ' so a value of O'Neil gives "Name = 'O''Neil'".
                If TypeOf spParam.Value Is String Then
                    lstFilter.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    lstFilter.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
                ElseIf TypeOf spParam.Value Is Date Then
                    ' Uses the invariant culture and the #...# date literal form that Select
                    ' parses, including fractional seconds. A row's stored time of day must
                    ' therefore match exactly, not just the date.
                    lstFilter.Add(String.Format(CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    lstFilter.Add(String.Format(CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is Guid Then
                    lstFilter.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString() & "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType().ToString() & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next
            ' The cast to clsDrCalendar() works because Select builds its result array from the
            ' row type that GetRowType reports.
            adrRows = CType(dtTable.Select(String.Join(" AND ", lstFilter.ToArray())), clsDrCalendar())
            If adrRows Is Nothing OrElse adrRows.Length = 0 Then
                Return Nothing
            End If
            Return adrRows(0)
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCalendar.LookupDataRowFromTable: Error filtering data in table ""Calendar"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Uses the same filter building as LookupDataRowFromTable, but copies every match into a new
    ''' clsDtCalendar. No match gives an empty table rather than Nothing.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtCalendar, ByVal ParamArray aspParams() As SqlParameter) As clsDtCalendar
        Dim lstFilter As New List(Of String)
        Dim spParam As SqlParameter
        Dim adrRows() As clsDrCalendar
        Dim drRow As clsDrCalendar
        Dim dtResult As clsDtCalendar
        Try
            dtResult = New clsDtCalendar
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    lstFilter.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    lstFilter.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
                ElseIf TypeOf spParam.Value Is Date Then
                    lstFilter.Add(String.Format(CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    lstFilter.Add(String.Format(CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is Guid Then
                    lstFilter.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString() & "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType().ToString() & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next
            adrRows = CType(dtTable.Select(String.Join(" AND ", lstFilter.ToArray())), clsDrCalendar())
            If adrRows IsNot Nothing Then
                For Each drRow In adrRows
                    ' ImportRow copies each row's values and row state into the result, so the
                    ' result rows are separate objects and editing them leaves dtTable untouched.
                    dtResult.ImportRow(drRow)
                Next
            End If
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCalendar.LookupDataTableFromTable: Error filtering data in table ""Calendar"": " & ex.Message, ex)
        End Try
        Return dtResult
    End Function

    ''' <summary>
    ''' Sets SqlDbType explicitly instead of letting ADO.NET infer it from the value.
    ''' </summary>
    Friend Shared Function ParamCalendarID(ByVal intCalendarID As Integer) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@CalendarID", .SqlDbType = SqlDbType.Int, .Value = intCalendarID}
    End Function

    Friend Shared Function ParamCalendarDate(ByVal dtCalendarDate As Date) As SqlParameter
        ' SqlDbType.Date sends only the date part to the server, even though in-memory lookups
        ' with this parameter compare the full time of day.
        Return New SqlParameter() With {.ParameterName = "@CalendarDate", .SqlDbType = SqlDbType.Date, .Value = dtCalendarDate}
    End Function

    Friend Shared Function ParamName(ByVal strName As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@Name", .SqlDbType = SqlDbType.NVarChar, .Value = strName}
    End Function

    Friend Shared Function LikeParamName(ByVal strName As String) As SqlParameter
        ' Escapes "%", "_" and "[" as "[%]", "[_]" and "[[]" so they match literally; "50%"
        ' becomes "%50[%]%". A Nothing strName throws at Replace.
        Return New SqlParameter() With {.ParameterName = "@Name", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strName) & "%"}
    End Function

    ''' <summary>
    ''' Maps to a SQL bit column.
    ''' </summary>
    Friend Shared Function ParamIsPublicHoliday(ByVal blnIsPublicHoliday As Boolean) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@IsPublicHoliday", .SqlDbType = SqlDbType.Bit, .Value = blnIsPublicHoliday}
    End Function

#Region "Table clsDbCalendar.DtCalendar"

    ''' <summary>
    ''' A typed table whose four columns are created in InitClass and whose rows are clsDrCalendar.
    ''' The m_dc... fields cache the column objects for the typed row properties.
    ''' </summary>
    Friend Class clsDtCalendar
        Inherits TypedTableBase(Of clsDrCalendar)

        Private m_dcCalendarID As DataColumn
        Private m_dcCalendarDate As DataColumn
        Private m_dcName As DataColumn
        Private m_dcIsPublicHoliday As DataColumn

        ''' <summary>
        ''' BeginInit/EndInit bracket the column setup so the table finishes initializing only once
        ''' the columns exist.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.TableName = "Calendar"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies CaseSensitive, Locale and Namespace only where they differ from the owning
        ''' DataSet. The source table must therefore belong to a DataSet, or table.DataSet is
        ''' Nothing and the comparison throws.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New()
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        ''' <summary>
        ''' The base constructor restores the columns from the serialized data, and InitVars then
        ''' binds the cached fields to them by name.
        ''' </summary>
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        Public ReadOnly Property CalendarIDColumn() As DataColumn
            Get
                Return Me.m_dcCalendarID
            End Get
        End Property

        Public ReadOnly Property CalendarDateColumn() As DataColumn
            Get
                Return Me.m_dcCalendarDate
            End Get
        End Property

        Public ReadOnly Property NameColumn() As DataColumn
            Get
                Return Me.m_dcName
            End Get
        End Property

        Public ReadOnly Property IsPublicHolidayColumn() As DataColumn
            Get
                Return Me.m_dcIsPublicHoliday
            End Get
        End Property

        ''' <summary>
        ''' Counts every row in Rows, including rows marked Deleted that have not yet been accepted.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrCalendar
            Get
                Return CType(Me.Rows(index), clsDrCalendar)
            End Get
        End Property

        Public Event CalendarRowChanging As CalendarRowChangeEventHandler
        Public Event CalendarRowChanged As CalendarRowChangeEventHandler
        Public Event CalendarRowDeleting As CalendarRowChangeEventHandler
        Public Event CalendarRowDeleted As CalendarRowChangeEventHandler

        Public Overloads Sub AddCalendarRow(ByVal row As clsDrCalendar)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' The array order must match the column order created in InitClass: ID, date, name,
        ''' holiday flag.
        ''' </summary>
        Public Overloads Function AddCalendarRow(ByVal CalendarID As Integer, ByVal CalendarDate As Date, ByVal Name As String, ByVal IsPublicHoliday As Boolean) As clsDrCalendar
            Dim rowCalendar As clsDrCalendar = CType(Me.NewRow, clsDrCalendar)
            Dim columnValuesArray() As Object = New Object() {CalendarID, CalendarDate, Name, IsPublicHoliday}
            rowCalendar.ItemArray = columnValuesArray
            Me.Rows.Add(rowCalendar)
            Return rowCalendar
        End Function

        ''' <summary>
        ''' The base Clone copies the column schema into a new instance made by CreateInstance.
        ''' InitVars then points the cached fields at the clone's own columns instead of the source
        ''' table's.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsDtCalendar = CType(MyBase.Clone, clsDtCalendar)
            cln.InitVars()
            Return cln
        End Function

        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtCalendar
        End Function

        ''' <summary>
        ''' Looks up the columns by their field names, so it gives usable references only once
        ''' columns with those names exist.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcCalendarID = Me.Columns(clsDbCalendar.FieldNameCalendarID)
            Me.m_dcCalendarDate = Me.Columns(clsDbCalendar.FieldNameCalendarDate)
            Me.m_dcName = Me.Columns(clsDbCalendar.FieldNameName)
            Me.m_dcIsPublicHoliday = Me.Columns(clsDbCalendar.FieldNameIsPublicHoliday)
        End Sub

        Private Sub InitClass()
            ' Every column disallows DBNull, so a row cannot be added while any value is still
            ' unset.
            Me.m_dcCalendarID = New DataColumn(clsDbCalendar.FieldNameCalendarID, GetType(Integer), Nothing, System.Data.MappingType.Element)
            Me.m_dcCalendarID.AllowDBNull = False
            Me.Columns.Add(Me.m_dcCalendarID)

            Me.m_dcCalendarDate = New DataColumn(clsDbCalendar.FieldNameCalendarDate, GetType(Date), Nothing, System.Data.MappingType.Element)
            Me.m_dcCalendarDate.AllowDBNull = False
            Me.Columns.Add(Me.m_dcCalendarDate)

            Me.m_dcName = New DataColumn(clsDbCalendar.FieldNameName, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcName.AllowDBNull = False
            Me.Columns.Add(Me.m_dcName)

            Me.m_dcIsPublicHoliday = New DataColumn(clsDbCalendar.FieldNameIsPublicHoliday, GetType(Boolean), Nothing, System.Data.MappingType.Element)
            Me.m_dcIsPublicHoliday.AllowDBNull = False
            Me.Columns.Add(Me.m_dcIsPublicHoliday)
        End Sub

        Public Function NewCalendarRow() As clsDrCalendar
            Return CType(Me.NewRow, clsDrCalendar)
        End Function

        ''' <summary>
        ''' NewRow reaches this override, which makes every row created by this table a
        ''' clsDrCalendar.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrCalendar(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDbCalendar.clsDrCalendar)
        End Function

        ''' <summary>
        ''' The base handler runs first. The typed event, read through VB's hidden
        ''' CalendarRowChangedEvent field, is raised only when at least one handler is attached. The
        ''' other three overrides follow the same pattern.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.CalendarRowChangedEvent) Is Nothing) Then
                RaiseEvent CalendarRowChanged(Me, New clsDtCalendarRowChangeEventArgs(CType(e.Row, clsDrCalendar), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.CalendarRowChangingEvent) Is Nothing) Then
                RaiseEvent CalendarRowChanging(Me, New clsDtCalendarRowChangeEventArgs(CType(e.Row, clsDrCalendar), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.CalendarRowDeletedEvent) Is Nothing) Then
                RaiseEvent CalendarRowDeleted(Me, New clsDtCalendarRowChangeEventArgs(CType(e.Row, clsDrCalendar), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.CalendarRowDeletingEvent) Is Nothing) Then
                RaiseEvent CalendarRowDeleting(Me, New clsDtCalendarRowChangeEventArgs(CType(e.Row, clsDrCalendar), e.Action))
            End If
        End Sub

        Public Sub RemoveCalendarRow(ByVal row As clsDrCalendar)
            Me.Rows.Remove(row)
        End Sub

        Public Delegate Sub CalendarRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtCalendarRowChangeEventArgs)

    End Class

    ''' <summary>
    ''' The properties read and write the parent table's cached columns, and they cast on read.
    ''' Reading a property of a new row before it has been set returns DBNull, which fails the cast.
    ''' </summary>
    Friend Class clsDrCalendar
        Inherits System.Data.DataRow
        Private m_dtCalendar As clsDtCalendar

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' Caches the owning table at construction, so the properties use that table's column
            ' objects for the row's whole life.
            Me.m_dtCalendar = CType(Me.Table, clsDtCalendar)
        End Sub

        Public Property CalendarID() As Integer
            Get
                Return CType(Me(Me.m_dtCalendar.CalendarIDColumn), Integer)
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dtCalendar.CalendarIDColumn) = value
            End Set
        End Property

        Public Property CalendarDate() As Date
            Get
                Return CType(Me(Me.m_dtCalendar.CalendarDateColumn), Date)
            End Get
            Set(ByVal value As Date)
                Me(Me.m_dtCalendar.CalendarDateColumn) = value
            End Set
        End Property

        Public Property Name() As String
            Get
                Return CType(Me(Me.m_dtCalendar.NameColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtCalendar.NameColumn) = value
            End Set
        End Property

        Public Property IsPublicHoliday() As Boolean
            Get
                Return CType(Me(Me.m_dtCalendar.IsPublicHolidayColumn), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me(Me.m_dtCalendar.IsPublicHolidayColumn) = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Carries the affected row and the DataRowAction into the typed change and delete events. Both
    ''' values are fixed at construction.
    ''' </summary>
    Friend Class clsDtCalendarRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsDrCalendar
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsDrCalendar, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrCalendar
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property

    End Class

#End Region

End Class
