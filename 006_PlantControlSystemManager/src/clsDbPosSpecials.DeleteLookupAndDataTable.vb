' Deletes rows from the PosSpecials SQL table, filters rows already loaded in memory, and defines
' the typed DataTable that holds those rows. Delete has six overloads. Each works either by
' special ID or by a set of SqlParameters, and each either opens its own connection, uses a
' caller's open connection, or uses a caller's connection and transaction. The parameter-based
' Delete and both Lookup functions treat each parameter name, minus its leading @, as a column
' name, and the Param functions supply parameters named that way. In the Delete and Lookup
' methods, any failure other than a thread abort is rethrown as an ApplicationException that names
' the method and the table and keeps the original as inner exception.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient
Imports System.Runtime.Serialization

Partial Friend NotInheritable Class clsDbPosSpecials

#Region "Public Shared Functions and Subroutines"
#Region "Delete"
    ''' <summary>
    ''' Opens and closes its own connection, so the delete runs outside any caller transaction. It
    ''' removes every row whose SpecialID equals the given Guid; a Guid with no matching row deletes
    ''' nothing and raises no error.
    ''' </summary>
    Friend Shared Sub Delete(ByVal guidSpecialID As Guid)
        Try
            Dim strSQLCmd As String = _
                "DELETE FROM [PosSpecials] WHERE [SpecialID] = @SpecialID"

            Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(strSQLCmd, sqlConnection)
                    ' CommandTimeout is in seconds. A delete running longer than 30 seconds fails
                    ' and is wrapped by the Catch below.
                    sqlCommand.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the Guid, so the value is sent as a
                    ' uniqueidentifier.
                    sqlCommand.Parameters.AddWithValue("@SpecialID", guidSpecialID)
                    sqlCommand.ExecuteNonQuery()
                End Using
                sqlConnection.Close()
            End Using

        Catch ThreadEx As System.Threading.ThreadAbortException
            ' A thread abort is rethrown as it is, so it is not wrapped into an
            ' ApplicationException like other errors.
            Throw

        Catch ex As Exception
            ' The message is prefixed with the method and table names, and the original exception
            ' is kept as InnerException, so callers can still inspect the underlying SqlException.
            Throw New ApplicationException( _
                "clsDbPosSpecials.Delete: " & _
                "Error deleting data from table ""PosSpecials"": " & _
                ex.Message, _
                ex)

        End Try

    End Sub

    ''' <summary>
    ''' Builds the WHERE clause from the parameters themselves: each name minus its @ becomes a
    ''' bracketed column, and the conditions are joined with AND. With no parameters the WHERE
    ''' clause is left off, and every row in PosSpecials is deleted.
    ''' </summary>
    Friend Shared Sub Delete(ParamArray aspParams() As SqlParameter)
        Try
            Dim asColumnNames As New System.Collections.Generic.List(Of String)
            Dim strSQLCmd As String
            Dim spParameter As SqlParameter

            strSQLCmd = "DELETE FROM [PosSpecials]"

            Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()

                For Each spParameter In aspParams
                    ' The name check runs before anything is executed, so one bad name stops the
                    ' whole delete. The error thrown here is then wrapped again by the outer
                    ' Catch.
                    If Not spParameter.ParameterName.StartsWith("@") Then
                        Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                    End If
                    ' Trim strips every @ at either end of the name, so @SpecialName yields
                    ' [SpecialName] = @SpecialName. Only names enter the SQL text; values travel
                    ' as parameters.
                    asColumnNames.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
                Next spParameter
                ' For example, @SpecialName and @SpecialEnabled give DELETE FROM [PosSpecials]
                ' WHERE [SpecialName] = @SpecialName AND [SpecialEnabled] = @SpecialEnabled.
                If asColumnNames.Count > 0 Then strSQLCmd &= " WHERE " & Join(asColumnNames.ToArray, " AND ")

                Using sqlCommand As New SqlCommand(strSQLCmd, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    ' AddRange attaches the caller's SqlParameter objects themselves, not copies.
                    ' The Param functions below create a new parameter on each call.
                    sqlCommand.Parameters.AddRange(aspParams)
                    sqlCommand.ExecuteNonQuery()
                End Using
                sqlConnection.Close()
            End Using

        Catch ThreadEx As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPosSpecials.Delete: " & _
                "Error deleting data from table ""PosSpecials"": " & _
                ex.Message, _
                ex)

        End Try

    End Sub

    ''' <summary>
    ''' Uses the caller's connection, which must already be open. It is neither opened nor closed
    ''' here, so the caller owns its lifetime.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal guidSpecialID As Guid)
        Try
            Dim strSQLCmd As String = _
                "DELETE FROM [PosSpecials] WHERE [SpecialID] = @SpecialID"

            Using sqlCommand As New SqlCommand(strSQLCmd, scConnection)
                sqlCommand.CommandTimeout = 30
                sqlCommand.Parameters.AddWithValue("@SpecialID", guidSpecialID)
                sqlCommand.ExecuteNonQuery()
            End Using

        Catch ThreadEx As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPosSpecials.Delete: " & _
                "Error deleting data from table ""PosSpecials"": " & _
                ex.Message, _
                ex)

        End Try

    End Sub

    ''' <summary>
    ''' Builds the WHERE clause the same way as the self-connecting parameter overload. It runs on
    ''' the caller's already open connection, which stays open afterwards.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ParamArray aspParams() As SqlParameter)
        Try
            Dim asColumnNames As New System.Collections.Generic.List(Of String)
            Dim strSQLCmd As String
            Dim spParameter As SqlParameter

            strSQLCmd = "DELETE FROM [PosSpecials]"

            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                asColumnNames.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
            Next spParameter
            If asColumnNames.Count > 0 Then strSQLCmd &= " WHERE " & Join(asColumnNames.ToArray, " AND ")

            Using sqlCommand As New SqlCommand(strSQLCmd, scConnection)
                sqlCommand.CommandTimeout = 30
                sqlCommand.Parameters.AddRange(aspParams)
                sqlCommand.ExecuteNonQuery()
            End Using

        Catch ThreadEx As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPosSpecials.Delete: " & _
                "Error deleting data from table ""PosSpecials"": " & _
                ex.Message, _
                ex)

        End Try

    End Sub

    ''' <summary>
    ''' Runs the delete inside the caller's transaction, so the removal only becomes permanent when
    ''' the caller commits and is undone if the caller rolls back.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidSpecialID As Guid)
        Try
            Dim strSQLCmd As String = _
                "DELETE FROM [PosSpecials] WHERE [SpecialID] = @SpecialID"

            ' The transaction must be handed to the command because SqlCommand refuses to execute
            ' on a connection that has a pending local transaction the command is not enlisted in.
            Using sqlCommand As New SqlCommand(strSQLCmd, scConnection, stTransaction)
                sqlCommand.CommandTimeout = 30
                sqlCommand.Parameters.AddWithValue("@SpecialID", guidSpecialID)
                sqlCommand.ExecuteNonQuery()
            End Using

        Catch ThreadEx As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPosSpecials.Delete: " & _
                "Error deleting data from table ""PosSpecials"": " & _
                ex.Message, _
                ex)

        End Try

    End Sub

    ''' <summary>
    ''' Transaction form of the parameter-based delete. An empty parameter list deletes every row
    ''' within the caller's transaction.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim asColumnNames As New System.Collections.Generic.List(Of String)
            Dim strSQLCmd As String
            Dim spParameter As SqlParameter

            strSQLCmd = "DELETE FROM [PosSpecials]"

            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                asColumnNames.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
            Next spParameter
            If asColumnNames.Count > 0 Then strSQLCmd &= " WHERE " & Join(asColumnNames.ToArray, " AND ")

            Using sqlCommand As New SqlCommand(strSQLCmd, scConnection, stTransaction)
                sqlCommand.CommandTimeout = 30
                sqlCommand.Parameters.AddRange(aspParams)
                sqlCommand.ExecuteNonQuery()
            End Using

        Catch ThreadEx As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPosSpecials.Delete: " & _
                "Error deleting data from table ""PosSpecials"": " & _
                ex.Message, _
                ex)

        End Try

    End Sub
#End Region

#Region "Lookup Data Row"
    ''' <summary>
    ''' Filters rows already in memory with DataTable.Select, without touching the database, and
    ''' returns the first match or Nothing. Each parameter becomes one clause of a filter
    ''' expression, formatted according to the runtime type of its Value. With no parameters the
    ''' filter is empty, Select returns all rows, and the table's first row comes back.
    ''' </summary>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtPosSpecials, ByVal ParamArray aspParams() As SqlParameter) As clsDrPosSpecials
        Dim asFilters As New System.Collections.Generic.List(Of String)

        Try
            Dim aryResult() As clsDrPosSpecials

            For Each spParameter As SqlParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                ' String is tested first, so a numeric-looking string such as "12" stays quoted
                ' text. Single quotes are doubled, so O'Neil becomes 'O''Neil' and cannot end the
                ' literal early.
                If TypeOf spParameter.Value Is String Then
                    asFilters.Add(spParameter.ParameterName.Substring(1) & " = '" & _
                        CStr(spParameter.Value).Replace("'", "''") & "'")
                    Continue For
                End If
                If TypeOf spParameter.Value Is Boolean Then
                    ' CStr of a Boolean gives True or False, which the filter syntax reads as a
                    ' Boolean literal.
                    asFilters.Add(spParameter.ParameterName.Substring(1) & " = " & _
                        CStr(CBool(spParameter.Value)))
                    Continue For
                End If
                If TypeOf spParameter.Value Is Date Then
                    ' Dates are wrapped in # and written with the invariant culture in
                    ' month/day/year order with seven fraction digits. This keeps the filter
                    ' independent of the current culture's date format.
                    asFilters.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, _
                        spParameter.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParameter.Value))
                    Continue For
                End If
                If IsNumeric(spParameter.Value) Then
                    ' Numbers use the invariant culture, so 12.5 is written with a dot even where
                    ' the current culture would write 12,5 and break the expression.
                    asFilters.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, _
                        spParameter.ParameterName.Substring(1) & " = {0}", spParameter.Value))
                    Continue For
                End If
                If TypeOf spParameter.Value Is Guid Then
                    ' A Guid is written as its standard hyphenated text inside quotes.
                    asFilters.Add(spParameter.ParameterName.Substring(1) & " = '" & spParameter.Value.ToString() & "'")
                    Continue For
                End If
                ' Any other value type, such as a byte array, cannot be expressed in the filter
                ' and aborts the whole lookup.
                Throw New System.ApplicationException("Cannot select by data type '" & spParameter.Value.GetType.ToString() & "' on field [" & spParameter.ParameterName.Substring(1) & "]")
            Next spParameter

            ' Clauses are joined with AND, for example SpecialName = 'A' AND SpecialEnabled =
            ' True. The cast to the typed array works because GetRowType makes Select build a
            ' clsDrPosSpecials array.
            aryResult = CType(dtTable.Select(String.Join(" AND ", asFilters.ToArray)), clsDrPosSpecials())
            ' No match yields Nothing rather than an exception. When several rows match, only the
            ' first in Select's order is returned.
            If (aryResult Is Nothing) OrElse (aryResult.Length = 0) Then Return Nothing
            Return aryResult(0)

        Catch ThreadEx As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPosSpecials.LookupDataRowFromTable: " & _
                "Error filtering data in table ""PosSpecials"": " & _
                ex.Message, _
                ex)

        End Try

    End Function
#End Region

#Region "Lookup Data Row"
    ''' <summary>
    ''' Builds the filter the same way as LookupDataRowFromTable, but copies every matching row into
    ''' a new clsDtPosSpecials, so the result can be changed without affecting dtTable. No match
    ''' gives an empty table, never Nothing.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtPosSpecials, ByVal ParamArray aspParams() As SqlParameter) As clsDtPosSpecials
        Dim asFilters As New System.Collections.Generic.List(Of String)

        Try
            Dim dtResult As New clsDtPosSpecials
            Dim aryResult() As clsDrPosSpecials

            For Each spParameter As SqlParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                If TypeOf spParameter.Value Is String Then
                    asFilters.Add(spParameter.ParameterName.Substring(1) & " = '" & _
                        CStr(spParameter.Value).Replace("'", "''") & "'")
                    Continue For
                End If
                If TypeOf spParameter.Value Is Boolean Then
                    asFilters.Add(spParameter.ParameterName.Substring(1) & " = " & _
                        CStr(CBool(spParameter.Value)))
                    Continue For
                End If
                If TypeOf spParameter.Value Is Date Then
                    asFilters.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, _
                        spParameter.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", _
                        spParameter.Value))
                    Continue For
                End If
                If IsNumeric(spParameter.Value) Then
                    asFilters.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, _
                        spParameter.ParameterName.Substring(1) & " = {0}", _
                        spParameter.Value))
                    Continue For
                End If
                If TypeOf spParameter.Value Is Guid Then
                    asFilters.Add(spParameter.ParameterName.Substring(1) & " = '" & spParameter.Value.ToString() & "'")
                    Continue For
                End If
                Throw New System.ApplicationException("Cannot select by data type '" & spParameter.Value.GetType.ToString() & "' on field [" & spParameter.ParameterName.Substring(1) & "]")
            Next spParameter

            aryResult = CType(dtTable.Select(String.Join(" AND ", asFilters.ToArray)), clsDrPosSpecials())
            If aryResult IsNot Nothing Then
                For Each drRow As clsDrPosSpecials In aryResult
                    ' ImportRow copies the values and the row state into dtResult, and the source
                    ' row stays in dtTable.
                    dtResult.ImportRow(drRow)
                Next drRow
            End If

            Return dtResult

        Catch ThreadEx As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPosSpecials.LookupDataTableFromTable: " & _
                "Error filtering data in table ""PosSpecials"": " & _
                ex.Message, _
                ex)

        End Try

    End Function
#End Region
#End Region

#Region "Create Parameters"
    ''' <summary>
    ''' The name matches the SpecialID column, so the Delete and Lookup methods map this parameter
    ''' to that column. The SQL type is set explicitly rather than inferred.
    ''' </summary>
    Friend Shared Function ParamSpecialID(ByVal guidSpecialID As Guid) As SqlParameter
        Return New SqlParameter With { _
            .ParameterName = "@SpecialID", _
            .SqlDbType = SqlDbType.UniqueIdentifier, _
            .Value = guidSpecialID}
    End Function

    ''' <summary>
    ''' VarChar is sent as non-Unicode text, and SqlClient infers the size from the value.
    ''' </summary>
    Friend Shared Function ParamSpecialName(ByVal strSpecialName As String) As SqlParameter
        Return New SqlParameter With { _
            .ParameterName = "@SpecialName", _
            .SqlDbType = SqlDbType.VarChar, _
            .Value = strSpecialName}
    End Function

    Friend Shared Function LikeParamSpecialName(ByVal strSpecialName As String) As SqlParameter
        Return New SqlParameter With { _
            .ParameterName = "@SpecialName", _
            .SqlDbType = SqlDbType.VarChar, _
            .Value = "%" & EscapeLikeWildcards(strSpecialName) & "%"}
    End Function

    ''' <summary>
    ''' Sent as SQL money, which holds four decimal places.
    ''' </summary>
    Friend Shared Function ParamSpecialTotal(ByVal decSpecialTotal As Decimal) As SqlParameter
        Return New SqlParameter With { _
            .ParameterName = "@SpecialTotal", _
            .SqlDbType = SqlDbType.Money, _
            .Value = decSpecialTotal}
    End Function

    ''' <summary>
    ''' Bit carries the Boolean as 1 or 0.
    ''' </summary>
    Friend Shared Function ParamSpecialEnabled(ByVal blnSpecialEnabled As Boolean) As SqlParameter
        Return New SqlParameter With { _
            .ParameterName = "@SpecialEnabled", _
            .SqlDbType = SqlDbType.Bit, _
            .Value = blnSpecialEnabled}
    End Function
#End Region

#Region "Data Table"
    Partial Friend Class clsDtPosSpecials
        Inherits TypedTableBase(Of clsDrPosSpecials)

        ''' <summary>
        ''' InitClass fills these column references for a new table, and InitVars fills them after
        ''' deserialization or cloning. The Column properties only return these fields.
        ''' </summary>
        Private m_dcSpecialID As DataColumn
        Private m_dcSpecialName As DataColumn
        Private m_dcSpecialTotal As DataColumn
        Private m_dcSpecialEnabled As DataColumn

        ''' <summary>
        ''' Typed counterparts of the DataTable row events. The Changing and Changed events are
        ''' raised from the OnRowChanging and OnRowChanged overrides below, with the row already
        ''' cast to clsDrPosSpecials.
        ''' </summary>
        Public Event PosSpecialsRowChanging As PosSpecialsRowChangeEventHandler
        Public Event PosSpecialsRowChanged As PosSpecialsRowChangeEventHandler
        Public Event PosSpecialsRowDeleting As PosSpecialsRowChangeEventHandler
        Public Event PosSpecialsRowDeleted As PosSpecialsRowChangeEventHandler

        ''' <summary>
        ''' BeginInit and EndInit bracket the column setup, keeping the table in initialization mode
        ''' while InitClass adds its four columns.
        ''' </summary>
        Public Sub New()
            Me.TableName = "PosSpecials"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies only table-level settings from the given table, not columns or rows, and reads
        ''' table.DataSet, so that table must belong to a DataSet. CaseSensitive, Locale and
        ''' Namespace are set only where they differ from the DataSet's values.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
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
        ''' points the column fields at them by name.
        ''' </summary>
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        Public ReadOnly Property SpecialIDColumn() As DataColumn
            Get
                Return m_dcSpecialID
            End Get
        End Property

        Public ReadOnly Property SpecialNameColumn() As DataColumn
            Get
                Return m_dcSpecialName
            End Get
        End Property

        Public ReadOnly Property SpecialTotalColumn() As DataColumn
            Get
                Return m_dcSpecialTotal
            End Get
        End Property

        Public ReadOnly Property SpecialEnabledColumn() As DataColumn
            Get
                Return m_dcSpecialEnabled
            End Get
        End Property

        ''' <summary>
        ''' Reads Rows.Count, so rows marked deleted but not yet accepted are included in the count.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' An index outside 0 to Count - 1 throws from the Rows collection.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrPosSpecials
            Get
                Return CType(Me.Rows(index), clsDrPosSpecials)
            End Get
        End Property

        Public Overloads Sub AddPosSpecialsRow(ByVal row As clsDrPosSpecials)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' The array must follow the column order used in InitClass: ID, name, total, enabled.
        ''' Reordering the columns there requires reordering this array.
        ''' </summary>
        Public Overloads Function AddPosSpecialsRow(ByVal SpecialID As Guid, ByVal SpecialName As String, ByVal SpecialTotal As Decimal, ByVal SpecialEnabled As Boolean) As clsDrPosSpecials
            Dim drNewRow As clsDrPosSpecials = CType(Me.NewRow, clsDrPosSpecials)
            Dim aobjColumnValues() As Object = New Object() {SpecialID, SpecialName, SpecialTotal, SpecialEnabled}
            ' Setting ItemArray converts and checks each value against its column's type before
            ' the row is added.
            drNewRow.ItemArray = aobjColumnValues
            Me.Rows.Add(drNewRow)
            Return drNewRow
        End Function

        ''' <summary>
        ''' MyBase.Clone builds the copy through CreateInstance and copies the schema. InitVars then
        ''' rebinds the column fields to the clone's own columns, so the Column properties do not
        ''' return columns belonging to the source table.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim dtClone As clsDtPosSpecials = CType(MyBase.Clone, clsDtPosSpecials)
            dtClone.InitVars()
            Return dtClone
        End Function

        ''' <summary>
        ''' Lets the base DataTable create instances of this typed class, for example during Clone.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtPosSpecials()
        End Function

        ''' <summary>
        ''' Finds the columns by their FieldName names. If a column with that name is absent, the
        ''' indexer returns Nothing and the matching field stays Nothing.
        ''' </summary>
        Friend Sub InitVars()
            m_dcSpecialID = Me.Columns(FieldNameSpecialID)
            m_dcSpecialName = Me.Columns(FieldNameSpecialName)
            m_dcSpecialTotal = Me.Columns(FieldNameSpecialTotal)
            m_dcSpecialEnabled = Me.Columns(FieldNameSpecialEnabled)
        End Sub

        ''' <summary>
        ''' All four columns disallow DBNull, so a row added without a value in each of them is
        ''' rejected.
        ''' </summary>
        Private Sub InitClass()
            m_dcSpecialID = New DataColumn(FieldNameSpecialID, GetType(Guid), Nothing, MappingType.Element)
            m_dcSpecialID.AllowDBNull = False
            Me.Columns.Add(m_dcSpecialID)
            m_dcSpecialName = New DataColumn(FieldNameSpecialName, GetType(String), Nothing, MappingType.Element)
            m_dcSpecialName.AllowDBNull = False
            Me.Columns.Add(m_dcSpecialName)
            m_dcSpecialTotal = New DataColumn(FieldNameSpecialTotal, GetType(Decimal), Nothing, MappingType.Element)
            m_dcSpecialTotal.AllowDBNull = False
            Me.Columns.Add(m_dcSpecialTotal)
            m_dcSpecialEnabled = New DataColumn(FieldNameSpecialEnabled, GetType(Boolean), Nothing, MappingType.Element)
            m_dcSpecialEnabled.AllowDBNull = False
            Me.Columns.Add(m_dcSpecialEnabled)
        End Sub

        Public Function NewPosSpecialsRow() As clsDrPosSpecials
            Return CType(Me.NewRow, clsDrPosSpecials)
        End Function

        ''' <summary>
        ''' Makes NewRow produce clsDrPosSpecials instances, which the CType calls in
        ''' NewPosSpecialsRow and AddPosSpecialsRow rely on.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrPosSpecials(builder)
        End Function

        ''' <summary>
        ''' GetRowType sets the element type of the row arrays the table builds. This lets Select
        ''' results be cast to clsDrPosSpecials() in the Lookup functions.
        ''' </summary>
        Protected Overrides Function GetRowType() As Type
            Return GetType(clsDrPosSpecials)
        End Function

        ''' <summary>
        ''' The base handler runs first, so plain RowChanged subscribers are notified before the
        ''' typed PosSpecialsRowChanged event.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent PosSpecialsRowChanged(Me, New clsDtPosSpecialsRowChangeEventArgs(CType(e.Row, clsDrPosSpecials), e.Action))
        End Sub

        ''' <summary>
        ''' Raised before the change is applied. An exception thrown by a handler of either the base
        ''' or the typed event cancels the change.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent PosSpecialsRowChanging(Me, New clsDtPosSpecialsRowChangeEventArgs(CType(e.Row, clsDrPosSpecials), e.Action))
        End Sub
    End Class
#End Region

End Class
