' Deletes rows from the DryGoods database table and filters rows of an in-memory typed DryGoods
' table, using SqlParameter objects as the criteria in both cases. Each criterion's column name is
' taken from the parameter name minus its leading "@". The Param and LikeParam factory functions
' build parameters that follow this naming rule. The Delete overloads run against a caller-owned
' SqlConnection, optionally inside a SqlTransaction, while the two Lookup functions never touch
' the database. The nested clsDtDryGoods table caches its ten DataColumn objects, adds rows from
' typed values and rebinds its column fields after cloning or deserialization.
Imports System
Imports System.ComponentModel
Imports System.Collections.Generic
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports System.Globalization
Imports System.Runtime.Serialization
Imports System.Threading

Partial Friend NotInheritable Class clsDbDryGoods

	'------------------------------------------------------------------------
	Friend Shared Sub Delete( _
			ByVal scConnection As SqlConnection, _
			ByVal strfldDryGoodCode As String)
		Try
			' The code travels as a parameter rather than being pasted into the SQL text. A code
			' that matches no row deletes nothing and raises no error, because ExecuteNonQuery's
			' row count is discarded.
			Const strSQL As String = _
				"DELETE FROM [DryGoods] WHERE [fldDryGoodCode] = @fldDryGoodCode"
			Using scCommand As New SqlCommand(strSQL, scConnection)
				' The timeout is in seconds; a command still running after 30 seconds fails and
				' reaches the wrapping catch below.
				scCommand.CommandTimeout = 30
				' AddWithValue infers the SQL type from the .NET String, so this parameter is
				' typed NVarChar, unlike the VarChar typing in ParamfldDryGoodCode. A Nothing code
				' leaves the parameter unsupplied, and the server rejects the command.
				scCommand.Parameters.AddWithValue("@fldDryGoodCode", strfldDryGoodCode)
				' The connection must already be open; nothing here opens or closes it. If the
				' connection has a pending local transaction, ExecuteNonQuery refuses this
				' untransacted command, and the caller must use the overload that takes a
				' SqlTransaction.
				scCommand.ExecuteNonQuery()
			End Using
		Catch exSQL As ThreadAbortException
			' ThreadAbortException passes through unchanged so an aborted thread is not reported
			' as a database error. Any other failure is wrapped in an ApplicationException that
			' names the method and keeps the original as InnerException.
			Throw
		Catch exSQL As Exception
			Throw New ApplicationException("clsDbDryGoods.Delete: Error deleting data from table ""DryGoods"": " _
			 & exSQL.Message, exSQL)
		End Try
	End Sub

	'------------------------------------------------------------------------
	Friend Shared Sub Delete( _
			ByVal scConnection As SqlConnection, _
			ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim strSQL As String
			' One clause is collected per parameter and the clauses are joined with AND, so a row
			' is deleted only when it matches every parameter.
			Dim lstrParamClauses As New List(Of String)

			' --- Build SQL
			strSQL = "DELETE FROM [DryGoods]"

			' --- Append parameters to SQL
			For Each spParam As SqlParameter In aspParams
				' --- Strip off the leading "@" to get the field name
				If Not spParam.ParameterName.StartsWith("@") Then
					' The name must start with "@" because the column name is derived from it; a
					' bad name stops the delete before any SQL is sent.
					Throw New ApplicationException( _
					 "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				Else
					' For example, a parameter named "@fldSupplierCode" yields the clause
					' "[fldSupplierCode] = @fldSupplierCode". Trim removes "@" from both ends of
					' the name.
					lstrParamClauses.Add( _
                   "[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next

			' --- Append WHERE clause if required
			If lstrParamClauses.Count > 0 Then
				' For two parameters, the SQL becomes "DELETE FROM [DryGoods] WHERE
				' [fldDryGoodCode] = @fldDryGoodCode AND [fldDryGoodActive] = @fldDryGoodActive".
				' When no parameters are passed, no WHERE clause is added, and every row of
				' DryGoods is deleted.
				strSQL += " WHERE " & Join(lstrParamClauses.ToArray, " AND ")
			End If

			' --- Create command
			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				' The caller's own parameter instances are attached to this command. A
				' SqlParameter that already belongs to another command's collection makes AddRange
				' throw, so fresh parameters from the Param helpers are needed for each call.
				scCommand.Parameters.AddRange(aspParams)

				scCommand.ExecuteNonQuery()
			End Using
		Catch exSQL As ThreadAbortException
			Throw
		Catch exSQL As Exception
			Throw New ApplicationException("clsDbDryGoods.Delete: Error deleting data from table ""DryGoods"": " _
			 & exSQL.Message, exSQL)
		End Try
	End Sub

	'------------------------------------------------------------------------
	Friend Shared Sub Delete( _
			ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, _
			ByVal strfldDryGoodCode As String)
		Try
			Const strSQL As String = _
				"DELETE FROM [DryGoods] WHERE [fldDryGoodCode] = @fldDryGoodCode"
			' The transaction must belong to scConnection. The delete takes effect only when the
			' caller commits, and a rollback undoes it.
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddWithValue("@fldDryGoodCode", strfldDryGoodCode)
				scCommand.ExecuteNonQuery()
			End Using
		Catch exSQL As ThreadAbortException
			Throw
		Catch exSQL As Exception
			Throw New ApplicationException("clsDbDryGoods.Delete: Error deleting data from table ""DryGoods"": " _
			 & exSQL.Message, exSQL)
		End Try
	End Sub

	'------------------------------------------------------------------------
	Friend Shared Sub Delete( _
			ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, _
			ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim strSQL As String
			Dim lstrParamClauses As List(Of String)

			' --- Build SQL
			strSQL = "DELETE FROM [DryGoods]"

			' --- Append parameters to SQL
			lstrParamClauses = New List(Of String)
			' Clause building is the same as in the untransacted ParamArray overload; only the
			' command's enlistment in stTransaction differs.
			For Each spParam As SqlParameter In aspParams
				' --- Strip off the leading "@" to get the field name
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException( _
					 "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				Else
					lstrParamClauses.Add( _
                   "[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next

			' --- Append WHERE clause if required
			If lstrParamClauses.Count > 0 Then
				' When no parameters are passed here, every row of DryGoods is deleted within the
				' transaction.
				strSQL += " WHERE " & Join(lstrParamClauses.ToArray, " AND ")
			End If

			' --- Create command
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				scCommand.ExecuteNonQuery()
			End Using
		Catch exSQL As ThreadAbortException
			Throw
		Catch exSQL As Exception
			Throw New ApplicationException("clsDbDryGoods.Delete: Error deleting data from table ""DryGoods"": " _
			 & exSQL.Message, exSQL)
		End Try
	End Sub

	'------------------------------------------------------------------------
	Friend Shared Function _
LookupDataRowFromTable(ByVal dtTable As clsDtDryGoods, _
 ByVal ParamArray aspParams() As SqlParameter) As _
 clsDrDryGoods
		' Each parameter is turned into a DataTable.Select filter expression, not SQL, and the
		' lookup runs on the rows already loaded in dtTable. Column names are used without
		' brackets, unlike the Delete clauses.
		Dim lstrParamClauses As New List(Of String)
		Dim adrFound() As clsDrDryGoods

		Try
			' --- Append parameters to SQL
			For Each spParam As SqlParameter In aspParams
				' --- Strip off the leading "@" to get the field name
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException( _
					 "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				ElseIf TypeOf (spParam.Value) Is String Then
					' Strings are tested before the numeric branch, so a string such as "42" is
					' still compared as text. Embedded quotes are doubled so the expression
					' parses: O'Brien becomes 'O''Brien'.
					lstrParamClauses.Add( _
					 spParam.ParameterName.Substring(1) & " = '" _
					 & CType(spParam.Value, String).Replace("'", "''") & "'")
				ElseIf TypeOf (spParam.Value) Is Boolean Then
					' Concatenating the Boolean produces "True" or "False", which the filter
					' expression syntax accepts as Boolean literals.
					lstrParamClauses.Add( _
					 spParam.ParameterName.Substring(1) _
                    & " = " & CType(spParam.Value, Boolean))
				ElseIf TypeOf (spParam.Value) Is DateTime Then
					' Dates are written between # delimiters in month/day/year order with seven
					' fractional-second digits. The invariant culture is used so the machine's
					' regional settings cannot change the format.
					lstrParamClauses.Add( _
					 String.Format(CultureInfo.InvariantCulture.DateTimeFormat, _
					  spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
				ElseIf IsNumeric(spParam.Value) Then
					' The invariant number format keeps "." as the decimal point in every locale,
					' so a price of 12.5 becomes "fldDryGoodPrice = 12.5".
					lstrParamClauses.Add( _
					 String.Format(CultureInfo.InvariantCulture.NumberFormat, _
					  spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
				ElseIf TypeOf (spParam.Value) Is Guid Then
					' The Guid is compared as its quoted string form.
					lstrParamClauses.Add( _
					 spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
				Else
					' DBNull values end up here and are rejected by type name. A Nothing value
					' fails instead at Value.GetType with a NullReferenceException, which the
					' catch below wraps.
					Throw New ApplicationException( _
					 "Cannot select by data type '" & spParam.Value.GetType.ToString _
					 & "' on field [" & spParam.ParameterName.Substring(1) & "]")
				End If
			Next

			' --- Execute select on data table

			adrFound = dtTable.Select(String.Join(" AND ", lstrParamClauses.ToArray))
			' With no parameters, the filter is an empty string, and Select returns all rows. Only
			' the first matching row is returned, and no match gives Nothing.
			If (adrFound Is Nothing) OrElse (adrFound.Length = 0) Then
				Return Nothing
			Else
				Return adrFound(0)
			End If
		Catch exSQL As ThreadAbortException
			Throw
		Catch exSQL As Exception
			Throw New ApplicationException("clsDbDryGoods.LookupDataRowFromTable: Error filtering data in table ""DryGoods"": " _
			 & exSQL.Message, exSQL)
		End Try
	End Function

	'------------------------------------------------------------------------
	Friend Shared Function _
LookupDataTableFromTable(ByVal dtTable As clsDtDryGoods, _
 ByVal ParamArray aspParams() As SqlParameter) As _
 clsDtDryGoods
		Dim lstrParamClauses As New List(Of String)
		Dim adrFound() As clsDrDryGoods
		Dim dtFound As clsDtDryGoods

		Try
			' A new, empty table of the same type receives copies of the matches, so the caller
			' gets a table even when nothing matches. The clause rules below are identical to
			' LookupDataRowFromTable.
			dtFound = New clsDtDryGoods
			' --- Append parameters to SQL
			For Each spParam As SqlParameter In aspParams
				' --- Strip off the leading "@" to get the field name
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException( _
					 "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				ElseIf TypeOf (spParam.Value) Is String Then
					lstrParamClauses.Add( _
					 spParam.ParameterName.Substring(1) & " = '" _
					 & CType(spParam.Value, String).Replace("'", "''") & "'")
				ElseIf TypeOf (spParam.Value) Is Boolean Then
					lstrParamClauses.Add( _
					 spParam.ParameterName.Substring(1) _
                    & " = " & CType(spParam.Value, Boolean))
				ElseIf TypeOf (spParam.Value) Is DateTime Then
					lstrParamClauses.Add( _
					 String.Format(CultureInfo.InvariantCulture.DateTimeFormat, _
					  spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
				ElseIf IsNumeric(spParam.Value) Then
					lstrParamClauses.Add( _
					 String.Format(CultureInfo.InvariantCulture.NumberFormat, _
					  spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
				ElseIf TypeOf (spParam.Value) Is Guid Then
					lstrParamClauses.Add( _
					 spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
				Else
					Throw New ApplicationException( _
					 "Cannot select by data type '" & spParam.Value.GetType.ToString _
					 & "' on field [" & spParam.ParameterName.Substring(1) & "]")
				End If
			Next

			' --- Execute select on data table

			adrFound = dtTable.Select(String.Join(" AND ", lstrParamClauses.ToArray))
			If adrFound IsNot Nothing Then
				For Each drFound As clsDrDryGoods In adrFound
					' ImportRow copies each row's values and RowState into dtFound. Changes to the
					' returned rows do not touch dtTable.
					dtFound.ImportRow(drFound)
				Next
			End If
		Catch exSQL As ThreadAbortException
			Throw
		Catch exSQL As Exception
			Throw New ApplicationException("clsDbDryGoods.LookupDataTableFromTable: Error filtering data in table ""DryGoods"": " _
			 & exSQL.Message, exSQL)
		End Try

		' Reached only when no exception was thrown; the result holds zero or more copied rows.
		Return dtFound

	End Function

	' --- Parameter Helpers
	'------------------------------------------------------------------------
	Friend Shared Function _
		ParamfldDryGoodCode( _
		ByVal strfldDryGoodCode As String) _
		As SqlParameter
		' Each helper names its parameter "@" plus the exact column name, which is the form Delete
		' and the Lookup functions require. A Nothing string becomes an unsupplied parameter when
		' sent to the server.
		Return New SqlParameter With _
		{.ParameterName = "@fldDryGoodCode", _
		 .SqlDbType = SqlDbType.VarChar, _
		 .Value = strfldDryGoodCode}
	End Function

	'------------------------------------------------------------------------
	Friend Shared Function _
		LikeParamfldDryGoodCode( _
		ByVal strfldDryGoodCode As String) _
		As SqlParameter
		' The value is wrapped in "%" so it matches anywhere in the field. A literal "%", "_" or
		' "[" is bracketed so it matches itself; for example, "5%" becomes "%5[%]%". The argument
		' must not be Nothing because Replace is called on it. These values suit a LIKE
		' comparison, not the "=" clauses built by Delete.
		Return New SqlParameter With _
		{.ParameterName = "@fldDryGoodCode", _
		 .SqlDbType = SqlDbType.VarChar, _
		 .Value = "%" & EscapeLikeWildcards(strfldDryGoodCode) & "%"}
	End Function

	'------------------------------------------------------------------------
	Friend Shared Function _
		ParamfldDryGoodDescription( _
		ByVal strfldDryGoodDescription As String) _
		As SqlParameter
		Return New SqlParameter With _
		{.ParameterName = "@fldDryGoodDescription", _
		 .SqlDbType = SqlDbType.VarChar, _
		 .Value = strfldDryGoodDescription}
	End Function

	'------------------------------------------------------------------------
	Friend Shared Function _
		LikeParamfldDryGoodDescription( _
		ByVal strfldDryGoodDescription As String) _
		As SqlParameter
		' This wraps the value in the same way as LikeParamfldDryGoodCode, for use in a LIKE
		' comparison on the description column.
		Return New SqlParameter With _
		{.ParameterName = "@fldDryGoodDescription", _
		 .SqlDbType = SqlDbType.VarChar, _
		 .Value = "%" & EscapeLikeWildcards(strfldDryGoodDescription) & "%"}
	End Function

	'------------------------------------------------------------------------
	Friend Shared Function _
		ParamfldDryGoodPrice( _
		ByVal decfldDryGoodPrice As Decimal) _
		As SqlParameter
		' Price is sent as Decimal, while the level fields below use Money, which holds four
		' decimal places.
		Return New SqlParameter With _
		{.ParameterName = "@fldDryGoodPrice", _
		 .SqlDbType = SqlDbType.Decimal, _
		 .Value = decfldDryGoodPrice}
	End Function

	'------------------------------------------------------------------------
	Friend Shared Function _
		ParamfldDryGoodLevel( _
		ByVal decfldDryGoodLevel As Decimal) _
		As SqlParameter
		' A Decimal value is sent to a Money column; values outside Money's range fail when the
		' command runs.
		Return New SqlParameter With _
		{.ParameterName = "@fldDryGoodLevel", _
		 .SqlDbType = SqlDbType.Money, _
		 .Value = decfldDryGoodLevel}
	End Function

	'------------------------------------------------------------------------
	Friend Shared Function _
		ParamfldDryGoodMinLevel( _
		ByVal decfldDryGoodMinLevel As Decimal) _
		As SqlParameter
		Return New SqlParameter With _
		{.ParameterName = "@fldDryGoodMinLevel", _
		 .SqlDbType = SqlDbType.Money, _
		 .Value = decfldDryGoodMinLevel}
	End Function

	'------------------------------------------------------------------------
	Friend Shared Function _
		ParamfldDryGoodReorderLevel( _
		ByVal decfldDryGoodReorderLevel As Decimal) _
		As SqlParameter
		Return New SqlParameter With _
		{.ParameterName = "@fldDryGoodReorderLevel", _
		 .SqlDbType = SqlDbType.Money, _
		 .Value = decfldDryGoodReorderLevel}
	End Function

	'------------------------------------------------------------------------
	Friend Shared Function _
		ParamfldDryGoodActive( _
		ByVal blnfldDryGoodActive As Boolean) _
		As SqlParameter
		' Bit carries True as 1 and False as 0.
		Return New SqlParameter With _
		{.ParameterName = "@fldDryGoodActive", _
		 .SqlDbType = SqlDbType.Bit, _
		 .Value = blnfldDryGoodActive}
	End Function

	'------------------------------------------------------------------------
	Friend Shared Function _
		ParamfldUnitMeasure( _
		ByVal strfldUnitMeasure As String) _
		As SqlParameter
		Return New SqlParameter With _
		{.ParameterName = "@fldUnitMeasure", _
		 .SqlDbType = SqlDbType.VarChar, _
		 .Value = strfldUnitMeasure}
	End Function

	'------------------------------------------------------------------------
	Friend Shared Function _
		LikeParamfldUnitMeasure( _
		ByVal strfldUnitMeasure As String) _
		As SqlParameter
		' This applies the same wrapping as LikeParamfldDryGoodCode, for the unit-of-measure
		' column.
		Return New SqlParameter With _
		{.ParameterName = "@fldUnitMeasure", _
		 .SqlDbType = SqlDbType.VarChar, _
		 .Value = "%" & EscapeLikeWildcards(strfldUnitMeasure) & "%"}
	End Function

	'------------------------------------------------------------------------
	Friend Shared Function _
		ParamfldSupplierCode( _
		ByVal strfldSupplierCode As String) _
		As SqlParameter
		Return New SqlParameter With _
		{.ParameterName = "@fldSupplierCode", _
		 .SqlDbType = SqlDbType.VarChar, _
		 .Value = strfldSupplierCode}
	End Function

	'------------------------------------------------------------------------
	Friend Shared Function _
		LikeParamfldSupplierCode( _
		ByVal strfldSupplierCode As String) _
		As SqlParameter
		' This applies the same wrapping as LikeParamfldDryGoodCode, for the supplier code column.
		Return New SqlParameter With _
		{.ParameterName = "@fldSupplierCode", _
		 .SqlDbType = SqlDbType.VarChar, _
		 .Value = "%" & EscapeLikeWildcards(strfldSupplierCode) & "%"}
	End Function

	'------------------------------------------------------------------------
	Friend Shared Function _
		ParamfldDryGoodReadLEvel( _
		ByVal decfldDryGoodReadLEvel As Decimal) _
		As SqlParameter
		' The mixed-case name is used verbatim as the column name by Delete and the Lookup
		' functions, so it must match the column's spelling.
		Return New SqlParameter With _
		{.ParameterName = "@fldDryGoodReadLEvel", _
		 .SqlDbType = SqlDbType.Money, _
		 .Value = decfldDryGoodReadLEvel}
	End Function


	'************************************************************************
	Partial Friend Class clsDtDryGoods
		Inherits TypedTableBase(Of clsDrDryGoods)

		' --- Data Columns
		Private m_dcfldDryGoodCode As DataColumn
		Private m_dcfldDryGoodDescription As DataColumn
		Private m_dcfldDryGoodPrice As DataColumn
		Private m_dcfldDryGoodLevel As DataColumn
		Private m_dcfldDryGoodMinLevel As DataColumn
		Private m_dcfldDryGoodReorderLevel As DataColumn
		Private m_dcfldDryGoodActive As DataColumn
		Private m_dcfldUnitMeasure As DataColumn
		Private m_dcfldSupplierCode As DataColumn
		Private m_dcfldDryGoodReadLEvel As DataColumn

		'------------------------------------------------------------------------
		Public Sub New()
			MyBase.New()
			' The table name is set before initialization. InitClass runs between BeginInit and
			' EndInit so the table's setup is applied as one batch.
			Me.TableName = "DryGoods"
			Me.BeginInit()
			Me.InitClass()
			Me.EndInit()
		End Sub

		'------------------------------------------------------------------------
		Friend Sub New(ByVal table As DataTable)
			MyBase.New()
			Me.TableName = table.TableName
			' The source table must belong to a DataSet, or table.DataSet throws. Case
			' sensitivity, locale and namespace are copied only where the table overrides its
			' DataSet's value. No columns are created and the column fields stay Nothing.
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

		'------------------------------------------------------------------------
		Protected Sub _
New( _
ByVal info As SerializationInfo, _
ByVal  [context] As StreamingContext)
			MyBase.New( _
			 info, [context])
			' The base constructor restores the columns from the serialized data, and InitVars
			' then points the cached fields at them by name.
			Me.InitVars()
		End Sub

		' --- Column Properties
		'------------------------------------------------------------------------
		ReadOnly Property fldDryGoodCodeColumn() As DataColumn
			Get
				' Each column property returns its cached field. The field is Nothing until the
				' columns exist and InitVars or InitClass has set it.
				Return m_dcfldDryGoodCode
			End Get
		End Property

		'------------------------------------------------------------------------
		ReadOnly Property fldDryGoodDescriptionColumn() As DataColumn
			Get
				Return m_dcfldDryGoodDescription
			End Get
		End Property

		'------------------------------------------------------------------------
		ReadOnly Property fldDryGoodPriceColumn() As DataColumn
			Get
				Return m_dcfldDryGoodPrice
			End Get
		End Property

		'------------------------------------------------------------------------
		ReadOnly Property fldDryGoodLevelColumn() As DataColumn
			Get
				Return m_dcfldDryGoodLevel
			End Get
		End Property

		'------------------------------------------------------------------------
		ReadOnly Property fldDryGoodMinLevelColumn() As DataColumn
			Get
				Return m_dcfldDryGoodMinLevel
			End Get
		End Property

		'------------------------------------------------------------------------
		ReadOnly Property fldDryGoodReorderLevelColumn() As DataColumn
			Get
				Return m_dcfldDryGoodReorderLevel
			End Get
		End Property

		'------------------------------------------------------------------------
		ReadOnly Property fldDryGoodActiveColumn() As DataColumn
			Get
				Return m_dcfldDryGoodActive
			End Get
		End Property

		'------------------------------------------------------------------------
		ReadOnly Property fldUnitMeasureColumn() As DataColumn
			Get
				Return m_dcfldUnitMeasure
			End Get
		End Property

		'------------------------------------------------------------------------
		ReadOnly Property fldSupplierCodeColumn() As DataColumn
			Get
				Return m_dcfldSupplierCode
			End Get
		End Property

		'------------------------------------------------------------------------
		ReadOnly Property fldDryGoodReadLEvelColumn() As DataColumn
			Get
				Return m_dcfldDryGoodReadLEvel
			End Get
		End Property


		'------------------------------------------------------------------------
		ReadOnly Property Count() As Integer
			Get
				' Rows.Count is counted live, so the value reflects every add and delete,
				' including rows marked deleted but not yet accepted.
				Count = Rows.Count
			End Get
		End Property

		'------------------------------------------------------------------------
		Default ReadOnly Property _
Item( _
			ByVal index As Integer _
) As clsDrDryGoods
			Get
				' An index outside 0 to Count - 1 throws from the Rows collection. A row that is
				' not a clsDrDryGoods fails the cast.
				Return CType(Rows(index), clsDrDryGoods)
			End Get
		End Property

		' --- Row Events
		Public Event _
			DryGoodsRowChanging As DryGoodsRowChangeEventHandler
		Public Event _
			DryGoodsRowChanged As DryGoodsRowChangeEventHandler
		Public Event _
			DryGoodsRowDeleting As DryGoodsRowChangeEventHandler
		Public Event _
			DryGoodsRowDeleted As DryGoodsRowChangeEventHandler

		' --- Row Methods
		'------------------------------------------------------------------------
		Public Overloads Sub _
AddDryGoodsRow( _
			ByVal row As clsDrDryGoods _
)
			' Rows.Add throws if the row already belongs to a table or breaks a constraint.
			Rows.Add(row)
		End Sub

		' --- Add Row From Parameters
		'------------------------------------------------------------------------
		Public Overloads Function AddDryGoodsRow( _
			ByVal fldDryGoodCode As String, _
			ByVal fldDryGoodDescription As String, _
			ByVal fldDryGoodPrice As Decimal, _
			ByVal fldDryGoodLevel As Decimal, _
			ByVal fldDryGoodMinLevel As Decimal, _
			ByVal fldDryGoodReorderLevel As Decimal, _
			ByVal fldDryGoodActive As Boolean, _
			ByVal fldUnitMeasure As String, _
			ByVal fldSupplierCode As String, _
			ByVal fldDryGoodReadLEvel As Decimal) _
		As clsDrDryGoods

			Dim aobjRowValues As Object()
			Dim drDryGoods As clsDrDryGoods


			drDryGoods = CType(NewRow, clsDrDryGoods)
			' The values are assigned by position, so their order must match the column order of
			' the table.
			aobjRowValues = New Object() _
			 {fldDryGoodCode, _
			  fldDryGoodDescription, _
			  fldDryGoodPrice, _
			  fldDryGoodLevel, _
			  fldDryGoodMinLevel, _
			  fldDryGoodReorderLevel, _
			  fldDryGoodActive, _
			  fldUnitMeasure, _
			  fldSupplierCode, _
			  fldDryGoodReadLEvel}

			' ItemArray converts each value to its column's type and throws on a mismatch before
			' the row is added.
			drDryGoods.ItemArray = aobjRowValues
			Rows.Add(drDryGoods)
			Return drDryGoods

		End Function


		' --- Clone
		'------------------------------------------------------------------------
		Public Overrides Function Clone() As DataTable
			' MyBase.Clone creates the copy through CreateInstance, so the cast to clsDtDryGoods
			' holds. InitVars then points the copy's cached fields at its own columns rather than
			' this table's.
			Dim cln As clsDtDryGoods = CType(MyBase.Clone, clsDtDryGoods)
			cln.InitVars()
			Return cln
		End Function

		'------------------------------------------------------------------------
		Protected Overrides Function CreateInstance() As DataTable
			' The base class calls this when it needs a new instance, such as during Clone, so
			' copies keep this typed class.
			Return New clsDtDryGoods
		End Function

		'------------------------------------------------------------------------
		Friend Sub InitVars()
			' Columns are looked up by name, and a name missing from Columns leaves its field
			' Nothing rather than throwing.
			m_dcfldDryGoodCode = Columns(FieldNamefldDryGoodCode)
			m_dcfldDryGoodDescription = Columns(FieldNamefldDryGoodDescription)
			m_dcfldDryGoodPrice = Columns(FieldNamefldDryGoodPrice)
			m_dcfldDryGoodLevel = Columns(FieldNamefldDryGoodLevel)
			m_dcfldDryGoodMinLevel = Columns(FieldNamefldDryGoodMinLevel)
			m_dcfldDryGoodReorderLevel = Columns(FieldNamefldDryGoodReorderLevel)
			m_dcfldDryGoodActive = Columns(FieldNamefldDryGoodActive)
			m_dcfldUnitMeasure = Columns(FieldNamefldUnitMeasure)
			m_dcfldSupplierCode = Columns(FieldNamefldSupplierCode)
			m_dcfldDryGoodReadLEvel = Columns(FieldNamefldDryGoodReadLEvel)

		End Sub


	End Class


End Class
