' Deletes rows from the TransactionState table and filters already loaded copies of it, alongside
' the strongly typed DataTable, DataRow and event-argument classes those routines use. The Param
' helpers build SqlParameter objects whose names, minus the leading '@', equal column names. The
' Delete overloads turn each such parameter into a "[column] = @column" condition sent to SQL
' Server. The two lookup functions instead render each value as a literal in a DataTable.Select
' filter run against a filled clsDtTransactionState. clsDtTransactionState creates the three
' columns and produces clsDrTransactionState rows, which read and write values through the column
' references the table keeps in private fields. The delete and lookup routines wrap failures,
' except thread aborts, in an ApplicationException naming the routine.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbTransactionState
  ''' <summary>
  ''' Delete a record from the "TransactionState" table.
  ''' </summary>
  ''' <param name="scConnection">Connection to the database.</param>
  ''' <param name="aspParams">Parameter(s) to select the (hopefully) single record to be deleted.</param>
  Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

    ' Building the statement is inside the Try, so a parameter without '@' is reported through the
    ' same wrapped ApplicationException as a database error.
    Try

      Dim strSQL As String
      Dim spParam As SqlParameter
      Dim lsWhere As New List(Of String)

      'start with the basics
      strSQL = "DELETE FROM [TransactionState]"

      'append ONLY key fields to select by

      For Each spParam In aspParams
        ' The parameter name doubles as the SQL placeholder, and the column name is derived from
        ' it by removing the '@'.
        If (spParam.ParameterName.StartsWith("@") = False) Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' Example: ParamfldTransactionStateID(7) gives "[fldTransactionStateID] =
        ' @fldTransactionStateID", while the value 7 travels separately as the bound parameter and
        ' never enters the SQL text. Trim removes '@' from both ends of the name.
        lsWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next

      ' With no parameters no WHERE clause is appended, so the statement removes every row of the
      ' table. Several parameters are joined with AND, so a row must match all of them.
      If (lsWhere.Count > 0) Then
        strSQL &= " WHERE " & Join(lsWhere.ToArray(), " AND ")
      End If

      'execute
      Using scCommand As New SqlCommand(strSQL, scConnection)
        ' CommandTimeout is in seconds; a delete still running after 30 seconds fails with a
        ' timeout, which the catch below wraps.
        scCommand.CommandTimeout = 30

        'add the parameters
        scCommand.Parameters.AddRange(aspParams)

        ' The connection must already be open, because this method never opens it. The
        ' affected-row count is discarded, so deleting nothing is not an error. Each parameter
        ' object is now attached to this command's collection, so pass freshly built parameters on
        ' each call.
        scCommand.ExecuteNonQuery()
      End Using

    Catch eEx As System.Threading.ThreadAbortException
      ' A thread abort is rethrown unchanged rather than wrapped, so callers still see the
      ' ThreadAbortException type.
      Throw
    Catch eEx As Exception
      ' All other failures, including the '@' check above and SQL errors, become an
      ' ApplicationException prefixed with the routine and table name, with the original kept as
      ' InnerException.
      Throw New ApplicationException("clsDbTransactionState.Delete: Error deleting data from table ""TransactionState"": " & eEx.Message, eEx)
    End Try

  End Sub

  ''' <summary>
  ''' Delete a single record from the "TransactionState" table by a unique, single-field key.
  ''' </summary>
  ''' <param name="scConnection">An open database connection.</param>
  ''' <param name="lngfldTransactionStateID">Value of key field used to select the record to delete.</param>
  Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldTransactionStateID As Long)
    ' The key is always bound as a parameter, so the statement text never changes.
    Dim strSQL As String

    Try
      'Delete By Primary Key(s)
      strSQL = "DELETE FROM [TransactionState] WHERE [fldTransactionStateID] = @fldTransactionStateID"

      ' Passing stTransaction enlists the command in the caller's transaction. SqlClient refuses
      ' to run a command without it on a connection with a pending local transaction, so use this
      ' overload inside a transaction.
      Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        scCommand.CommandTimeout = 30
        ' AddWithValue infers the SQL type from the Long argument, which maps to bigint, the same
        ' type ParamfldTransactionStateID sets explicitly.
        scCommand.Parameters.AddWithValue("@fldTransactionStateID", lngfldTransactionStateID)
        scCommand.ExecuteNonQuery()
      End Using
    Catch eEx As System.Threading.ThreadAbortException
      Throw
    Catch eEx As Exception
      Throw New ApplicationException("clsDbTransactionState.Delete: Error deleting data from table ""TransactionState"": " & eEx.Message, eEx)
    End Try
  End Sub

  ''' <summary>
  ''' Delete a record from the "TransactionState" table.
  ''' </summary>
  ''' <param name="scConnection">Connection to the database.</param>
  ''' <param name="aspParams">Parameter(s) to select the (hopefully) single record to be deleted.</param>
  Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

    ' The WHERE building repeats the overload without a transaction; only command construction
    ' differs, so any change to the filter rules must be made in both places.
    Try

      Dim strSQL As String
      Dim spParam As SqlParameter
      Dim lsWhere As New List(Of String)

      'start with the basics
      strSQL = "DELETE FROM [TransactionState]"

      'append ONLY key fields to select by

      For Each spParam In aspParams
        If (spParam.ParameterName.StartsWith("@") = False) Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' Example: ParamfldTransactionStateActive(True) yields "[fldTransactionStateActive] =
        ' @fldTransactionStateActive".
        lsWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next

      If (lsWhere.Count > 0) Then
        strSQL &= " WHERE " & Join(lsWhere.ToArray(), " AND ")
      End If

      'execute
      Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        ' The delete commits or rolls back with the caller's transaction; the caller owns and ends
        ' both the transaction and the connection.
        scCommand.CommandTimeout = 30

        'add the parameters
        scCommand.Parameters.AddRange(aspParams)

        scCommand.ExecuteNonQuery()
      End Using

    Catch eEx As System.Threading.ThreadAbortException
      Throw
    Catch eEx As Exception
      Throw New ApplicationException("clsDbTransactionState.Delete: Error deleting data from table ""TransactionState"": " & eEx.Message, eEx)
    End Try

  End Sub

  ''' <summary>
  ''' Look up a filtered list of items from the "TransactionState" table.
  ''' </summary>
  ''' <param name="dtTable">Populated datatable from where the item's data is to be looked up.</param>
  ''' <param name="aspParams">Parameter(s) to select the item with.</param>
  ''' <returns>The found datarow, or nothing if no match.</returns>
  Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDbTransactionState.clsDtTransactionState, ByVal ParamArray aspParams() As SqlParameter) As clsDbTransactionState.clsDrTransactionState
    ' Unlike Delete, nothing goes to a server here. Each value is written as a literal into a
    ' DataColumn filter expression, so the value's runtime type decides the quoting. Substring(1)
    ' drops only the first character of the name.
    Dim lsWhere As New List(Of String)
    Dim spParam As SqlParameter
    Dim drFound As clsDbTransactionState.clsDrTransactionState
    Dim adrFound() As clsDbTransactionState.clsDrTransactionState

    Try

      'create WHERE by looping parameters
      For Each spParam In aspParams
        If (spParam.ParameterName.StartsWith("@") = False) Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        ' String is tested first so numeric-looking text such as "12" stays quoted instead of
        ' reaching the IsNumeric branch. Single quotes are doubled, so it's becomes 'it''s'.
        If (TypeOf spParam.Value Is String) Then
          lsWhere.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")

        ElseIf (TypeOf spParam.Value Is Boolean) Then
          ' CStr of a Boolean gives "True" or "False", which the filter expression syntax accepts
          ' as Boolean literals.
          lsWhere.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))

        ElseIf (TypeOf spParam.Value Is DateTime) Then
          ' Dates are wrapped in '#' and written month/day/year with seven fractional-second
          ' digits under the invariant culture, so the filter reads the same whatever the current
          ' culture is.
          lsWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))

        ElseIf (IsNumeric(spParam.Value)) Then
          ' Invariant formatting keeps '.' as the decimal separator; for example, 42 renders
          ' "fldTransactionStateID = 42", and 2.5 stays "2.5" even where the current culture
          ' writes a comma.
          lsWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))

        ElseIf (TypeOf spParam.Value Is Guid) Then
          ' Guids are compared as quoted strings in the filter.
          lsWhere.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString() & "'")

        Else
          ' Any other type, DBNull included, lands here. A Nothing value makes GetType fail
          ' instead, and both cases surface through the wrapping catch.
          Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType().ToString() & "' on field [" & spParam.ParameterName.Substring(1) & "]")

        End If
      Next

      'select
      adrFound = DirectCast(dtTable.Select(String.Join(" AND ", lsWhere.ToArray())), clsDbTransactionState.clsDrTransactionState())

      ' Conditions are joined with AND, and an empty filter makes Select return every row. Only
      ' the first row in Select's order is returned; further matches are ignored, and no match
      ' yields Nothing.
      If (adrFound Is Nothing) OrElse (adrFound.Length = 0) Then
        drFound = Nothing
      Else
        drFound = adrFound(0)
      End If

    Catch eEx As System.Threading.ThreadAbortException
      Throw
    Catch eEx As Exception
      Throw New ApplicationException("clsDbTransactionState.LookupDataRowFromTable: Error filtering data in table ""TransactionState"": " & eEx.Message, eEx)
    End Try

    Return drFound

  End Function

  ''' <summary>
  ''' Look up a filtered list of items from the "TransactionState" table.
  ''' </summary>
  ''' <param name="dtTable">Populated datatable from where the item's data is to be looked up.</param>
  ''' <param name="aspParams">Parameter(s) to select the item(s) with.</param>
  ''' <returns>A datatable containing the search results.</returns>
  Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDbTransactionState.clsDtTransactionState, ByVal ParamArray aspParams() As SqlParameter) As clsDbTransactionState.clsDtTransactionState
    ' Uses the same filter building as LookupDataRowFromTable, but copies every match into a new
    ' table instead of returning the first.
    Dim lsWhere As New List(Of String)
    Dim spParam As SqlParameter
    Dim adrFound() As clsDbTransactionState.clsDrTransactionState
    Dim drFound As clsDbTransactionState.clsDrTransactionState
    Dim dtFound As clsDbTransactionState.clsDtTransactionState

    ' The result table is created before filtering, so on success it is never Nothing and holds
    ' zero rows when nothing matches.
    Try

      'create the destination table
      dtFound = New clsDbTransactionState.clsDtTransactionState

      'create WHERE by looping parameters
      For Each spParam In aspParams
        If (spParam.ParameterName.StartsWith("@") = False) Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        ' Keep these branches identical to LookupDataRowFromTable so both functions interpret
        ' parameter values the same way.
        If (TypeOf spParam.Value Is String) Then
          lsWhere.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")

        ElseIf (TypeOf spParam.Value Is Boolean) Then
          lsWhere.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))

        ElseIf (TypeOf spParam.Value Is DateTime) Then
          lsWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))

        ElseIf (IsNumeric(spParam.Value)) Then
          lsWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))

        ElseIf (TypeOf spParam.Value Is Guid) Then
          lsWhere.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString() & "'")

        Else
          Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType().ToString() & "' on field [" & spParam.ParameterName.Substring(1) & "]")

        End If
      Next

      'select
      adrFound = DirectCast(dtTable.Select(String.Join(" AND ", lsWhere.ToArray())), clsDbTransactionState.clsDrTransactionState())

      'copy to new table
      If (adrFound IsNot Nothing) Then
        ' Rows returned by Select still belong to dtTable and cannot be added to another table
        ' directly, so each one is copied.
        For Each drFound In adrFound
          ' ImportRow copies the row's values and row state into dtFound and leaves dtTable
          ' unchanged, so edits to the result do not touch the source.
          dtFound.ImportRow(drFound)
        Next
      End If

    Catch eEx As System.Threading.ThreadAbortException
      Throw
    Catch eEx As Exception
      Throw New ApplicationException("clsDbTransactionState.LookupDataTableFromTable: Error filtering data in table ""TransactionState"": " & eEx.Message, eEx)
    End Try

    ' The returned table has the same three columns, because it is built by the same parameterless
    ' constructor.
    Return dtFound

  End Function


  ''' <summary>
  ''' Helper class used to create a parameter for inclusion in a database command.
  ''' </summary>
  ''' <param name="lngfldTransactionStateID">Field "fldTransactionStateID": Parameter value.</param>
  ''' <returns>Returns an initialized SqlParameter.</returns>
  Friend Shared Function ParamfldTransactionStateID(ByVal lngfldTransactionStateID As Long) As System.Data.SqlClient.SqlParameter
    ' "@fldTransactionStateID" binds the value in Delete and, with '@' removed, names the column
    ' in both the Delete and lookup filters. BigInt matches the Long column.
    Return New System.Data.SqlClient.SqlParameter With {.ParameterName = "@fldTransactionStateID", .SqlDbType = SqlDbType.BigInt, .Value = lngfldTransactionStateID}
  End Function


  ''' <summary>
  ''' Helper class used to create a parameter for inclusion in a database command.
  ''' </summary>
  ''' <param name="strfldTransactionStateDescription">Field "fldTransactionStateDescription": Parameter value.</param>
  ''' <returns>Returns an initialized SqlParameter.</returns>
  Friend Shared Function ParamfldTransactionStateDescription(ByVal strfldTransactionStateDescription As String) As System.Data.SqlClient.SqlParameter
    ' VarChar matches the String column; in the lookup functions this value is compared for exact,
    ' quoted equality.
    Return New System.Data.SqlClient.SqlParameter With {.ParameterName = "@fldTransactionStateDescription", .SqlDbType = SqlDbType.VarChar, .Value = strfldTransactionStateDescription}
  End Function

  ''' <summary>
  ''' Helper class used to create a parameter for inclusion in a database command.
  ''' </summary>
  ''' <param name="strfldTransactionStateDescription">Field "fldTransactionStateDescription" - Item(s) will be searched for LIKE match: Parameter value.</param>
  ''' <returns>Returns an initialized SqlParameter.</returns>
  Friend Shared Function LikeParamfldTransactionStateDescription(ByVal strfldTransactionStateDescription As String) As System.Data.SqlClient.SqlParameter
    ' A literal percent sign, underscore or bracket is bracketed so it is not treated as a
    ' wildcard. For example, "50%" becomes "%50[%]%". A Nothing argument throws at Replace.
    Return New System.Data.SqlClient.SqlParameter With {.ParameterName = "@fldTransactionStateDescription", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldTransactionStateDescription) & "%"}
  End Function

  ''' <summary>
  ''' Helper class used to create a parameter for inclusion in a database command.
  ''' </summary>
  ''' <param name="blnfldTransactionStateActive">Field "fldTransactionStateActive": Parameter value.</param>
  ''' <returns>Returns an initialized SqlParameter.</returns>
  Friend Shared Function ParamfldTransactionStateActive(ByVal blnfldTransactionStateActive As Boolean) As System.Data.SqlClient.SqlParameter
    ' Bit matches the Boolean column; in a lookup filter the value renders as True or False.
    Return New System.Data.SqlClient.SqlParameter With {.ParameterName = "@fldTransactionStateActive", .SqlDbType = SqlDbType.Bit, .Value = blnfldTransactionStateActive}
  End Function


#Region "clsDtTransactionState class"
  ''' <summary>
  ''' Represents a strongly typed in-memory cache of data.
  ''' </summary>
  Friend Class clsDtTransactionState
    Inherits TypedTableBase(Of clsDrTransactionState)

    ''' <summary>
    ''' These column references are set by InitClass on construction and by InitVars after cloning
    ''' or deserialization. The typed row properties read and write values through them.
    ''' </summary>
    Private m_dcfldTransactionStateID As DataColumn
    Private m_dcfldTransactionStateDescription As DataColumn
    Private m_dcfldTransactionStateActive As DataColumn

    ''' <summary>
    ''' Builds a stand-alone table that already has all three columns. BeginInit and EndInit bracket
    ''' the column setup.
    ''' </summary>
    Public Sub New()
      MyBase.New()
      Me.TableName = "TransactionState"
      Me.BeginInit()
      Me.InitClass()
      Me.EndInit()
    End Sub

    ''' <summary>
    ''' Copies only table-level settings and adds no columns. CaseSensitive, Locale and Namespace
    ''' are copied only where they differ from the owning DataSet, so table must belong to a
    ''' DataSet.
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
    ''' The base constructor restores columns and rows from the serialized data, and InitVars then
    ''' rebinds the private column fields by name.
    ''' </summary>
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
      Me.InitVars()
    End Sub

    Public ReadOnly Property fldTransactionStateIDColumn() As DataColumn
      Get
        Return Me.m_dcfldTransactionStateID
      End Get
    End Property

    Public ReadOnly Property fldTransactionStateDescriptionColumn() As DataColumn
      Get
        Return Me.m_dcfldTransactionStateDescription
      End Get
    End Property

    Public ReadOnly Property fldTransactionStateActiveColumn() As DataColumn
      Get
        Return Me.m_dcfldTransactionStateActive
      End Get
    End Property


    ''' <summary>
    ''' Counts every entry in Rows, including rows marked deleted whose changes are not yet
    ''' accepted.
    ''' </summary>
    Public ReadOnly Property Count() As Integer
      Get
        Return Me.Rows.Count
      End Get
    End Property

    ''' <summary>
    ''' Indexes Rows by position and casts to the typed row; an out-of-range index throws from the
    ''' Rows collection.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrTransactionState
      Get
        Return DirectCast(Me.Rows(index), clsDrTransactionState)
      End Get
    End Property

    ''' <summary>
    ''' The typed events mirror the base row-change notifications and are raised from the overrides
    ''' below with typed event arguments.
    ''' </summary>
    Public Event TransactionStateRowChanging As TransactionStateRowChangeEventHandler
    Public Event TransactionStateRowChanged As TransactionStateRowChangeEventHandler
    Public Event TransactionStateRowDeleting As TransactionStateRowChangeEventHandler
    Public Event TransactionStateRowDeleted As TransactionStateRowChangeEventHandler

    Public Overloads Sub AddTransactionStateRow(ByVal row As clsDrTransactionState)
      Me.Rows.Add(row)
    End Sub

    ''' <summary>
    ''' Values are placed by position, so their order must match the column order created in
    ''' InitClass: ID, description, active.
    ''' </summary>
    Public Overloads Function AddTransactionStateRow(ByVal fldTransactionStateID As Long, ByVal fldTransactionStateDescription As String, ByVal fldTransactionStateActive As Boolean) As clsDrTransactionState
      Dim drTransactionState As clsDrTransactionState = DirectCast(Me.NewRow, clsDrTransactionState)
      Dim columnValuesArray() As Object = New Object() {fldTransactionStateID, fldTransactionStateDescription, fldTransactionStateActive}
      drTransactionState.ItemArray = columnValuesArray
      Me.Rows.Add(drTransactionState)
      Return drTransactionState
    End Function

    ''' <summary>
    ''' InitVars re-reads the column references from the copy's own Columns collection, so the
    ''' copy's rows use the copy's columns and not this table's.
    ''' </summary>
    Public Overrides Function Clone() As DataTable
      Dim cln As clsDtTransactionState = DirectCast(MyBase.Clone, clsDtTransactionState)
      cln.InitVars()
      Return cln
    End Function

    ''' <summary>
    ''' The base class calls this when it needs a new table of this type, as during Clone, so copies
    ''' keep the typed class.
    ''' </summary>
    Protected Overrides Function CreateInstance() As DataTable
      Return New clsDtTransactionState
    End Function

    ''' <summary>
    ''' Looks columns up by their field-name constants, so it works on any table carrying those
    ''' column names, such as a clone or a deserialized table.
    ''' </summary>
    Friend Sub InitVars()
      Me.m_dcfldTransactionStateID = Me.Columns(FieldNamefldTransactionStateID)
      Me.m_dcfldTransactionStateDescription = Me.Columns(FieldNamefldTransactionStateDescription)
      Me.m_dcfldTransactionStateActive = Me.Columns(FieldNamefldTransactionStateActive)
    End Sub

    ''' <summary>
    ''' All three columns reject DBNull, which lets the typed row getters cast stored values
    ''' directly.
    ''' </summary>
    Private Sub InitClass()

      Me.m_dcfldTransactionStateID = New DataColumn(FieldNamefldTransactionStateID, GetType(Long), Nothing, System.Data.MappingType.Element)
      Me.m_dcfldTransactionStateID.AllowDBNull = False
      Me.Columns.Add(Me.m_dcfldTransactionStateID)

      Me.m_dcfldTransactionStateDescription = New DataColumn(FieldNamefldTransactionStateDescription, GetType(String), Nothing, System.Data.MappingType.Element)
      Me.m_dcfldTransactionStateDescription.AllowDBNull = False
      Me.Columns.Add(Me.m_dcfldTransactionStateDescription)

      Me.m_dcfldTransactionStateActive = New DataColumn(FieldNamefldTransactionStateActive, GetType(Boolean), Nothing, System.Data.MappingType.Element)
      Me.m_dcfldTransactionStateActive.AllowDBNull = False
      Me.Columns.Add(Me.m_dcfldTransactionStateActive)

    End Sub

    Public Function NewTransactionStateRow() As clsDrTransactionState
      Return DirectCast(Me.NewRow, clsDrTransactionState)
    End Function

    ''' <summary>
    ''' Makes NewRow and row loading create clsDrTransactionState instances, which the DirectCasts
    ''' in NewTransactionStateRow and Item depend on.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
      Return New clsDrTransactionState(builder)
    End Function

    ''' <summary>
    ''' The base table uses this type when building row arrays such as the result of Select, which
    ''' the DirectCast in the lookup functions depends on.
    ''' </summary>
    Protected Overrides Function GetRowType() As System.Type
      Return GetType(clsDrTransactionState)
    End Function

    ''' <summary>
    ''' The base handler runs first. The typed event is raised only when
    ''' TransactionStateRowChangedEvent, the event's backing delegate, is not Nothing, meaning a
    ''' handler is attached.
    ''' </summary>
    Protected Overrides Sub OnRowChanged(ByVal e As System.Data.DataRowChangeEventArgs)
      MyBase.OnRowChanged(e)
      If (Not (Me.TransactionStateRowChangedEvent) Is Nothing) Then
        RaiseEvent TransactionStateRowChanged(Me, New clsDtTransactionStateRowChangeEventArgs(DirectCast(e.Row, clsDrTransactionState), e.Action))
      End If
    End Sub

    Protected Overrides Sub OnRowChanging(ByVal e As System.Data.DataRowChangeEventArgs)
      MyBase.OnRowChanging(e)
      If (Not (Me.TransactionStateRowChangingEvent) Is Nothing) Then
        RaiseEvent TransactionStateRowChanging(Me, New clsDtTransactionStateRowChangeEventArgs(DirectCast(e.Row, clsDrTransactionState), e.Action))
      End If
    End Sub

    Protected Overrides Sub OnRowDeleted(ByVal e As System.Data.DataRowChangeEventArgs)
      MyBase.OnRowDeleted(e)
      If (Not (Me.TransactionStateRowDeletedEvent) Is Nothing) Then
        RaiseEvent TransactionStateRowDeleted(Me, New clsDtTransactionStateRowChangeEventArgs(DirectCast(e.Row, clsDrTransactionState), e.Action))
      End If
    End Sub

    Protected Overrides Sub OnRowDeleting(ByVal e As System.Data.DataRowChangeEventArgs)
      MyBase.OnRowDeleting(e)
      If (Not (Me.TransactionStateRowDeletingEvent) Is Nothing) Then
        RaiseEvent TransactionStateRowDeleting(Me, New clsDtTransactionStateRowChangeEventArgs(DirectCast(e.Row, clsDrTransactionState), e.Action))
      End If
    End Sub

    ''' <summary>
    ''' Rows.Remove takes the row out of the table entirely instead of marking it deleted, so no
    ''' pending delete remains for a later database update.
    ''' </summary>
    Public Sub RemoveTransactionStateRow(ByVal row As clsDrTransactionState)
      Me.Rows.Remove(row)
    End Sub

    ''' <summary>
    ''' This handler signature is shared by all four typed row events.
    ''' </summary>
    Public Delegate Sub TransactionStateRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtTransactionStateRowChangeEventArgs)

  End Class


#End Region

#Region "clsDrTransactionState class"
  ''' <summary>
  ''' Represents strongly named DataRow class.
  ''' </summary>
  Friend Class clsDrTransactionState
    Inherits DataRow

    ''' <summary>
    ''' The owning table is cached as its typed class so the property accessors can reach its column
    ''' references without casting on every access.
    ''' </summary>
    Private m_dtTransactionState As clsDtTransactionState

    ''' <summary>
    ''' The table creates rows through NewRowFromBuilder. Table is already set by the base
    ''' constructor, so the cast to clsDtTransactionState succeeds.
    ''' </summary>
    Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
      MyBase.New(rb)
      Me.m_dtTransactionState = DirectCast(Me.Table, clsDtTransactionState)
    End Sub


    ''' <summary>
    ''' Reads and writes go through the owning table's column objects rather than column names.
    ''' </summary>
    Public Property fldTransactionStateID() As Long
      Get
        Return CLng(Me(Me.m_dtTransactionState.fldTransactionStateIDColumn))
      End Get
      Set(ByVal value As Long)
        Me(Me.m_dtTransactionState.fldTransactionStateIDColumn) = value
      End Set
    End Property


    Public Property fldTransactionStateDescription() As String
      Get
        Return CStr(Me(Me.m_dtTransactionState.fldTransactionStateDescriptionColumn))
      End Get
      Set(ByVal value As String)
        Me(Me.m_dtTransactionState.fldTransactionStateDescriptionColumn) = value
      End Set
    End Property


    Public Property fldTransactionStateActive() As Boolean
      Get
        Return CBool(Me(Me.m_dtTransactionState.fldTransactionStateActiveColumn))
      End Get
      Set(ByVal value As Boolean)
        Me(Me.m_dtTransactionState.fldTransactionStateActiveColumn) = value
      End Set
    End Property


  End Class

#End Region

#Region "clsDtTransactionStateRowChangeEventArgs class"
  ''' <summary>
  ''' Provides row change event data.
  ''' </summary>
  Friend Class clsDtTransactionStateRowChangeEventArgs
    Inherits EventArgs

    ''' <summary>
    ''' The row and action are captured when the event is raised, and are exposed read-only through
    ''' the properties below.
    ''' </summary>
    Private eventRow As clsDrTransactionState
    Private eventAction As DataRowAction

    Public Sub New(ByVal row As clsDrTransactionState, ByVal action As DataRowAction)
      MyBase.New()
      Me.eventRow = row
      Me.eventAction = action
    End Sub

    Public ReadOnly Property Row() As clsDrTransactionState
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
