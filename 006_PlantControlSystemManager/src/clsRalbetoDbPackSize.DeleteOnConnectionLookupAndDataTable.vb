' Deletes PackSize rows in the database and filters in-memory PackSize tables, and defines the
' typed table, row and event-argument classes those methods work on. Delete builds its WHERE
' clause from the names of the SqlParameters it is given, and the lookup functions turn the same
' parameters into DataTable.Select expressions. Because of this, the factory methods below produce
' parameters that can feed both paths. The typed table creates its columns in InitClass when it is
' constructed, and InitVars rebinds the column fields after cloning or deserialization. Each typed
' row caches its owning table when it is built, so rows must come from a clsRalbetoDtPackSize.
' Every failure except ThreadAbortException is wrapped in an ApplicationException that names the
' method and the table.
Imports Valtatia.Miscellaneous
Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsRalbetoDbPackSize

#Region "Delete"
	Friend Overloads Shared Sub Delete(scConnection as SqlClient.SqlConnection, ParamArray aspParams() As SqlClient.SqlParameter)
	Try
		' Collect the filtering parameters
		Dim astrFilters As New List(Of String)
		
		Dim strSql As String = "DELETE FROM [PackSize]"
		
		For Each sp As SqlClient.SqlParameter In aspParams
			' The leading '@' is required because the same name serves both as the SQL placeholder
			' and, once trimmed, as the column name.
			If Not sp.ParameterName.StartsWith( "@" ) Then
				Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
			End If
			' Add the filtering parameter's field name and its parameter
			astrFilters.Add("[" & sp.ParameterName.Trim( New Char() {"@"c} ) & "] = " & sp.ParameterName)

		Next
		
		' You should always add a filtering clasue on the WHERE clause
		If astrFilters.Count > 0 Then
			' For example, @PackSizeID and @PackSizeEnabled give " WHERE [PackSizeID] =
			' @PackSizeID AND [PackSizeEnabled] = @PackSizeEnabled".
			strSql &= " WHERE " & Join(astrFilters.ToArray, " AND ")
		End If
		
		' Create and execute the command object
		Using cmdDelete As new SqlClient.SqlCommand( strSql, scConnection )
			' The timeout is in seconds.
			cmdDelete.CommandTimeout = 15
			' The caller's parameter objects are attached to this command unchanged, and they bind
			' by name to the placeholders written into the WHERE clause.
			cmdDelete.Parameters.AddRange(aspParams)
			cmdDelete.ExecuteNonQuery
		End Using
	
	Catch tae As ThreadAbortException
		' ThreadAbortException is rethrown as is, so the wrapping below never hides its type.
		Throw
	Catch ex As Exception
		' Every other failure is wrapped with the original kept as the inner exception. This
		' includes the missing-'@' exception raised above.
		Throw New ApplicationException("clsRalbetoDbPackSize.Delete: Error deleting data from table ""PackSize"": " & ex.Message, ex)
	End Try
	End Sub
	
	''' <summary>
	''' Deletes the one row with the given key inside the caller's transaction, which must belong to
	''' scConnection. If no row matches, nothing is deleted and no error is raised.
	''' </summary>
	Friend Overloads Shared Sub Delete( _
	scConnection As SqlClient.SqlConnection, _
	stTransaction As SqlClient.SqlTransaction, _
	intPackSizeID As Integer _
	)
	Try
		Dim strSql As String = "DELETE FROM [PackSize]" & _
		" WHERE [PackSizeID] = @PackSizeID"

		' Create and execute the command object
		Using cmdDelete As new SqlClient.SqlCommand( strSql, scConnection, stTransaction)
			cmdDelete.CommandTimeout = 15
			cmdDelete.Parameters.AddWithValue("@PackSizeID", intPackSizeID)
			cmdDelete.ExecuteNonQuery
		End Using
	
	Catch tae As ThreadAbortException
		Throw
	Catch ex As Exception
		Throw New ApplicationException("clsRalbetoDbPackSize.Delete: Error deleting data from table ""PackSize"": " & ex.Message, ex)
	End Try
	End Sub
	
	''' <summary>
	''' Builds the same parameter-driven DELETE as the first overload, but runs it enlisted in
	''' stTransaction so it commits or rolls back together with the caller's other commands. An
	''' empty parameter list again deletes every row.
	''' </summary>
	Friend Overloads Shared Sub Delete(scConnection as SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, ParamArray aspParams() As SqlClient.SqlParameter)
	Try
		' Collect the filtering parameters
		Dim astrFilters As New List(Of String)
		
		Dim strSql As String = "DELETE FROM [PackSize]"
		
		For Each sp As SqlClient.SqlParameter In aspParams
			If Not sp.ParameterName.StartsWith( "@" ) Then
				Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
			End If
			' Add the filtering parameter's field name and its parameter
			astrFilters.Add("[" & sp.ParameterName.Trim( New Char() {"@"c} ) & "] = " & sp.ParameterName)

		Next
		
		' You should always add a filtering clasue on the WHERE clause
		If astrFilters.Count > 0 Then
			strSql &= " WHERE " & Join(astrFilters.ToArray, " AND ")
		End If
		
		' Create and execute the command object
		Using cmdDelete As new SqlClient.SqlCommand( strSql, scConnection, stTransaction)
			cmdDelete.CommandTimeout = 15
			cmdDelete.Parameters.AddRange(aspParams)
			cmdDelete.ExecuteNonQuery
		End Using
	
	Catch tae As ThreadAbortException
		Throw
	Catch ex As Exception
		Throw New ApplicationException("clsRalbetoDbPackSize.Delete: Error deleting data from table ""PackSize"": " & ex.Message, ex)
	End Try
	End Sub
	
#End Region

#Region "LookupDataRowFromTable"
    ''' <summary>
    ''' Searches an already loaded table in memory instead of the database. Each parameter becomes a
    ''' Select expression clause, and the function returns the first matching row, or Nothing when
    ''' no row matches.
    ''' </summary>
    Friend Overloads Shared Function LookupDataRowFromTable(dtTable As clsRalbetoDtPackSize, ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDrPackSize
		Dim strFilters As New List(Of String)
		Try
			' Collect the filtering parameters
			For Each spFilter As SqlClient.SqlParameter In aspParams
				If Not spFilter.ParameterName.StartsWith( "@" ) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spFilter.ParameterName)
				End If
				' Quotes in string values are doubled for the expression syntax, so "Box's"
				' becomes PackSizeDescription = 'Box''s'. Strings are tested first, which keeps
				' numeric-looking text out of the IsNumeric branch.
				If TypeOf spFilter.Value Is String Then
					strFilters.Add(spFilter.ParameterName.Substring(1) & " = '" & CStr(spFilter.Value).Replace("'", "''") & "'")
					
				ElseIf TypeOf spFilter.Value Is Boolean
					' A Boolean becomes, for example, "PackSizeEnabled = True".
					strFilters.Add(spFilter.ParameterName.Substring(1) & " = " & CBool(spFilter.Value))
					
				ElseIf TypeOf spFilter.Value Is DateTime
					' Dates are wrapped in # in invariant month/day/year form, which is the
					' literal format Select expressions accept.
					strFilters.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spFilter.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spFilter.Value))
					
				ElseIf IsNumeric( spFilter.Value )
					' Invariant formatting keeps a '.' decimal separator whatever the current
					' culture is.
					strFilters.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, spFilter.ParameterName.Substring(1) & " = {0}", spFilter.Value))
                    
                ElseIf TypeOf spFilter.Value Is Guid
                    strFilters.Add( spFilter.ParameterName.Substring(1) & " = '" & spFilter.Value.ToString & "'" )
                    
                Else
                    ' Any type not handled above is rejected here, and the catch below wraps the
                    ' error.
                    Throw New ApplicationException("Cannot select by data type '" & spFilter.Value.GetType.ToString & "' on field [" & spFilter.ParameterName.Substring(1) & "]")
                End If
			Next

			' The clauses are joined with AND. With no parameters the filter string is empty, so
			' Select returns all rows and the first row of the table is returned.
			Dim adrResults() As clsRalbetoDrPackSize = dtTable.Select(String.Join(" AND ", strFilters.ToArray)) 
			If adrResults Is Nothing OrElse adrResults.Length = 0 Then
				Return Nothing
			End If
			' When several rows match, only the first one Select returns is used.
			Return adrResults(0)
		Catch tae As ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbPackSize.LookupDataRowFromTable: Error filtering data in table ""PackSize"": " & ex.Message, ex)
		End Try
	End Function
	
	''' <summary>
	''' Builds the same filter as LookupDataRowFromTable but collects every match into a new typed
	''' table. The result is empty, never Nothing, when nothing matches.
	''' </summary>
	Friend Overloads Shared Function LookupDataTableFromTable(dtTable As clsRalbetoDtPackSize, ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtPackSize
		Dim strFilters As New List(Of String)
		Try
			' Collect the filtering parameters
			Dim dtResults As New clsRalbetoDtPackSize
			For Each spFilter As SqlClient.SqlParameter In aspParams
				If Not spFilter.ParameterName.StartsWith( "@" ) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spFilter.ParameterName)
				End If
				If TypeOf spFilter.Value Is String Then
					strFilters.Add(spFilter.ParameterName.Substring(1) & " = '" & CStr(spFilter.Value).Replace("'", "''") & "'")
					
				ElseIf TypeOf spFilter.Value Is Boolean
					strFilters.Add(spFilter.ParameterName.Substring(1) & " = " & CBool(spFilter.Value))
					
				ElseIf TypeOf spFilter.Value Is DateTime
					strFilters.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spFilter.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spFilter.Value))
					
				ElseIf IsNumeric( spFilter.Value )
					strFilters.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, spFilter.ParameterName.Substring(1) & " = {0}", spFilter.Value))
                    
				ElseIf TypeOf spFilter.Value Is Guid
                    strFilters.Add( spFilter.ParameterName.Substring(1) & " = '" & spFilter.Value.ToString & "'" )
                    
                Else
                    Throw New ApplicationException("Cannot select by data type '" & spFilter.Value.GetType.ToString & "' on field [" & spFilter.ParameterName.Substring(1) & "]")
                End If
			Next

            Dim drFiltered() As clsRalbetoDrPackSize = dtTable.Select(String.Join(" AND ", strFilters.ToArray))
			If drFiltered IsNot Nothing Then
				For Each drRow As clsRalbetoDrPackSize In drFiltered
					' ImportRow copies each row's values and row state into dtResults, so changing
					' the result does not touch the rows in dtTable.
					dtResults.ImportRow( drRow )
				Next
			End If
			
			Return dtResults
		Catch tae As ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbPackSize.LookupDataTableFromTable: Error filtering data in table ""PackSize"": " & ex.Message, ex)
		End Try
	End Function
	
#End Region

#Region "Factory Methods"

	''' <summary>
	''' The parameter name matches the column name once '@' is removed, which is what Delete and the
	''' lookup functions rely on.
	''' </summary>
	Friend Shared Function ParamPackSizeID( intPackSizeID As Integer ) As SqlClient.SqlParameter
		Return New SqlClient.SqlParameter With { _
			.ParameterName = "@PackSizeID", _
			.SqlDbType = SqlDbType.Int, _
			.Value = intPackSizeID _
		}
	End Function
	Friend Shared Function ParamPackSizeDescription( strPackSizeDescription As String ) As SqlClient.SqlParameter
		Return New SqlClient.SqlParameter With { _
			.ParameterName = "@PackSizeDescription", _
			.SqlDbType = SqlDbType.NVarChar, _
			.Value = strPackSizeDescription _
		}
	End Function
	''' <summary>
	''' The value is wrapped in '%' for a contains-match, and any '[', '%' or '_' in the input is
	''' bracketed. For example, "50%" becomes "%50[%]%". The parameter is only meaningful in a LIKE
	''' comparison.
	''' </summary>
	Friend Shared Function LikeParamPackSizeDescription( strPackSizeDescription As String ) As SqlClient.SqlParameter
		Return New SqlClient.SqlParameter With { _
			.ParameterName = "@PackSizeDescription", _
			.SqlDbType = SqlDbType.NVarChar, _
			.Value = "%" & (EscapeLikeWildcards(strPackSizeDescription) & "%")  _
		}
	End Function
	''' <summary>
	''' In the lookups this Bit parameter's Boolean value takes the Boolean branch and becomes
	''' "PackSizeEnabled = True" or "= False".
	''' </summary>
	Friend Shared Function ParamPackSizeEnabled( blnPackSizeEnabled As Boolean ) As SqlClient.SqlParameter
		Return New SqlClient.SqlParameter With { _
			.ParameterName = "@PackSizeEnabled", _
			.SqlDbType = SqlDbType.Bit, _
			.Value = blnPackSizeEnabled _
		}
	End Function


#End Region


#Region "Table Definitions"

	''' <summary>
	''' Strongly typed table for PackSize, holding three non-null columns and raising row events
	''' typed to clsRalbetoDrPackSize.
	''' </summary>
	Friend Class clsRalbetoDtPackSize
		Inherits TypedTableBase(Of clsRalbetoDrPackSize)

		Private m_dcPackSizeID As DataColumn
		Private m_dcPackSizeDescription As DataColumn
		Private m_dcPackSizeEnabled As DataColumn


		Public Sub New()
			MyBase.New
			Me.TableName = "PackSize"
			' InitClass runs between BeginInit and EndInit, so the table is marked as initializing
			' while its columns are added.
			Me.BeginInit
			Me.InitClass
			Me.EndInit
		End Sub
		
		''' <summary>
		''' Copies CaseSensitive, Locale and Namespace only where they differ from those of the
		''' source table's DataSet, so table.DataSet must not be Nothing. No columns are created
		''' here, and the column fields stay Nothing until InitVars runs against columns that exist.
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

		Protected Sub New(info As Runtime.Serialization.SerializationInfo, context As Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
			' The base constructor restores the columns from the serialized data, and InitVars
			' then points the fields at them.
			Me.InitVars
		End Sub

		Public ReadOnly Property PackSizeIDColumn() As DataColumn
			Get
				Return Me.m_dcPackSizeID
			End Get
		End Property

		Public ReadOnly Property PackSizeDescriptionColumn() As DataColumn
			Get
				Return Me.m_dcPackSizeDescription
			End Get
		End Property

		Public ReadOnly Property PackSizeEnabledColumn() As DataColumn
			Get
				Return Me.m_dcPackSizeEnabled
			End Get
		End Property

		Public ReadOnly Property Count() As Integer
			Get
				Return Me.Rows.Count
			End Get
		End Property

		''' <summary>
		''' Casting Rows(index) to the typed row works because NewRowFromBuilder makes every row of
		''' this table a clsRalbetoDrPackSize.
		''' </summary>
		Default Public ReadOnly Property Item(index As Integer) As clsRalbetoDrPackSize
			Get
				Return CType(Me.Rows(index),clsRalbetoDrPackSize)
			End Get
		End Property

		Public Event PackSizeRowChanging As PackSizeRowChangeEventHandler

		Public Event PackSizeRowChanged As PackSizeRowChangeEventHandler

		Public Event PackSizeRowDeleting As PackSizeRowChangeEventHandler

		Public Event PackSizeRowDeleted As PackSizeRowChangeEventHandler

		Public Overloads Sub AddPackSizeRow(row As clsRalbetoDrPackSize)
			Me.Rows.Add(row)
		End Sub

		''' <summary>
		''' The ItemArray order must match the column order set in InitClass: ID, description,
		''' enabled.
		''' </summary>
		Public Overloads Function AddPackSizeRow(PackSizeID As Integer, PackSizeDescription As String, PackSizeEnabled As Boolean) As clsRalbetoDrPackSize
			Dim rowPackSizeRow As clsRalbetoDrPackSize = CType(Me.NewRow,clsRalbetoDrPackSize)
			Dim columnValuesArray() As Object = New Object() {PackSizeID, PackSizeDescription, PackSizeEnabled}
			rowPackSizeRow.ItemArray = columnValuesArray
			Me.Rows.Add(rowPackSizeRow)
			Return rowPackSizeRow
		End Function

		Public Overrides Function Clone() As DataTable
			Dim cln As clsRalbetoDtPackSize = CType(MyBase.Clone,clsRalbetoDtPackSize)
			' InitVars looks up the clone's own columns by name, so the clone's properties return
			' its columns and not the source table's.
			cln.InitVars
			Return cln
		End Function

		Protected Overrides Function CreateInstance() As DataTable
			Return New clsRalbetoDtPackSize
		End Function
		
		Friend Sub InitVars()
			' Columns(name) returns Nothing for a missing column, so a table without these columns
			' leaves its column properties returning Nothing.
			Me.m_dcPackSizeID = Me.Columns(FieldNamePackSizeID)
			Me.m_dcPackSizeDescription = Me.Columns(FieldNamePackSizeDescription)
			Me.m_dcPackSizeEnabled = Me.Columns(FieldNamePackSizeEnabled)
		End Sub

		Private Sub InitClass()
			' All three columns reject DBNull. Adding a row that leaves any of them unset fails
			' when the row is added to the table.
			Me.m_dcPackSizeID = New DataColumn(FieldNamePackSizeID, GetType(Int32), Nothing, System.Data.MappingType.Element)
			Me.m_dcPackSizeID.AllowDBNull = false
			Me.Columns.Add(Me.m_dcPackSizeID)
			Me.m_dcPackSizeDescription = New DataColumn(FieldNamePackSizeDescription, GetType(String), Nothing, System.Data.MappingType.Element)
			Me.m_dcPackSizeDescription.AllowDBNull = false
			Me.Columns.Add(Me.m_dcPackSizeDescription)
			Me.m_dcPackSizeEnabled = New DataColumn(FieldNamePackSizeEnabled, GetType(Boolean), Nothing, System.Data.MappingType.Element)
			Me.m_dcPackSizeEnabled.AllowDBNull = false
			Me.Columns.Add(Me.m_dcPackSizeEnabled)
		End Sub

		Public Function NewPackSizeRow() As clsRalbetoDrPackSize
			Return CType(Me.NewRow,clsRalbetoDrPackSize)
		End Function

		''' <summary>
		''' This override makes NewRow and the fill paths produce clsRalbetoDrPackSize instances, so the
		''' casts on rows succeed.
		''' </summary>
		Protected Overrides Function NewRowFromBuilder(builder As DataRowBuilder) As DataRow
			Return New clsRalbetoDrPackSize(builder)
		End Function

		''' <summary>
		''' Reports the row type this table creates, which the lookups above depend on when they
		''' assign Select results to clsRalbetoDrPackSize arrays.
		''' </summary>
		Protected Overrides Function GetRowType() As System.Type
			Return GetType(clsRalbetoDrPackSize)
		End Function

		Protected Overrides Sub OnRowChanged(e As DataRowChangeEventArgs)
			' The base call runs first, so the table's standard RowChanged handlers run before the
			' typed PackSizeRowChanged handlers.
			MyBase.OnRowChanged(e)
			' PackSizeRowChangedEvent is the delegate field that Visual Basic declares for the
			' event. Checking it skips building the event arguments when no handler is attached.
			If (Not (Me.PackSizeRowChangedEvent) Is Nothing) Then
				RaiseEvent PackSizeRowChanged(Me, New clsRalbetoDtPackSizeRowChangeEventArgs(CType(e.Row,clsRalbetoDrPackSize),e.Action))
			End If
		End Sub

		Protected Overrides Sub OnRowChanging(e As System.Data.DataRowChangeEventArgs)
			MyBase.OnRowChanging(e)
			If (Not (Me.PackSizeRowChangingEvent) Is Nothing) Then
				RaiseEvent PackSizeRowChanging(Me, New clsRalbetoDtPackSizeRowChangeEventArgs(CType(e.Row,clsRalbetoDrPackSize),e.Action))
			End If
		End Sub

		Protected Overrides Sub OnRowDeleted(e As DataRowChangeEventArgs)
			MyBase.OnRowDeleted(e)
			If (Not (Me.PackSizeRowDeletedEvent) Is Nothing) Then
				RaiseEvent PackSizeRowDeleted(Me, New clsRalbetoDtPackSizeRowChangeEventArgs(CType(e.Row,clsRalbetoDrPackSize),e.Action))
			End If
		End Sub

		Protected Overrides Sub OnRowDeleting(e As DataRowChangeEventArgs)
			MyBase.OnRowDeleting(e)
			If (Not (Me.PackSizeRowDeletingEvent) Is Nothing) Then
				RaiseEvent PackSizeRowDeleting(Me, New clsRalbetoDtPackSizeRowChangeEventArgs(CType(e.Row,clsRalbetoDrPackSize),e.Action))
			End If
		End Sub

		Public Sub RemovePackSizeRow(row As clsRalbetoDrPackSize)
			' Rows.Remove takes the row out of the table immediately instead of marking it
			' Deleted, so no later update will see it as a deletion.
			Me.Rows.Remove(row)
		End Sub

		Public Delegate Sub PackSizeRowChangeEventHandler(sender As Object, e As clsRalbetoDtPackSizeRowChangeEventArgs)

	End Class
	
	''' <summary>
	''' Typed row that exposes the three PackSize columns as properties through the column objects
	''' of its cached table.
	''' </summary>
	Friend Class clsRalbetoDrPackSize
		Inherits DataRow
		
		Private m_dtPackSize As clsRalbetoDtPackSize

		Friend Sub New(rb As DataRowBuilder)
			MyBase.New(rb)
			' The table is cached once so the property accessors can reach its column objects.
			' This relies on the row being created by a clsRalbetoDtPackSize.
			Me.m_dtPackSize = CType(Me.Table,clsRalbetoDtPackSize)
		End Sub

		Public Property PackSizeID() As Integer
			Get
				' A column that has not been given a value holds DBNull, and CType then throws
				' InvalidCastException. The same applies to the other two getters.
				Return CType(Me(Me.m_dtPackSize.PackSizeIDColumn),Integer)
			End Get
			Set ( value As Integer )
				Me(Me.m_dtPackSize.PackSizeIDColumn) = value
			End Set
		End Property

		Public Property PackSizeDescription() As String
			Get
				Return CType(Me(Me.m_dtPackSize.PackSizeDescriptionColumn),String)
			End Get
			Set ( value As String )
				Me(Me.m_dtPackSize.PackSizeDescriptionColumn) = value
			End Set
		End Property

		Public Property PackSizeEnabled() As Boolean
			Get
				Return CType(Me(Me.m_dtPackSize.PackSizeEnabledColumn),Boolean)
			End Get
			Set ( value As Boolean )
				Me(Me.m_dtPackSize.PackSizeEnabledColumn) = value
			End Set
		End Property

	End Class

	''' <summary>
	''' Carries the typed row and the DataRowAction for the four PackSize row events raised by the
	''' typed table.
	''' </summary>
	Friend Class clsRalbetoDtPackSizeRowChangeEventArgs
		Inherits EventArgs

		Private eventRow As clsRalbetoDrPackSize
		Private eventAction As System.Data.DataRowAction

		Public Sub New(row As clsRalbetoDrPackSize, action As DataRowAction)
			MyBase.New
			Me.eventRow = row
			Me.eventAction = action
		End Sub

		Public ReadOnly Property Row() As clsRalbetoDrPackSize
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
