' Deletes rows from the Specie table and supports working with them in memory, using a typed
' DataTable and DataRow, a typed row-change event, lookups that filter such a table, and factory
' methods for SqlParameter objects. Delete and both lookups take each column name from a
' parameter's name minus its leading '@', so the Param functions and the columns must agree.
' Delete turns the parameters into a server-side WHERE clause inside the caller's transaction,
' while the lookups turn their values into a DataTable.Select filter string. The casts in Item,
' NewSpecieRow and the lookups depend on NewRowFromBuilder and GetRowType producing
' clsRalbetoDrSpecie.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbSpecie
#Region " Public Methods "
  Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter())
    Try
      ' Build the Delete statement
      Dim strFields As New List(Of String)
      Dim sfCurrent As SqlParameter
      Dim strSQL As String

      strSQL = _
              "DELETE FROM [Specie]"

      ' Iterate through each field and add to the where clause if added
      For Each sfCurrent In aspParams
        ' Every name must start with '@', because the same name serves as the SQL placeholder and,
        ' once stripped, as the bracketed column name.
        If sfCurrent.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sfCurrent.ParameterName)
        Else
          ' Trim removes '@' from both ends, so "@SpecieCode" becomes the column "[SpecieCode]"
          ' compared with the placeholder "@SpecieCode".
          strFields.Add("[" & sfCurrent.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & sfCurrent.ParameterName)
        End If
      Next sfCurrent

      ' Add the where claue to the sql statement
      If strFields.Count > 0 Then
        strSQL += " WHERE " & Join(strFields.ToArray, " AND ")
      End If

      Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
        cmdToExecute.CommandTimeout = 15
        ' The values travel as parameters and are not written into the SQL text; the names added
        ' here must match the placeholders built above.
        cmdToExecute.Parameters.AddRange(aspParams)
        cmdToExecute.ExecuteNonQuery()
      End Using

    Catch exc As System.Threading.ThreadAbortException
      ' Do nothing.
      Throw
    Catch exc As Exception
      ' Wrap the exception.
      Throw New ApplicationException("clsRalbetoDbSpecie.Delete: Error deleting data from table ""Specie"": " & exc.Message, exc)
    End Try
  End Sub 'Delete

#End Region 'Public Methods

#Region " Table Structure "
  '
  ' Table: Specie
  ' Columns:
  '		SpecieCode smallint NOT NULL,
  ' SpecieDescription VarChar (50) NOT NULL,
  '	SpecieActive bit 	NOT NULL	
  ' 

#End Region 'Table Structure

#Region " Typed DataTable "
  Friend Class clsRalbetoDtSpecie
    Inherits TypedTableBase(Of clsRalbetoDrSpecie)

#Region " Class Members "
    Private m_dcSpecieCode As DataColumn
    Private m_dcSpecieDescription As DataColumn
    Private m_dcSpecieActive As DataColumn
#End Region 'Class Members

#Region " Public Constructors "
    Public Sub New()
      MyBase.New()
      Me.TableName = "Specie"
      Me.BeginInit()
      InitClass()
      Me.EndInit()
    End Sub 'New

    ''' <summary>
    ''' Copies only the table-level settings that differ from the source's DataSet, so table.DataSet
    ''' must not be Nothing. No columns are created here, and the column fields stay unset until
    ''' InitVars runs against an existing Columns collection.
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
    End Sub 'New

    ''' <summary>
    ''' The base constructor restores the serialized columns, and InitVars then rebinds the typed
    ''' column fields to them by name.
    ''' </summary>
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
      Me.InitVars()
    End Sub 'New

#End Region 'Public Constructors

#Region " Properties "
    Public ReadOnly Property SpecieCodeColumn() As DataColumn
      Get
        Return m_dcSpecieCode
      End Get
    End Property 'SpecieCodeColumn

    Public ReadOnly Property SpecieDescriptionColumn() As DataColumn
      Get
        Return m_dcSpecieDescription
      End Get
    End Property 'SpecieDescriptionColumn

    Public ReadOnly Property SpecieActiveColumn() As DataColumn
      Get
        Return m_dcSpecieActive
      End Get
    End Property 'SpecieActiveColumn

    Public ReadOnly Property Count() As Integer
      Get
        Return Me.Rows.Count
      End Get
    End Property 'Count

    ''' <summary>
    ''' The cast holds because NewRowFromBuilder creates every row of this table as
    ''' clsRalbetoDrSpecie; an index outside 0 to Count - 1 throws.
    ''' </summary>
    Public Default ReadOnly Property Item(ByVal index As Integer) As clsRalbetoDrSpecie
      Get
        Return CType(Me.Rows(index), clsRalbetoDrSpecie)
      End Get
    End Property 'Item

#End Region 'Properties

#Region " Events "
    Public Event SpecieRowChanging As SpecieRowChangeEventHandler
    Public Event SpecieRowChanged As SpecieRowChangeEventHandler
    Public Event SpecieRowDeleting As SpecieRowChangeEventHandler
    Public Event SpecieRowDeleted As SpecieRowChangeEventHandler
#End Region 'Events

#Region " Public Methods "
    Public Sub AddSpecieRow(ByVal row As clsRalbetoDrSpecie)
      Me.Rows.Add(row)
    End Sub 'AddSpecieRow

    Public Function AddSpecieRow(ByVal SpecieCode As Short, ByVal SpecieDescription As String, ByVal SpecieActive As Boolean) As clsRalbetoDrSpecie
      Dim rowSpecieRow As clsRalbetoDrSpecie
      rowSpecieRow = CType(Me.NewRow, clsRalbetoDrSpecie)
      ' The array order must match the column order InitClass adds: code, description, active.
      Dim columnValuesArray() As Object = New Object() {SpecieCode, SpecieDescription, SpecieActive}
      rowSpecieRow.ItemArray = columnValuesArray
      Me.Rows.Add(rowSpecieRow)
      Return rowSpecieRow
    End Function 'AddSpecieRow

    ''' <summary>
    ''' The base Clone builds the copy through CreateInstance; InitVars then points the copy's
    ''' column fields at its own Columns collection and not at this table's.
    ''' </summary>
    Public Overrides Function Clone() As DataTable
      Dim copy As clsRalbetoDtSpecie
      copy = CType(MyBase.Clone, clsRalbetoDtSpecie)
      copy.InitVars()
      Return copy
    End Function 'Clone
#End Region 'Public Methods

#Region " Protected Methods "
    Protected Overrides Function CreateInstance() As DataTable
      Return New clsRalbetoDtSpecie
    End Function 'CreateInstance

#End Region 'Protected Methods

#Region " Friend Methods "
    ''' <summary>
    ''' Looks columns up by name, so it works only once a Columns collection holding those names
    ''' exists, as after deserialization or cloning.
    ''' </summary>
    Friend Sub InitVars()
      m_dcSpecieCode = MyBase.Columns(FieldNameSpecieCode)
      m_dcSpecieDescription = MyBase.Columns(FieldNameSpecieDescription)
      m_dcSpecieActive = MyBase.Columns(FieldNameSpecieActive)
    End Sub 'InitVars

#End Region 'Friend Methods

#Region " Private Methods "
    ''' <summary>
    ''' Called only from the parameterless constructor between BeginInit and EndInit. All three
    ''' columns reject DBNull, matching the NOT NULL columns of the Specie table.
    ''' </summary>
    Private Sub InitClass()
      m_dcSpecieCode = New DataColumn(FieldNameSpecieCode, GetType(Short), Nothing, MappingType.Element)
      m_dcSpecieCode.AllowDBNull = False
      MyBase.Columns.Add(m_dcSpecieCode)

      m_dcSpecieDescription = New DataColumn(FieldNameSpecieDescription, GetType(String), Nothing, MappingType.Element)
      m_dcSpecieDescription.AllowDBNull = False
      MyBase.Columns.Add(m_dcSpecieDescription)

      m_dcSpecieActive = New DataColumn(FieldNameSpecieActive, GetType(Boolean), Nothing, MappingType.Element)
      m_dcSpecieActive.AllowDBNull = False
      MyBase.Columns.Add(m_dcSpecieActive)
    End Sub 'InitClass

    Public Function NewSpecieRow() As clsRalbetoDrSpecie
      Return CType(Me.NewRow, clsRalbetoDrSpecie)
    End Function 'NewSpecieRow

    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
      ' Makes NewRow, and rows the table creates itself, produce clsRalbetoDrSpecie, which the casts
      ' elsewhere rely on.
      Return New clsRalbetoDrSpecie(builder)
    End Function 'NewRowFromBuilder

    ''' <summary>
    ''' Select and other base-class code build their row arrays with this type, which the array
    ''' casts in both lookups rely on.
    ''' </summary>
    Protected Overrides Function GetRowType() As System.Type
      Return GetType(clsRalbetoDrSpecie)
    End Function 'GetRowType

#End Region 'Private Methods

#Region " Row Events "

    Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
      MyBase.OnRowChanged(e)
      ' The base handler runs first; the typed event is raised only when at least one handler is
      ' attached, with the row cast to its typed form.
      If (Not (Me.SpecieRowChangedEvent) Is Nothing) Then
        RaiseEvent SpecieRowChanged(Me, New clsRalbetoDtSpecieRowChangeEventArgs(CType(e.Row, clsRalbetoDrSpecie), e.Action))
      End If
    End Sub 'OnRowChanged

    Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
      MyBase.OnRowChanging(e)
      If (Not (Me.SpecieRowChangingEvent) Is Nothing) Then
        RaiseEvent SpecieRowChanging(Me, New clsRalbetoDtSpecieRowChangeEventArgs(CType(e.Row, clsRalbetoDrSpecie), e.Action))
      End If
    End Sub 'OnRowChanging

    Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
      MyBase.OnRowDeleted(e)
      If (Not (Me.SpecieRowDeletedEvent) Is Nothing) Then
        RaiseEvent SpecieRowDeleted(Me, New clsRalbetoDtSpecieRowChangeEventArgs(CType(e.Row, clsRalbetoDrSpecie), e.Action))
      End If
    End Sub 'OnRowDeleted

    Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
      MyBase.OnRowDeleting(e)
      If (Not (Me.SpecieRowDeletingEvent) Is Nothing) Then
        RaiseEvent SpecieRowDeleting(Me, New clsRalbetoDtSpecieRowChangeEventArgs(CType(e.Row, clsRalbetoDrSpecie), e.Action))
      End If
    End Sub 'OnRowDeleting

    ''' <summary>
    ''' Removes the row from the collection outright rather than marking it Deleted, so an adapter
    ''' update will not delete it from the database.
    ''' </summary>
    Public Sub RemoveSpecieRow(ByVal row As clsRalbetoDrSpecie)
      Me.Rows.Remove(row)
    End Sub 'RemoveSpecieRow

    Public Delegate Sub SpecieRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDtSpecieRowChangeEventArgs)

#End Region 'Row Events

  End Class 'clsRalbetoDtSpecie

#End Region 'Typed DataTable

#Region " Typed DataRow "
  Friend Class clsRalbetoDrSpecie
    Inherits DataRow

#Region " Class Members "
    ''' <summary>
    ''' Cached once at construction so the property accessors can reach the typed column objects
    ''' without casting Table each time.
    ''' </summary>
    Private m_dtSpecie As clsRalbetoDtSpecie
#End Region 'Class Members

#Region " Constructors "
    Friend Sub New(ByVal rb As DataRowBuilder)
      MyBase.New(rb)
      Me.m_dtSpecie = CType(Me.Table, clsRalbetoDtSpecie)
    End Sub 'New

#End Region 'Constructors

#Region " Properties "
    Public Property SpecieCode() As Short
      Get
        ' Reads the current version of the value; a row that is detached or deleted makes the base
        ' indexer throw.
        Return CType(Me(Me.m_dtSpecie.SpecieCodeColumn), Short)
      End Get
      Set(ByVal value As Short)
        Me(Me.m_dtSpecie.SpecieCodeColumn) = value
      End Set
    End Property 'SpecieCode

    Public Property SpecieDescription() As String
      Get
        Return CType(Me(Me.m_dtSpecie.SpecieDescriptionColumn), String)
      End Get
      Set(ByVal value As String)
        Me(Me.m_dtSpecie.SpecieDescriptionColumn) = value
      End Set
    End Property 'SpecieDescription

    Public Property SpecieActive() As Boolean
      Get
        Return CType(Me(Me.m_dtSpecie.SpecieActiveColumn), Boolean)
      End Get
      Set(ByVal value As Boolean)
        Me(Me.m_dtSpecie.SpecieActiveColumn) = value
      End Set
    End Property 'SpecieActive

#End Region 'Properties

  End Class 'clsRalbetoDrSpecie

#End Region 'Typed DataRow

#Region " Typed DataRowChangeEvent "
  Friend Class clsRalbetoDtSpecieRowChangeEventArgs
    Inherits EventArgs

    Private eventRow As clsRalbetoDrSpecie
    Private eventAction As DataRowAction

    Public Sub New(ByVal row As clsRalbetoDrSpecie, ByVal action As DataRowAction)
      MyBase.New()
      eventRow = row
      eventAction = action
    End Sub 'New

    Public ReadOnly Property Row() As clsRalbetoDrSpecie
      Get
        Return eventRow
      End Get
    End Property 'Row

    Public ReadOnly Property Action() As DataRowAction
      Get
        Return eventAction
      End Get
    End Property 'Action

  End Class 'clsRalbetoDtSpecieRowChangeEventArgs

#End Region 'Typed DataRowChangeEvent

#Region " LookupDataRow "
  ''' <summary>
  ''' Returns the first matching row, or Nothing when nothing matches. With no parameters the filter
  ''' string is empty and Select returns every row, so the first row of the table is returned.
  ''' </summary>
  Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsRalbetoDtSpecie, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrSpecie
    ' Build the Select statement
    Dim alstrParams As New List(Of String)
    Dim sfCurrent As SqlParameter

    Try
      ' Iterate through each field and add to the where clause if added
      For Each sfCurrent In aspParams
        If sfCurrent.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sfCurrent.ParameterName)
        Else
          ' String is tested before IsNumeric so a numeric-looking text such as "12" stays quoted.
          ' Single quotes are doubled for the Select syntax, so "Rose's" becomes
          ' "SpecieDescription = 'Rose''s'".
          If TypeOf sfCurrent.Value Is String Then
            alstrParams.Add(sfCurrent.ParameterName.Substring(1) & " = '" & CType(sfCurrent.Value, String).Replace("'", "''") & "'")
          ElseIf TypeOf sfCurrent.Value Is Boolean Then
            ' Concatenating a Boolean yields "True" or "False", which the DataColumn expression
            ' syntax accepts.
            alstrParams.Add(sfCurrent.ParameterName.Substring(1) & " = " & CType(sfCurrent.Value, Boolean))
          ElseIf TypeOf sfCurrent.Value Is Date Then
            ' Invariant culture keeps '/' and ':' as the separators whatever the current culture
            ' is, and the #...# delimiters mark a date literal in a Select filter.
            alstrParams.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, sfCurrent.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", sfCurrent.Value))
          ElseIf IsNumeric(sfCurrent.Value) Then
            ' A Short from ParamSpecieCode(7) gives "SpecieCode = 7"; invariant culture keeps '.'
            ' as the decimal separator.
            alstrParams.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, sfCurrent.ParameterName.Substring(1) & " = {0}", sfCurrent.Value))
          ElseIf TypeOf sfCurrent.Value Is Guid Then
            alstrParams.Add(sfCurrent.ParameterName.Substring(1) & " = '" & sfCurrent.Value.ToString() & "'")
          Else
            ' Throw exception if the input is not an string or a numeric type.
            Throw New ApplicationException("Cannot select by data type '" & sfCurrent.Value.GetType().ToString() & "' on field [" & sfCurrent.ParameterName.Substring(1) & "]")
          End If
        End If
      Next sfCurrent

      ' The cast to clsRalbetoDrSpecie() works because Select builds its result array with the type
      ' GetRowType returns, so that override must keep returning clsRalbetoDrSpecie.
      Dim sdrSpecie() As clsRalbetoDrSpecie = _
          CType(dtTable.Select(String.Join(" AND ", alstrParams.ToArray())), clsRalbetoDrSpecie())

      ' Return the Datarow or Nothing if no datarows were found
      If (sdrSpecie Is Nothing) OrElse (sdrSpecie.Length = 0) Then Return Nothing

      ' When several rows match, the first one in the order Select returns is used.
      Return sdrSpecie(0)

    Catch exc As System.Threading.ThreadAbortException
      ' Rethrown as is so the abort is not wrapped by the general Catch below.
      Throw
    Catch exc As System.Exception
      ' Wrap the exception.
      Throw New ApplicationException("clsRalbetoDbSpecie.LookupDataRowFromTable: Error filtering data in table ""Specie"": " & exc.Message, exc)
    End Try
  End Function 'LookupDataRowFromTable

#End Region 'LookupDataRow

#Region " LookupDataTable "
  ''' <summary>
  ''' Returns a new typed table holding copies of the matching rows; the filter is built exactly as
  ''' in LookupDataRowFromTable, and an empty result gives an empty table.
  ''' </summary>
  Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsRalbetoDtSpecie, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtSpecie
    ' Build the Select statement
    Dim alstrParams As New List(Of String)
    Dim sfCurrent As SqlParameter
    Dim adrSpecie() As clsRalbetoDrSpecie
    Dim drSpecie As clsRalbetoDrSpecie
    Dim dtNewTable As clsRalbetoDtSpecie

    Try
      ' Create a new table to hold the selected rows.
      dtNewTable = New clsRalbetoDtSpecie

      ' Iterate through each field and add to the where clause if added
      For Each sfCurrent In aspParams
        If sfCurrent.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sfCurrent.ParameterName)
        Else
          If TypeOf sfCurrent.Value Is String Then
            alstrParams.Add(sfCurrent.ParameterName.Substring(1) & " = '" & CType(sfCurrent.Value, String).Replace("'", "''") & "'")
          ElseIf TypeOf sfCurrent.Value Is Boolean Then
            alstrParams.Add(sfCurrent.ParameterName.Substring(1) & " = " & CType(sfCurrent.Value, Boolean))
          ElseIf TypeOf sfCurrent.Value Is Date Then
            alstrParams.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, sfCurrent.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", sfCurrent.Value))
          ElseIf IsNumeric(sfCurrent.Value) Then
            alstrParams.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, sfCurrent.ParameterName.Substring(1) & " = {0}", sfCurrent.Value))
          ElseIf TypeOf sfCurrent.Value Is Guid Then
            alstrParams.Add(sfCurrent.ParameterName.Substring(1) & " = '" & sfCurrent.Value.ToString() & "'")
          Else
            ' Throw exception if the input is not an string or a numeric type.
            Throw New ApplicationException("Cannot select by data type '" & sfCurrent.Value.GetType().ToString() & "' on field [" & sfCurrent.ParameterName.Substring(1) & "]")
          End If
        End If
      Next sfCurrent

      adrSpecie = CType(dtTable.Select(String.Join(" AND ", alstrParams.ToArray())), clsRalbetoDrSpecie())
      If Not adrSpecie Is Nothing Then
        For Each drSpecie In adrSpecie
          ' ImportRow copies values and row state into the new table, so the source rows stay
          ' unchanged and still belong to dtNewTable's source.
          dtNewTable.ImportRow(drSpecie)
        Next
      End If

    Catch exc As System.Threading.ThreadAbortException
      Throw
    Catch exc As System.Exception
      ' Wrap the exception.
      Throw New ApplicationException("clsRalbetoDbSpecie.LookupDataTableFromTable: Error filtering data in table ""Specie"": " & exc.Message, exc)
    End Try
    ' Return the table.
    Return dtNewTable
  End Function 'LookupDataTableFromTable

#End Region 'LookupDataTable

#Region " RalbetoParam "
  Friend Shared Function ParamSpecieCode(ByVal shtSpecieCode As Short) As SqlParameter
    Dim sprmParameter As New SqlParameter
    sprmParameter.ParameterName = "@SpecieCode"
    sprmParameter.SqlDbType = SqlDbType.SmallInt
    sprmParameter.Value = shtSpecieCode
    Return sprmParameter
  End Function 'ParamSpecieCode

  Friend Shared Function ParamSpecieDescription(ByVal strSpecieDescription As String) As SqlParameter
    Dim sprmParameter As New SqlParameter
    sprmParameter.ParameterName = "@SpecieDescription"
    sprmParameter.SqlDbType = SqlDbType.VarChar
    sprmParameter.Value = strSpecieDescription
    Return sprmParameter
  End Function 'ParamSpecieDescription

  ''' <summary>
  ''' Uses the same name as ParamSpecieDescription, but wraps the escaped text in '%' on both sides,
  ''' which in a SQL LIKE comparison matches the text anywhere in the column.
  ''' </summary>
  Friend Shared Function LikeParamSpecieDescription(ByVal strSpecieDescription As String) As SqlParameter
    Dim sprmParameter As New SqlParameter
    sprmParameter.ParameterName = "@SpecieDescription"
    sprmParameter.SqlDbType = SqlDbType.VarChar
    sprmParameter.Value = "%" & EscapeLikeWildcards(strSpecieDescription) & "%"
    Return sprmParameter
  End Function 'LikeParamSpecieDescription

  ''' <summary>
  ''' The Bit type matches the bit column; in the lookups the Boolean value becomes "SpecieActive =
  ''' True" or "SpecieActive = False".
  ''' </summary>
  Friend Shared Function ParamSpecieActive(ByVal blnSpecieActive As Boolean) As SqlParameter
    Dim sprmParameter As New SqlParameter
    sprmParameter.ParameterName = "@SpecieActive"
    sprmParameter.SqlDbType = SqlDbType.Bit
    sprmParameter.Value = blnSpecieActive
    Return sprmParameter
  End Function 'ParamSpecieActive

#End Region 'RalbetoParam

End Class 'clsRalbetoDbSpecie
