' Deletes rows from the ServiceTasks table, declares its typed in-memory table, filters loaded
' rows, and builds the typed SqlParameter objects that drive all of these. The Delete overloads
' come in pairs, one by primary key and one by a parameter-derived equality filter. Each pair has
' a variant that opens its own connection, one that uses a caller's open connection, and one that
' also enlists a caller's transaction. The parameter factories name each parameter "@" plus the
' column name, and both the ParamArray Delete overloads and the two lookup functions strip that
' "@" to get the column to compare. Every failure except a thread abort is rethrown as an
' ApplicationException naming the method, with the original kept as InnerException.
Imports System.Data.SqlClient


Partial Friend NotInheritable Class clsDbServiceTasks

	'------------------------------------------------------------------------------
	'	Table:			ServiceTasks
	'	Primary Key:	[fldServiceTasksID]
	'------------------------------------------------------------------------------


#Region "TableAdapter"

	'==========================================================================================
	'	TABLE ADAPTER
	'==========================================================================================

#Region "DELETE"

	''' <summary>
	''' Opens and disposes its own connection and deletes the row whose key equals the argument. A
	''' key with no matching row deletes nothing and raises no error, because the affected-row count
	''' from ExecuteNonQuery is discarded.
	''' </summary>
	Friend Shared Sub Delete(ByVal lngfldServiceTasksID As Long)

		Try

			Dim strSql As String
			strSql = "DELETE FROM [ServiceTasks] " & _
			 "WHERE [fldServiceTasksID] = @fldServiceTasksID"

			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()

				Using scCommand As New SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 30
					' AddWithValue infers the SQL type from the Long argument, giving BigInt, the
					' same type ParamfldServiceTasksID sets explicitly.
					scCommand.Parameters.AddWithValue("@fldServiceTasksID", lngfldServiceTasksID)

					scCommand.ExecuteNonQuery()

				End Using

				' End Using would close the connection anyway; this Close runs only when the
				' delete succeeded.
				scConnection.Close()
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			' This handler must stay before the general Exception handler, since handlers are
			' tried in order; otherwise a thread abort would be wrapped as an
			' ApplicationException.
			Throw

		Catch ex As Exception
			' The database's own message is appended to the text, and the exception is also kept
			' as InnerException for the full stack.
			Throw New ApplicationException("clsDbServiceTasks.Delete: Error deleting data from table ""ServiceTasks"": " & ex.Message, ex)

		End Try

	End Sub

	Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)

		Try

			Dim strSql As String
			Dim spParam As SqlParameter
			Dim lstWhere As New List(Of String)

			strSql = "DELETE FROM [ServiceTasks]"

			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()

				For Each spParam In aspParams
					' The name check must pass before the name is used, because the text after "@"
					' becomes the column name in the SQL.
					If Not spParam.ParameterName.StartsWith("@") Then
						Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
					End If
					' Only the column name enters the SQL text, in brackets; the value always
					' travels as a bound parameter with the same name.
					lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				Next spParam

				If lstWhere.Count > 0 Then
					strSql &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
				End If

				Using scCommand As New SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 30
					' The caller's own parameter objects are attached, so each "@name" in the SQL
					' text has exactly the value the caller built.
					scCommand.Parameters.AddRange(aspParams)

					scCommand.ExecuteNonQuery()
				End Using

				scConnection.Close()
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbServiceTasks.Delete: Error deleting data from table ""ServiceTasks"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Uses the caller's connection, which must already be open; it is neither opened nor closed
	''' here, so the caller owns its lifetime. If the connection has an active local transaction,
	''' use the transaction overload, since SqlClient rejects a command that lacks it.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal lngfldServiceTasksID As Long)

		Try

			Dim strSql As String
			strSql = "DELETE FROM [ServiceTasks] " & _
			 "WHERE [fldServiceTasksID] = @fldServiceTasksID"

			Using scCommand As New SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddWithValue("@fldServiceTasksID", lngfldServiceTasksID)

				scCommand.ExecuteNonQuery()
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbServiceTasks.Delete: Error deleting data from table ""ServiceTasks"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Same clause building as the self-connecting filter overload, on the caller's open
	''' connection; an empty parameter list still deletes every row.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

		Try

			Dim strSql As String
			Dim spParam As SqlParameter
			Dim lstWhere As New List(Of String)

			strSql = "DELETE FROM [ServiceTasks]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next spParam

			If lstWhere.Count > 0 Then
				strSql &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If

			Using scCommand As New SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				scCommand.ExecuteNonQuery()
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbServiceTasks.Delete: Error deleting data from table ""ServiceTasks"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' The command runs inside the caller's transaction, which must belong to scConnection; commit
	''' or rollback is left to the caller, so a rollback restores the row.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldServiceTasksID As Long)

		Try

			Dim strSql As String
			strSql = "DELETE FROM [ServiceTasks] " & _
			 "WHERE [fldServiceTasksID] = @fldServiceTasksID"

			Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddWithValue("@fldServiceTasksID", lngfldServiceTasksID)

				scCommand.ExecuteNonQuery()
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbServiceTasks.Delete: Error deleting data from table ""ServiceTasks"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Filter delete inside the caller's transaction. As with the other ParamArray overloads,
	''' passing no parameters removes all rows, though a rollback can still undo that.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

		Try

			Dim strSql As String
			Dim spParam As SqlParameter
			Dim lstWhere As New List(Of String)

			strSql = "DELETE FROM [ServiceTasks]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next spParam

			If lstWhere.Count > 0 Then
				strSql &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If

			Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				scCommand.ExecuteNonQuery()
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbServiceTasks.Delete: Error deleting data from table ""ServiceTasks"": " & ex.Message, ex)

		End Try

	End Sub

#End Region		'	DELETE

#End Region		'	TableAdapter

#Region "DataTable"

	'==========================================================================================
	'	DATA TABLE
	'==========================================================================================


	Partial Friend Class clsDtServiceTasks
		Inherits TypedTableBase(Of clsDrServiceTasks)

#Region "Column"

		''' <summary>
		''' One field per column of ServiceTasks; the read-only ...Column properties below return
		''' them for typed row access and filter expressions.
		''' </summary>
		Private m_dcfldServiceTasksID As DataColumn
		Private m_dcfldServiceTasksDescription As DataColumn
		Private m_dcfldServiceTasksSchedule As DataColumn
		Private m_dcfldServiceTasksExecuted As DataColumn
		Private m_dcfldServiceTasksActive As DataColumn
		Private m_dcfldServiceTasksDays As DataColumn
		Private m_dcfldServiceTasksTypeID As DataColumn
		Private m_dcfldServiceTasksPriority As DataColumn
		Private m_dcfldServiceTasksNote As DataColumn
		Private m_dcfldServiceTasksParameters As DataColumn

#End Region		' Column

#Region "Construction"

		''' <summary>
		''' Column setup runs between BeginInit and EndInit so the table treats it as a single
		''' initialization.
		''' </summary>
		Public Sub New()
			MyBase.New()

			Me.TableName = "ServiceTasks"
			Me.BeginInit()
			Me.InitClass()
			Me.EndInit()

		End Sub

		''' <summary>
		''' Copies table-level settings from an existing table, but not its columns or rows. Case
		''' sensitivity, locale and namespace are copied only where the source table differs from
		''' its DataSet, so table.DataSet must not be Nothing or the comparisons throw.
		''' </summary>
		Friend Sub New(ByVal table As DataTable)
			MyBase.New()

			Me.TableName = table.TableName
			If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
				Me.CaseSensitive = table.CaseSensitive
			End If
			If (table.Locale.ToString() <> table.DataSet.Locale.ToString()) Then
				Me.Locale = table.Locale
			End If
			If (table.Namespace <> table.DataSet.Namespace) Then
				Me.Namespace = table.Namespace
			End If
			Me.Prefix = table.Prefix
			Me.MinimumCapacity = table.MinimumCapacity

		End Sub

		''' <summary>
		''' Deserialization constructor: the base restores schema and data, and InitVars rebinds the
		''' column fields to the restored columns.
		''' </summary>
		Protected Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)

			Me.InitVars()

		End Sub

#End Region		' Construction

#Region "Public"

#Region "Property"

		Public ReadOnly Property fldServiceTasksIDColumn() As DataColumn
			Get
				Return m_dcfldServiceTasksID
			End Get
		End Property

		Public ReadOnly Property fldServiceTasksDescriptionColumn() As DataColumn
			Get
				Return m_dcfldServiceTasksDescription
			End Get
		End Property

		Public ReadOnly Property fldServiceTasksScheduleColumn() As DataColumn
			Get
				Return m_dcfldServiceTasksSchedule
			End Get
		End Property

		Public ReadOnly Property fldServiceTasksExecutedColumn() As DataColumn
			Get
				Return m_dcfldServiceTasksExecuted
			End Get
		End Property

		Public ReadOnly Property fldServiceTasksActiveColumn() As DataColumn
			Get
				Return m_dcfldServiceTasksActive
			End Get
		End Property

		Public ReadOnly Property fldServiceTasksDaysColumn() As DataColumn
			Get
				Return m_dcfldServiceTasksDays
			End Get
		End Property

		Public ReadOnly Property fldServiceTasksTypeIDColumn() As DataColumn
			Get
				Return m_dcfldServiceTasksTypeID
			End Get
		End Property

		Public ReadOnly Property fldServiceTasksPriorityColumn() As DataColumn
			Get
				Return m_dcfldServiceTasksPriority
			End Get
		End Property

		Public ReadOnly Property fldServiceTasksNoteColumn() As DataColumn
			Get
				Return m_dcfldServiceTasksNote
			End Get
		End Property

		Public ReadOnly Property fldServiceTasksParametersColumn() As DataColumn
			Get
				Return m_dcfldServiceTasksParameters
			End Get
		End Property

		''' <summary>
		''' Rows.Count includes rows marked Deleted that are not yet accepted.
		''' </summary>
		Public ReadOnly Property Count() As Integer
			Get
				Return Me.Rows.Count
			End Get
		End Property

		Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrServiceTasks
			Get
				' Throws if index is out of range or the row at that index is not a
				' clsDrServiceTasks.
				Return CType(Me.Rows(index), clsDrServiceTasks)
			End Get
		End Property

#End Region		' Property

#Region "Event"

		Public Event ServiceTasksRowChanging As ServiceTasksRowChangeEventHandler
		Public Event ServiceTasksRowChanged As ServiceTasksRowChangeEventHandler
		Public Event ServiceTasksRowDeleting As ServiceTasksRowChangeEventHandler

#End Region		' Event

#End Region		' Public

	End Class		' clsDtServiceTasks

#End Region		' DataTable

#Region "Data Row"

#Region "Filter"

	''' <summary>
	''' Returns the first row of dtTable matching all parameters by equality, or Nothing if none
	''' match. Unlike Delete, the filter is a DataTable.Select expression, so values are written
	''' into the text rather than bound. With no parameters the filter is empty, Select returns
	''' every row, and the first row is returned.
	''' </summary>
	Friend Shared Function LookupDataRowFromTable( _
		ByVal dtTable As clsDtServiceTasks, _
		ByVal ParamArray aspParams() As SqlParameter) As clsDrServiceTasks

		Dim lstFilter As New List(Of String)
		Dim spParam As SqlParameter

		Dim adrResult() As clsDrServiceTasks

		Try

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' String must be tested before IsNumeric, or a value such as "12" would be
				' compared unquoted as a number.
				If TypeOf (spParam.Value) Is String Then
					' Single quotes are doubled for the filter syntax, so "Pump's check" becomes
					' fldServiceTasksDescription = 'Pump''s check'. The column name is taken from
					' the parameter name without brackets.
					lstFilter.Add(Mid(spParam.ParameterName, 2) & " = '" & CType(spParam.Value, String).Replace("'", "''") & "'")
				ElseIf TypeOf (spParam.Value) Is Boolean Then
					lstFilter.Add(Mid(spParam.ParameterName, 2) & " = " & CBool(spParam.Value))
				ElseIf TypeOf (spParam.Value) Is Date Then
					' Invariant culture and a fixed month-first pattern inside # keep the date
					' literal readable by Select regardless of the machine's regional settings.
					lstFilter.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, Mid(spParam.ParameterName, 2) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
				ElseIf IsNumeric(spParam.Value) Then
					' Invariant formatting keeps "." as the decimal separator, so 2.5 is written
					' as 2.5 and not 2,5.
					lstFilter.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, Mid(spParam.ParameterName, 2) & " = {0}", spParam.Value))
				ElseIf TypeOf (spParam.Value) Is Guid Then
					lstFilter.Add(Mid(spParam.ParameterName, 2) & " = '" & CType(spParam.Value, Guid).ToString & "'")
				Else
					' This branch is also reached by a DBNull value, such as
					' ParamfldServiceTasksNote(Nothing). A value of Nothing fails here too,
					' because GetType is called on it; either way the error is wrapped below.
					Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & Mid(spParam.ParameterName, 2) & "]")
				End If
			Next spParam

			adrResult = dtTable.Select(Join(lstFilter.ToArray(), " AND "))
			' An empty match array means no row satisfied every condition.
			If (adrResult Is Nothing) OrElse (adrResult.Length = 0) Then
				Return Nothing
			Else
				Return adrResult(0)
			End If

		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbServiceTasks.LookupDataRowFromTable: Error filtering data in table ""ServiceTasks"": " & ex.Message, ex)

		End Try

	End Function		' LookupDataRowFromTable

	''' <summary>
	''' Same filter building as LookupDataRowFromTable, but every matching row is copied into a new
	''' table that is returned. Matching nothing gives an empty table, never Nothing.
	''' </summary>
	Friend Shared Function LookupDataTableFromTable( _
		ByVal dtTable As clsDtServiceTasks, _
		ByVal ParamArray aspParams() As SqlParameter) As clsDtServiceTasks

		Dim lstFilter As New List(Of String)
		Dim spParam As SqlParameter

		Dim adrResults() As clsDrServiceTasks
		Dim drResult As clsDrServiceTasks
		Dim dtResults As clsDtServiceTasks

		Try
			' A fresh table of the same typed class gives ImportRow matching columns to fill.
			dtResults = New clsDtServiceTasks

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf (spParam.Value) Is String Then
					lstFilter.Add(Mid(spParam.ParameterName, 2) & " = '" & CType(spParam.Value, String).Replace("'", "''") & "'")
				ElseIf TypeOf (spParam.Value) Is Boolean Then
					lstFilter.Add(Mid(spParam.ParameterName, 2) & " = " & CBool(spParam.Value))
				ElseIf TypeOf (spParam.Value) Is Date Then
					lstFilter.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, Mid(spParam.ParameterName, 2) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
				ElseIf IsNumeric(spParam.Value) Then
					lstFilter.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, Mid(spParam.ParameterName, 2) & " = {0}", spParam.Value))
				ElseIf TypeOf (spParam.Value) Is Guid Then
					lstFilter.Add(Mid(spParam.ParameterName, 2) & " = '" & spParam.Value.ToString & "'")
				Else
					Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & Mid(spParam.ParameterName, 2) & "]")
				End If
			Next spParam

			adrResults = dtTable.Select(Join(lstFilter.ToArray(), " AND "))
			If Not adrResults Is Nothing Then
				For Each drResult In adrResults
					' ImportRow copies values and row state into the result, so edits to the
					' returned rows do not touch dtTable.
					dtResults.ImportRow(drResult)
				Next drResult
			End If

			Return dtResults

		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbServiceTasks.LookupDataTableFromTable: Error filtering data in table ""ServiceTasks"": " & ex.Message, ex)

		End Try

	End Function

#End Region		' Filter

#End Region		' Data Row

#Region "Parameter"

#Region "fldServiceTasksID"

	''' <summary>
	''' Each factory names the parameter "@" plus the column name, the form the ParamArray Delete
	''' and lookup methods need to derive the column. It also sets SqlDbType explicitly rather than
	''' letting SqlClient infer it.
	''' </summary>
	Friend Shared Function ParamfldServiceTasksID(ByVal lngfldServiceTasksID As Long) As SqlParameter
		Return New SqlParameter With {.ParameterName = "@fldServiceTasksID", .SqlDbType = SqlDbType.BigInt, .Value = lngfldServiceTasksID}
	End Function		' ParamfldServiceTasksID

#End Region		' fldServiceTasksID

#Region "fldServiceTasksDescription"

	Friend Shared Function ParamfldServiceTasksDescription(ByVal strfldServiceTasksDescription As String) As SqlParameter
		' Unlike the Days, Note and Parameters factories, Nothing is not turned into DBNull here.
		' SqlClient treats a parameter whose Value is Nothing as not supplied.
		Return New SqlParameter With {.ParameterName = "@fldServiceTasksDescription", .SqlDbType = SqlDbType.VarChar, .Value = strfldServiceTasksDescription}
	End Function		' ParamfldServiceTasksDescription

	Friend Shared Function LikeParamfldServiceTasksDescription(ByVal strfldServiceTasksDescription As String) As SqlParameter
		' The value is wrapped in % for a contains match. A literal %, _ or [ in the input
		' is bracketed so it is not a wildcard, so "50%" becomes "%50[%]%". A Nothing
		' argument throws here.
		Return New SqlParameter With {.ParameterName = "@fldServiceTasksDescription", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldServiceTasksDescription) & "%"}
	End Function		' LIKE ParamName for fldServiceTasksDescription

#End Region		' fldServiceTasksDescription

#Region "fldServiceTasksSchedule"

	''' <summary>
	''' SqlDbType.DateTime starts at 1 January 1753, so an earlier value such as DateTime.MinValue
	''' fails when the command executes.
	''' </summary>
	Friend Shared Function ParamfldServiceTasksSchedule(ByVal dtfldServiceTasksSchedule As DateTime) As SqlParameter
		Return New SqlParameter With {.ParameterName = "@fldServiceTasksSchedule", .SqlDbType = SqlDbType.DateTime, .Value = dtfldServiceTasksSchedule}
	End Function		' ParamfldServiceTasksSchedule

#End Region		' fldServiceTasksSchedule

#Region "fldServiceTasksExecuted"

	Friend Shared Function ParamfldServiceTasksExecuted(ByVal dtfldServiceTasksExecuted As DateTime) As SqlParameter
		Return New SqlParameter With {.ParameterName = "@fldServiceTasksExecuted", .SqlDbType = SqlDbType.DateTime, .Value = dtfldServiceTasksExecuted}
	End Function		' ParamfldServiceTasksExecuted

#End Region		' fldServiceTasksExecuted

#Region "fldServiceTasksActive"

	Friend Shared Function ParamfldServiceTasksActive(ByVal blnfldServiceTasksActive As Boolean) As SqlParameter
		Return New SqlParameter With {.ParameterName = "@fldServiceTasksActive", .SqlDbType = SqlDbType.Bit, .Value = blnfldServiceTasksActive}
	End Function		' ParamfldServiceTasksActive

#End Region		' fldServiceTasksActive

#Region "fldServiceTasksDays"

	''' <summary>
	''' Nothing becomes DBNull so SQL NULL is sent. In the = comparison the Delete overloads build,
	''' NULL matches no row, so such a filter deletes nothing.
	''' </summary>
	Friend Shared Function ParamfldServiceTasksDays(ByVal strfldServiceTasksDays As String) As SqlParameter
		Dim spReturn As New SqlParameter
		spReturn.ParameterName = "@fldServiceTasksDays"
		spReturn.SqlDbType = SqlDbType.VarChar
		If strfldServiceTasksDays Is Nothing Then
			spReturn.Value = DBNull.Value
		Else
			spReturn.Value = strfldServiceTasksDays
		End If
		Return spReturn
	End Function		' ParamfldServiceTasksDays

	''' <summary>
	''' The wrapped value carries the same parameter name as the plain factory, but the ParamArray
	''' Delete overloads compare with =. The % signs therefore act as wildcards only in SQL that
	''' uses LIKE.
	''' </summary>
	Friend Shared Function LikeParamfldServiceTasksDays(ByVal strfldServiceTasksDays As String) As SqlParameter
		Return New SqlParameter With {.ParameterName = "@fldServiceTasksDays", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldServiceTasksDays) & "%"}
	End Function		' LIKE ParamName for fldServiceTasksDays

#End Region		' fldServiceTasksDays

#Region "fldServiceTasksTypeID"

	Friend Shared Function ParamfldServiceTasksTypeID(ByVal lngfldServiceTasksTypeID As Long) As SqlParameter
		' BigInt matches the Long argument and the width of the key column factory.
		Return New SqlParameter With {.ParameterName = "@fldServiceTasksTypeID", .SqlDbType = SqlDbType.BigInt, .Value = lngfldServiceTasksTypeID}
	End Function		' ParamfldServiceTasksTypeID

#End Region		' fldServiceTasksTypeID

#Region "fldServiceTasksPriority"

	Friend Shared Function ParamfldServiceTasksPriority(ByVal intfldServiceTasksPriority As Integer) As SqlParameter
		' Int rather than BigInt, matching the Integer argument.
		Return New SqlParameter With {.ParameterName = "@fldServiceTasksPriority", .SqlDbType = SqlDbType.Int, .Value = intfldServiceTasksPriority}
	End Function		' ParamfldServiceTasksPriority

#End Region		' fldServiceTasksPriority

#Region "fldServiceTasksNote"

	Friend Shared Function ParamfldServiceTasksNote(ByVal strfldServiceTasksNote As String) As SqlParameter
		' Same Nothing-to-DBNull mapping as ParamfldServiceTasksDays.
		Dim spReturn As New SqlParameter
		spReturn.ParameterName = "@fldServiceTasksNote"
		spReturn.SqlDbType = SqlDbType.VarChar
		If strfldServiceTasksNote Is Nothing Then
			spReturn.Value = DBNull.Value
		Else
			spReturn.Value = strfldServiceTasksNote
		End If
		Return spReturn
	End Function		' ParamfldServiceTasksNote

	Friend Shared Function LikeParamfldServiceTasksNote(ByVal strfldServiceTasksNote As String) As SqlParameter
		' Contains pattern built the same way as the Description and Days variants.
		Return New SqlParameter With {.ParameterName = "@fldServiceTasksNote", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldServiceTasksNote) & "%"}
	End Function		' LIKE ParamName for fldServiceTasksNote

#End Region		' fldServiceTasksNote

#Region "fldServiceTasksParameters"

	Friend Shared Function ParamfldServiceTasksParameters(ByVal strfldServiceTasksParameters As String) As SqlParameter
		' Same Nothing-to-DBNull mapping as ParamfldServiceTasksDays.
		Dim spReturn As New SqlParameter
		spReturn.ParameterName = "@fldServiceTasksParameters"
		spReturn.SqlDbType = SqlDbType.VarChar
		If strfldServiceTasksParameters Is Nothing Then
			spReturn.Value = DBNull.Value
		Else
			spReturn.Value = strfldServiceTasksParameters
		End If
		Return spReturn
	End Function		' ParamfldServiceTasksParameters

	Friend Shared Function LikeParamfldServiceTasksParameters(ByVal strfldServiceTasksParameters As String) As SqlParameter
		' Contains pattern built the same way as the other LikeParam factories, under the same
		' parameter name as the plain factory.
		Return New SqlParameter With {.ParameterName = "@fldServiceTasksParameters", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldServiceTasksParameters) & "%"}
	End Function		' LIKE ParamName for fldServiceTasksParameters

#End Region		' fldServiceTasksParameters

#End Region		' Parameter

End Class
