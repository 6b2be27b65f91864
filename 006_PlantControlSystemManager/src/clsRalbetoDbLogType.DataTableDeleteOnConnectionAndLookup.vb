' Holds a typed ADO.NET table for LogType rows, each with an integer ID, a description and an
' active flag, plus shared helpers that delete LogType rows in SQL Server and filter rows already
' loaded in memory. Callers build SqlParameter objects with the Param factories. A parameter's
' name without its leading @ is also the column name, so the same parameters can drive either a
' parameterized DELETE or a DataTable.Select filter. The typed row properties work only after
' InitClass or InitVars has filled the table's cached DataColumn fields. Errors other than thread
' aborts come back as ApplicationException wrapping the original.
Imports System.Data.SqlClient
Imports System.Globalization
Imports System.Threading

Partial Friend NotInheritable Class clsRalbetoDbLogType

	''' <summary>
	''' Typed table whose three columns are created in InitClass and cached in fields, so the row
	''' properties can index by DataColumn instead of looking up names each time.
	''' </summary>
	Friend Class clsRalbetoDtLogType
		Inherits TypedTableBase(Of clsRalbetoDrLogType)
		Public Sub New()
			MyBase.New
			Me.TableName = "LogType"
			' BeginInit and EndInit bracket the column setup, so the table treats it as one
			' initialization step.
			Me.BeginInit
			Me.InitClass
			Me.EndInit
		End Sub
		''' <summary>
		''' Copies only table-level settings from an existing table: name, prefix and capacity, plus
		''' case sensitivity, locale and namespace where they differ from the owning DataSet. No
		''' columns are created here.
		''' </summary>
		Friend Sub New(table As DataTable)
			MyBase.New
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
		Protected Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
			' The base constructor restores the serialized columns, and InitVars then rebinds the
			' cached column fields to them by name.
			Me.InitVars()
		End Sub
		Private m_dcfldLogTypeID as DataColumn
		Private m_dcfldLogTypeDescription as DataColumn
		Private m_dcfldLogTypeActive as DataColumn
		Public ReadOnly Property fldLogTypeIDColumn() as DataColumn
			Get
				Return Me.m_dcfldLogTypeID
			End Get
		End Property
		Public ReadOnly Property fldLogTypeDescriptionColumn() as DataColumn
			Get
				Return Me.m_dcfldLogTypeDescription
			End Get
		End Property
		Public ReadOnly Property fldLogTypeActiveColumn() as DataColumn
			Get
				Return Me.m_dcfldLogTypeActive
			End Get
		End Property
		''' <summary>
		''' Number of rows held in Rows, including rows marked deleted but not yet accepted.
		''' </summary>
		Public ReadOnly Property Count() as Integer
			Get
				Return Me.Rows.Count
			End Get
		End Property
		Public Default ReadOnly Property Item(index as Integer) as clsRalbetoDrLogType
			Get
				' Casts the stored row to the typed row class. This works because
				' NewRowFromBuilder builds every row of this table as clsRalbetoDrLogType.
				Return CType(Me.Rows(index),clsRalbetoDrLogType)
			End Get
		End Property
		Public Event LogTypeRowChanging As LogTypeRowChangeEventHandler
		Public Event LogTypeRowChanged As LogTypeRowChangeEventHandler
		Public Event LogTypeRowDeleting As LogTypeRowChangeEventHandler
		Public Event LogTypeRowDeleted As LogTypeRowChangeEventHandler
		Public Overloads Sub AddLogTypeRow(row as clsRalbetoDrLogType)
			Me.Rows.Add(row)
		End Sub
		Public Overloads Function AddLogTypeRow(fldLogTypeID as Integer, fldLogTypeDescription as String, fldLogTypeActive as Boolean) as clsRalbetoDrLogType
			Dim rowclsRalbetoDrLogType as clsRalbetoDrLogType = CType(Me.NewRow,clsRalbetoDrLogType)
			' Value order must follow the column order added in InitClass: ID, then description,
			' then active. For example, AddLogTypeRow(3, "Text", True) sets the ID to 3 and the
			' active flag to True.
			Dim columnValuesArray() as Object = New Object() {fldLogTypeID, fldLogTypeDescription, fldLogTypeActive}
			rowclsRalbetoDrLogType.ItemArray = columnValuesArray
			' Rows.Add enforces the AllowDBNull = false rule, so a Nothing description makes the
			' add throw.
			Me.Rows.Add(rowclsRalbetoDrLogType)
			Return rowclsRalbetoDrLogType
		End Function
		Public Overrides Function Clone() as DataTable
			Dim cln as clsRalbetoDtLogType = CType(MyBase.Clone,clsRalbetoDtLogType)
			' The clone gets its own columns, so the cached fields are rebound by name to them.
			' Otherwise the typed accessors would still point at the source table's columns.
			cln.InitVars
			Return cln
		End Function
		Protected Overrides Function CreateInstance() as DataTable
			' Base Clone and related operations call this to create new instances, so copies are
			' the typed class with columns built by the parameterless constructor.
			Return New clsRalbetoDtLogType()
		End Function
		Friend Sub InitVars()
			' Looks up each column by the shared field-name constant. A field becomes Nothing if
			' the table has no column with that name.
			Me.m_dcfldLogTypeID = MyBase.Columns(clsRalbetoDbLogType.FieldNamefldLogTypeID)
			Me.m_dcfldLogTypeDescription = MyBase.Columns(clsRalbetoDbLogType.FieldNamefldLogTypeDescription)
			Me.m_dcfldLogTypeActive = MyBase.Columns(clsRalbetoDbLogType.FieldNamefldLogTypeActive)
		End Sub
		Private Sub InitClass()
			Me.m_dcfldLogTypeID = New DataColumn(clsRalbetoDbLogType.FieldNamefldLogTypeID, GetType(Integer), Nothing, MappingType.Element)
			' All three columns reject DBNull, so every row must carry an ID, a description and an
			' active value.
			Me.m_dcfldLogTypeID.AllowDBNull = false
			MyBase.Columns.Add(Me.m_dcfldLogTypeID)
			Me.m_dcfldLogTypeDescription = New DataColumn(clsRalbetoDbLogType.FieldNamefldLogTypeDescription, GetType(String), Nothing, MappingType.Element)
			Me.m_dcfldLogTypeDescription.AllowDBNull = false
			MyBase.Columns.Add(Me.m_dcfldLogTypeDescription)
			Me.m_dcfldLogTypeActive = New DataColumn(clsRalbetoDbLogType.FieldNamefldLogTypeActive, GetType(Boolean), Nothing, MappingType.Element)
			Me.m_dcfldLogTypeActive.AllowDBNull = false
			MyBase.Columns.Add(Me.m_dcfldLogTypeActive)
		End Sub
		Public Function NewLogTypeRow() as clsRalbetoDrLogType
			Return CType(Me.NewRow,clsRalbetoDrLogType)
		End Function
		Protected Overrides Function NewRowFromBuilder(builder as DataRowBuilder) as DataRow
			' Every row this table creates goes through here, which makes each one a
			' clsRalbetoDrLogType.
			Return New clsRalbetoDrLogType(builder)
		End Function
		Protected Overrides Function GetRowType() as System.Type
			' Tells the base table which row class to use when it builds row arrays, so the result
			' of Select can be cast to a clsRalbetoDrLogType array.
			Return GetType(clsRalbetoDrLogType)
		End Function
		Protected Overrides Sub OnRowChanged(e as DataRowChangeEventArgs)
			' The base handling runs first. The typed event is raised only when a handler is
			' attached, and it carries the row cast to the typed class and the original action.
			MyBase.OnRowChanged(e)
			If (Not (Me.LogTypeRowChangedEvent) Is Nothing) Then
				RaiseEvent LogTypeRowChanged(Me, New clsRalbetoDtLogTypeRowChangeEventArgs(CType(e.Row,clsRalbetoDrLogType), e.Action))
			End If
		End Sub
		Protected Overrides Sub OnRowChanging(e as DataRowChangeEventArgs)
			MyBase.OnRowChanging(e)
			If (Not (Me.LogTypeRowChangingEvent) Is Nothing) Then
				RaiseEvent LogTypeRowChanging(Me, New clsRalbetoDtLogTypeRowChangeEventArgs(CType(e.Row,clsRalbetoDrLogType), e.Action))
			End If
		End Sub
		Protected Overrides Sub OnRowDeleted(e as DataRowChangeEventArgs)
			MyBase.OnRowDeleted(e)
			If (Not (Me.LogTypeRowDeletedEvent) Is Nothing) Then
				RaiseEvent LogTypeRowDeleted(Me, New clsRalbetoDtLogTypeRowChangeEventArgs(CType(e.Row,clsRalbetoDrLogType), e.Action))
			End If
		End Sub
		Protected Overrides Sub OnRowDeleting(e as DataRowChangeEventArgs)
			MyBase.OnRowDeleting(e)
			If (Not (Me.LogTypeRowDeletingEvent) Is Nothing) Then
				RaiseEvent LogTypeRowDeleting(Me, New clsRalbetoDtLogTypeRowChangeEventArgs(CType(e.Row,clsRalbetoDrLogType), e.Action))
			End If
		End Sub
		Public Sub RemoveLogTypeRow(row as clsRalbetoDrLogType)
			' Rows.Remove deletes the row from the collection outright instead of marking it
			' deleted, so no pending delete is kept for it.
			Me.Rows.Remove(row)
		End Sub
		Public Delegate Sub LogTypeRowChangeEventHandler(sender as object, e as clsRalbetoDtLogTypeRowChangeEventArgs)
	End Class

	Friend Class clsRalbetoDrLogType
		Inherits DataRow
		''' <summary>
		''' Owning table, cached at construction so the property accessors can reach its cached
		''' column objects.
		''' </summary>
		Private m_dtLogType as clsRalbetoDtLogType
		Friend Sub New(rb as DataRowBuilder)
			MyBase.New(rb)
			Me.m_dtLogType = CType(Me.Table,clsRalbetoDtLogType)
		End Sub
		Public Property fldLogTypeID() as Integer
			Get
				' Reads by DataColumn and casts to Integer. The column disallows DBNull, so a
				' stored row always holds a value here.
				Return CType(Me(Me.m_dtLogType.fldLogTypeIDColumn),Integer)
			End Get
			Set 
				Me(Me.m_dtLogType.fldLogTypeIDColumn) = value
			End Set
		End Property
		Public Property fldLogTypeDescription() as String
			Get
				Return CType(Me(Me.m_dtLogType.fldLogTypeDescriptionColumn),String)
			End Get
			Set 
				Me(Me.m_dtLogType.fldLogTypeDescriptionColumn) = value
			End Set
		End Property
		Public Property fldLogTypeActive() as Boolean
			Get
				Return CType(Me(Me.m_dtLogType.fldLogTypeActiveColumn),Boolean)
			End Get
			Set 
				Me(Me.m_dtLogType.fldLogTypeActiveColumn) = value
			End Set
		End Property
	End Class

	''' <summary>
	''' Event data for the typed row events: the affected row and the DataRowAction reported by the
	''' base table.
	''' </summary>
	Friend Class clsRalbetoDtLogTypeRowChangeEventArgs : Inherits EventArgs
		Private eventRow as clsRalbetoDrLogType
		Private eventAction as DataRowAction
		Public Sub New(row as clsRalbetoDrLogType, action as DataRowAction)
			MyBase.New
			Me.eventRow = row
			Me.eventAction = action
		End Sub
		Public ReadOnly Property Row() as clsRalbetoDrLogType
			Get
				Return Me.eventRow
			End Get
		End Property
		Public ReadOnly Property Action() as DataRowAction
			Get
				Return Me.eventAction
			End Get
		End Property
	End Class

	''' <summary>
	''' Runs against the connection with no transaction. The connection must already be open.
	''' </summary>
	Friend Shared Sub Delete( _
		scConnection As SqlConnection, _
		ParamArray aspParams() As SqlParameter)

		Try
			Dim strDeleteQuery As String = Nothing
			Dim aprParam As SqlParameter

			Dim alstrWhereClauses As New List(Of String)

			'Fill where clause item array and test for miss-formed parameters
			'as we go in the same loop
			strDeleteQuery = "DELETE FROM [LogType]"
			For Each aprParam In aspParams
				' A name without a leading @ cannot map to a column, so it is rejected before any
				' SQL is sent.
				If Not aprParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aprParam.ParameterName)
				End If

				' Turns the parameter name into a column condition. Trim removes @ from both ends,
				' so "@fldLogTypeActive" becomes "[fldLogTypeActive] = @fldLogTypeActive". The
				' value itself stays in the parameter.
				alstrWhereClauses.Add("[" & aprParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aprParam.ParameterName)
			Next

			' With no parameters the statement gets no WHERE clause and removes every row in
			' LogType.
			If alstrWhereClauses.Count > 0 Then
				strDeleteQuery &= " WHERE " & Join(alstrWhereClauses.ToArray, " AND ")
			End If

			'Execute it
			Using sccCommand As New SqlCommand(strDeleteQuery, scConnection)
				sccCommand.CommandTimeout = 15
				' The same SqlParameter objects are attached to this command. Their names must
				' match the placeholders written into the WHERE clause.
				sccCommand.Parameters.AddRange(aspParams)
				sccCommand.ExecuteNonQuery()
			End Using
		Catch ex As ThreadAbortException
			' Rethrown unchanged so a thread abort is not wrapped in an ApplicationException.
			Throw
		Catch ex As Exception
			' Any other failure, including a bad parameter name, is wrapped with the method and
			' table name, keeping the original as the inner exception.
			Throw New ApplicationException("clsRalbetoDbLogType.Delete: Error deleting data from table ""LogType"": " & _
				ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Deletes the single row with the given ID inside the caller's transaction. If no row matches,
	''' nothing is removed and no error is raised.
	''' </summary>
	Friend Shared Sub Delete( _
		scConnection As SqlConnection, _
		stTransaction As SqlTransaction, _
		intfldLogTypeID As Integer)

		Try
			Dim strQuery As String = _
				"DELETE FROM [LogType] WHERE [fldLogTypeID] = @fldLogTypeID"

			Using sccCommand As New SqlCommand( _
				strQuery, scConnection, stTransaction)

				sccCommand.CommandTimeout = 15
				' AddWithValue infers an Int parameter from the Integer argument.
				sccCommand.Parameters.AddWithValue("@fldLogTypeID", intfldLogTypeID)
				sccCommand.ExecuteNonQuery()
			End Using
		Catch ex As ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbLogType.Delete: Error deleting data from table ""LogType"": " & _
				ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Same filter building as the connection-only overload, but the command joins the given
	''' transaction, so the delete commits or rolls back with it.
	''' </summary>
	Friend Shared Sub Delete( _
		scConnection As SqlConnection, _
		stTransaction As SqlTransaction, _
		ParamArray aspParams() As SqlParameter)

		Try
			Dim strDeleteQuery As String = Nothing
			Dim aprParam As SqlParameter

			Dim alstrWhereClauses As New List(Of String)

			'Fill where clause item array and test for miss-formed parameters
			'as we go in the same loop
			strDeleteQuery = "DELETE FROM [LogType]"
			For Each aprParam In aspParams
				If Not aprParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aprParam.ParameterName)
				End If

				alstrWhereClauses.Add("[" & aprParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aprParam.ParameterName)
			Next

			If alstrWhereClauses.Count > 0 Then
				strDeleteQuery &= " WHERE " & Join(alstrWhereClauses.ToArray, " AND ")
			End If

			'Execute it
			Using sccCommand As New SqlCommand(strDeleteQuery, scConnection, stTransaction)
				sccCommand.CommandTimeout = 15
				sccCommand.Parameters.AddRange(aspParams)
				sccCommand.ExecuteNonQuery()
			End Using
		Catch ex As ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbLogType.Delete: Error deleting data from table ""LogType"": " & _
				ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Filters rows already loaded in dtTable with no database access, and returns the first match
	''' or Nothing when none matches.
	''' </summary>
	Friend Shared Function LookupDataRowFromTable( _
		dtTable As clsRalbetoDtLogType, _
		ParamArray aspParams() As SqlParameter) As clsRalbetoDrLogType

		Dim alstrWhereTerms As New List(Of String)
		Dim prParam As SqlParameter
		Dim ardRows() As clsRalbetoDrLogType
		Try
			For Each prParam In aspParams

				'Throw exception if parameter doesn't start wth an "@"
				If Not prParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prParam.ParameterName)
				End If

				' String is tested before IsNumeric because IsNumeric also accepts numeric strings
				' such as "42", which would otherwise be written unquoted. Single quotes are
				' doubled, so O'Neil becomes 'O''Neil'.
				If TypeOf prParam.Value Is String Then
					alstrWhereTerms.Add(prParam.ParameterName.Substring(1) & " = '" & CType(prParam.Value, String).Replace("'", "''") & "'")
				ElseIf TypeOf prParam.Value Is Boolean Then
					alstrWhereTerms.Add(prParam.ParameterName.Substring(1) & " = " & CStr(CType(prParam.Value, Boolean)))
				ElseIf TypeOf prParam.Value Is Date Then
					' Dates are written in the invariant #MM/dd/yyyy HH:mm:ss.fffffff# form that
					' DataTable expressions parse, so the result does not depend on the current
					' culture.
					alstrWhereTerms.Add( _
						   String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat _
						   , prParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#" _
						   , prParam.Value))
				ElseIf IsNumeric(prParam.Value) Then
					alstrWhereTerms.Add( _
						   String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat _
						   , prParam.ParameterName.Substring(1) & " = {0}" _
						   , prParam.Value))
				ElseIf TypeOf prParam.Value Is Guid Then
					alstrWhereTerms.Add(prParam.ParameterName.Substring(1) & " = '" & prParam.Value.ToString & "'")
				Else
					' Any other type is rejected. A Nothing value fails on GetType and ends up
					' wrapped by the catch below.
					Throw New ApplicationException("Cannot select by data type '" & prParam.Value.GetType.ToString & _
						"' on field [" & prParam.ParameterName.Substring(1) & "]")
				End If
			Next

			' With no parameters the filter is an empty string, and Select returns every row, so
			' the first row of the table is returned.
			ardRows = CType(dtTable.Select(String.Join(" AND ", alstrWhereTerms.ToArray)), clsRalbetoDrLogType())

			If ardRows Is Nothing OrElse ardRows.Length = 0 Then
				Return Nothing
			Else
				' When several rows match, only the first one returned by Select is used.
				Return ardRows(0)
			End If
		Catch ex As ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbLogType.LookupDataRowFromTable: Error filtering data in table ""LogType"": " & _
				ex.Message, ex)
		End Try
	End Function


	''' <summary>
	''' Works like LookupDataRowFromTable, but copies every matching row into a new, detached typed
	''' table. If no row matches, the table comes back empty.
	''' </summary>
	Friend Shared Function LookupDataTableFromTable( _
		dtTable As clsRalbetoDtLogType, _
		ParamArray aspParams() As SqlParameter) As clsRalbetoDtLogType

		Dim alstrWhereTerms As New List(Of String)
		Dim prParam As SqlParameter
		Dim ardRows() As clsRalbetoDrLogType
		Dim drRow As clsRalbetoDrLogType
		Dim dtnew As clsRalbetoDtLogType

		Try
			' A new table from the parameterless constructor has the same three columns, so
			' ImportRow can match the source columns by name.
			dtnew = New clsRalbetoDtLogType
			For Each prParam In aspParams

				'Throw exception if parameter doesn't start wth an "@"
				If Not prParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prParam.ParameterName)
				End If

				'Generate where terms to query for selecting rows
				If TypeOf prParam.Value Is String Then
					alstrWhereTerms.Add(prParam.ParameterName.Substring(1) & " = '" & CType(prParam.Value, String).Replace("'", "''") & "'")
				ElseIf TypeOf prParam.Value Is Boolean Then
					alstrWhereTerms.Add(prParam.ParameterName.Substring(1) & " = " & CStr(CType(prParam.Value, Boolean)))
				ElseIf TypeOf prParam.Value Is Date Then
					alstrWhereTerms.Add( _
						   String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat _
						   , prParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#" _
						   , prParam.Value))
				ElseIf IsNumeric(prParam.Value) Then
					alstrWhereTerms.Add( _
						   String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat _
						   , prParam.ParameterName.Substring(1) & " = {0}" _
						   , prParam.Value))
				ElseIf TypeOf prParam.Value Is Guid Then
					alstrWhereTerms.Add(prParam.ParameterName.Substring(1) & " = '" & prParam.Value.ToString & "'")
				Else
					Throw New ApplicationException("Cannot select by data type '" & prParam.Value.GetType.ToString & _
						"' on field [" & prParam.ParameterName.Substring(1) & "]")
				End If
			Next

			' The filter rules are the same as in LookupDataRowFromTable. An empty parameter list
			' selects every row.
			ardRows = CType(dtTable.Select(String.Join(" AND ", alstrWhereTerms.ToArray)), clsRalbetoDrLogType())
			If Not ardRows Is Nothing Then
				For Each drRow In ardRows

					'Send through import so that events don't fire and state is maintained
					dtnew.ImportRow(drRow)
				Next
			End If
		Catch ex As ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbLogType.LookupDataTableFromTable: Error filtering data in table ""LogType"": " & _
				ex.Message, ex)
		End Try
		' Returned only when the Try finishes. Any failure inside it throws instead.
		Return dtnew
	End Function

	''' <summary>
	''' The name matches the column name with an @ prefix, so this parameter works directly with
	''' Delete and with the Lookup filters.
	''' </summary>
	Friend Shared Function ParamfldLogTypeID( _
		intfldLogTypeID As Integer) As SqlParameter

		Dim prParam As New SqlParameter
		With prParam
			.ParameterName = "@fldLogTypeID"
			.SqlDbType = SqlDbType.Int
			.Value = intfldLogTypeID
		End With
		Return prParam
	End Function

	Friend Shared Function ParamfldLogTypeDescription( _
		strfldLogTypeDescription As String) As SqlParameter

		Dim prParam As New SqlParameter
		With prParam
			.ParameterName = "@fldLogTypeDescription"
			' The type is set explicitly as VarChar rather than inferred from the .NET string.
			.SqlDbType = SqlDbType.VarChar
			.Value = strfldLogTypeDescription
		End With
		Return prParam
	End Function

	Friend Shared Function LikeParamfldLogTypeDescription( _
		strfldLogTypeDescription As String) As SqlParameter

		Dim prParam As New SqlParameter
		With prParam
			.ParameterName = "@fldLogTypeDescription"
			.SqlDbType = SqlDbType.VarChar
			' Wrapped in % on both sides for a contains-match with LIKE, and any %, _ or [ in the
			' input is bracketed so it matches literally. Example: "50%" becomes "%50[%]%".
			' Passing Nothing throws before a parameter is returned.
			.Value = "%" & EscapeLikeWildcards(strfldLogTypeDescription) & "%"
		End With
		Return prParam
	End Function

	Friend Shared Function ParamfldLogTypeActive( _
		blnfldLogTypeActive As Boolean) As SqlParameter

		Dim prParam As New SqlParameter
		With prParam
			.ParameterName = "@fldLogTypeActive"
			' Maps to SQL bit. In the in-memory Lookup filters the Boolean value is written as
			' True or False.
			.SqlDbType = SqlDbType.Bit
			.Value = blnfldLogTypeActive
		End With
		Return prParam
	End Function


End Class
