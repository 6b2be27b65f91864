' Filters an in-memory receipts table by parameter values, builds SqlParameters for the receipt
' columns, runs three scalar queries against PosReceipts, and defines the typed table, row and
' event-argument classes these use. The same SqlParameter objects serve both paths:
' LookupDataTableFromTable turns each parameter's name (minus '@') and value into a
' DataTable.Select expression, so a name must match a column. The query helpers run on the
' caller's connection and transaction, which must be open and belong together. Typed rows reach
' their columns through fields the table sets in InitClass or InitVars, so one of those must run
' before any row property is read.
Option Strict Off
Option Explicit On

Imports System.Data.SqlTypes
Imports System.Data.SqlClient
Imports System.Runtime.Serialization
Imports System.Threading

Partial Friend NotInheritable Class clsDbPosReceipts

#Region "Lookup Data Table from Table"

  ' 1.2.10 - Filters data without doing a SQL Server hit.
  Friend Overloads Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtPosReceipts, ByVal ParamArray aspParams() As SqlParameter) As clsDtPosReceipts

    ' Each entry becomes one column comparison, and they are joined with AND, so a row must match
    ' every parameter.
    Dim lsFilter As New List(Of String)
    Dim spParam As SqlParameter
    Dim xParams() As clsDrPosReceipts
    Dim xSelect As clsDrPosReceipts
    Dim xSelectTable As clsDtPosReceipts

    Try

      ' Create a new table to hold the return values.
      xSelectTable = New clsDtPosReceipts()

      ' Build a filter based upon the supplied sql parameter collection.
      For Each spParam In aspParams

        ' The leading '@' is stripped below to get the column name, e.g. "@ReceiptName" filters
        ' column ReceiptName; a name without it is rejected rather than losing its first letter.
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)

        ' Only numbers for IN conditions should be supplied as text. Numbers
        ' representing something else should be supplied as Long's (etc) otherwise
        ' there is the probability of a non-conclusive filter due to localisation.

        If TypeOf spParam.Value Is String Then
          ' Strings are tested before IsNumeric so text such as "12" stays a quoted comparison;
          ' embedded quotes are doubled, e.g. O'Neil becomes 'O''Neil'.
          lsFilter.Add(spParam.ParameterName.Substring(1) + " = '" + CStr(spParam.Value).Replace("'", "''") + "'")
        ElseIf TypeOf spParam.Value Is Boolean Then
          ' Booleans are written as quoted 'True' or 'False' and are caught here, ahead of the
          ' IsNumeric test.
          lsFilter.Add(spParam.ParameterName.Substring(1) + " = '" + CStr(CBool(spParam.Value)) + "'")
        ElseIf TypeOf spParam.Value Is DateTime Then
          ' Dates use the invariant culture and the #...# literal Select expects, in
          ' month/day/year order with seven fractional digits so the full tick precision takes
          ' part in the match.
          lsFilter.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) + " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
        ElseIf IsNumeric(spParam.Value) Then
          ' Invariant formatting keeps a value such as 1.5 from being written as 1,5 under a
          ' comma-decimal locale.
          lsFilter.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) + " = {0}", spParam.Value))
        ElseIf TypeOf spParam.Value Is Guid Then
          lsFilter.Add(spParam.ParameterName.Substring(1) + " = '" + spParam.Value.ToString() + "'")
        Else
          ' Any other type is refused, including DBNull; a Nothing value fails on GetType and is
          ' wrapped by the handler below, so neither can be used to filter for nulls.
          Throw New ApplicationException("Cannot select by data type '" + spParam.Value.GetType().ToString() + "' on field [" + spParam.ParameterName.Substring(1) + "]")
        End If

      Next

      ' With no parameters the joined filter is empty and Select returns every row. The array cast
      ' holds because Select sizes its result array from GetRowType, which the typed table
      ' overrides.
      xParams = CType(dtTable.Select(String.Join(" AND ", lsFilter.ToArray())), clsDrPosReceipts())

      If Not xParams Is Nothing Then
        For Each xSelect In xParams
          ' ImportRow copies each row's values and state into the new table, so edits to the
          ' result do not reach dtTable.
          xSelectTable.ImportRow(xSelect)
        Next
      End If

    Catch eX As ThreadAbortException
      ' Rethrown unchanged so thread aborts are not wrapped like other errors.
      Throw

    Catch eX As Exception
      ' Every other failure, including the ApplicationExceptions thrown above, is rewrapped with
      ' the method name and keeps the original as InnerException.
      Throw New ApplicationException("clsDbPosReceipts.LookupDataTableFromTable: Error filtering data in table ""PosReceipts"": " + eX.Message, eX)

    End Try

    Return xSelectTable

  End Function

#End Region

#Region "Parameter Builders"

  ''' <summary>
  ''' Exact-match parameter; its name doubles as the column name when passed to
  ''' LookupDataTableFromTable.
  ''' </summary>
  Friend Shared Function ParamReceiptName(ByVal strReceiptName As String) As SqlParameter
    Dim spParamReceiptName As New SqlParameter()
    spParamReceiptName.ParameterName = "@ReceiptName"
    spParamReceiptName.SqlDbType = SqlDbType.VarChar
    spParamReceiptName.Value = strReceiptName
    Return spParamReceiptName
  End Function

  ''' <summary>
  ''' The value is a LIKE pattern, which suits a SQL LIKE clause; LookupDataTableFromTable would
  ''' compare it with '=' as literal text.
  ''' </summary>
  Friend Shared Function LikeParamReceiptName(ByVal strReceiptName As String) As SqlParameter
    Dim spParamReceiptName As New SqlParameter()
    spParamReceiptName.ParameterName = "@ReceiptName"
    spParamReceiptName.SqlDbType = SqlDbType.VarChar
    ' Builds a "contains" match with '%', '_' and '[' taken literally, e.g. "50%"
    ' becomes "%50[%]%". strReceiptName must not be Nothing.
    spParamReceiptName.Value = "%" + EscapeLikeWildcards(strReceiptName) + "%"
    Return spParamReceiptName
  End Function

  ''' <summary>
  ''' An Integer value, so LookupDataTableFromTable takes the invariant-number branch, e.g.
  ''' ReceiptSortOrder = 3.
  ''' </summary>
  Friend Shared Function ParamReceiptSortOrder(ByVal intReceiptSortOrder As Integer) As SqlParameter
    Dim spParamReceiptSortOrder As New SqlParameter()
    spParamReceiptSortOrder.ParameterName = "@ReceiptSortOrder"
    spParamReceiptSortOrder.SqlDbType = SqlDbType.Int
    spParamReceiptSortOrder.Value = intReceiptSortOrder
    Return spParamReceiptSortOrder
  End Function

  Friend Shared Function ParamReceiptXslt(ByVal strReceiptXslt As String) As SqlParameter
    Dim spParamReceiptXslt As New SqlParameter()
    spParamReceiptXslt.ParameterName = "@ReceiptXslt"
    spParamReceiptXslt.SqlDbType = SqlDbType.VarChar
    spParamReceiptXslt.Value = strReceiptXslt
    Return spParamReceiptXslt
  End Function

  ''' <summary>
  ''' Pattern form of ParamReceiptXslt, built the same way as LikeParamReceiptName.
  ''' </summary>
  Friend Shared Function LikeParamReceiptXslt(ByVal strReceiptXslt As String) As SqlParameter
    Dim spParamReceiptXslt As New SqlParameter()
    spParamReceiptXslt.ParameterName = "@ReceiptXslt"
    spParamReceiptXslt.SqlDbType = SqlDbType.VarChar
    spParamReceiptXslt.Value = "%" + EscapeLikeWildcards(strReceiptXslt) + "%"
    Return spParamReceiptXslt
  End Function

#End Region

  ''' <summary>
  ''' Returns the template text for a receipt name, or Nothing when no row matches or the column is
  ''' NULL; ExecuteScalar reads the first column of the first row, so only one value comes back even
  ''' if several rows share the name.
  ''' </summary>
  Friend Shared Function GetReceiptXslt(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strReceiptName As String) As String
    Dim strQuery As String
    Dim objResult As Object = Nothing
    strQuery = "SELECT [ReceiptXslt] FROM [PosReceipts] WHERE [ReceiptName] = @ReceiptName"
    Using scCommand As New SqlCommand(strQuery, scConnection, stTransaction)
      scCommand.Parameters.Add("@ReceiptName", SqlDbType.VarChar).Value = strReceiptName
      objResult = scCommand.ExecuteScalar()
    End Using
    If (Not objResult Is Nothing) AndAlso (Not TypeOf objResult Is DBNull) Then
      Return CType(objResult, String)
    Else
      Return Nothing
    End If
  End Function

  ''' <summary>
  ''' MAX is NULL on an empty table, which arrives as DBNull and yields 1; otherwise the result is
  ''' one past the highest, e.g. 7 gives 8. Running on the caller's transaction lets the value
  ''' account for rows that transaction inserted earlier.
  ''' </summary>
  Friend Shared Function GetNextReceiptSortOrder(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As Integer
    Dim strQuery As String
    Dim objResult As Object = Nothing
    strQuery = "SELECT MAX([ReceiptSortOrder]) FROM [PosReceipts]"
    Using scCommand As New SqlCommand(strQuery, scConnection, stTransaction)
      objResult = scCommand.ExecuteScalar()
    End Using
    If (Not objResult Is Nothing) AndAlso (Not TypeOf objResult Is DBNull) Then
      Return CType(objResult, Integer) + 1
    Else
      Return 1
    End If
  End Function

  ''' <summary>
  ''' COUNT(*) always returns one non-null value, so the CInt never meets DBNull; any count above
  ''' zero means the name exists.
  ''' </summary>
  Friend Shared Function DoesSaleReceiptTemplateExist(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strReceiptName As String) As Boolean
    Dim strQuery As String
    strQuery = "SELECT COUNT(*) FROM [PosReceipts] WHERE [ReceiptName] = @ReceiptName"
    Using scCommand As New SqlCommand(strQuery, scConnection, stTransaction)
      scCommand.Parameters.Add("@ReceiptName", SqlDbType.VarChar).Value = strReceiptName
      Return CInt(scCommand.ExecuteScalar()) > 0
    End Using
  End Function

#Region "Typed Data Table"

  ''' <summary>
  ''' Typed DataTable for PosReceipts with three non-null columns, re-raising the base row events
  ''' with typed rows.
  ''' </summary>
  Friend Class clsDtPosReceipts
    Inherits TypedTableBase(Of clsDrPosReceipts)

    ''' <summary>
    ''' Cached column references used by the typed row properties; set by InitClass for new tables
    ''' and by InitVars after cloning or deserialising.
    ''' </summary>
    Private m_dcReceiptName As DataColumn
    Private m_dcReceiptSortOrder As DataColumn
    Private m_dcReceiptXslt As DataColumn

    Public Event PosReceiptsRowChanging As PosReceiptsRowChangeEventHandler
    Public Event PosReceiptsRowChanged As PosReceiptsRowChangeEventHandler
    Public Event PosReceiptsRowDeleting As PosReceiptsRowChangeEventHandler
    Public Event PosReceiptsRowDeleted As PosReceiptsRowChangeEventHandler

    Public Delegate Sub PosReceiptsRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtPosReceiptsRowChangeEventArgs)

    ''' <summary>
    ''' BeginInit/EndInit bracket column creation so the table finishes initialising only once all
    ''' three columns exist.
    ''' </summary>
    Public Sub New()
      Me.TableName = "PosReceipts"
      Me.BeginInit()
      Me.InitClass()
      Me.EndInit()
    End Sub

    ''' <summary>
    ''' Copies settings from an untyped table only where they differ from its DataSet, so
    ''' table.DataSet must not be Nothing. No columns are created here.
    ''' </summary>
    Friend Sub New(ByVal table As DataTable)
      Me.TableName = table.TableName
      If table.CaseSensitive <> table.DataSet.CaseSensitive Then
        Me.CaseSensitive = table.CaseSensitive
      End If
      If table.Locale.ToString() <> table.DataSet.Locale.ToString() Then
        Me.Locale = table.Locale
      End If
      If table.Namespace <> table.DataSet.Namespace Then
        Me.Namespace = table.Namespace
      End If
      Me.Prefix = table.Prefix
      Me.MinimumCapacity = table.MinimumCapacity
    End Sub

    ''' <summary>
    ''' The base restores the serialised columns, then InitVars rebinds the cached fields to them by
    ''' name.
    ''' </summary>
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
      Me.InitVars()
    End Sub

    Public ReadOnly Property ReceiptNameColumn() As DataColumn
      Get
        Return Me.m_dcReceiptName
      End Get
    End Property

    Public ReadOnly Property ReceiptSortOrderColumn() As DataColumn
      Get
        Return Me.m_dcReceiptSortOrder
      End Get
    End Property

    Public ReadOnly Property ReceiptXsltColumn() As DataColumn
      Get
        Return Me.m_dcReceiptXslt
      End Get
    End Property

    Public ReadOnly Property Count() As Integer
      Get
        Return Me.Rows.Count
      End Get
    End Property

    ''' <summary>
    ''' Casts the row at index; an out-of-range index raises the row collection's exception.
    ''' </summary>
    Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrPosReceipts
      Get
        Return CType(Me.Rows(index), clsDrPosReceipts)
      End Get
    End Property

    Public Overloads Sub AddPosReceiptsRow(ByVal row As clsDrPosReceipts)
      Me.Rows.Add(row)
    End Sub

    ''' <summary>
    ''' Values go in the column order InitClass sets (name, sort order, XSLT), and the row is added
    ''' before being returned.
    ''' </summary>
    Public Overloads Function AddPosReceiptsRow(ByVal ReceiptName As String, ByVal ReceiptSortOrder As Integer, ByVal ReceiptXslt As String) As clsDrPosReceipts
      Dim rowPosReceipts As clsDrPosReceipts = CType(Me.NewRow(), clsDrPosReceipts)
      Dim columnValuesArray() As Object = New Object() {ReceiptName, ReceiptSortOrder, ReceiptXslt}
      rowPosReceipts.ItemArray = columnValuesArray
      Me.Rows.Add(rowPosReceipts)
      Return rowPosReceipts
    End Function

    Public Overrides Function Clone() As DataTable
      ' The base clone has its own column objects, so InitVars re-points the cached fields at them
      ' instead of at this table's columns.
      Dim dtClone As clsDtPosReceipts = CType(MyBase.Clone(), clsDtPosReceipts)
      dtClone.InitVars()
      Return dtClone
    End Function

    Protected Overrides Function CreateInstance() As DataTable
      Return New clsDtPosReceipts()
    End Function

    Friend Sub InitVars()
      ' Looks columns up by name; a missing one leaves its field Nothing, and the matching row
      ' property then fails.
      Me.m_dcReceiptName = Me.Columns(FieldNameReceiptName)
      Me.m_dcReceiptSortOrder = Me.Columns(FieldNameReceiptSortOrder)
      Me.m_dcReceiptXslt = Me.Columns(FieldNameReceiptXslt)
    End Sub

    Private Sub InitClass()
      Me.m_dcReceiptName = New DataColumn(FieldNameReceiptName, GetType(String), Nothing, MappingType.Element)
      ' With AllowDBNull False on all three columns, adding a row while any of them still holds
      ' DBNull throws.
      Me.m_dcReceiptName.AllowDBNull = False
      Me.Columns.Add(Me.m_dcReceiptName)
      Me.m_dcReceiptSortOrder = New DataColumn(FieldNameReceiptSortOrder, GetType(Integer), Nothing, MappingType.Element)
      Me.m_dcReceiptSortOrder.AllowDBNull = False
      Me.Columns.Add(Me.m_dcReceiptSortOrder)
      Me.m_dcReceiptXslt = New DataColumn(FieldNameReceiptXslt, GetType(String), Nothing, MappingType.Element)
      Me.m_dcReceiptXslt.AllowDBNull = False
      Me.Columns.Add(Me.m_dcReceiptXslt)
    End Sub

    Public Function NewPosReceiptsRow() As clsDrPosReceipts
      Return CType(Me.NewRow(), clsDrPosReceipts)
    End Function

    ''' <summary>
    ''' Called whenever the table makes a row, so every row here is a clsDrPosReceipts, which the
    ''' casts in Item, LookupDataTableFromTable and the events rely on.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
      Return New clsDrPosReceipts(builder)
    End Function

    Protected Overrides Function GetRowType() As Type
      Return GetType(clsDrPosReceipts)
    End Function

    ''' <summary>
    ''' The base handler runs first, then the typed event is raised with the row cast to
    ''' clsDrPosReceipts; the three handlers below follow the same order.
    ''' </summary>
    Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
      MyBase.OnRowChanged(e)
      RaiseEvent PosReceiptsRowChanged(Me, New clsDtPosReceiptsRowChangeEventArgs(CType(e.Row, clsDrPosReceipts), e.Action))
    End Sub

    Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
      MyBase.OnRowChanging(e)
      RaiseEvent PosReceiptsRowChanging(Me, New clsDtPosReceiptsRowChangeEventArgs(CType(e.Row, clsDrPosReceipts), e.Action))
    End Sub

    Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
      MyBase.OnRowDeleted(e)
      RaiseEvent PosReceiptsRowDeleted(Me, New clsDtPosReceiptsRowChangeEventArgs(CType(e.Row, clsDrPosReceipts), e.Action))
    End Sub

    Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
      MyBase.OnRowDeleting(e)
      RaiseEvent PosReceiptsRowDeleting(Me, New clsDtPosReceiptsRowChangeEventArgs(CType(e.Row, clsDrPosReceipts), e.Action))
    End Sub

    Public Sub RemovePosReceiptsRow(ByVal row As clsDrPosReceipts)
      Me.Rows.Remove(row)
    End Sub

  End Class

  Friend Class clsDrPosReceipts
    Inherits DataRow

    ''' <summary>
    ''' Caches the owning typed table so the accessors reach its column fields without casting Table
    ''' on each call.
    ''' </summary>
    Private m_dtPosReceipts As clsDtPosReceipts

    Friend Sub New(ByVal rb As DataRowBuilder)
      MyBase.New(rb)
      Me.m_dtPosReceipts = CType(Me.Table, clsDtPosReceipts)
    End Sub

    Public Property ReceiptName() As String
      Get
        ' On a new row whose ReceiptName has not been set the stored value is DBNull, and CStr
        ' throws instead of returning a string.
        Return CStr(MyBase.Item(Me.m_dtPosReceipts.ReceiptNameColumn))
      End Get
      Set(ByVal value As String)
        MyBase.Item(Me.m_dtPosReceipts.ReceiptNameColumn) = value
      End Set
    End Property

    Public Property ReceiptSortOrder() As Integer
      Get
        Return CInt(MyBase.Item(Me.m_dtPosReceipts.ReceiptSortOrderColumn))
      End Get
      Set(ByVal value As Integer)
        MyBase.Item(Me.m_dtPosReceipts.ReceiptSortOrderColumn) = value
      End Set
    End Property

    Public Property ReceiptXslt() As String
      Get
        Return CStr(MyBase.Item(Me.m_dtPosReceipts.ReceiptXsltColumn))
      End Get
      Set(ByVal value As String)
        MyBase.Item(Me.m_dtPosReceipts.ReceiptXsltColumn) = value
      End Set
    End Property

  End Class

  ''' <summary>
  ''' Immutable carrier for the typed row and the DataRowAction passed to the four table events.
  ''' </summary>
  Friend Class clsDtPosReceiptsRowChangeEventArgs
    Inherits EventArgs

    Private eventRow As clsDrPosReceipts
    Private eventAction As DataRowAction

    Public Sub New(ByVal row As clsDrPosReceipts, ByVal action As DataRowAction)
      Me.eventRow = row
      Me.eventAction = action
    End Sub

    Public ReadOnly Property Row() As clsDrPosReceipts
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
