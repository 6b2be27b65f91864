' Deletes rows from the TransactionPC SQL table and filters rows already loaded into the typed
' in-memory table. The Param and LikeParam factories build SqlParameters whose names, minus the
' leading '@', are column names. The multi-row Delete overloads turn each such parameter into a
' bracketed equality in a SQL WHERE clause, while the lookup functions turn each into a literal in
' a DataTable.Select filter. The typed table creates the four columns in a fixed order that
' AddTransactionPCRow's value array follows. It keeps one field per column, which InitClass or
' InitVars must set before rows read values through them.
Imports System.Data.SqlClient
Imports System.Globalization
Imports System.Collections.Generic

Partial Friend NotInheritable Class clsDbTransactionPC

#Region "Delete single row"

  ''' <summary>
  ''' Removes the row whose key column equals the given string, outside any transaction; the
  ''' connection must already be open for ExecuteNonQuery to run.
  ''' </summary>
  Friend Shared Sub Delete( _
        ByVal scConnection As SqlConnection, _
        ByVal strfldTransactionPC As String)

    Try
      Dim strCommand As String = "DELETE FROM [TransactionPC] WHERE [fldTransactionPC] = @fldTransactionPC"
      Using cmdCommand As New SqlCommand(strCommand, scConnection)
        cmdCommand.CommandTimeout = 30
        ' AddWithValue infers the SQL type from the .NET value, so a String goes as nvarchar here,
        ' unlike the varchar parameter built by ParamfldTransactionPC.
        cmdCommand.Parameters.AddWithValue("@fldTransactionPC", strfldTransactionPC)
        cmdCommand.ExecuteNonQuery()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      ' ThreadAbortException is rethrown as-is so it is not wrapped like other errors below.
      Throw
    Catch ex As Exception
      ' Every other failure becomes an ApplicationException carrying the method and table name,
      ' with the original kept as InnerException.
      Throw New System.ApplicationException("clsDbTransactionPC.Delete: Error deleting data from table """ & "TransactionPC" & """: " & ex.Message, ex)
    End Try

  End Sub


#End Region

#Region "Delete multiple rows"

  ''' <summary>
  ''' Deletes every row matching all given parameters, ANDed together; with no parameters no WHERE
  ''' clause is added, so the statement removes every row in the table.
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    Try
      Dim strCommand As String
      Dim lstWhereFields As New Generic.List(Of String)
      strCommand = "DELETE FROM [TransactionPC]"
      For Each spParam As SqlParameter In aspParams
        ' A name without '@' is rejected before any SQL is built, because the name doubles as both
        ' the column name and the placeholder.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' For a parameter named "@fldTransactionPCActive" this adds "[fldTransactionPCActive] =
        ' @fldTransactionPCActive"; Trim strips '@' from both ends of the name.
        lstWhereFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next
      If lstWhereFields.Count > 0 Then
        strCommand &= " WHERE " & Join(lstWhereFields.ToArray(), " AND ")
      End If
      Using cmdCommand As New SqlCommand(strCommand, scConnection)
        cmdCommand.CommandTimeout = 30
        ' The caller's parameter objects themselves are attached, so their names must match the
        ' placeholders generated above.
        cmdCommand.Parameters.AddRange(aspParams)
        cmdCommand.ExecuteNonQuery()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As System.Exception
      Throw New System.ApplicationException("clsDbTransactionPC.Delete: Error deleting data from table """ & "TransactionPC" & """: " & ex.Message, ex)
    End Try
  End Sub


#End Region

#Region "Delete single row with transaction"

  ''' <summary>
  ''' Same single-row delete as above, but the command is enlisted in the caller's transaction, so
  ''' the delete commits or rolls back with it; the transaction must belong to this connection.
  ''' </summary>
  Friend Shared Sub Delete( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal strfldTransactionPC As String)

    Try
      Dim strCommand As String = "DELETE FROM [TransactionPC] WHERE [fldTransactionPC] = @fldTransactionPC"
      Using cmdCommand As New SqlCommand(strCommand, scConnection, stTransaction)
        cmdCommand.CommandTimeout = 30
        cmdCommand.Parameters.AddWithValue("@fldTransactionPC", strfldTransactionPC)
        cmdCommand.ExecuteNonQuery()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New System.ApplicationException("clsDbTransactionPC.Delete: Error deleting data from table """ & "TransactionPC" & """: " & ex.Message, ex)
    End Try

  End Sub


#End Region

#Region "Delete multiple rows with transaction"

  ''' <summary>
  ''' Transactional form of the multi-row delete: the same WHERE building and the same
  ''' empty-parameter behaviour, with the command run inside the given transaction.
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    Try
      Dim strCommand As String
      Dim lstWhereFields As New Generic.List(Of String)
      strCommand = "DELETE FROM [TransactionPC]"
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        lstWhereFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next
      If lstWhereFields.Count > 0 Then
        strCommand &= " WHERE " & Join(lstWhereFields.ToArray(), " AND ")
      End If
      Using cmdCommand As New SqlCommand(strCommand, scConnection, stTransaction)
        cmdCommand.CommandTimeout = 30
        cmdCommand.Parameters.AddRange(aspParams)
        cmdCommand.ExecuteNonQuery()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As System.Exception
      Throw New System.ApplicationException("clsDbTransactionPC.Delete: Error deleting data from table """ & "TransactionPC" & """: " & ex.Message, ex)
    End Try
  End Sub


#End Region

#Region "Lookup single row from table"

  ''' <summary>
  ''' Searches the rows already in dtTable, not the database, and returns the first row matching all
  ''' parameters, or Nothing when none match.
  ''' </summary>
  Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtTransactionPC, ByVal ParamArray aspParams() As SqlParameter) As clsDrTransactionPC
    Dim lstWhereFields As New List(Of String)
    Try
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' Each value becomes a literal in DataTable expression syntax, chosen by its runtime type;
        ' the names lose only their first character here.
        If TypeOf (spParam.Value) Is String Then
          ' Single quotes are doubled so the literal stays closed: a value of A'B becomes 'A''B'.
          lstWhereFields.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'"c)
        ElseIf TypeOf (spParam.Value) Is Boolean Then
          lstWhereFields.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
        ElseIf TypeOf (spParam.Value) Is DateTime Then
          ' Dates use the #...# literal form with the invariant culture's format, so the
          ' month-first layout and seven fractional-second digits stay fixed whatever the thread
          ' culture is.
          lstWhereFields.Add(String.Format(CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
        ElseIf IsNumeric(spParam.Value) Then
          ' Numbers are formatted with the invariant culture, so 1.5 stays "1.5" even where the
          ' current culture uses a decimal comma.
          lstWhereFields.Add(String.Format(CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
        ElseIf TypeOf (spParam.Value) Is Guid Then
          lstWhereFields.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'"c)
        Else
          ' Any other type, including DBNull from a nullable parameter factory, ends the lookup
          ' with this error.
          Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
        End If
      Next
      ' All conditions are ANDed; with no parameters the filter is empty and Select returns every
      ' row. The DirectCast relies on Select producing an array typed as the row class that
      ' GetRowType reports.
      Dim drFound() As clsDrTransactionPC = DirectCast(dtTable.Select(String.Join(" AND ", lstWhereFields.ToArray)), clsDrTransactionPC())
      If drFound Is Nothing OrElse drFound.Length = 0 Then
        Return Nothing
      Else
        ' When several rows match, the first in Select's order is returned.
        Return drFound(0)
      End If
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New System.ApplicationException("clsDbTransactionPC.LookupDataRowFromTable: Error filtering data in table """ & "TransactionPC" & """: " & ex.Message, ex)
    End Try
  End Function

#End Region

#Region "Lookup multiple rows from table"

  ''' <summary>
  ''' Builds the same filter as LookupDataRowFromTable but copies every matching row into a new,
  ''' separate table; an empty table is returned when nothing matches.
  ''' </summary>
  Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtTransactionPC, ByVal ParamArray aspParams() As SqlParameter) As clsDtTransactionPC
    Dim lstWhereFields As New List(Of String)
    Try
      ' The new table is created by the parameterless constructor, so it has the same four columns
      ' that ImportRow fills.
      Dim dtReturn As New clsDtTransactionPC()
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        If TypeOf (spParam.Value) Is String Then
          lstWhereFields.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'"c)
        ElseIf TypeOf (spParam.Value) Is Boolean Then
          lstWhereFields.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
        ElseIf TypeOf (spParam.Value) Is DateTime Then
          lstWhereFields.Add(String.Format(CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
        ElseIf IsNumeric(spParam.Value) Then
          lstWhereFields.Add(String.Format(CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
        ElseIf TypeOf (spParam.Value) Is Guid Then
          lstWhereFields.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'"c)
        Else
          Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
        End If
      Next
      Dim drFound() As clsDrTransactionPC = DirectCast(dtTable.Select(String.Join(" AND ", lstWhereFields.ToArray)), clsDrTransactionPC())
      If drFound IsNot Nothing Then
        For Each drTransactionPC As clsDrTransactionPC In drFound
          ' ImportRow copies the values and the row state into dtReturn, so changes to the
          ' returned rows do not touch dtTable.
          dtReturn.ImportRow(drTransactionPC)
        Next
      End If
      Return dtReturn
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New System.ApplicationException("clsDbTransactionPC.LookupDataTableFromTable: Error filtering data in table """ & "TransactionPC" & """: " & ex.Message, ex)
    End Try
  End Function

#End Region

#Region "Create parameters from columns"

  ''' <summary>
  ''' Builds an exact-match parameter named after the key column, typed varchar, for use with the
  ''' Delete and lookup overloads.
  ''' </summary>
  Friend Shared Function ParamfldTransactionPC(ByVal strfldTransactionPC As String) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@fldTransactionPC", .SqlDbType = SqlDbType.VarChar, .Value = strfldTransactionPC}
  End Function
  Friend Shared Function LikeParamfldTransactionPC(ByVal strfldTransactionPC As String) As SqlParameter
    ' Wraps the value for a contains match and escapes '%', '_' and '[' so they match literally:
    ' "A%1" becomes "%A[%]1%".
    Return New SqlParameter() With {.ParameterName = "@fldTransactionPC", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldTransactionPC) & "%"}
  End Function
  Friend Shared Function ParamfldTransactionPCName(ByVal strfldTransactionPCName As String) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@fldTransactionPCName", .SqlDbType = SqlDbType.VarChar, .Value = strfldTransactionPCName}
  End Function
  Friend Shared Function LikeParamfldTransactionPCName(ByVal strfldTransactionPCName As String) As SqlParameter
    ' Same contains-pattern wrapping and escaping as LikeParamfldTransactionPC, applied to the
    ' name column.
    Return New SqlParameter() With {.ParameterName = "@fldTransactionPCName", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldTransactionPCName) & "%"}
  End Function
  Friend Shared Function ParamfldTransactionPCActive(ByVal blnfldTransactionPCActive As Boolean) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@fldTransactionPCActive", .SqlDbType = SqlDbType.Bit, .Value = blnfldTransactionPCActive}
  End Function
  ''' <summary>
  ''' Nullable flag factory: a missing value is sent as DBNull because a SqlParameter whose Value is
  ''' Nothing counts as not supplied.
  ''' </summary>
  Friend Shared Function ParamfldTransactionPCIsRequestPC(ByVal blnfldTransactionPCIsRequestPC As Nullable(Of Boolean)) As SqlParameter
    Dim retSqlParameter As New SqlParameter()
    retSqlParameter.ParameterName = "@fldTransactionPCIsRequestPC"
    retSqlParameter.SqlDbType = SqlDbType.Bit
    If Not blnfldTransactionPCIsRequestPC.HasValue Then
      retSqlParameter.Value = DBNull.Value
    Else
      retSqlParameter.Value = blnfldTransactionPCIsRequestPC
    End If
    Return retSqlParameter
  End Function

#End Region

#Region "Table class"

  ''' <summary>
  ''' Typed DataTable for TransactionPC; the column fields below are what clsDrTransactionPC's
  ''' properties index with.
  ''' </summary>
  Friend Class clsDtTransactionPC
    Inherits TypedTableBase(Of clsDrTransactionPC)

    Private m_dcfldTransactionPC As DataColumn
    Private m_dcfldTransactionPCName As DataColumn
    Private m_dcfldTransactionPCActive As DataColumn
    Private m_dcfldTransactionPCIsRequestPC As DataColumn

    Public Sub New()
      MyBase.New()
      ' The table name is set before the columns are created, and BeginInit/EndInit bracket
      ' InitClass so the table finishes initialisation only once the columns exist.
      Me.TableName = "TransactionPC"
      Me.BeginInit()
      InitClass()
      Me.EndInit()
    End Sub

    ''' <summary>
    ''' Copies the table-level settings of an existing table; table must belong to a DataSet, since
    ''' its case sensitivity, locale and namespace are compared against that DataSet's.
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

    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
      ' The base constructor restores the columns from serialized data, and InitVars then rebinds
      ' the fields to them by name.
      InitVars()
    End Sub

    Public ReadOnly Property fldTransactionPCColumn As DataColumn
      Get
        Return m_dcfldTransactionPC
      End Get
    End Property
    Public ReadOnly Property fldTransactionPCNameColumn As DataColumn
      Get
        Return m_dcfldTransactionPCName
      End Get
    End Property
    Public ReadOnly Property fldTransactionPCActiveColumn As DataColumn
      Get
        Return m_dcfldTransactionPCActive
      End Get
    End Property
    Public ReadOnly Property fldTransactionPCIsRequestPCColumn As DataColumn
      Get
        Return m_dcfldTransactionPCIsRequestPC
      End Get
    End Property

    Public ReadOnly Property Count() As Integer
      Get
        Return Me.Rows.Count
      End Get
    End Property

    ''' <summary>
    ''' Indexes Rows by position and casts to the row class; an out-of-range index throws from the
    ''' Rows collection.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrTransactionPC
      Get
        Return DirectCast(Me.Rows(index), clsDrTransactionPC)
      End Get
    End Property

    Public Event TransactionPCRowChanging As TransactionPCRowChangeEventHandler

    Public Event TransactionPCRowChanged As TransactionPCRowChangeEventHandler

    Public Event TransactionPCRowDeleting As TransactionPCRowChangeEventHandler

    Public Event TransactionPCRowDeleted As TransactionPCRowChangeEventHandler

    Public Sub AddTransactionPCRow(ByVal row As clsDrTransactionPC)
      Me.Rows.Add(row)
    End Sub

    ''' <summary>
    ''' The array order must match the column order in InitClass. Because the last argument is a
    ''' plain Boolean, this overload cannot leave IsRequestPC null.
    ''' </summary>
    Public Function AddTransactionPCRow(ByVal fldTransactionPC As String, ByVal fldTransactionPCName As String, ByVal fldTransactionPCActive As Boolean, ByVal fldTransactionPCIsRequestPC As Boolean) As clsDrTransactionPC
      Dim row As clsDrTransactionPC = DirectCast(Me.NewRow, clsDrTransactionPC)
      Dim columnValuesArray() As Object = New Object() {fldTransactionPC, fldTransactionPCName, fldTransactionPCActive, fldTransactionPCIsRequestPC}
      row.ItemArray = columnValuesArray
      Me.Rows.Add(row)
      Return row
    End Function

    Public Overrides Function Clone() As DataTable
      Dim cln As clsDtTransactionPC = DirectCast(MyBase.Clone, clsDtTransactionPC)
      ' InitVars points the column fields at the clone's own columns, so the clone's rows do not
      ' read through the source table's column objects.
      cln.InitVars()
      Return cln
    End Function

    Protected Overrides Function CreateInstance() As DataTable
      Return New clsDtTransactionPC
    End Function

    Friend Sub InitVars()
      ' Looks the columns up by the field-name constants, so the names must match those used in
      ' InitClass.
      m_dcfldTransactionPC = Me.Columns(FieldNamefldTransactionPC)
      m_dcfldTransactionPCName = Me.Columns(FieldNamefldTransactionPCName)
      m_dcfldTransactionPCActive = Me.Columns(FieldNamefldTransactionPCActive)
      m_dcfldTransactionPCIsRequestPC = Me.Columns(FieldNamefldTransactionPCIsRequestPC)
    End Sub

    Private Sub InitClass()
      m_dcfldTransactionPC = New DataColumn(FieldNamefldTransactionPC, GetType(String), Nothing, System.Data.MappingType.Element)
      m_dcfldTransactionPC.AllowDBNull = False
      Me.Columns.Add(m_dcfldTransactionPC)
      m_dcfldTransactionPCName = New DataColumn(FieldNamefldTransactionPCName, GetType(String), Nothing, System.Data.MappingType.Element)
      m_dcfldTransactionPCName.AllowDBNull = False
      Me.Columns.Add(m_dcfldTransactionPCName)
      m_dcfldTransactionPCActive = New DataColumn(FieldNamefldTransactionPCActive, GetType(Boolean), Nothing, System.Data.MappingType.Element)
      m_dcfldTransactionPCActive.AllowDBNull = False
      Me.Columns.Add(m_dcfldTransactionPCActive)
      m_dcfldTransactionPCIsRequestPC = New DataColumn(FieldNamefldTransactionPCIsRequestPC, GetType(Boolean), Nothing, System.Data.MappingType.Element)
      ' Only IsRequestPC accepts DBNull; the other three columns reject rows that leave them null.
      m_dcfldTransactionPCIsRequestPC.AllowDBNull = True
      Me.Columns.Add(m_dcfldTransactionPCIsRequestPC)
    End Sub

    Public Function NewTransactionPCRow() As clsDrTransactionPC
      Return DirectCast(Me.NewRow, clsDrTransactionPC)
    End Function

    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
      ' DataTable calls this for each new row, which is what makes NewRow return the typed row
      ' class.
      Return New clsDrTransactionPC(builder)
    End Function

    Protected Overrides Function GetRowType() As System.Type
      Return GetType(clsDrTransactionPC)
    End Function

    Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
      ' The base handler runs first, so DataTable's own RowChanged subscribers are notified before
      ' the typed event, which is raised only when it has a handler.
      MyBase.OnRowChanged(e)
      If (Not (Me.TransactionPCRowChangedEvent) Is Nothing) Then
        RaiseEvent TransactionPCRowChanged(Me, New clsDtTransactionPCRowChangeEventArgs(DirectCast(e.Row, clsDrTransactionPC), e.Action))
      End If
    End Sub

    Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
      MyBase.OnRowChanging(e)
      If (Not (Me.TransactionPCRowChangingEvent) Is Nothing) Then
        RaiseEvent TransactionPCRowChanging(Me, New clsDtTransactionPCRowChangeEventArgs(DirectCast(e.Row, clsDrTransactionPC), e.Action))
      End If
    End Sub

    Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
      MyBase.OnRowDeleted(e)
      If (Not (Me.TransactionPCRowDeletedEvent) Is Nothing) Then
        RaiseEvent TransactionPCRowDeleted(Me, New clsDtTransactionPCRowChangeEventArgs(DirectCast(e.Row, clsDrTransactionPC), e.Action))
      End If
    End Sub

    Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
      MyBase.OnRowDeleting(e)
      If (Not (Me.TransactionPCRowDeletingEvent) Is Nothing) Then
        RaiseEvent TransactionPCRowDeleting(Me, New clsDtTransactionPCRowChangeEventArgs(DirectCast(e.Row, clsDrTransactionPC), e.Action))
      End If
    End Sub

    Public Sub RemoveTransactionPCRow(ByVal row As clsDrTransactionPC)
      Me.Rows.Remove(row)
    End Sub

    Public Delegate Sub TransactionPCRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtTransactionPCRowChangeEventArgs)

  End Class

#End Region

#Region "Row class"

  Partial Friend Class clsDrTransactionPC
    Inherits DataRow

    Friend Sub New(ByVal rb As DataRowBuilder)
      MyBase.New(rb)
      ' The owning table is cached once so the properties can reach its typed column fields.
      Me.m_dtTransactionPC = CType(Me.Table, clsDtTransactionPC)
    End Sub

    Public Property fldTransactionPC As String
      Get
        ' The CType throws on DBNull, which the non-null rule on this column keeps out of rows
        ' stored in the table.
        Return CType(Me(Me.m_dtTransactionPC.fldTransactionPCColumn), String)
      End Get
      Set(ByVal value As String)
        Me(Me.m_dtTransactionPC.fldTransactionPCColumn) = value
      End Set
    End Property
    Public Property fldTransactionPCName As String
      Get
        ' Reads the name through the cached column object; like fldTransactionPC, the column's
        ' non-null rule keeps DBNull out of stored rows.
        Return CType(Me(Me.m_dtTransactionPC.fldTransactionPCNameColumn), String)
      End Get
      Set(ByVal value As String)
        Me(Me.m_dtTransactionPC.fldTransactionPCNameColumn) = value
      End Set
    End Property
  End Class

#End Region

End Class
