' Holds the typed in-memory table for freight companies, plus shared helpers that delete rows from
' the FreightCompany database table and filter rows already loaded into a table. The nested table
' class defines three non-null columns and keeps its typed column fields pointing at them through
' InitClass or InitVars. It also creates every row as clsRalbetoDrFreightCompany, so the casts
' elsewhere hold. The Param functions build named SqlParameter objects. The Delete overloads turn
' each parameter name into a "[Field] = @Field" condition sent to SQL Server, while the two
' lookups turn the same parameters into a DataTable.Select filter with the values written in
' literally.
Option Explicit On
Option Strict On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbFreightCompany
	Partial Friend Class clsRalbetoDtFreightCompany
		Inherits TypedTableBase(Of clsRalbetoDrFreightCompany)

		''' <summary>
		''' Typed handles to the three columns. They are set by InitClass for a new table and by
		''' InitVars for a deserialized or cloned one, and the Column properties return them.
		''' </summary>
		Private m_dcFreightCompanyID As DataColumn
		Private m_dcFreightCompanyDescription As DataColumn
		Private m_dcFreightCompanyActive As DataColumn


		''' <summary>
		''' Builds an empty table named "FreightCompany". The columns are added between BeginInit
		''' and EndInit, so the table finishes initialising only once all three exist.
		''' </summary>
		Public Sub New()
			MyBase.New()
			Me.TableName = "FreightCompany"
			Me.BeginInit()
			Me.InitClass()
			Me.EndInit()
		End Sub

		''' <summary>
		''' Copies table-level settings from another table. CaseSensitive, Locale and Namespace are
		''' copied only where they differ from that table's DataSet, so the source table must belong
		''' to a DataSet. No columns are created or bound here.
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
		''' The base constructor restores the columns from serialized data. InitVars then rebinds
		''' the typed fields to those columns by name.
		''' </summary>
		Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
			Me.InitVars()
		End Sub

		Public ReadOnly Property FreightCompanyIDColumn As DataColumn
			Get
				Return Me.m_dcFreightCompanyID
			End Get
		End Property

		Public ReadOnly Property FreightCompanyDescriptionColumn As DataColumn
			Get
				Return Me.m_dcFreightCompanyDescription
			End Get
		End Property

		Public ReadOnly Property FreightCompanyActiveColumn As DataColumn
			Get
				Return Me.m_dcFreightCompanyActive
			End Get
		End Property

		''' <summary>
		''' Counts every row in the Rows collection, whatever its row state, so rows marked deleted
		''' are included.
		''' </summary>
		Public ReadOnly Property Count As Integer
			Get
				Return Me.Rows.Count
			End Get
		End Property

		''' <summary>
		''' The cast succeeds because NewRowFromBuilder makes every row this type. An index outside
		''' 0 to Count - 1 throws from the Rows collection.
		''' </summary>
		Public Default ReadOnly Property Item(ByVal index As Integer) As clsRalbetoDrFreightCompany
			Get
				Return CType(Me.Rows(index), clsRalbetoDrFreightCompany)
			End Get
		End Property

		Public Event FreightCompanyRowChanging As FreightCompanyRowChangeEventHandler

		Public Event FreightCompanyRowChanged As FreightCompanyRowChangeEventHandler

		Public Event FreightCompanyRowDeleting As FreightCompanyRowChangeEventHandler

		Public Event FreightCompanyRowDeleted As FreightCompanyRowChangeEventHandler

		Public Overloads Sub AddFreightCompanyRow(ByVal row As clsRalbetoDrFreightCompany)
			Me.Rows.Add(row)
		End Sub

		''' <summary>
		''' The values array must follow the column order set up in InitClass: ID, description,
		''' active. No key or unique constraint is defined, so two rows may carry the same
		''' FreightCompanyID.
		''' </summary>
		Public Overloads Function AddFreightCompanyRow(ByVal FreightCompanyID As Integer, ByVal FreightCompanyDescription As String, ByVal FreightCompanyActive As Boolean) As clsRalbetoDrFreightCompany
			Dim rowclsRalbetoDrFreightCompany As clsRalbetoDrFreightCompany = CType(Me.NewRow, clsRalbetoDrFreightCompany)
			Dim columnValuesArray() As Object = New Object() {FreightCompanyID, FreightCompanyDescription, FreightCompanyActive}
			rowclsRalbetoDrFreightCompany.ItemArray = columnValuesArray
			Me.Rows.Add(rowclsRalbetoDrFreightCompany)
			Return rowclsRalbetoDrFreightCompany
		End Function

		''' <summary>
		''' Rebinds the typed column fields to the clone's own columns, so its accessors do not
		''' return the source table's DataColumn objects.
		''' </summary>
		Public Overrides Function Clone() As DataTable
			Dim dtClone As clsRalbetoDtFreightCompany = CType(MyBase.Clone, clsRalbetoDtFreightCompany)
			dtClone.InitVars()
			Return dtClone
		End Function

		Protected Overrides Function CreateInstance() As DataTable
			Return New clsRalbetoDtFreightCompany
		End Function

		''' <summary>
		''' Looks columns up by their field-name constants. If a column of that name is absent, the
		''' matching field ends up Nothing.
		''' </summary>
		Friend Sub InitVars()
			Me.m_dcFreightCompanyID = MyBase.Columns(FieldNameFreightCompanyID)
			Me.m_dcFreightCompanyDescription = MyBase.Columns(FieldNameFreightCompanyDescription)
			Me.m_dcFreightCompanyActive = MyBase.Columns(FieldNameFreightCompanyActive)
		End Sub

		''' <summary>
		''' All three columns disallow DBNull. A row from NewFreightCompanyRow must therefore have
		''' every value set before it is added, or the add fails.
		''' </summary>
		Private Sub InitClass()
			Me.m_dcFreightCompanyID = New DataColumn(FieldNameFreightCompanyID, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
			Me.m_dcFreightCompanyID.AllowDBNull = False
			MyBase.Columns.Add(Me.m_dcFreightCompanyID)
			Me.m_dcFreightCompanyDescription = New DataColumn(FieldNameFreightCompanyDescription, GetType(System.String), Nothing, System.Data.MappingType.Element)
			Me.m_dcFreightCompanyDescription.AllowDBNull = False
			MyBase.Columns.Add(Me.m_dcFreightCompanyDescription)
			Me.m_dcFreightCompanyActive = New DataColumn(FieldNameFreightCompanyActive, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
			Me.m_dcFreightCompanyActive.AllowDBNull = False
			MyBase.Columns.Add(Me.m_dcFreightCompanyActive)
		End Sub

		Public Function NewFreightCompanyRow() As clsRalbetoDrFreightCompany
			Return CType(Me.NewRow, clsRalbetoDrFreightCompany)
		End Function

		''' <summary>
		''' Every row the table creates comes through here. This is what makes the casts to
		''' clsRalbetoDrFreightCompany in Item, the events and the lookups valid.
		''' </summary>
		Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
			Return New clsRalbetoDrFreightCompany(builder)
		End Function

		''' <summary>
		''' DataTable.Select builds its result array from this type, which is why the result can be
		''' cast to clsRalbetoDrFreightCompany() in the lookup functions.
		''' </summary>
		Protected Overrides Function GetRowType() As System.Type
			Return GetType(clsRalbetoDrFreightCompany)
		End Function

		''' <summary>
		''' The base call runs first, so untyped RowChanged handlers run before the typed event. The
		''' hidden event field is checked so that no event args are built when nobody listens.
		''' </summary>
		Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowChanged(e)
			If (Not (Me.FreightCompanyRowChangedEvent) Is Nothing) Then
				RaiseEvent FreightCompanyRowChanged(Me, New clsRalbetoDtFreightCompanyRowChangeEventArgs(CType(e.Row, clsRalbetoDrFreightCompany), e.Action))
			End If
		End Sub

		''' <summary>
		''' Follows the same order as OnRowChanged. An exception thrown by a typed handler here
		''' propagates out of the change being attempted.
		''' </summary>
		Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowChanging(e)
			If (Not (Me.FreightCompanyRowChangingEvent) Is Nothing) Then
				RaiseEvent FreightCompanyRowChanging(Me, New clsRalbetoDtFreightCompanyRowChangeEventArgs(CType(e.Row, clsRalbetoDrFreightCompany), e.Action))
			End If
		End Sub

		''' <summary>
		''' The row passed on is already in the deleted state, so reading its current values from a
		''' handler throws.
		''' </summary>
		Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowDeleted(e)
			If (Not (Me.FreightCompanyRowDeletedEvent) Is Nothing) Then
				RaiseEvent FreightCompanyRowDeleted(Me, New clsRalbetoDtFreightCompanyRowChangeEventArgs(CType(e.Row, clsRalbetoDrFreightCompany), e.Action))
			End If
		End Sub

	End Class

	Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim aryWhereClauses As New List(Of String)
			Dim strSql1 As String = "DELETE FROM [FreightCompany]"
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()
				' Supports only direct field/value relationships. No complex/nested SQL supported through the params.
				For Each spParam As SqlParameter In aspParams
					' This exception is raised inside the Try, so the general Catch below wraps it
					' a second time with the method prefix.
					If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
					aryWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				Next
				If aryWhereClauses.Count > 0 Then strSql1 &= " WHERE " & Join(aryWhereClauses.ToArray, " AND ")
				Using cmdDelete As New SqlCommand(strSql1, scConnection)
					cmdDelete.CommandTimeout = 15
					' A SqlParameter can sit in only one command's collection at a time. Callers
					' should pass fresh parameter objects for each call, for instance from the
					' Param functions.
					cmdDelete.Parameters.AddRange(aspParams)
					cmdDelete.ExecuteNonQuery()
				End Using
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			'permit this thread to be aborted without reporting it as an unhandled exception
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbFreightCompany.Delete: Error deleting data from table ""FreightCompany"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Runs on the caller's connection, which must already be open. It is neither opened nor closed
	''' here. The number of rows deleted is not returned, so an ID that matches no row passes
	''' silently.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal intFreightCompanyID As Integer)
		Try
			Dim strSql1 As String = "DELETE FROM [FreightCompany] WHERE [FreightCompanyID] = @FreightCompanyID"
			Using cmdDelete As New SqlCommand(strSql1, scConnection)
				cmdDelete.CommandTimeout = 15
				cmdDelete.Parameters.AddWithValue("@FreightCompanyID", intFreightCompanyID)
				cmdDelete.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			'permit this thread to be aborted without reporting it as an unhandled exception
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbFreightCompany.Delete: Error deleting data from table ""FreightCompany"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Same clause building as the connection-string overload, but on the caller's open connection.
	''' An empty parameter list again deletes all rows.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim aryWhereClauses As New List(Of String)
			Dim strSql1 As String = "DELETE FROM [FreightCompany]"
			' Supports only direct field/value relationships. No complex/nested SQL supported through the params.
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				aryWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			If aryWhereClauses.Count > 0 Then strSql1 &= " WHERE " & Join(aryWhereClauses.ToArray, " AND ")
			Using cmdDelete As New SqlCommand(strSql1, scConnection)
				cmdDelete.CommandTimeout = 15
				cmdDelete.Parameters.AddRange(aspParams)
				cmdDelete.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			'permit this thread to be aborted without reporting it as an unhandled exception
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbFreightCompany.Delete: Error deleting data from table ""FreightCompany"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' The transaction must belong to scConnection. The delete becomes permanent only when the
	''' caller commits it.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intFreightCompanyID As Integer)
		Try
			Dim strSql1 As String = "DELETE FROM [FreightCompany] WHERE [FreightCompanyID] = @FreightCompanyID"
			Using cmdDelete As New SqlCommand(strSql1, scConnection, stTransaction)
				cmdDelete.CommandTimeout = 15
				cmdDelete.Parameters.AddWithValue("@FreightCompanyID", intFreightCompanyID)
				cmdDelete.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			'permit this thread to be aborted without reporting it as an unhandled exception
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbFreightCompany.Delete: Error deleting data from table ""FreightCompany"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Combines the caller's open connection and transaction with the parameter-built WHERE clause.
	''' An empty parameter list deletes every row within the transaction.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim aryWhereClauses As New List(Of String)
			Dim strSql1 As String = "DELETE FROM [FreightCompany]"
			' Supports only direct field/value relationships. No complex/nested SQL supported through the params.
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				aryWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			If aryWhereClauses.Count > 0 Then strSql1 &= " WHERE " & Join(aryWhereClauses.ToArray, " AND ")
			Using cmdDelete As New SqlCommand(strSql1, scConnection, stTransaction)
				cmdDelete.CommandTimeout = 15
				cmdDelete.Parameters.AddRange(aspParams)
				cmdDelete.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			'permit this thread to be aborted without reporting it as an unhandled exception
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbFreightCompany.Delete: Error deleting data from table ""FreightCompany"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Builds a DataTable.Select expression with the values inlined and returns the first matching
	''' row, or Nothing if none match. With no parameters the filter is empty, Select returns all
	''' rows, and the first row of the table comes back.
	''' </summary>
	Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsRalbetoDtFreightCompany, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrFreightCompany
		Dim aryWhereClauses As New List(Of String)
		Try
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' Each value's runtime type picks how it is written. Strings are quoted with
				' embedded quotes doubled, so it's becomes 'it''s'. Booleans are written as True
				' or False. Dates are written between # marks in a fixed invariant pattern.
				' Numbers use invariant formatting, so 1.5 keeps its dot. Guids are written
				' quoted.
				If TypeOf spParam.Value Is String Then
					aryWhereClauses.Add(spParam.ParameterName.Substring(1) & " = '" & (CType(spParam.Value, String)).Replace("'", "''") & "'")
				ElseIf TypeOf spParam.Value Is Boolean Then
					aryWhereClauses.Add(spParam.ParameterName.Substring(1) & " = " & CBool(spParam.Value))
				ElseIf TypeOf spParam.Value Is DateTime Then
					aryWhereClauses.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
				ElseIf IsNumeric(spParam.Value) Then
					aryWhereClauses.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
				ElseIf TypeOf spParam.Value Is Guid Then
					aryWhereClauses.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
				Else
					' Any other value type, such as DBNull, ends here. A Nothing value also fails,
					' because GetType cannot be called on it, and the outer Catch wraps the
					' resulting error.
					Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
				End If
			Next
			Dim rows() As clsRalbetoDrFreightCompany = CType(dtTable.Select(String.Join(" AND ", aryWhereClauses.ToArray)), clsRalbetoDrFreightCompany())
			If rows Is Nothing OrElse rows.Length = 0 Then Return Nothing
			Return CType(rows(0), clsRalbetoDrFreightCompany)
		Catch ex As System.Threading.ThreadAbortException
			'permit this thread to be aborted without reporting it as an unhandled exception
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbFreightCompany.LookupDataRowFromTable: Error filtering data in table ""FreightCompany"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Copies every matching row into a new, separate table, leaving the source table unchanged. If
	''' nothing matches, an empty table with the same columns is returned.
	''' </summary>
	Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsRalbetoDtFreightCompany, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtFreightCompany
		Dim aryWhereClauses As New List(Of String)
		Try
			Dim dtResultSet As New clsRalbetoDtFreightCompany
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If TypeOf spParam.Value Is String Then
					aryWhereClauses.Add(spParam.ParameterName.Substring(1) & " = '" & (CType(spParam.Value, String)).Replace("'", "''") & "'")
				ElseIf TypeOf spParam.Value Is Boolean Then
					aryWhereClauses.Add(spParam.ParameterName.Substring(1) & " = " & CBool(spParam.Value))
				ElseIf TypeOf spParam.Value Is DateTime Then
					aryWhereClauses.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
				ElseIf IsNumeric(spParam.Value) Then
					aryWhereClauses.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
				ElseIf TypeOf spParam.Value Is Guid Then
					aryWhereClauses.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
				Else
					Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
				End If
			Next
			Dim rows() As clsRalbetoDrFreightCompany = CType(dtTable.Select(String.Join(" AND ", aryWhereClauses.ToArray)), clsRalbetoDrFreightCompany())
			If rows IsNot Nothing Then
				For Each row As clsRalbetoDrFreightCompany In rows
					' ImportRow carries over each row's state and original values along with its
					' current ones, so the copies keep any pending changes.
					dtResultSet.ImportRow(row)
				Next
			End If
			Return dtResultSet
		Catch ex As System.Threading.ThreadAbortException
			'permit this thread to be aborted without reporting it as an unhandled exception
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbFreightCompany.LookupDataTableFromTable: Error filtering data in table ""FreightCompany"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' The Integer value takes the numeric branch in the lookups and is written there as a bare
	''' number.
	''' </summary>
	Friend Shared Function ParamFreightCompanyID(ByVal intFreightCompanyID As Integer) As SqlParameter
		Return New SqlParameter With {.ParameterName = "@FreightCompanyID", .SqlDbType = SqlDbType.Int, .Value = intFreightCompanyID}
	End Function

	Friend Shared Function ParamFreightCompanyDescription(ByVal strFreightCompanyDescription As String) As SqlParameter
		Return New SqlParameter With {.ParameterName = "@FreightCompanyDescription", .SqlDbType = SqlDbType.VarChar, .Value = strFreightCompanyDescription}
	End Function

	''' <summary>
	''' Uses the same parameter name as ParamFreightCompanyDescription, so the helpers map it to the
	''' same [FreightCompanyDescription] field.
	''' </summary>
	Friend Shared Function LikeParamFreightCompanyDescription(ByVal strFreightCompanyDescription As String) As SqlParameter
		' Wraps the text for a contains match and escapes "[", "%" and "_" so each is matched as a
		' literal: "10%" becomes "%10[%]%". Passing Nothing throws.
		Return New SqlParameter With {.ParameterName = "@FreightCompanyDescription", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strFreightCompanyDescription) & "%"}
	End Function

	''' <summary>
	''' The Boolean value becomes True or False in a lookup filter and a bit in a database delete.
	''' </summary>
	Friend Shared Function ParamFreightCompanyActive(ByVal blnFreightCompanyActive As Boolean) As SqlParameter
		Return New SqlParameter With {.ParameterName = "@FreightCompanyActive", .SqlDbType = SqlDbType.Bit, .Value = blnFreightCompanyActive}
	End Function

End Class
