' Deletes rows from the SQL Server table BatchLocation and filters in-memory typed tables of the
' same rows. Each Delete overload either targets one row by its ID or builds a WHERE clause from
' the names of the SqlParameters passed in, with or without a transaction. The two lookup
' functions turn the same parameter style into a DataTable.Select filter expression. The Param
' factories set each parameter name to '@' plus the column name, so one parameter can feed both a
' SQL delete and an in-memory lookup. The nested typed table, row and event-args classes give
' typed access to the ID, description and active columns.
Option Strict Off
Option Explicit On 
Imports System
Imports System.Collections.Generic
Imports System.Linq
Imports System.Data
Imports System.Data.SqlClient
Imports Newtonsoft.Json

Partial Friend NotInheritable Class clsDbBatchLocation

  ''' <summary>
  ''' Removes the single row with this key using the given connection, which must already be open.
  ''' ExecuteNonQuery's row count is ignored, so an ID that matches nothing completes without error.
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal lngfldBatchLocationID As Long)
    Try
      Dim strSql As String = "DELETE FROM [BatchLocation] WHERE [fldBatchLocationID] = @fldBatchLocationID"
      Using scCommand As New SqlCommand(strSql, scConnection)
        ' Allows 30 seconds for the statement instead of the provider default.
        scCommand.CommandTimeout = 30
        scCommand.Parameters.AddWithValue("@fldBatchLocationID", lngfldBatchLocationID)
        scCommand.ExecuteNonQuery()
      End Using
    Catch ex As Threading.ThreadAbortException
      ' Rethrown unchanged so a thread abort keeps its own type instead of being wrapped by the
      ' general handler below.
      Throw
    Catch ex As Exception
      ' Any other failure is wrapped with the table name, and the original exception is kept as
      ' InnerException.
      Throw New ApplicationException("clsDbBatchLocation.Delete: Error deleting data from table ""BatchLocation"": " & ex.Message, ex)
    End Try
  End Sub

  Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
    Try
      Dim strSql As String
      Dim spParam As SqlParameter
      Dim lstWhere As New List(Of String)
      strSql = "DELETE FROM [BatchLocation]"
      For Each spParam In aspParams
        ' The bracketed column name comes from the parameter name with '@' stripped. A name
        ' without the prefix could not also serve as the placeholder, so it is rejected before any
        ' SQL is sent.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' Only '=' is generated. Trim removes '@' from both ends of the name, and the untrimmed
        ' name is reused as the placeholder.
        lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next
      If lstWhere.Count > 0 Then
        strSql = strSql & " WHERE " & Join(lstWhere.ToArray(), " AND ")
      End If
      Using scCommand As New SqlCommand(strSql, scConnection)
        scCommand.CommandTimeout = 30
        ' The caller's own SqlParameter objects supply the values for the placeholders written
        ' into the WHERE text above.
        scCommand.Parameters.AddRange(aspParams)
        scCommand.ExecuteNonQuery()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbBatchLocation.Delete: Error deleting data from table ""BatchLocation"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Same single-row delete as above, but enlisted in the caller's transaction. The transaction
  ''' must belong to scConnection, and commit or rollback is left to the caller.
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldBatchLocationID As Long)
    Try
      Dim strSql As String = "DELETE FROM [BatchLocation] WHERE [fldBatchLocationID] = @fldBatchLocationID"
      Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.AddWithValue("@fldBatchLocationID", lngfldBatchLocationID)
        scCommand.ExecuteNonQuery()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbBatchLocation.Delete: Error deleting data from table ""BatchLocation"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Transactional version of the parameter-built delete. It follows the same naming rules, and
  ''' with no parameters it deletes all rows inside the transaction.
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
    Try
      Dim strSql As String
      Dim spParam As SqlParameter
      Dim lstWhere As New List(Of String)
      strSql = "DELETE FROM [BatchLocation]"
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next
      If lstWhere.Count > 0 Then
        strSql = strSql & " WHERE " & Join(lstWhere.ToArray(), " AND ")
      End If
      Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.AddRange(aspParams)
        scCommand.ExecuteNonQuery()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbBatchLocation.Delete: Error deleting data from table ""BatchLocation"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Translates the parameters into a DataTable.Select expression over rows already held in memory,
  ''' with no database round trip. It returns the first matching row, or Nothing when none match.
  ''' </summary>
  Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtBatchLocation, ByVal ParamArray aspParams() As SqlParameter) As clsDrBatchLocation
    Dim lstFilter As New List(Of String)
    Try
      Dim spParam As SqlParameter
      Dim adrRows() As clsDrBatchLocation
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' String is tested first, so a numeric-looking string such as "12" is still quoted.
        ' Boolean and DateTime come before the general numeric test so each gets its own literal
        ' form.
        If TypeOf spParam.Value Is String Then
          ' Embedded quotes are doubled for the expression syntax. For example, Bay 'A' becomes
          ' fldBatchLocationDescription = 'Bay ''A'''.
          lstFilter.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
        ElseIf TypeOf spParam.Value Is Boolean Then
          ' CStr of a Boolean yields True or False, which the expression parser reads as Boolean
          ' literals.
          lstFilter.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
        ElseIf TypeOf spParam.Value Is DateTime Then
          ' Dates are wrapped in # and formatted with the invariant culture, month first and with
          ' seven fractional-second digits, so the result does not depend on the machine's
          ' regional settings.
          lstFilter.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
        ElseIf IsNumeric(spParam.Value) Then
          ' Invariant formatting keeps '.' as the decimal separator, so 1.5 becomes "= 1.5" even
          ' under a culture that writes 1,5.
          lstFilter.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
        ElseIf TypeOf spParam.Value Is Guid Then
          ' Guids are compared through their string form inside quotes.
          lstFilter.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString() & "'")
        Else
          ' Any other value type stops the lookup. The message reaches the caller wrapped by the
          ' handler below.
          Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType().ToString() & "' on field [" & spParam.ParameterName.Substring(1) & "]")
        End If
      Next
      ' All conditions are joined with AND. An empty parameter list gives an empty filter, which
      ' selects every row. The cast needs the returned array's element type to be the typed row
      ' class.
      adrRows = CType(dtTable.Select(String.Join(" AND ", lstFilter.ToArray())), clsDrBatchLocation())
      ' No match returns Nothing rather than throwing.
      If adrRows Is Nothing OrElse adrRows.Length = 0 Then
        Return Nothing
      End If
      ' When several rows match, only the first in the Select result is returned.
      Return adrRows(0)
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbBatchLocation.LookupDataRowFromTable: Error filtering data in table ""BatchLocation"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Applies the same filter building as LookupDataRowFromTable, but returns every match in a new
  ''' typed table. Rows are copied with ImportRow, so editing the result does not change dtTable.
  ''' </summary>
  Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtBatchLocation, ByVal ParamArray aspParams() As SqlParameter) As clsDtBatchLocation
    Dim lstFilter As New List(Of String)
    Dim spParam As SqlParameter
    Dim adrRows() As clsDrBatchLocation
    Dim drRow As clsDrBatchLocation
    Dim dtResult As clsDtBatchLocation
    Try
      ' Created before filtering, so a lookup with no matches returns an empty table rather than
      ' Nothing.
      dtResult = New clsDtBatchLocation()
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        If TypeOf spParam.Value Is String Then
          lstFilter.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
        ElseIf TypeOf spParam.Value Is Boolean Then
          lstFilter.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
        ElseIf TypeOf spParam.Value Is DateTime Then
          lstFilter.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
        ElseIf IsNumeric(spParam.Value) Then
          lstFilter.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
        ElseIf TypeOf spParam.Value Is Guid Then
          lstFilter.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString() & "'")
        Else
          Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType().ToString() & "' on field [" & spParam.ParameterName.Substring(1) & "]")
        End If
      Next
      adrRows = CType(dtTable.Select(String.Join(" AND ", lstFilter.ToArray())), clsDrBatchLocation())
      If adrRows IsNot Nothing Then
        For Each drRow In adrRows
          ' ImportRow copies the row's values and row state into dtResult.
          dtResult.ImportRow(drRow)
        Next
      End If
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbBatchLocation.LookupDataTableFromTable: Error filtering data in table ""BatchLocation"": " & ex.Message, ex)
    End Try
    Return dtResult
  End Function

  ''' <summary>
  ''' The name is '@' plus the column name, so this parameter works for both the SQL delete and the
  ''' in-memory filter. BigInt matches the Long key.
  ''' </summary>
  Friend Shared Function ParamfldBatchLocationID(ByVal lngfldBatchLocationID As Long) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@fldBatchLocationID", .SqlDbType = SqlDbType.BigInt, .Value = lngfldBatchLocationID}
  End Function

  Friend Shared Function ParamfldBatchLocationDescription(ByVal strfldBatchLocationDescription As String) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@fldBatchLocationDescription", .SqlDbType = SqlDbType.VarChar, .Value = strfldBatchLocationDescription}
  End Function

  ''' <summary>
  ''' Surrounds the escaped text with '%' so a LIKE comparison matches it anywhere in the column.
  ''' For example, Bay becomes %Bay% when escaping leaves it unchanged.
  ''' </summary>
  Friend Shared Function LikeParamfldBatchLocationDescription(ByVal strfldBatchLocationDescription As String) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@fldBatchLocationDescription", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldBatchLocationDescription) & "%"}
  End Function

  Friend Shared Function ParamfldBatchLocationActive(ByVal blnfldBatchLocationActive As Boolean) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@fldBatchLocationActive", .SqlDbType = SqlDbType.Bit, .Value = blnfldBatchLocationActive}
  End Function

  ''' <summary>
  ''' Typed DataTable for BatchLocation rows. It keeps references to its three columns so row
  ''' properties can index by column object instead of by name.
  ''' </summary>
  Friend Class clsDtBatchLocation
    Inherits TypedTableBase(Of clsDrBatchLocation)

    ''' <summary>
    ''' Set by InitClass when a table is built, and by InitVars after cloning or deserialization,
    ''' when the columns already exist.
    ''' </summary>
    Private m_dcfldBatchLocationID As DataColumn
    Private m_dcfldBatchLocationDescription As DataColumn
    Private m_dcfldBatchLocationActive As DataColumn

    ''' <summary>
    ''' BeginInit and EndInit bracket the creation of the three columns in InitClass.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Sub New()
      MyBase.New()
      Me.TableName = "BatchLocation"
      Me.BeginInit()
      Me.InitClass()
      Me.EndInit()
    End Sub

    ''' <summary>
    ''' Copies table-level settings from an existing table. Case sensitivity, locale and namespace
    ''' are copied only when they differ from the owning DataSet, and table.DataSet must not be
    ''' Nothing because it is read on every call.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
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
    ''' The base constructor restores the columns from serialized data, and InitVars then rebinds
    ''' the cached column fields to them by name.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
      Me.InitVars()
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public ReadOnly Property fldBatchLocationIDColumn() As DataColumn
      Get
        Return Me.m_dcfldBatchLocationID
      End Get
    End Property

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public ReadOnly Property fldBatchLocationDescriptionColumn() As DataColumn
      Get
        Return Me.m_dcfldBatchLocationDescription
      End Get
    End Property

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public ReadOnly Property fldBatchLocationActiveColumn() As DataColumn
      Get
        Return Me.m_dcfldBatchLocationActive
      End Get
    End Property

    ''' <summary>
    ''' Counts all rows in the collection, including rows marked deleted.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public ReadOnly Property Count() As Integer
      Get
        Return Me.Rows.Count
      End Get
    End Property

    ''' <summary>
    ''' Casts the stored row to the typed row class; an index outside the range fails in the Rows
    ''' collection.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrBatchLocation
      Get
        Return CType(Me.Rows(index), clsDrBatchLocation)
      End Get
    End Property

    ''' <summary>
    ''' Typed counterparts of the DataTable row events; they are raised from the On... overrides
    ''' below.
    ''' </summary>
    Public Event BatchLocationRowChanging As BatchLocationRowChangeEventHandler

    Public Event BatchLocationRowChanged As BatchLocationRowChangeEventHandler

    Public Event BatchLocationRowDeleting As BatchLocationRowChangeEventHandler

    Public Event BatchLocationRowDeleted As BatchLocationRowChangeEventHandler

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Overloads Sub AddBatchLocationRow(ByVal row As clsDrBatchLocation)
      Me.Rows.Add(row)
    End Sub

    ''' <summary>
    ''' The value order must match the column order from InitClass: ID, description, active. Adding
    ''' the row raises the changing and changed events.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Overloads Function AddBatchLocationRow(ByVal fldBatchLocationID As Long, ByVal fldBatchLocationDescription As String, ByVal fldBatchLocationActive As Boolean) As clsDrBatchLocation
      Dim rowclsDrBatchLocation As clsDrBatchLocation = CType(Me.NewRow, clsDrBatchLocation)
      Dim columnValuesArray() As Object = New Object() {fldBatchLocationID, fldBatchLocationDescription, fldBatchLocationActive}
      rowclsDrBatchLocation.ItemArray = columnValuesArray
      Me.Rows.Add(rowclsDrBatchLocation)
      Return rowclsDrBatchLocation
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Overrides Function Clone() As DataTable
      Dim cln As clsDtBatchLocation = CType(MyBase.Clone, clsDtBatchLocation)
      cln.InitVars()
      Return cln
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Protected Overrides Function CreateInstance() As DataTable
      Return New clsDtBatchLocation()
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Friend Sub InitVars()
      Me.m_dcfldBatchLocationID = MyBase.Columns(clsDbBatchLocation.FieldNamefldBatchLocationID)
      Me.m_dcfldBatchLocationDescription = MyBase.Columns(clsDbBatchLocation.FieldNamefldBatchLocationDescription)
      Me.m_dcfldBatchLocationActive = MyBase.Columns(clsDbBatchLocation.FieldNamefldBatchLocationActive)
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub InitClass()
      Me.m_dcfldBatchLocationID = New DataColumn(clsDbBatchLocation.FieldNamefldBatchLocationID, GetType(System.Int64), Nothing, System.Data.MappingType.Element)
      Me.m_dcfldBatchLocationID.AllowDBNull = False
      MyBase.Columns.Add(Me.m_dcfldBatchLocationID)
      Me.m_dcfldBatchLocationDescription = New DataColumn(clsDbBatchLocation.FieldNamefldBatchLocationDescription, GetType(System.String), Nothing, System.Data.MappingType.Element)
      Me.m_dcfldBatchLocationDescription.AllowDBNull = False
      MyBase.Columns.Add(Me.m_dcfldBatchLocationDescription)
      Me.m_dcfldBatchLocationActive = New DataColumn(clsDbBatchLocation.FieldNamefldBatchLocationActive, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
      Me.m_dcfldBatchLocationActive.AllowDBNull = False
      MyBase.Columns.Add(Me.m_dcfldBatchLocationActive)
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Function NewBatchLocationRow() As clsDrBatchLocation
      Return CType(Me.NewRow, clsDrBatchLocation)
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
      Return New clsDrBatchLocation(builder)
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Protected Overrides Function GetRowType() As System.Type
      Return GetType(clsDrBatchLocation)
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
      MyBase.OnRowChanged(e)
      If (Not (Me.BatchLocationRowChangedEvent) Is Nothing) Then
        RaiseEvent BatchLocationRowChanged(Me, New clsDtBatchLocationRowChangeEventArgs(CType(e.Row, clsDrBatchLocation), e.Action))
      End If
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
      MyBase.OnRowChanging(e)
      If (Not (Me.BatchLocationRowChangingEvent) Is Nothing) Then
        RaiseEvent BatchLocationRowChanging(Me, New clsDtBatchLocationRowChangeEventArgs(CType(e.Row, clsDrBatchLocation), e.Action))
      End If
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
      MyBase.OnRowDeleted(e)
      If (Not (Me.BatchLocationRowDeletedEvent) Is Nothing) Then
        RaiseEvent BatchLocationRowDeleted(Me, New clsDtBatchLocationRowChangeEventArgs(CType(e.Row, clsDrBatchLocation), e.Action))
      End If
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
      MyBase.OnRowDeleting(e)
      If (Not (Me.BatchLocationRowDeletingEvent) Is Nothing) Then
        RaiseEvent BatchLocationRowDeleting(Me, New clsDtBatchLocationRowChangeEventArgs(CType(e.Row, clsDrBatchLocation), e.Action))
      End If
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Sub RemoveBatchLocationRow(ByVal row As clsDrBatchLocation)
      Me.Rows.Remove(row)
    End Sub

    Public Delegate Sub BatchLocationRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtBatchLocationRowChangeEventArgs)

  End Class


  ''' <summary>
  ''' Typed row whose properties read and write the three columns through the owning table's cached
  ''' column objects.
  ''' </summary>
  Friend Class clsDrBatchLocation
    Inherits DataRow

    Private m_dtBatchLocation As clsDtBatchLocation

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Friend Sub New(ByVal rb As DataRowBuilder)
      MyBase.New(rb)
      ' Stores the owning table once so each property access reuses its cached columns.
      Me.m_dtBatchLocation = CType(Me.Table, clsDtBatchLocation)
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Property fldBatchLocationID() As Long
      Get
        ' Because the column rejects DBNull, this cast normally sees a Long.
        Return CType(Me(Me.m_dtBatchLocation.fldBatchLocationIDColumn), Long)
      End Get
      Set(ByVal value As Long)
        Me(Me.m_dtBatchLocation.fldBatchLocationIDColumn) = value
      End Set
    End Property

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Property fldBatchLocationDescription() As String
      Get
        Return CType(Me(Me.m_dtBatchLocation.fldBatchLocationDescriptionColumn), String)
      End Get
      Set(ByVal value As String)
        Me(Me.m_dtBatchLocation.fldBatchLocationDescriptionColumn) = value
      End Set
    End Property

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Property fldBatchLocationActive() As Boolean
      Get
        Return CType(Me(Me.m_dtBatchLocation.fldBatchLocationActiveColumn), Boolean)
      End Get
      Set(ByVal value As Boolean)
        Me(Me.m_dtBatchLocation.fldBatchLocationActiveColumn) = value
      End Set
    End Property

  End Class

  ''' <summary>
  ''' Carries the typed row and the DataRowAction to handlers of the typed table events.
  ''' </summary>
  Friend Class clsDtBatchLocationRowChangeEventArgs
    Inherits EventArgs

    Private eventRow As clsDrBatchLocation
    Private eventAction As DataRowAction

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Sub New(ByVal row As clsDrBatchLocation, ByVal action As DataRowAction)
      MyBase.New()
      Me.eventRow = row
      Me.eventAction = action
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public ReadOnly Property Row() As clsDrBatchLocation
      Get
        Return Me.eventRow
      End Get
    End Property

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public ReadOnly Property Action() As DataRowAction
      Get
        Return Me.eventAction
      End Get
    End Property

  End Class
End Class
