' Deletes rows from the DiscountReason SQL Server table, filters rows already loaded in memory,
' and defines the typed DataTable, DataRow and event-args types that hold those rows. The Param...
' factories produce named, typed SqlParameter objects whose names, minus the leading '@', double
' as column names. The parameter-array Delete overloads turn those names into a parameterised
' WHERE clause, while the two Lookup functions turn their values into a DataTable.Select filter
' string. Every Delete and Lookup method wraps failures in an ApplicationException carrying the
' inner error, except thread aborts, which pass through unchanged. The typed table builds its
' three non-null columns once and rebinds its column fields by name after cloning or
' deserialisation, and the row type reads values through those fields.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbDiscountReason

#Region "Deletion"

    ''' <summary>
    ''' Deletes the row whose key equals the given ID on the connection, outside any transaction.
    ''' The connection must already be open. An ID with no row deletes nothing and raises no error,
    ''' since the affected-row count is not checked.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, _
                ByVal lngfldDiscountResonID As Long)

        Try

            Dim strSQL As String = "DELETE FROM [DiscountReason] WHERE [fldDiscountResonID] = @fldDiscountResonID"

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldDiscountResonID", lngfldDiscountResonID)
                scCommand.ExecuteNonQuery()
            End Using

        Catch excThreadAbort As System.Threading.ThreadAbortException
            ' Thread aborts are rethrown as they are rather than wrapped like the other errors
            ' below.
            Throw
        Catch excError As Exception
            ' Any other failure, from SQL or the connection, is wrapped with the table name, and
            ' the original is kept as the inner exception.
            Throw New ApplicationException("clsDbDiscountReason.Delete: Error deleting data from table ""DiscountReason"": " & _
                 excError.Message, excError)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes every row matching all the given parameters, combined with AND. With no parameters
    ''' no WHERE clause is added, so the statement removes every row in the table.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strSQL As String
            Dim colParamWhere As New List(Of String)
            strSQL = "DELETE FROM [DiscountReason]"
            For Each spParam As SqlParameter In aspParams
                ' Each name must start with '@' because the text after it is taken as the column
                ' name.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' For the name "@fldDiscountResonActive" this adds "[fldDiscountResonActive] =
                ' @fldDiscountResonActive". Trim also strips any trailing '@'.
                colParamWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
            Next
            If colParamWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(colParamWhere.ToArray, " AND ")
            End If
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' The caller's own parameter objects are added, so values travel as parameters
                ' rather than inside the SQL text. An SqlParameter already held by another
                ' command's collection cannot be added again, so fresh ones are needed per call.
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using

        Catch excThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbDiscountReason.Delete: Error deleting data from table ""DiscountReason"": " & _
                 excError.Message, excError)
        End Try

    End Sub

    ''' <summary>
    ''' Same as the ID overload but runs inside the given transaction, which must belong to the same
    ''' connection. Commit or rollback is left to the caller.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, _
                ByVal stTransaction As SqlTransaction, _
                ByVal lngfldDiscountResonID As Long)

        Try

            Dim strSQL As String = "DELETE FROM [DiscountReason] WHERE [fldDiscountResonID] = @fldDiscountResonID"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldDiscountResonID", lngfldDiscountResonID)
                scCommand.ExecuteNonQuery()
            End Using

        Catch excThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbDiscountReason.Delete: Error deleting data from table ""DiscountReason"": " & _
                 excError.Message, excError)
        End Try

    End Sub

    ''' <summary>
    ''' Transactional form of the parameter-array Delete. An empty array likewise deletes every row,
    ''' within the caller's transaction.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strSQL As String
            Dim colParamWhere As New List(Of String)
            strSQL = "DELETE FROM [DiscountReason]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                colParamWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
            Next
            If colParamWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(colParamWhere.ToArray, " AND ")
            End If
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using

        Catch excThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbDiscountReason.Delete: Error deleting data from table ""DiscountReason"": " & _
                 excError.Message, excError)
        End Try

    End Sub

#End Region

#Region "LookupDataRow..."

    ''' <summary>
    ''' Searches rows already loaded in dtTable without touching the database, and returns the first
    ''' row matching every parameter, or Nothing when none match. Values are formatted into a
    ''' DataTable.Select expression, so only string, Boolean, DateTime, numeric and Guid values are
    ''' accepted.
    ''' </summary>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtDiscountReason, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDrDiscountReason

        ' Build parameterised search string
        Dim colParamWhere As New List(Of String)
        Try
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Strings are quoted with embedded quotes doubled, so "O'Neil" becomes
                ' fldDiscountResonDescription = 'O''Neil'.
                If TypeOf spParam.Value Is String Then
                    colParamWhere.Add(spParam.ParameterName.Substring(1) & " = '" & _
                        CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    ' Concatenation renders the Boolean as True or False, which the filter syntax
                    ' reads as a Boolean literal.
                    colParamWhere.Add(spParam.ParameterName.Substring(1) & " = " & CBool(spParam.Value))
                ElseIf TypeOf spParam.Value Is DateTime Then
                    ' Dates use the filter syntax's #...# literal in invariant month/day order
                    ' with seven fractional digits. The match is therefore exact to the tick and
                    ' independent of the current culture.
                    colParamWhere.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, _
                        spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    ' Numbers are formatted with the invariant culture so a decimal point, not a
                    ' comma, reaches the filter. Numeric-looking strings were already caught by
                    ' the String branch above.
                    colParamWhere.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, _
                        spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is System.Guid Then
                    ' Guids are compared as quoted text in their default hyphenated form.
                    colParamWhere.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
                Else
                    ' Any other value, such as DBNull, is rejected here. A Nothing value fails at
                    ' its GetType call and ends up wrapped by the catch below.
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next

            ' With no parameters the filter is empty and Select returns all rows, so the first
            ' loaded row comes back.
            Dim drFound() As clsDrDiscountReason = _
                DirectCast(dtTable.Select(String.Join(" AND ", colParamWhere.ToArray)), clsDrDiscountReason())
            If drFound Is Nothing OrElse drFound.Length = 0 Then Return Nothing
            Return drFound(0)
        Catch excThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbDiscountReason.LookupDataRowFromTable: Error filtering data in table ""DiscountReason"": " & excError.Message, excError)
        End Try
    End Function

    ''' <summary>
    ''' Uses the same filter construction as LookupDataRowFromTable, but copies every matching row
    ''' into a new, separate table and returns it. With no match the result is an empty table rather
    ''' than Nothing.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtDiscountReason, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDtDiscountReason

        Dim colParamWhere As New List(Of String)
        Try
            ' A fresh typed table supplies the same three columns for ImportRow to fill.
            Dim dtNew As New clsDtDiscountReason
            ' The value-type rules are identical to LookupDataRowFromTable, and the two loops have
            ' to stay in step if either changes.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    colParamWhere.Add(spParam.ParameterName.Substring(1) & " = '" & _
                        CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    colParamWhere.Add(spParam.ParameterName.Substring(1) & " = " & _
                        CBool(spParam.Value))
                ElseIf TypeOf spParam.Value Is DateTime Then
                    colParamWhere.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, _
                        spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    colParamWhere.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, _
                        spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is System.Guid Then
                    colParamWhere.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next

            Dim drFound() As clsDrDiscountReason = _
                DirectCast(dtTable.Select(String.Join(" AND ", colParamWhere.ToArray)), clsDrDiscountReason())
            If Not drFound Is Nothing Then
                For Each drRow As clsDrDiscountReason In drFound
                    ' ImportRow copies values and row state, so the source table is left unchanged
                    ' and edits to the copy do not reach it.
                    dtNew.ImportRow(drRow)
                Next
            End If
            Return dtNew
        Catch excThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbDiscountReason.LookupDataTableFromTable: Error filtering data in table ""DiscountReason"": " & excError.Message, excError)
        End Try
    End Function
#End Region

#Region "Parameter query functions"

    ''' <summary>
    ''' Builds the BigInt key parameter. Its name becomes the column name in the Delete and Lookup
    ''' methods, so it must match that column exactly.
    ''' </summary>
    Friend Shared Function ParamfldDiscountResonID(ByVal lngfldDiscountResonID As Long) As SqlParameter
        Dim spParam As New SqlParameter
        spParam.ParameterName = "@fldDiscountResonID"
        spParam.SqlDbType = SqlDbType.BigInt
        spParam.Value = lngfldDiscountResonID
        Return spParam
    End Function

    ''' <summary>
    ''' Exact-match description parameter typed VarChar. The Delete and Lookup methods compare it
    ''' with '='.
    ''' </summary>
    Friend Shared Function ParamfldDiscountResonDescription(ByVal strfldDiscountResonDescription As String) As SqlParameter
        Dim spParam As New SqlParameter
        spParam.ParameterName = "@fldDiscountResonDescription"
        spParam.SqlDbType = SqlDbType.VarChar
        spParam.Value = strfldDiscountResonDescription
        Return spParam
    End Function
    ''' <summary>
    ''' Shares the exact-match parameter's name and column, differing only in its wrapped value.
    ''' </summary>
    Friend Shared Function LikeParamfldDiscountResonDescription(ByVal strfldDiscountResonDescription As String) As SqlParameter
        Dim spParam As New SqlParameter
        spParam.ParameterName = "@fldDiscountResonDescription"
        spParam.SqlDbType = SqlDbType.VarChar
        ' Wraps the text for a substring match and escapes literal percent signs, underscores
        ' and brackets; "50%" becomes "%50[%]%". Passing Nothing throws here.
        spParam.Value = "%" & EscapeLikeWildcards(strfldDiscountResonDescription) & "%"
        Return spParam
    End Function

    ''' <summary>
    ''' Bit parameter for the active flag. The Lookup methods see its Boolean value and filter on
    ''' True or False.
    ''' </summary>
    Friend Shared Function ParamfldDiscountResonActive(ByVal blnfldDiscountResonActive As Boolean) As SqlParameter
        Dim spParam As New SqlParameter
        spParam.ParameterName = "@fldDiscountResonActive"
        spParam.SqlDbType = SqlDbType.Bit
        spParam.Value = blnfldDiscountResonActive
        Return spParam
    End Function

#End Region

#Region "Class DiscountReason DataTable"

    ''' <summary>
    ''' Typed in-memory table with ID, description and active columns, all non-nullable. It creates
    ''' clsDrDiscountReason rows and raises typed row events.
    ''' </summary>
    Friend Class clsDtDiscountReason
        Inherits TypedTableBase(Of clsDrDiscountReason)

        ''' <summary>
        ''' These fields are set either by InitClass, which creates the columns, or by InitVars,
        ''' which finds existing ones by name. The row properties read through them.
        ''' </summary>
        Private m_dcfldDiscountResonID As DataColumn
        Private m_dcfldDiscountResonDescription As DataColumn
        Private m_dcfldDiscountResonActive As DataColumn

        ''' <summary>
        ''' Creates the three columns between BeginInit and EndInit so the schema is applied as one
        ''' initialisation.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.TableName = "DiscountReason"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies naming and settings from another table without creating any columns. Settings are
        ''' copied only where they differ from the source table's DataSet, so that table must belong
        ''' to a DataSet or those reads fail.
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
        ''' The base constructor restores the columns from serialised data, and InitVars then points
        ''' the column fields at them.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        Public ReadOnly Property fldDiscountResonIDColumn() As DataColumn
            Get
                Return Me.m_dcfldDiscountResonID
            End Get
        End Property

        Public ReadOnly Property fldDiscountResonDescriptionColumn() As DataColumn
            Get
                Return Me.m_dcfldDiscountResonDescription
            End Get
        End Property

        Public ReadOnly Property fldDiscountResonActiveColumn() As DataColumn
            Get
                Return Me.m_dcfldDiscountResonActive
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Casts the row at the index. An index outside 0 to Count - 1 throws from the Rows
        ''' collection.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrDiscountReason
            Get
                Return CType(Me.Rows(index), clsDrDiscountReason)
            End Get
        End Property

        ''' <summary>
        ''' Typed counterparts of the base row events, raised from the On... overrides below.
        ''' </summary>
        Public Event DiscountReasonRowChanging As DiscountReasonRowChangeEventHandler
        Public Event DiscountReasonRowChanged As DiscountReasonRowChangeEventHandler
        Public Event DiscountReasonRowDeleting As DiscountReasonRowChangeEventHandler
        Public Event DiscountReasonRowDeleted As DiscountReasonRowChangeEventHandler

        Public Overloads Sub AddDiscountReasonRow(ByVal row As clsDrDiscountReason)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Values are placed by position, so their order must match the column order in InitClass:
        ''' ID, description, active.
        ''' </summary>
        Public Overloads Function AddDiscountReasonRow(ByVal fldDiscountResonID As Long, ByVal fldDiscountResonDescription As String, ByVal fldDiscountResonActive As Boolean) As clsDrDiscountReason
            Dim rowDiscountReasonRow As clsDrDiscountReason = CType(Me.NewRow, clsDrDiscountReason)
            Dim columnValuesArray() As Object = New Object() {fldDiscountResonID, fldDiscountResonDescription, fldDiscountResonActive}
            rowDiscountReasonRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowDiscountReasonRow)
            Return rowDiscountReasonRow
        End Function

        ''' <summary>
        ''' The base clone builds a new instance through CreateInstance and copies the schema.
        ''' InitVars then binds the private column fields to the clone's own columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsDtDiscountReason = CType(MyBase.Clone, clsDtDiscountReason)
            cln.InitVars()
            Return cln
        End Function

        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtDiscountReason
        End Function

        ''' <summary>
        ''' Looks up existing columns by the same FieldName constants InitClass uses. A name not
        ''' found leaves its field Nothing.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcfldDiscountResonID = MyBase.Columns(FieldNamefldDiscountResonID)
            Me.m_dcfldDiscountResonDescription = MyBase.Columns(FieldNamefldDiscountResonDescription)
            Me.m_dcfldDiscountResonActive = MyBase.Columns(FieldNamefldDiscountResonActive)
        End Sub

        Private Sub InitClass()
            Me.m_dcfldDiscountResonID = New DataColumn(FieldNamefldDiscountResonID, GetType(Long), Nothing, System.Data.MappingType.Element)
            ' Nulls are refused on every column, so a new row needs all three values set before it
            ' can be added.
            Me.m_dcfldDiscountResonID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldDiscountResonID)
            Me.m_dcfldDiscountResonDescription = New DataColumn(FieldNamefldDiscountResonDescription, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldDiscountResonDescription.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldDiscountResonDescription)
            Me.m_dcfldDiscountResonActive = New DataColumn(FieldNamefldDiscountResonActive, GetType(Boolean), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldDiscountResonActive.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldDiscountResonActive)
        End Sub

        ''' <summary>
        ''' The cast succeeds because NewRowFromBuilder below makes NewRow produce the typed row.
        ''' </summary>
        Public Function NewDiscountReasonRow() As clsDrDiscountReason
            Return CType(Me.NewRow, clsDrDiscountReason)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrDiscountReason(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrDiscountReason)
        End Function

        ''' <summary>
        ''' Base handlers run first. The typed event is raised only when a handler is attached,
        ''' checked through the event's backing field.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.DiscountReasonRowChangedEvent) Is Nothing) Then
                RaiseEvent DiscountReasonRowChanged(Me, New clsDtDiscountReasonRowChangeEventArgs(CType(e.Row, clsDrDiscountReason), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.DiscountReasonRowChangingEvent) Is Nothing) Then
                RaiseEvent DiscountReasonRowChanging(Me, New clsDtDiscountReasonRowChangeEventArgs(CType(e.Row, clsDrDiscountReason), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.DiscountReasonRowDeletedEvent) Is Nothing) Then
                RaiseEvent DiscountReasonRowDeleted(Me, New clsDtDiscountReasonRowChangeEventArgs(CType(e.Row, clsDrDiscountReason), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.DiscountReasonRowDeletingEvent) Is Nothing) Then
                RaiseEvent DiscountReasonRowDeleting(Me, New clsDtDiscountReasonRowChangeEventArgs(CType(e.Row, clsDrDiscountReason), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Removes the row from the table outright rather than marking it deleted.
        ''' </summary>
        Public Sub RemoveDiscountReasonRow(ByVal row As clsDrDiscountReason)
            Me.Rows.Remove(row)
        End Sub

        Public Delegate Sub DiscountReasonRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtDiscountReasonRowChangeEventArgs)

    End Class

#End Region

#Region "Class DiscountReason DataRow"

    ''' <summary>
    ''' Typed row whose properties read and write through the owning table's column fields.
    ''' </summary>
    Friend Class clsDrDiscountReason
        Inherits DataRow

        Private m_dtDiscountReason As clsDtDiscountReason
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' Caches the owning table in its typed form for the property accessors below.
            Me.m_dtDiscountReason = DirectCast(Me.Table, clsDtDiscountReason)
        End Sub

        Public Property fldDiscountResonID() As Long
            Get
                ' A fresh row whose ID was never set holds DBNull, and CLng then throws an
                ' InvalidCastException.
                Return CLng(Me.Item(Me.m_dtDiscountReason.fldDiscountResonIDColumn))
            End Get
            Set(ByVal Value As Long)
                Me.Item(Me.m_dtDiscountReason.fldDiscountResonIDColumn) = Value
            End Set
        End Property

        Public Property fldDiscountResonDescription() As String
            Get
                Return CStr(Me.Item(Me.m_dtDiscountReason.fldDiscountResonDescriptionColumn))
            End Get
            Set(ByVal Value As String)
                Me.Item(Me.m_dtDiscountReason.fldDiscountResonDescriptionColumn) = Value
            End Set
        End Property

        Public Property fldDiscountResonActive() As Boolean
            Get
                Return CBool(Me.Item(Me.m_dtDiscountReason.fldDiscountResonActiveColumn))
            End Get
            Set(ByVal Value As Boolean)
                Me.Item(Me.m_dtDiscountReason.fldDiscountResonActiveColumn) = Value
            End Set
        End Property

    End Class

#End Region

#Region "Class DiscountReason RowChangeEvent"

    ''' <summary>
    ''' Carries the affected row and the action for the typed row events.
    ''' </summary>
    Friend Class clsDtDiscountReasonRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsDrDiscountReason
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsDrDiscountReason, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrDiscountReason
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
