' Gives the PalletLocation table a typed in-memory form, plus shared helpers that delete its rows
' in SQL Server and filter rows already loaded. clsDtPalletLocation builds the three columns and
' creates clsDrPalletLocation rows, whose properties read and write through the column objects the
' table holds. The table also re-raises row events with typed arguments. The parameter factories
' produce SqlParameters whose names, minus the '@', double as column names. The Delete overloads
' turn them into a parameterized WHERE clause, while the Lookup functions turn their values into a
' literal DataTable filter expression. Callers supply an already open connection, and a
' transaction when one is pending on it.
Imports System.Data.SqlClient
Imports System.Runtime.Serialization

Partial Friend NotInheritable Class clsDbPalletLocation

#Region " Typed DataTable Declarations "

  ''' <summary>
  ''' Typed table for PalletLocation rows. It keeps direct references to its three columns so that
  ''' row properties avoid looking columns up by name on each access.
  ''' </summary>
  Friend Class clsDtPalletLocation : Inherits TypedTableBase(Of clsDrPalletLocation)

    ''' <summary>
    ''' These three fields are set by InitClass for a new table, or rebound by InitVars after
    ''' cloning or deserialization. Row accessors dereference them, so they must point at this
    ''' table's own columns.
    ''' </summary>
    Private m_dcfldPalletLocationID As DataColumn
    Private m_dcfldPalletLocationDescription As DataColumn
    Private m_dcfldPalletLocationActive As DataColumn

    Public Sub New()
      MyBase.New()
      Me.TableName = "PalletLocation"
      Me.BeginInit()
      Me.InitClass()
      Me.EndInit()
    End Sub

    ''' <summary>
    ''' Copies table-level settings from an existing table, but only where they differ from that
    ''' table's DataSet. The argument must belong to a DataSet, because table.DataSet is
    ''' dereferenced. No columns are created here.
    ''' </summary>
    Friend Sub New(ByVal table As DataTable)
      MyBase.New()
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
    ''' The base constructor restores the columns from the serialized data, and InitVars then
    ''' rebinds the column fields to them by name.
    ''' </summary>
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
      Me.InitVars()
    End Sub

    Public ReadOnly Property fldPalletLocationIDColumn() As DataColumn
      Get
        Return m_dcfldPalletLocationID
      End Get
    End Property

    Public ReadOnly Property fldPalletLocationDescriptionColumn() As DataColumn
      Get
        Return m_dcfldPalletLocationDescription
      End Get
    End Property

    Public ReadOnly Property fldPalletLocationActiveColumn() As DataColumn
      Get
        Return m_dcfldPalletLocationActive
      End Get
    End Property

    Public ReadOnly Property Count() As Integer
      Get
        Return Me.Rows.Count
      End Get
    End Property

    ''' <summary>
    ''' Default property, so table(0) yields a typed row. An index outside 0 to Count - 1 fails
    ''' inside Rows.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrPalletLocation
      Get
        Return CType(Me.Rows(index), clsDrPalletLocation)
      End Get
    End Property

    ''' <summary>
    ''' The four typed events fire after the base DataTable events, from the On... overrides below.
    ''' </summary>
    Public Event PalletLocationRowChanging As PalletLocationRowChangeEventHandler

    Public Event PalletLocationRowChanged As PalletLocationRowChangeEventHandler

    Public Event PalletLocationRowDeleting As PalletLocationRowChangeEventHandler

    Public Event PalletLocationRowDeleted As PalletLocationRowChangeEventHandler

    Public Sub AddPalletLocationRow(ByVal row As clsDrPalletLocation)
      Me.Rows.Add(row)
    End Sub

    ''' <summary>
    ''' Creates, fills and adds a row in one call. Adding runs the AllowDBNull checks and the
    ''' row-change events.
    ''' </summary>
    Public Function AddPalletLocationRow(ByVal fldPalletLocationID As Long, ByVal fldPalletLocationDescription As String, ByVal fldPalletLocationActive As Boolean) As clsDrPalletLocation
      Dim rowPalletLocation As clsDrPalletLocation = CType(Me.NewRow, clsDrPalletLocation)
      ' The order must match the column order built in InitClass: ID, Description, Active.
      Dim columnValuesArray() As Object = New Object() {fldPalletLocationID, fldPalletLocationDescription, fldPalletLocationActive}
      rowPalletLocation.ItemArray = columnValuesArray
      Me.Rows.Add(rowPalletLocation)
      Return rowPalletLocation
    End Function

    Public Overrides Function Clone() As DataTable
      Dim cln As clsDtPalletLocation = CType(MyBase.Clone, clsDtPalletLocation)
      ' InitVars runs after the base Clone so that the clone's column fields point at the clone's
      ' columns rather than staying unbound.
      cln.InitVars()
      Return cln
    End Function

    ''' <summary>
    ''' The base Clone uses this to create the copy, so the clone is a clsDtPalletLocation and the
    ''' cast in Clone succeeds.
    ''' </summary>
    Protected Overrides Function CreateInstance() As DataTable
      Return New clsDtPalletLocation()
    End Function

    Friend Sub InitVars()
      m_dcfldPalletLocationID = Me.Columns(FieldNamefldPalletLocationID)
      m_dcfldPalletLocationDescription = Me.Columns(FieldNamefldPalletLocationDescription)
      m_dcfldPalletLocationActive = Me.Columns(FieldNamefldPalletLocationActive)
    End Sub

    Private Sub InitClass()
      ' All three columns reject DBNull, so a row with any field left unset cannot be added to
      ' Rows.
      m_dcfldPalletLocationID = New DataColumn(FieldNamefldPalletLocationID, GetType(Long), Nothing, MappingType.Element)
      m_dcfldPalletLocationID.AllowDBNull = False
      Me.Columns.Add(m_dcfldPalletLocationID)
      m_dcfldPalletLocationDescription = New DataColumn(FieldNamefldPalletLocationDescription, GetType(String), Nothing, MappingType.Element)
      m_dcfldPalletLocationDescription.AllowDBNull = False
      Me.Columns.Add(m_dcfldPalletLocationDescription)
      m_dcfldPalletLocationActive = New DataColumn(FieldNamefldPalletLocationActive, GetType(Boolean), Nothing, MappingType.Element)
      m_dcfldPalletLocationActive.AllowDBNull = False
      Me.Columns.Add(m_dcfldPalletLocationActive)
    End Sub

    Public Function NewPalletLocationRow() As clsDrPalletLocation
      Return CType(Me.NewRow, clsDrPalletLocation)
    End Function

    ''' <summary>
    ''' Makes NewRow, and every row the table creates, a clsDrPalletLocation, which the CType casts
    ''' in Item, AddPalletLocationRow and NewPalletLocationRow depend on.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
      Return New clsDrPalletLocation(builder)
    End Function

    ''' <summary>
    ''' Tells the base class which element type to use for row arrays, so the arrays returned by
    ''' Select can be assigned to clsDrPalletLocation() in the Lookup functions.
    ''' </summary>
    Protected Overrides Function GetRowType() As Type
      Return GetType(clsDrPalletLocation)
    End Function

    Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
      MyBase.OnRowChanged(e)
      ' The hidden backing field is Nothing when no handler is attached, so no event-args object
      ' is built unless someone listens. The same pattern applies to the other three overrides.
      If PalletLocationRowChangedEvent IsNot Nothing Then
        RaiseEvent PalletLocationRowChanged(Me, New clsDtPalletLocationRowChangeEventArgs(CType(e.Row, clsDrPalletLocation), e.Action))
      End If
    End Sub

    Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
      MyBase.OnRowChanging(e)
      If PalletLocationRowChangingEvent IsNot Nothing Then
        RaiseEvent PalletLocationRowChanging(Me, New clsDtPalletLocationRowChangeEventArgs(CType(e.Row, clsDrPalletLocation), e.Action))
      End If
    End Sub

    Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
      MyBase.OnRowDeleted(e)
      If PalletLocationRowDeletedEvent IsNot Nothing Then
        RaiseEvent PalletLocationRowDeleted(Me, New clsDtPalletLocationRowChangeEventArgs(CType(e.Row, clsDrPalletLocation), e.Action))
      End If
    End Sub

    Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
      MyBase.OnRowDeleting(e)
      If PalletLocationRowDeletingEvent IsNot Nothing Then
        RaiseEvent PalletLocationRowDeleting(Me, New clsDtPalletLocationRowChangeEventArgs(CType(e.Row, clsDrPalletLocation), e.Action))
      End If
    End Sub

    Public Sub RemovePalletLocationRow(ByVal row As clsDrPalletLocation)
      Me.Rows.Remove(row)
    End Sub

    Public Delegate Sub PalletLocationRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtPalletLocationRowChangeEventArgs)

  End Class

  ''' <summary>
  ''' Strongly typed row. It caches its owning table at construction so that each property can index
  ''' by column object.
  ''' </summary>
  Friend Class clsDrPalletLocation : Inherits DataRow

    Private m_dtPalletLocation As clsDtPalletLocation

    Friend Sub New(ByVal rb As DataRowBuilder)
      MyBase.New(rb)
      m_dtPalletLocation = CType(Me.Table, clsDtPalletLocation)
    End Sub

    Public Property fldPalletLocationID() As Long
      Get
        ' The CLng, CStr and CBool conversions assume a value is present. A DBNull here would fail
        ' the conversion, which the non-null columns normally prevent.
        Return CLng(Me(m_dtPalletLocation.fldPalletLocationIDColumn))
      End Get
      Set(ByVal value As Long)
        Me(m_dtPalletLocation.fldPalletLocationIDColumn) = value
      End Set
    End Property

    Public Property fldPalletLocationDescription() As String
      Get
        Return CStr(Me(m_dtPalletLocation.fldPalletLocationDescriptionColumn))
      End Get
      Set(ByVal value As String)
        Me(m_dtPalletLocation.fldPalletLocationDescriptionColumn) = value
      End Set
    End Property

    Public Property fldPalletLocationActive() As Boolean
      Get
        Return CBool(Me(m_dtPalletLocation.fldPalletLocationActiveColumn))
      End Get
      Set(ByVal value As Boolean)
        Me(m_dtPalletLocation.fldPalletLocationActiveColumn) = value
      End Set
    End Property

  End Class

  ''' <summary>
  ''' Immutable carrier for the typed row and the DataRowAction passed to the typed event handlers.
  ''' </summary>
  Friend Class clsDtPalletLocationRowChangeEventArgs : Inherits EventArgs
    Public Sub New(ByVal row As clsDrPalletLocation, ByVal action As DataRowAction)
      MyBase.new()
      eventRow = row
      eventAction = action
    End Sub

    Public ReadOnly Property Row() As clsDrPalletLocation
      Get
        Return eventRow
      End Get
    End Property

    Public ReadOnly Property Action() As DataRowAction
      Get
        Return eventAction
      End Get
    End Property

    Private eventRow As clsDrPalletLocation
    Private eventAction As DataRowAction
  End Class

#End Region

#Region " Static Data Access Methods "

  ''' <summary>
  ''' Deletes 0 or more rows from table "PalletLocation".
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal lngfldPalletLocationID As Long)
    Try

      ' Build the SQL Non-Query command.
      Const strSqlCmd As String = "DELETE FROM [PalletLocation] WHERE [fldPalletLocationID] = @fldPalletLocationID"

      ' The command is disposed by Using, but the connection is not opened or closed here;
      ' ExecuteNonQuery needs it open.
      Using scCommand As New SqlCommand(strSqlCmd, scConnection)

        scCommand.CommandTimeout = 30
        ' AddWithValue infers BigInt from the Long argument, matching the ParamfldPalletLocationID
        ' factory.
        scCommand.Parameters.AddWithValue("@fldPalletLocationID", lngfldPalletLocationID)

        ' Execute command.
        scCommand.ExecuteNonQuery()

      End Using

    Catch ex As Threading.ThreadAbortException
      ' Thread aborts are rethrown unchanged. Every other failure is wrapped with the method name
      ' and table, keeping the original as InnerException.
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPalletLocation.Delete: Error deleting data from table ""PalletLocation"": " & ex.Message, ex)
    End Try
  End Sub ' Delete
  ''' <summary>
  ''' Deletes 0 or more rows from table "PalletLocation".
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
    Try

      Dim spParam As SqlParameter, lstrWhere As New List(Of String)
      ' Build the SQL Non-Query command.
      Dim strSqlCmd As String = "DELETE FROM [PalletLocation]"
      For Each spParam In aspParams
        ' Each parameter name must start with '@', because the name without it becomes the column
        ' name in the WHERE clause.
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' For example, two parameters @fldPalletLocationID and @fldPalletLocationActive give
        ' "DELETE FROM [PalletLocation] WHERE [fldPalletLocationID] = @fldPalletLocationID AND
        ' [fldPalletLocationActive] = @fldPalletLocationActive". Values stay as parameters, never
        ' as literal text.
        lstrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next
      ' With no parameters there is no condition, and nothing is deleted.
      If lstrWhere.Count > 0 Then
        strSqlCmd &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
      Else
        ' An empty ParamArray raises this exception, which the Catch below wraps; no DELETE
        ' statement is sent.
        Throw New ApplicationException("No condition given to identify the record to delete.")
      End If

      Using scCommand As New SqlCommand(strSqlCmd, scConnection)

        scCommand.CommandTimeout = 30
        ' The caller's own SqlParameter objects are attached to the command, so their names must
        ' match the placeholders built above.
        scCommand.Parameters.AddRange(aspParams)

        ' Execute command.
        scCommand.ExecuteNonQuery()

      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPalletLocation.Delete: Error deleting data from table ""PalletLocation"": " & ex.Message, ex)
    End Try
  End Sub ' Delete
  Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldPalletLocationID As Long)
    Try

      ' Build the SQL Non-Query command.
      Const strSqlCmd As String = "DELETE FROM [PalletLocation] WHERE [fldPalletLocationID] = @fldPalletLocationID"

      ' The transaction must be the one pending on scConnection, because SqlClient refuses to run
      ' a command without it while the connection has a local transaction open.
      Using scCommand As New SqlCommand(strSqlCmd, scConnection, stTransaction)

        scCommand.CommandTimeout = 30
        scCommand.Parameters.AddWithValue("@fldPalletLocationID", lngfldPalletLocationID)

        ' Execute command.
        scCommand.ExecuteNonQuery()

      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPalletLocation.Delete: Error deleting data from table ""PalletLocation"": " & ex.Message, ex)
    End Try
  End Sub ' Delete
  ''' <summary>
  ''' Deletes 0 or more rows from table "PalletLocation" within the given transaction.
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
    Try

      Dim spParam As SqlParameter, lstrWhere As New List(Of String)
      ' Build the SQL Non-Query command.
      Dim strSqlCmd As String = "DELETE FROM [PalletLocation]"
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        lstrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next
      If lstrWhere.Count > 0 Then
        strSqlCmd &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
      Else
        Throw New ApplicationException("No condition given to identify the record to delete.")
      End If

      Using scCommand As New SqlCommand(strSqlCmd, scConnection, stTransaction)

        scCommand.CommandTimeout = 30
        scCommand.Parameters.AddRange(aspParams)

        ' Execute command.
        scCommand.ExecuteNonQuery()

      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPalletLocation.Delete: Error deleting data from table ""PalletLocation"": " & ex.Message, ex)
    End Try
  End Sub ' Delete

#End Region

#Region " Static Existence Methods (Identity) "

#End Region

#Region " Load and Lookup Methods "

  ''' <summary>
  ''' Filters rows already in dtTable without touching the database, and returns the first match or
  ''' Nothing. With no parameters the filter is empty, so Select returns all rows and the first one
  ''' comes back.
  ''' </summary>
  Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtPalletLocation, ByVal ParamArray aspParams() As SqlParameter) As clsDrPalletLocation
    Dim lstrWhere As New List(Of String)
    Try
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' String, Boolean and DateTime are tested before IsNumeric, so a string such as "12" is
        ' still compared as quoted text. Quotes are doubled for the filter syntax, for example
        ' O'Hare becomes 'O''Hare'.
        If TypeOf spParam.Value Is String Then
          lstrWhere.Add(spParam.ParameterName.Substring(1) & " = '" & CType(spParam.Value, String).Replace("'", "''") & "'")
        ElseIf TypeOf spParam.Value Is Boolean Then
          lstrWhere.Add(spParam.ParameterName.Substring(1) & " = " & CBool(spParam.Value))
        ElseIf TypeOf spParam.Value Is DateTime Then
          ' Invariant culture keeps the date separators literal, and the value is delimited by
          ' '#', as DataTable expressions require.
          lstrWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
        ElseIf IsNumeric(spParam.Value) Then
          ' Invariant formatting keeps the decimal point, so 12.5 is written as 12.5 whatever the
          ' current culture.
          lstrWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
        ElseIf TypeOf spParam.Value Is Guid Then
          lstrWhere.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
        Else
          ' Unsupported types end here, including DBNull. A Nothing value also lands here, where
          ' GetType fails, and the Catch wraps that error.
          Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
        End If
      Next
      ' The column names are not bracketed, so they must be plain identifiers. For example, ID 7
      ' and description "Dock A" give "fldPalletLocationID = 7 AND fldPalletLocationDescription =
      ' 'Dock A'". Select skips rows marked deleted.
      Dim adrFilter() As clsDrPalletLocation = dtTable.Select(String.Join(" AND ", lstrWhere.ToArray))
      Return If(adrFilter Is Nothing OrElse adrFilter.Length = 0, Nothing, adrFilter(0))
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPalletLocation.LookupDataRowFromTable: Error filtering data in table ""PalletLocation"": " & ex.Message, ex)
    End Try
  End Function ' Lookup
  ''' <summary>
  ''' Same filter construction as LookupDataRowFromTable, but it returns every match, copied into a
  ''' new table.
  ''' </summary>
  Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtPalletLocation, ByVal ParamArray aspParams() As SqlParameter) As clsDtPalletLocation
    Dim lstrWhere As New List(Of String)
    Try
      ' Fresh table with the same three columns, so ImportRow can match the columns by name.
      Dim dtNew As New clsDtPalletLocation
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        If TypeOf spParam.Value Is String Then
          lstrWhere.Add(spParam.ParameterName.Substring(1) & " = '" & CType(spParam.Value, String).Replace("'", "''") & "'")
        ElseIf TypeOf spParam.Value Is Boolean Then
          lstrWhere.Add(spParam.ParameterName.Substring(1) & " = " & CBool(spParam.Value))
        ElseIf TypeOf spParam.Value Is DateTime Then
          lstrWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
        ElseIf IsNumeric(spParam.Value) Then
          lstrWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
        ElseIf TypeOf spParam.Value Is Guid Then
          lstrWhere.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
        Else
          Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
        End If
      Next
      Dim adrFilter() As clsDrPalletLocation = dtTable.Select(String.Join(" AND ", lstrWhere.ToArray))
      If Not adrFilter Is Nothing Then
        For Each drRow As clsDrPalletLocation In adrFilter
          ' ImportRow copies each matching row, values and row state, so changes to the result do
          ' not affect dtTable.
          dtNew.ImportRow(drRow)
        Next
      End If
      Return dtNew
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPalletLocation.LookupDataTableFromTable: Error filtering data in table ""PalletLocation"": " & ex.Message, ex)
    End Try
  End Function ' Lookup

#End Region

#Region " Parameter Factory Methods "

#Region " Field Parameter Factory Methods "

  ''' <summary>
  ''' Each factory sets the parameter name to '@' plus the column name, as Delete and the Lookup
  ''' functions require.
  ''' </summary>
  Friend Shared Function ParamfldPalletLocationID(ByVal lngfldPalletLocationID As Long) As SqlParameter
    Dim spParam As New SqlParameter

    ' Create parameter using field meta data and source version and passed value.
    spParam.ParameterName = "@fldPalletLocationID"
    ' BigInt corresponds to the Long column type.
    spParam.SqlDbType = SqlDbType.BigInt
    spParam.Value = lngfldPalletLocationID

    ' Return completed parameter to the caller.
    Return spParam
  End Function

  Friend Shared Function ParamfldPalletLocationDescription(ByVal strfldPalletLocationDescription As String) As SqlParameter
    Dim spParam As New SqlParameter

    ' Create parameter using field meta data and source version and passed value.
    spParam.ParameterName = "@fldPalletLocationDescription"
    spParam.SqlDbType = SqlDbType.VarChar
    spParam.Value = strfldPalletLocationDescription

    ' Return completed parameter to the caller.
    Return spParam
  End Function

  Friend Shared Function LikeParamfldPalletLocationDescription(ByVal strfldPalletLocationDescription As String) As SqlParameter
    Dim spParam As New SqlParameter

    ' Create parameter using field meta data and source version and passed value.
    spParam.ParameterName = "@fldPalletLocationDescription"
    spParam.SqlDbType = SqlDbType.VarChar
    ' The text is matched anywhere in the description, and '%' is escaped so it matches literally,
    ' e.g. "50%" becomes "%50[%]%". '_' and '[' are bracketed the same way.
    spParam.Value = "%" & EscapeLikeWildcards(strfldPalletLocationDescription) & "%"

    ' Return completed parameter to the caller.
    Return spParam
  End Function

  Friend Shared Function ParamfldPalletLocationActive(ByVal blnfldPalletLocationActive As Boolean) As SqlParameter
    Dim spParam As New SqlParameter

    ' Create parameter using field meta data and source version and passed value.
    spParam.ParameterName = "@fldPalletLocationActive"
    ' Bit is the SQL Server type that corresponds to the Boolean column.
    spParam.SqlDbType = SqlDbType.Bit
    spParam.Value = blnfldPalletLocationActive

    ' Return completed parameter to the caller.
    Return spParam
  End Function

#End Region

#End Region

End Class ' clsDbPalletLocation
