' Deletes rows from the ProductLocation table and filters rows of an already filled
' ProductLocation table in memory, and defines the typed DataTable and DataRow classes that hold
' those rows. The Delete overloads send a DELETE to SQL Server, either by key or with a WHERE
' clause built from the names of the SqlParameter objects passed in, and can run inside a caller's
' transaction. The Param helpers build those parameters. The lookup methods turn the same
' parameters into a DataTable.Select filter string. The typed table creates the three columns and
' keeps references to them, and each typed row reads and writes its properties through those
' column references.
Partial Friend NotInheritable Class clsRalbetoDbProductLocation

#Region "Delete"

	''' <summary>
	''' Deletes the row whose key equals intProductLocationID, using a connection that must already
	''' be open. Any error except a thread abort is rethrown as an ApplicationException that names
	''' this method and keeps the original exception as InnerException.
	''' </summary>
	Friend Overloads Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, _
			ByVal intProductLocationID As Integer)

		Try

			' Delete from table "ProductLocation"
			Dim strSql As String

			strSql = "DELETE FROM [ProductLocation] WHERE [ProductLocationID] = @ProductLocationID"
			Using cmdDelete As New SqlClient.SqlCommand(strSql, scConnection)
				cmdDelete.CommandTimeout = 15
				cmdDelete.Parameters.AddWithValue("@ProductLocationID", intProductLocationID)

				cmdDelete.ExecuteNonQuery()
			End Using

		Catch Ex As Threading.ThreadAbortException
			' ThreadAbortException is rethrown unchanged so the general catch below does not wrap
			' it.
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbProductLocation.Delete: Error deleting data from table ""ProductLocation"": " & ex.Message, ex)
		End Try

	End Sub

	Friend Overloads Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, _
			  ByVal ParamArray aspParams As SqlClient.SqlParameter())

		Try

			' Delete from table "ProductLocation"
			Dim strSql As String
			Dim asCriteria As New List(Of String)
			Dim spParam As SqlClient.SqlParameter

			strSql = "DELETE FROM [ProductLocation]"
			For Each spParam In aspParams
				' The name is checked first because it serves as both the column name and the
				' placeholder in the SQL text.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Trim strips '@' from both ends of the name. Only the name goes into the SQL
				' text; the value reaches the server as a parameter.
				asCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			If asCriteria.Count > 0 Then strSql &= " WHERE " & Join(asCriteria.ToArray, " AND ")

			Using cmdDelete As New SqlClient.SqlCommand(strSql, scConnection)
				cmdDelete.CommandTimeout = 15
				' These parameter objects are attached to the command as they are, so their names
				' must match the placeholders written into strSql above.
				cmdDelete.Parameters.AddRange(aspParams)

				cmdDelete.ExecuteNonQuery()
			End Using

		Catch Ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbProductLocation.Delete: Error deleting data from table ""ProductLocation"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Works like the key overload, but the command is enlisted in stTransaction. SqlClient
	''' requires this when the connection has a pending local transaction, and the delete then
	''' commits or rolls back with that transaction.
	''' </summary>
	Friend Overloads Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, _
		  ByVal stTransaction As SqlClient.SqlTransaction, _
			ByVal intProductLocationID As Integer)

		Try

			' Delete from table "ProductLocation"
			Dim strSql As String

			strSql = "DELETE FROM [ProductLocation] WHERE [ProductLocationID] = @ProductLocationID"
			Using cmdDelete As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				cmdDelete.CommandTimeout = 15
				cmdDelete.Parameters.AddWithValue("@ProductLocationID", intProductLocationID)

				cmdDelete.ExecuteNonQuery()
			End Using

		Catch Ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbProductLocation.Delete: Error deleting data from table ""ProductLocation"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Transactional form of the parameter-driven delete. The WHERE clause is built the same way,
	''' and an empty parameter list again deletes every row.
	''' </summary>
	Friend Overloads Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, _
		ByVal stTransaction As SqlClient.SqlTransaction, _
			 ByVal ParamArray aspParams As SqlClient.SqlParameter())

		Try

			' Delete from table "ProductLocation"
			Dim strSql As String
			Dim asCriteria As New List(Of String)
			Dim spParam As SqlClient.SqlParameter

			strSql = "DELETE FROM [ProductLocation]"
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				asCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			If asCriteria.Count > 0 Then strSql &= " WHERE " & Join(asCriteria.ToArray, " AND ")

			Using cmdDelete As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				cmdDelete.CommandTimeout = 15
				cmdDelete.Parameters.AddRange(aspParams)

				cmdDelete.ExecuteNonQuery()
			End Using

		Catch Ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbProductLocation.Delete: Error deleting data from table ""ProductLocation"": " & ex.Message, ex)
		End Try

	End Sub

#End Region

#Region "LookupDataRowFromTable"

	''' <summary>
	''' Searches only the rows already held in dtTable, without touching the database. It returns
	''' the first row in Select's result order, or Nothing if no row matches. With no parameters the
	''' filter is empty, so the table's first row is returned.
	''' </summary>
	Friend Overloads Shared Function LookupDataRowFromTable(ByVal dtTable As clsRalbetoDtProductLocation, _
		ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsRalbetoDrProductLocation

		Dim asCriteria As New List(Of String)
		Dim spParam As SqlClient.SqlParameter

		Try
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' The order of these tests matters. String is tested before IsNumeric so that a
				' string such as "12" stays quoted as text. Boolean is also tested before
				' IsNumeric, because VB's IsNumeric accepts Booleans. Apostrophes are doubled, so
				' the value Bay 'A' becomes ProductLocationDescription = 'Bay ''A'''.
				If TypeOf spParam.Value Is String Then
					asCriteria.Add(spParam.ParameterName.Substring(1) & " = '" & CType(spParam.Value, String).Replace("'", "''") & "'")
				ElseIf TypeOf spParam.Value Is Boolean Then
					asCriteria.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
				ElseIf TypeOf spParam.Value Is Date Then
					' Dates are written as a # literal in month/day/year order using the invariant
					' culture, so the filter parses the same way whatever the current culture is.
					asCriteria.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
				ElseIf IsNumeric(spParam.Value) Then
					' Numbers are formatted with the invariant culture, so 2.5 becomes "= 2.5"
					' even under a culture that uses a decimal comma.
					asCriteria.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
				ElseIf TypeOf spParam.Value Is Guid Then
					asCriteria.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
				Else
					' A DBNull value reaches this branch and its type appears in the message. A
					' value of Nothing fails at GetType instead. Either way, the exception is
					' wrapped by the catch below.
					Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
				End If
			Next
			Dim adrRows() As clsRalbetoDrProductLocation
			' This cast succeeds because DataTable builds the array that Select returns using the
			' row type reported by GetRowType.
			adrRows = CType(dtTable.Select(String.Join(" AND ", asCriteria.ToArray)), clsRalbetoDrProductLocation())

			If adrRows Is Nothing OrElse adrRows.Length = 0 Then Return Nothing

			Return adrRows(0)

		Catch Ex As Threading.ThreadAbortException
			Throw
		Catch Ex As Exception
			Throw New ApplicationException("clsRalbetoDbProductLocation.LookupDataRowFromTable: Error filtering data in table ""ProductLocation"": " & Ex.Message, Ex)
		End Try

	End Function

	''' <summary>
	''' Uses the same filter rules as LookupDataRowFromTable but copies every matching row into a
	''' new table. If nothing matches, the result is an empty table that still has all three
	''' columns.
	''' </summary>
	Friend Overloads Shared Function LookupDataTableFromTable(ByVal dtTable As clsRalbetoDtProductLocation, _
		 ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtProductLocation

		Dim asCriteria As New List(Of String)
		Dim spParam As SqlClient.SqlParameter

		Try
			Dim dtTableResults As New clsRalbetoDtProductLocation

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					asCriteria.Add(spParam.ParameterName.Substring(1) & " = '" & CType(spParam.Value, String).Replace("'", "''") & "'")
				ElseIf TypeOf spParam.Value Is Boolean Then
					asCriteria.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
				ElseIf TypeOf spParam.Value Is Date Then
					asCriteria.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
				ElseIf IsNumeric(spParam.Value) Then
					asCriteria.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
				ElseIf TypeOf spParam.Value Is Guid Then
					asCriteria.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
				Else
					Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
				End If
			Next
			Dim adrRows() As clsRalbetoDrProductLocation
			adrRows = CType(dtTable.Select(String.Join(" AND ", asCriteria.ToArray)), clsRalbetoDrProductLocation())

			If Not adrRows Is Nothing Then
				Dim drRow As clsRalbetoDrProductLocation
				For Each drRow In adrRows
					' ImportRow copies each row's values and row state, so rows in the returned
					' table are separate from the rows in dtTable.
					dtTableResults.ImportRow(drRow)
				Next
			End If

			Return dtTableResults

		Catch Ex As Threading.ThreadAbortException
			Throw
		Catch Ex As Exception
			Throw New ApplicationException("clsRalbetoDbProductLocation.LookupDataTableFromTable: Error filtering data in table ""ProductLocation"": " & Ex.Message, Ex)
		End Try

	End Function

#End Region

	''' <summary>
	''' Each Param helper sets a parameter name that matches a column, plus a SqlDbType, so the
	''' parameter works both for Delete on the server and for the in-memory lookups.
	''' </summary>
	Friend Overloads Shared Function ParamProductLocationID(ByVal intProductLocationID As Integer) As SqlClient.SqlParameter
		Return New SqlClient.SqlParameter With {.ParameterName = "@ProductLocationID", .SqlDbType = SqlDbType.Int, .Value = intProductLocationID}
	End Function

	Friend Overloads Shared Function ParamProductLocationDescription(ByVal strProductLocationDescription As String) As SqlClient.SqlParameter
		Return New SqlClient.SqlParameter With {.ParameterName = "@ProductLocationDescription", .SqlDbType = SqlDbType.VarChar, .Value = strProductLocationDescription}
	End Function

	Friend Overloads Shared Function LikeParamProductLocationDescription(ByVal strProductLocationDescription As String) As SqlClient.SqlParameter
		' Passes the text through EscapeLikeWildcards, then wraps it in % on both sides so it can
		' be used in a LIKE-style search.
		Return New SqlClient.SqlParameter With {.ParameterName = "@ProductLocationDescription", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strProductLocationDescription) & "%"}
	End Function

	Friend Overloads Shared Function ParamProductLocationActive(ByVal blnProductLocationActive As Boolean) As SqlClient.SqlParameter
		Return New SqlClient.SqlParameter With {.ParameterName = "@ProductLocationActive", .SqlDbType = SqlDbType.Bit, .Value = blnProductLocationActive}
	End Function

	''' <summary>
	''' Typed table whose rows are always clsRalbetoDrProductLocation, because of the
	''' NewRowFromBuilder and GetRowType overrides below.
	''' </summary>
	Friend Class clsRalbetoDtProductLocation
		Inherits System.Data.TypedTableBase(Of clsRalbetoDrProductLocation)

		Private m_dcProductLocationID As DataColumn
		Private m_dcProductLocationDescription As DataColumn
		Private m_dcProductLocationActive As DataColumn

		''' <summary>
		''' Creates the three columns. InitClass runs between BeginInit and EndInit.
		''' </summary>
		Public Sub New()
			MyBase.New()
			Me.TableName = "ProductLocation"
			Me.BeginInit()
			InitClass()
			Me.EndInit()
		End Sub

		''' <summary>
		''' Copies only table-level settings from table, and overrides CaseSensitive, Locale and
		''' Namespace only where they differ from the source's DataSet. No columns are created here,
		''' so the column fields stay Nothing until InitVars runs.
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
		''' The base constructor restores the columns from the serialized data, and InitVars then
		''' points the column fields at them by name. Without InitVars the column properties would
		''' return Nothing.
		''' </summary>
		Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

			MyBase.New(info, context)
			InitVars()

		End Sub

		Public ReadOnly Property ProductLocationIDColumn() As DataColumn
			Get
				Return m_dcProductLocationID
			End Get
		End Property

		Public ReadOnly Property ProductLocationDescriptionColumn() As DataColumn
			Get
				Return m_dcProductLocationDescription
			End Get
		End Property

		Public ReadOnly Property ProductLocationActiveColumn() As DataColumn
			Get
				Return m_dcProductLocationActive
			End Get
		End Property

		Public ReadOnly Property Count() As Integer
			Get
				Return Me.Rows.Count
			End Get
		End Property

		Public Default ReadOnly Property Item(ByVal index As Integer) As clsRalbetoDrProductLocation
			Get
				Return CType(Me.Rows(index), clsRalbetoDrProductLocation)
			End Get
		End Property

		Public Event ProductLocationRowChanging As ProductLocationRowChangeEventHandler
		Public Event ProductLocationRowChanged As ProductLocationRowChangeEventHandler
		Public Event ProductLocationRowDeleting As ProductLocationRowChangeEventHandler
		Public Event ProductLocationRowDeleted As ProductLocationRowChangeEventHandler

		Public Overloads Sub AddProductLocationRow(ByVal row As clsRalbetoDrProductLocation)
			Me.Rows.Add(row)
		End Sub

		''' <summary>
		''' The values in columnValuesArray must follow the column order set in InitClass: ID, then
		''' Description, then Active.
		''' </summary>
		Public Overloads Function AddProductLocationRow(ByVal ProductLocationID As Integer, _
				   ByVal ProductLocationDescription As String, _
				   ByVal ProductLocationActive As Boolean) As clsRalbetoDrProductLocation

			Dim drProductLocation As clsRalbetoDrProductLocation
			drProductLocation = CType(Me.NewRow, clsRalbetoDrProductLocation)
			Dim columnValuesArray() As Object = New Object() {ProductLocationID, _
					ProductLocationDescription, _
					ProductLocationActive}
			drProductLocation.ItemArray = columnValuesArray
			Me.Rows.Add(drProductLocation)
			Return drProductLocation
		End Function

		''' <summary>
		''' InitVars rebinds the column fields to the columns held in the clone's own Columns
		''' collection.
		''' </summary>
		Public Overrides Function Clone() As DataTable

			Dim dt As clsRalbetoDtProductLocation
			dt = CType(MyBase.Clone, clsRalbetoDtProductLocation)
			dt.InitVars()
			Return dt

		End Function

		Protected Overrides Function CreateInstance() As DataTable

			Return New clsRalbetoDtProductLocation

		End Function

		''' <summary>
		''' The lookups use the FieldName constants, so those constants must match the names
		''' InitClass used to create the columns.
		''' </summary>
		Friend Sub InitVars()

			m_dcProductLocationID = MyBase.Columns(FieldNameProductLocationID)
			m_dcProductLocationDescription = MyBase.Columns(FieldNameProductLocationDescription)
			m_dcProductLocationActive = MyBase.Columns(FieldNameProductLocationActive)

		End Sub

		''' <summary>
		''' All three columns reject DBNull, so a row cannot be added to the table while any of its
		''' values is unset.
		''' </summary>
		Private Sub InitClass()

			m_dcProductLocationID = New DataColumn(FieldNameProductLocationID, GetType(Integer), Nothing, System.Data.MappingType.Element)
			m_dcProductLocationID.AllowDBNull = False
			MyBase.Columns.Add(m_dcProductLocationID)
			m_dcProductLocationDescription = New DataColumn(FieldNameProductLocationDescription, GetType(String), Nothing, System.Data.MappingType.Element)
			m_dcProductLocationDescription.AllowDBNull = False
			MyBase.Columns.Add(m_dcProductLocationDescription)
			m_dcProductLocationActive = New DataColumn(FieldNameProductLocationActive, GetType(Boolean), Nothing, System.Data.MappingType.Element)
			m_dcProductLocationActive.AllowDBNull = False
			MyBase.Columns.Add(m_dcProductLocationActive)

		End Sub

		Public Function NewProductLocationRow() As clsRalbetoDrProductLocation

			Return CType(Me.NewRow, clsRalbetoDrProductLocation)
		End Function

		''' <summary>
		''' DataTable calls this method for every NewRow, which is why the casts in Item,
		''' NewProductLocationRow and the lookups succeed.
		''' </summary>
		Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow

			Return New clsRalbetoDrProductLocation(builder)
		End Function

		Protected Overrides Function GetRowType() As System.Type
			Return GetType(clsRalbetoDrProductLocation)
		End Function

		Protected Overrides Sub OnRowChanged(ByVal e As System.Data.DataRowChangeEventArgs)
			MyBase.OnRowChanged(e)
			' The typed event carries the row already cast to clsRalbetoDrProductLocation, and it is
			' raised after the base DataTable events.
			If Not (Me.ProductLocationRowChangedEvent Is Nothing) Then
				RaiseEvent ProductLocationRowChanged(Me, New clsRalbetoDtProductLocationRowChangeEventArgs(CType(e.Row, clsRalbetoDrProductLocation), e.Action))
			End If
		End Sub

		Protected Overrides Sub OnRowChanging(ByVal e As System.Data.DataRowChangeEventArgs)
			MyBase.OnRowChanging(e)
			' ProductLocationRowChangingEvent is the backing field VB creates for the event. Event
			' args are only allocated when at least one handler is attached. The typed event
			' follows the base event, as in OnRowChanged.
			If Not (Me.ProductLocationRowChangingEvent Is Nothing) Then
				RaiseEvent ProductLocationRowChanging(Me, New clsRalbetoDtProductLocationRowChangeEventArgs(CType(e.Row, clsRalbetoDrProductLocation), e.Action))
			End If
		End Sub

		Protected Overrides Sub OnRowDeleted(ByVal e As System.Data.DataRowChangeEventArgs)
			MyBase.OnRowDeleted(e)
			If Not (Me.ProductLocationRowDeletedEvent Is Nothing) Then
				RaiseEvent ProductLocationRowDeleted(Me, New clsRalbetoDtProductLocationRowChangeEventArgs(CType(e.Row, clsRalbetoDrProductLocation), e.Action))
			End If
		End Sub

		Protected Overrides Sub OnRowDeleting(ByVal e As System.Data.DataRowChangeEventArgs)
			MyBase.OnRowDeleting(e)
			If Not (Me.ProductLocationRowDeletingEvent Is Nothing) Then
				RaiseEvent ProductLocationRowDeleting(Me, New clsRalbetoDtProductLocationRowChangeEventArgs(CType(e.Row, clsRalbetoDrProductLocation), e.Action))
			End If
		End Sub

		Public Sub RemoveProductLocationRow(ByVal row As clsRalbetoDrProductLocation)
			Me.Rows.Remove(row)
		End Sub

		Public Delegate Sub ProductLocationRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDtProductLocationRowChangeEventArgs)

	End Class

	''' <summary>
	''' Typed row whose properties read and write the owning table's three columns.
	''' </summary>
	Friend Class clsRalbetoDrProductLocation
		Inherits System.Data.DataRow

		Private m_dtProductLocation As clsRalbetoDtProductLocation

		Friend Sub New(ByVal rb As DataRowBuilder)
			MyBase.New(rb)
			' The owning table is cast once here so that each property access can reach the column
			' fields directly.
			Me.m_dtProductLocation = CType(Me.Table, clsRalbetoDtProductLocation)
		End Sub

		''' <summary>
		''' On a row from NewProductLocationRow, the columns hold DBNull until they are assigned, so
		''' reading this property or the ones below before assignment throws InvalidCastException.
		''' </summary>
		Public Property ProductLocationID() As Integer
			Get
				Return CType(Me(Me.m_dtProductLocation.ProductLocationIDColumn), Integer)
			End Get
			Set(ByVal Value As Integer)
				Me(Me.m_dtProductLocation.ProductLocationIDColumn) = Value
			End Set
		End Property

		Public Property ProductLocationDescription() As String
			Get
				Return CType(Me(Me.m_dtProductLocation.ProductLocationDescriptionColumn), String)
			End Get
			Set(ByVal Value As String)
				Me(Me.m_dtProductLocation.ProductLocationDescriptionColumn) = Value
			End Set
		End Property

		Public Property ProductLocationActive() As Boolean
			Get
				Return CType(Me(Me.m_dtProductLocation.ProductLocationActiveColumn), Boolean)
			End Get
			Set(ByVal Value As Boolean)
				Me(Me.m_dtProductLocation.ProductLocationActiveColumn) = Value
			End Set
		End Property

	End Class


	''' <summary>
	''' Carries the typed row and its DataRowAction to handlers of the four ProductLocationRow
	''' events. Both values are fixed when the object is constructed.
	''' </summary>
	Friend Class clsRalbetoDtProductLocationRowChangeEventArgs
		Inherits EventArgs

		Private eventRow As clsRalbetoDrProductLocation
		Private eventAction As DataRowAction

		Public Sub New(ByVal row As clsRalbetoDrProductLocation, ByVal action As DataRowAction)
			MyBase.New()
			Me.eventRow = row
			Me.eventAction = action
		End Sub

		Public ReadOnly Property Row() As clsRalbetoDrProductLocation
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


End Class
