' Defines an in-memory table and row type for call-transaction records, helpers that build
' SqlParameter objects for each field, and two lookups that search a table using those parameters.
' Each lookup turns its parameters into one DataTable.Select filter by stripping the leading "@"
' to get the column name and quoting the value according to its runtime type. The clauses are
' joined with AND. One lookup returns the first matching row. The other copies every match into a
' new, separate table of the same type. The table class keeps typed references to its seven
' columns, and the row class reads and writes its fields through them, so those references must be
' bound by InitClass or InitVars before any row property is used.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.Reflection


Partial Friend NotInheritable Class clsRalbetoDbCallTransaction

#Region " 'LookupDataRowFromTable' Function "
  ' PURPOSE: Find the row in the given table that matches the given parameter values.
  '
  Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsRalbetoDtCallTransaction, _
           ByVal ParamArray aspParams() As SqlParameter) _
           As clsRalbetoDrCallTransaction

    ' This function converts a field definition to a select expression
    ' and perform the row selection based on the given search parameters.
    ' It is ASSUMED that the parameter SqlDbType's have appropriate data types
    ' based on their ParameterName for that field!

    ' Setup clause.
    Dim aclsClauseElements As List(Of String) = New List(Of String)

    ' Process each parameter.
    Try
      ' Build the select expression from the parameter list.
      For Each spParam As SqlParameter In aspParams

        ' Reject all non-parameter values.
        If Not spParam.ParameterName.StartsWith("@") Then
          ' This throw is inside the Try, so the catch below wraps it again; callers see this text
          ' after the method prefix, with this exception as the InnerException.
          Throw New ApplicationException( _
            "Parameter name missing leading '@'. Parameter: " _
            & spParam.ParameterName)
        End If

        ' Append this WHERE clause section to the select expression
        ' based on the type of field.
        If TypeOf spParam.Value Is String Then

          ' Handle single-quotes by replacing them with a pair of single-quotes,
          ' which won't effect the contents of the string.
          aclsClauseElements.Add( _
            spParam.ParameterName.Substring(1) _
            & " = '" & CType(spParam.Value, String).Replace("'", "''") _
            & "'")

        ElseIf TypeOf spParam.Value Is Boolean Then
          ' Boolean.ToString yields "True" or "False", which the DataColumn expression syntax
          ' accepts as literals, e.g. "CallCompleted = True".
          aclsClauseElements.Add( _
            spParam.ParameterName.Substring(1) _
            & " = " & CType(spParam.Value, Boolean).ToString())

        ElseIf TypeOf spParam.Value Is Date Then
          ' Use the invariant format.
          aclsClauseElements.Add(String.Format( _
            System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, _
            spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", _
            spParam.Value))

        ElseIf IsNumeric(spParam.Value) Then
          ' Use the invariant format.
          aclsClauseElements.Add(String.Format( _
            System.Globalization.CultureInfo.InvariantCulture.NumberFormat, _
            spParam.ParameterName.Substring(1) & " = {0}", _
            spParam.Value))

        ElseIf TypeOf spParam.Value Is Guid Then
          ' Guid values are compared as quoted strings, in the form produced by Guid.ToString.
          aclsClauseElements.Add( _
            spParam.ParameterName.Substring(1) _
            & " = '" & spParam.Value.ToString() _
            & "'")

        Else
          ' A Nothing value fails every test above and reaches this branch, where the GetType call
          ' itself fails; the outer catch wraps that error too. A DBNull value gets here and is
          ' reported with type System.DBNull.
          Throw New ApplicationException( _
            "Cannot select by data type '" & spParam.Value.GetType().ToString() _
            & "' on field [" & spParam.ParameterName.Substring(1) & "]")
        End If

      Next

      ' Attempt to find the data in the table.

      ' Perform the row selection.
      Dim adrRows() As clsRalbetoDrCallTransaction = Nothing
      ' With no parameters the joined filter is an empty string, and Select then returns every
      ' row, so the first row of the table is returned.
      adrRows = dtTable.Select(String.Join(" AND ", aclsClauseElements.ToArray()))

      ' Return the first selected row, or Nothing if no rows were selected.
      If adrRows Is Nothing OrElse adrRows.Length = 0 Then
        ' Select normally returns an empty array when nothing matches, so this path means no
        ' match. The Nothing test also covers a Nothing result.
        Return Nothing
      Else
        ' When several rows match, only the first is returned, in the order Select produces.
        Return adrRows(0)
      End If

    Catch expError As System.Threading.ThreadAbortException
      ' ThreadAbortException is rethrown unchanged so it keeps its own type instead of being
      ' wrapped as an ApplicationException.
      Throw

    Catch expError As Exception
      ' Every other failure is rethrown as an ApplicationException that names this method and
      ' table and keeps the original as InnerException. That includes the validation errors above
      ' and errors from Select, such as an unknown column name.
      Throw New ApplicationException( _
        "clsRalbetoDbCallTransaction.LookupDataRowFromTable: " _
        & "Error filtering data in table ""CallTransaction"": " _
        & expError.Message, _
        expError)

    End Try

  End Function
#End Region

#Region " 'LookupDataTableFromTable' Function "
  ' PURPOSE: Find the rows in the given table that matches the given parameter values.
  '
  Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsRalbetoDtCallTransaction, _
           ByVal ParamArray aspParams() As SqlParameter) _
           As clsRalbetoDtCallTransaction

    ' Declared outside the Try so the Return after End Try can use it; on any error the catch
    ' rethrows, so that Return is reached only on success.
    Dim dtResults As clsRalbetoDtCallTransaction
    Dim adrFound() As clsRalbetoDrCallTransaction

    ' This function converts a field definition to a select expression
    ' and perform the row selection based on the given search parameters.
    ' It is ASSUMED that the parameter SqlDbType's have appropriate data types
    ' based on their ParameterName for that field!

    ' Setup clause.
    Dim aclsClauseElements As List(Of String) = New List(Of String)

    ' Process each parameter.
    Try

      ' Setup the results datatable.
      dtResults = New clsRalbetoDtCallTransaction()

      ' Build the select expression from the parameter list.
      For Each spParam As SqlParameter In aspParams

        ' Reject all non-parameter values.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException( _
            "Parameter name missing leading '@'. Parameter: " _
            & spParam.ParameterName)
        End If

        ' Append this WHERE clause section to the select expression
        ' based on the type of field.
        If TypeOf spParam.Value Is String Then

          ' Handle single-quotes by replacing them with a pair of single-quotes,
          ' which won't effect the contents of the string.
          aclsClauseElements.Add(spParam.ParameterName.Substring(1) _
            & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")

        ElseIf TypeOf spParam.Value Is Boolean Then
          ' CStr on a Boolean yields "True" or "False", the same text as the first lookup's
          ' Boolean branch.
          aclsClauseElements.Add(spParam.ParameterName.Substring(1) _
            & " = " & CStr(CType(spParam.Value, Boolean)))

        ElseIf TypeOf spParam.Value Is Date Then
          ' Use the invariant format.
          aclsClauseElements.Add(String.Format( _
            System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, _
            spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", _
            spParam.Value))

        ElseIf IsNumeric(spParam.Value) Then
          ' Use the invariant format.
          aclsClauseElements.Add(String.Format( _
            System.Globalization.CultureInfo.InvariantCulture.NumberFormat, _
            spParam.ParameterName.Substring(1) & " = {0}", _
            spParam.Value))

        ElseIf TypeOf spParam.Value Is Guid Then
          aclsClauseElements.Add( _
            spParam.ParameterName.Substring(1) & " = '" _
            & spParam.Value.ToString() & "'")

        Else
          Throw New ApplicationException( _
            "Cannot select by data type '" & spParam.Value.GetType().ToString() _
            & "' on field [" & spParam.ParameterName.Substring(1) & "]")
        End If

      Next

      ' Attempt to find the data in the table.

      ' Perform the row selection.
      adrFound = dtTable.Select(String.Join(" AND ", aclsClauseElements.ToArray()))

      ' Import each selected row into the new table.
      If adrFound IsNot Nothing Then
        ' An empty match array skips the loop, so an empty table with the full column layout is
        ' returned.
        For Each drFound As clsRalbetoDrCallTransaction In adrFound
          ' ImportRow copies each row's values and RowState into dtResults, so later edits to the
          ' result do not touch dtTable.
          dtResults.ImportRow(drFound)
        Next
      End If

    Catch expError As System.Threading.ThreadAbortException
      Throw

    Catch expError As Exception
      Throw New ApplicationException( _
        "clsRalbetoDbCallTransaction.LookupDataTableFromTable: " _
        & "Error filtering data in table ""CallTransaction"": " _
        & expError.Message, _
        expError)

    End Try

    Return dtResults
  End Function
#End Region

#Region " Parameter Functions "
  ''' <summary>
  ''' Each Param helper builds a parameter whose name, without the "@", must equal a column name in
  ''' the table, or the lookup's Select fails on an unknown column. The Integer value here goes
  ''' through the lookups' numeric branch.
  ''' </summary>
  Friend Shared Function ParamCallTransactionID(ByVal intCallTransactionID As Integer) As SqlParameter
    Return New SqlParameter() With { _
      .ParameterName = "@CallTransactionID", _
      .SqlDbType = SqlDbType.Int, _
      .Value = intCallTransactionID}
  End Function

  ''' <summary>
  ''' A Date value goes through the lookups' Date branch and is written as a #-delimited invariant
  ''' literal.
  ''' </summary>
  Friend Shared Function ParamCallDate(ByVal dtCallDate As Date) As SqlParameter
    Return New SqlParameter() With { _
      .ParameterName = "@CallDate", _
      .SqlDbType = SqlDbType.DateTime, _
      .Value = dtCallDate}
  End Function

  ''' <summary>
  ''' A Boolean value goes through the lookups' Boolean branch, e.g. "CallCompleted = False".
  ''' </summary>
  Friend Shared Function ParamCallCompleted(ByVal blnCallCompleted As Boolean) As SqlParameter
    Return New SqlParameter() With { _
      .ParameterName = "@CallCompleted", _
      .SqlDbType = SqlDbType.Bit, _
      .Value = blnCallCompleted}
  End Function

  ''' <summary>
  ''' A Nothing strCallNote is stored as a Nothing value, which the lookups reject in their final
  ''' branch.
  ''' </summary>
  Friend Shared Function ParamCallNote(ByVal strCallNote As String) As SqlParameter
    Return New SqlParameter() With { _
      .ParameterName = "@CallNote", _
      .SqlDbType = SqlDbType.VarChar, _
      .Value = strCallNote}
  End Function

  ''' <summary>
  ''' For LIKE-style matching, the note is wrapped in % wildcards and literal percent signs,
  ''' underscores and brackets are bracketed, e.g. "50% off" becomes "%50[%] off%". strCallNote
  ''' must not be Nothing, because Replace is called on it.
  ''' </summary>
  Friend Shared Function LikeParamCallNote(ByVal strCallNote As String) As SqlParameter
    Return New SqlParameter() With { _
      .ParameterName = "@CallNote", _
      .SqlDbType = SqlDbType.VarChar, _
      .Value = "%" & EscapeLikeWildcards(strCallNote) & "%"}
  End Function

  ''' <summary>
  ''' Same Boolean handling as CallCompleted, under the CallOrder column name.
  ''' </summary>
  Friend Shared Function ParamCallOrder(ByVal blnCallOrder As Boolean) As SqlParameter
    Return New SqlParameter() With { _
      .ParameterName = "@CallOrder", _
      .SqlDbType = SqlDbType.Bit, _
      .Value = blnCallOrder}
  End Function

  ''' <summary>
  ''' Integer value, handled by the lookups' numeric branch as "EmployeeID = n".
  ''' </summary>
  Friend Shared Function ParamEmployeeID(ByVal intEmployeeID As Integer) As SqlParameter
    Return New SqlParameter() With { _
      .ParameterName = "@EmployeeID", _
      .SqlDbType = SqlDbType.Int, _
      .Value = intEmployeeID}
  End Function

  ''' <summary>
  ''' Integer value, handled by the lookups' numeric branch as "CompanyContactID = n".
  ''' </summary>
  Friend Shared Function ParamCompanyContactID(ByVal intCompanyContactID As Integer) As SqlParameter
    Return New SqlParameter() With { _
      .ParameterName = "@CompanyContactID", _
      .SqlDbType = SqlDbType.Int, _
      .Value = intCompanyContactID}
  End Function
#End Region

#Region " 'clsRalbetoDtCallTransaction' Class "
  ''' <summary>
  ''' Strongly typed DataTable: holds the seven column references, creates
  ''' clsRalbetoDrCallTransaction rows, and raises typed copies of the row change events.
  ''' </summary>
  Friend Class clsRalbetoDtCallTransaction
    Inherits TypedTableBase(Of clsRalbetoDrCallTransaction)

    ''' <summary>
    ''' These fields are set by InitClass when the table builds its own columns, or by InitVars when
    ''' the columns already exist; the row properties read through them.
    ''' </summary>
    Private m_dcCallTransactionID As DataColumn
    Private m_dcCallDate As DataColumn
    Private m_dcCallCompleted As DataColumn
    Private m_dcCallNote As DataColumn
    Private m_dcCallOrder As DataColumn
    Private m_dcEmployeeID As DataColumn
    Private m_dcCompanyContactID As DataColumn

    ''' <summary>
    ''' Each typed event is raised right after the matching base DataTable event, with the row cast
    ''' to clsRalbetoDrCallTransaction.
    ''' </summary>
    Public Event CallTransactionRowChanging As CallTransactionRowChangeEventHandler
    Public Event CallTransactionRowChanged As CallTransactionRowChangeEventHandler
    Public Event CallTransactionRowDeleting As CallTransactionRowChangeEventHandler
    Public Event CallTransactionRowDeleted As CallTransactionRowChangeEventHandler

    Public Delegate Sub CallTransactionRowChangeEventHandler(ByVal sender As Object, _
      ByVal e As clsRalbetoDtCallTransactionRowChangeEventArgs)

    ''' <summary>
    ''' BeginInit and EndInit bracket column creation so the table is in a complete state once the
    ''' constructor returns.
    ''' </summary>
    Public Sub New()
      Me.TableName = "CallTransaction"
      Me.BeginInit()
      Me.InitClass()
      Me.EndInit()
    End Sub

    ''' <summary>
    ''' Copies table settings from an existing table. Case sensitivity, locale and namespace are set
    ''' only where they differ from the owning DataSet. No columns are created and InitVars is not
    ''' called, so the column fields stay Nothing here.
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
    ''' After the base rebuilds columns from the serialized data, InitVars rebinds the column fields
    ''' by name.
    ''' </summary>
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
                      ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
      Me.InitVars()
    End Sub

    Public ReadOnly Property CallTransactionIDColumn() As DataColumn
      Get
        Return m_dcCallTransactionID
      End Get
    End Property

    Public ReadOnly Property CallDateColumn() As DataColumn
      Get
        Return m_dcCallDate
      End Get
    End Property

    Public ReadOnly Property CallCompletedColumn() As DataColumn
      Get
        Return m_dcCallCompleted
      End Get
    End Property

    Public ReadOnly Property CallNoteColumn() As DataColumn
      Get
        Return m_dcCallNote
      End Get
    End Property

    Public ReadOnly Property CallOrderColumn() As DataColumn
      Get
        Return m_dcCallOrder
      End Get
    End Property

    Public ReadOnly Property EmployeeIDColumn() As DataColumn
      Get
        Return m_dcEmployeeID
      End Get
    End Property

    Public ReadOnly Property CompanyContactIDColumn() As DataColumn
      Get
        Return m_dcCompanyContactID
      End Get
    End Property

    ''' <summary>
    ''' Rows.Count also counts rows marked Deleted that have not yet been accepted.
    ''' </summary>
    Public ReadOnly Property Count() As Integer
      Get
        Return Me.Rows.Count
      End Get
    End Property

    ''' <summary>
    ''' The cast succeeds because NewRowFromBuilder makes every row of this table a
    ''' clsRalbetoDrCallTransaction.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal index As Integer) As clsRalbetoDrCallTransaction
      Get
        Return CType(Me.Rows(index), clsRalbetoDrCallTransaction)
      End Get
    End Property

    Public Overloads Sub AddCallTransactionRow(ByVal row As clsRalbetoDrCallTransaction)
      Me.Rows.Add(row)
    End Sub

    ''' <summary>
    ''' The array order must match the column order set in InitClass: ID, date, completed, note,
    ''' order, employee, contact. Rows.Add then applies the table's constraints, including the
    ''' non-null rule on every column.
    ''' </summary>
    Public Overloads Function AddCallTransactionRow(ByVal CallTransactionID As Integer, _
        ByVal CallDate As Date, _
        ByVal CallCompleted As Boolean, _
        ByVal CallNote As String, _
        ByVal CallOrder As Boolean, _
        ByVal EmployeeID As Integer, _
        ByVal CompanyContactID As Integer) As clsRalbetoDrCallTransaction
      Dim drRow As clsRalbetoDrCallTransaction = CType(Me.NewRow(), clsRalbetoDrCallTransaction)
      Dim aobjValues() As Object = New Object() {CallTransactionID, CallDate, CallCompleted, _
        CallNote, CallOrder, EmployeeID, CompanyContactID}
      drRow.ItemArray = aobjValues
      Me.Rows.Add(drRow)
      Return drRow
    End Function

    ''' <summary>
    ''' InitVars points the copied table's column fields at its own columns.
    ''' </summary>
    Public Overrides Function Clone() As DataTable
      Dim dtClone As clsRalbetoDtCallTransaction = CType(MyBase.Clone(), clsRalbetoDtCallTransaction)
      dtClone.InitVars()
      Return dtClone
    End Function

    ''' <summary>
    ''' Lets base operations that create a new table, such as Clone, produce this typed class.
    ''' </summary>
    Protected Overrides Function CreateInstance() As DataTable
      Return New clsRalbetoDtCallTransaction()
    End Function

    ''' <summary>
    ''' Looks up each column by name; a column that is not present leaves its field Nothing.
    ''' </summary>
    Friend Sub InitVars()
      m_dcCallTransactionID = Me.Columns(FieldNameCallTransactionID)
      m_dcCallDate = Me.Columns(FieldNameCallDate)
      m_dcCallCompleted = Me.Columns(FieldNameCallCompleted)
      m_dcCallNote = Me.Columns(FieldNameCallNote)
      m_dcCallOrder = Me.Columns(FieldNameCallOrder)
      m_dcEmployeeID = Me.Columns(FieldNameEmployeeID)
      m_dcCompanyContactID = Me.Columns(FieldNameCompanyContactID)
    End Sub

    ''' <summary>
    ''' All seven columns reject DBNull, so a row can be added only after every field is set.
    ''' </summary>
    Private Sub InitClass()
      m_dcCallTransactionID = New DataColumn(FieldNameCallTransactionID, GetType(Integer), Nothing, MappingType.Element)
      m_dcCallTransactionID.AllowDBNull = False
      Me.Columns.Add(m_dcCallTransactionID)
      m_dcCallDate = New DataColumn(FieldNameCallDate, GetType(Date), Nothing, MappingType.Element)
      m_dcCallDate.AllowDBNull = False
      Me.Columns.Add(m_dcCallDate)
      m_dcCallCompleted = New DataColumn(FieldNameCallCompleted, GetType(Boolean), Nothing, MappingType.Element)
      m_dcCallCompleted.AllowDBNull = False
      Me.Columns.Add(m_dcCallCompleted)
      m_dcCallNote = New DataColumn(FieldNameCallNote, GetType(String), Nothing, MappingType.Element)
      m_dcCallNote.AllowDBNull = False
      Me.Columns.Add(m_dcCallNote)
      m_dcCallOrder = New DataColumn(FieldNameCallOrder, GetType(Boolean), Nothing, MappingType.Element)
      m_dcCallOrder.AllowDBNull = False
      Me.Columns.Add(m_dcCallOrder)
      m_dcEmployeeID = New DataColumn(FieldNameEmployeeID, GetType(Integer), Nothing, MappingType.Element)
      m_dcEmployeeID.AllowDBNull = False
      Me.Columns.Add(m_dcEmployeeID)
      m_dcCompanyContactID = New DataColumn(FieldNameCompanyContactID, GetType(Integer), Nothing, MappingType.Element)
      m_dcCompanyContactID.AllowDBNull = False
      Me.Columns.Add(m_dcCompanyContactID)
    End Sub

    ''' <summary>
    ''' Returns a detached row with this table's columns; it joins the table only through
    ''' AddCallTransactionRow or Rows.Add.
    ''' </summary>
    Public Function NewCallTransactionRow() As clsRalbetoDrCallTransaction
      Return CType(Me.NewRow(), clsRalbetoDrCallTransaction)
    End Function

    ''' <summary>
    ''' Makes NewRow return clsRalbetoDrCallTransaction, so the casts in AddCallTransactionRow,
    ''' NewCallTransactionRow and the row event overrides succeed.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
      Return New clsRalbetoDrCallTransaction(builder)
    End Function

    ''' <summary>
    ''' DataTable.Select builds its result array from the row type returned here, so the arrays
    ''' assigned in LookupDataRowFromTable and LookupDataTableFromTable really are
    ''' clsRalbetoDrCallTransaction arrays and those assignments succeed.
    ''' </summary>
    Protected Overrides Function GetRowType() As System.Type
      Return GetType(clsRalbetoDrCallTransaction)
    End Function

    ''' <summary>
    ''' The base handler runs first, so untyped RowChanged handlers fire before
    ''' CallTransactionRowChanged.
    ''' </summary>
    Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
      MyBase.OnRowChanged(e)
      RaiseEvent CallTransactionRowChanged(Me, _
        New clsRalbetoDtCallTransactionRowChangeEventArgs(CType(e.Row, clsRalbetoDrCallTransaction), e.Action))
    End Sub

    ''' <summary>
    ''' Same order as OnRowChanged: the base RowChanging event fires before the typed one.
    ''' </summary>
    Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
      MyBase.OnRowChanging(e)
      RaiseEvent CallTransactionRowChanging(Me, _
        New clsRalbetoDtCallTransactionRowChangeEventArgs(CType(e.Row, clsRalbetoDrCallTransaction), e.Action))
    End Sub

    ''' <summary>
    ''' Raised after a row is marked Deleted, with the row still passed to handlers.
    ''' </summary>
    Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
      MyBase.OnRowDeleted(e)
      RaiseEvent CallTransactionRowDeleted(Me, _
        New clsRalbetoDtCallTransactionRowChangeEventArgs(CType(e.Row, clsRalbetoDrCallTransaction), e.Action))
    End Sub

    ''' <summary>
    ''' Raised before the deletion, after the base RowDeleting event.
    ''' </summary>
    Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
      MyBase.OnRowDeleting(e)
      RaiseEvent CallTransactionRowDeleting(Me, _
        New clsRalbetoDtCallTransactionRowChangeEventArgs(CType(e.Row, clsRalbetoDrCallTransaction), e.Action))
    End Sub

    ''' <summary>
    ''' Rows.Remove detaches the row entirely instead of marking it Deleted, so the row does not
    ''' appear among the table's pending changes.
    ''' </summary>
    Public Sub RemoveCallTransactionRow(ByVal row As clsRalbetoDrCallTransaction)
      Me.Rows.Remove(row)
    End Sub

  End Class
#End Region

#Region " 'clsRalbetoDrCallTransaction' Class "
  ''' <summary>
  ''' Strongly typed row: each property reads or writes one cell through the owning table's column
  ''' fields and converts to the column's type.
  ''' </summary>
  Friend Class clsRalbetoDrCallTransaction
    Inherits DataRow

    ''' <summary>
    ''' Cached typed reference to the owning table, taken from Me.Table when the row is built.
    ''' </summary>
    Private m_dtCallTransaction As clsRalbetoDtCallTransaction

    Friend Sub New(ByVal rb As DataRowBuilder)
      MyBase.New(rb)
      m_dtCallTransaction = CType(Me.Table, clsRalbetoDtCallTransaction)
    End Sub

    Public Property CallTransactionID() As Integer
      Get
        ' On a new row whose ID was never set, the cell holds DBNull and CInt throws; the same
        ' applies to the other getters.
        Return CInt(Me(m_dtCallTransaction.CallTransactionIDColumn))
      End Get
      Set(ByVal value As Integer)
        Me(m_dtCallTransaction.CallTransactionIDColumn) = value
      End Set
    End Property

    Public Property CallDate() As Date
      Get
        Return CDate(Me(m_dtCallTransaction.CallDateColumn))
      End Get
      Set(ByVal value As Date)
        Me(m_dtCallTransaction.CallDateColumn) = value
      End Set
    End Property

    Public Property CallCompleted() As Boolean
      Get
        Return CBool(Me(m_dtCallTransaction.CallCompletedColumn))
      End Get
      Set(ByVal value As Boolean)
        Me(m_dtCallTransaction.CallCompletedColumn) = value
      End Set
    End Property

    ''' <summary>
    ''' CallNote rejects DBNull, so after a row is added with a value this getter returns a string
    ''' rather than failing.
    ''' </summary>
    Public Property CallNote() As String
      Get
        Return CStr(Me(m_dtCallTransaction.CallNoteColumn))
      End Get
      Set(ByVal value As String)
        Me(m_dtCallTransaction.CallNoteColumn) = value
      End Set
    End Property

    Public Property CallOrder() As Boolean
      Get
        Return CBool(Me(m_dtCallTransaction.CallOrderColumn))
      End Get
      Set(ByVal value As Boolean)
        Me(m_dtCallTransaction.CallOrderColumn) = value
      End Set
    End Property

    Public Property EmployeeID() As Integer
      Get
        Return CInt(Me(m_dtCallTransaction.EmployeeIDColumn))
      End Get
      Set(ByVal value As Integer)
        Me(m_dtCallTransaction.EmployeeIDColumn) = value
      End Set
    End Property

    Public Property CompanyContactID() As Integer
      Get
        Return CInt(Me(m_dtCallTransaction.CompanyContactIDColumn))
      End Get
      Set(ByVal value As Integer)
        Me(m_dtCallTransaction.CompanyContactIDColumn) = value
      End Set
    End Property

  End Class
#End Region

#Region " 'clsRalbetoDtCallTransactionRowChangeEventArgs' Class "
  ''' <summary>
  ''' Carries the typed row and the DataRowAction from the base event into the four typed table
  ''' events.
  ''' </summary>
  Friend Class clsRalbetoDtCallTransactionRowChangeEventArgs
    Inherits EventArgs

    Private eventRow As clsRalbetoDrCallTransaction
    Private eventAction As DataRowAction

    ''' <summary>
    ''' Stores the row and action unchanged; the Row and Action properties only return them.
    ''' </summary>
    Public Sub New(ByVal row As clsRalbetoDrCallTransaction, ByVal action As DataRowAction)
      eventRow = row
      eventAction = action
    End Sub

    Public ReadOnly Property Row() As clsRalbetoDrCallTransaction
      Get
        Return eventRow
      End Get
    End Property

    Public ReadOnly Property Action() As DataRowAction
      Get
        Return eventAction
      End Get
    End Property

  End Class
#End Region

End Class
