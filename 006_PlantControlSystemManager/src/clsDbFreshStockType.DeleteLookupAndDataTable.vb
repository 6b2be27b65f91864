Option Strict Off
Option Explicit On

Imports System.Data
Imports System.Data.SqlClient

Imports Microsoft.VisualBasic

Imports System.Collections.Generic

Partial Friend NotInheritable Class clsDbFreshStockType

#Region "Fill"

	''' <summary>
	''' Reads records from the FreshStockType table into the supplied DataSet. For
	''' more advanced usage, read the data directly into a SqlDataReader object.
	''' </summary>
	''' <param name="dsDataSet">The DataSet to store the retrieved records in</param>
	''' <param name="scConnection">The SQL connection to use for retrieving records</param>
	''' <param name="stTransaction">The SQL transaction to use for retrieving records</param>
	''' <param name="lngfldFreshStockTypeID">Primary key field</param>
	''' <remarks>The retrieved records are added to any existing data in the specified
	''' DataSet.</remarks>
	Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, _
	 ByVal scConnection As System.Data.SqlClient.SqlConnection, _
	 ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
	 ByVal lngfldFreshStockTypeID As Long)

		Try
			Const scSQL As String = "SELECT [fldFreshStockTypeID], " & _
			 "[fldFreshStockTypeDescription], [fldFreshStockTypeActive] " & _
			 "FROM [FreshStockType] " & _
			 "WHERE [fldFreshStockTypeID] = @fldFreshStockTypeID"

			Using scCommand As New System.Data.SqlClient.SqlCommand(scSQL, _
			 scConnection, stTransaction)
				' A command that runs longer than 30 seconds fails with a SqlException, which the
				' Catch below wraps.
				scCommand.CommandTimeout = 30

				' AddWithValue infers BigInt from the Long argument.
				scCommand.Parameters.AddWithValue("@fldFreshStockTypeID", lngfldFreshStockTypeID)
				' Create an adapter to retrieve the records, and insert them
				' into the supplied DataSet. This section uses the "Using" pattern
				' to ensure that the resources used by the adapter are properly
				' cleaned up after the data has been retrieved.
				Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
					' The adapter opens a closed connection itself and closes it again. When a
					' transaction is passed, the connection must already be open and own that
					' transaction. Rows are added to the "FreshStockType" table of the DataSet
					' next to any rows already there.
					daAdapter.Fill(dsDataSet, _
					 "FreshStockType")
				End Using
			End Using

		Catch exError As System.Threading.ThreadAbortException
			' don't handle thread abort exception
			Throw

		Catch exError As System.Exception
			' ThreadAbortException is rethrown unchanged by the Catch above, so only other errors
			' are wrapped here. The original error is kept as InnerException.
			Throw New System.ApplicationException("clsDbFreshStockType.Fill: Error " & _
			 "retrieving data from table ""FreshStockType"": " & exError.Message, exError)

		End Try

	End Sub

#End Region

#Region "Delete"

	''' <summary>
	''' Deletes records from the FreshStockType table by primary key.
	''' </summary>
	''' <param name="lngfldFreshStockTypeID">Primary key field</param>
	Friend Shared Sub Delete(ByVal lngfldFreshStockTypeID As Long)

		' This overload opens and disposes its own connection from
		' modGlobals.Connection.PcsConnectionString, so it cannot join a caller's transaction.
		Try
			Const scSQL As String = "DELETE FROM [FreshStockType] " & _
			 "WHERE [fldFreshStockTypeID] = @fldFreshStockTypeID"

			' Create a connection
			Using scConnection As New System.Data.SqlClient.SqlConnection( _
			 modGlobals.Connection.PcsConnectionString)

				' Open the connection
				scConnection.Open()

				' Encapsulate the SQL code in a command object
				Using scCommand As New System.Data.SqlClient.SqlCommand(scSQL, _
				 scConnection)
					scCommand.CommandTimeout = 30

					' Add WHERE parameters
					scCommand.Parameters.AddWithValue("@fldFreshStockTypeID", lngfldFreshStockTypeID)

					' Execute the command
					scCommand.ExecuteNonQuery()

				End Using

				' Close the connection
				scConnection.Close()

			End Using

		Catch exError As System.Threading.ThreadAbortException
			' don't handle thread abort exception
			Throw

		Catch exError As System.Exception
			Throw New System.ApplicationException("clsDbFreshStockType.Delete: Error " & _
			 "deleting data from table ""FreshStockType"": " & exError.Message, exError)

		End Try

	End Sub

	''' <summary>
	''' Deletes records from the FreshStockType table by a composite search.
	''' </summary>
	''' <param name="aspParams">Array of the SqlParameter objects to query by</param>
	Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)

		Try
			Dim spParameter As SqlParameter
			Dim lsParams As New List(Of String)

			' Initialize the SQL string
			Dim scSQL As String = "DELETE FROM [FreshStockType]"

			' Open a connection to the database
			Using scConnection As New System.Data.SqlClient.SqlConnection( _
			 modGlobals.Connection.PcsConnectionString)
				scConnection.Open()

				' After connecting to the database, build out the rest of the
				' SQL string based on which parameters were provided
				For Each spParameter In aspParams
					' Every name must start with '@' because the column name is derived by
					' stripping it. The first bad name stops the delete before any SQL runs.
					If Not spParameter.ParameterName.StartsWith("@") Then
						Throw New System.ApplicationException("Parameter name missing leading " & _
						 "'@'. Parameter: " & spParameter.ParameterName)
					End If

					' The column name is taken from the parameter name with its '@' removed, so
					' parameter names must match column names; "@fldFreshStockTypeActive" gives
					' "[fldFreshStockTypeActive] = @fldFreshStockTypeActive". Only names enter the
					' SQL text, and values stay in parameters.
					lsParams.Add("[" & spParameter.ParameterName.Trim( _
					 New Char() {"@"c}) & "] = " & spParameter.ParameterName)
				Next

				' If any WHERE parameters were supplied, add the WHERE clause
				' to the SQL code
				If lsParams.Count > 0 Then
					' With no parameters there is no WHERE clause, and the statement deletes every
					' row in the table. Several parameters are joined with AND.
					scSQL &= " WHERE " & Join(lsParams.ToArray, " AND ")
				End If

				' Encapsulate the SQL code in a command object
				Using scCommand As New System.Data.SqlClient.SqlCommand(scSQL, _
				 scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)

					' Execute the command
					scCommand.ExecuteNonQuery()

				End Using

				' Close the connection
				scConnection.Close()

			End Using

		Catch exError As System.Threading.ThreadAbortException
			' don't handle thread abort exception
			Throw

		Catch exError As System.Exception
			Throw New System.ApplicationException("clsDbFreshStockType.Delete: Error " & _
			 "deleting data from table ""FreshStockType"": " & exError.Message, exError)

		End Try

	End Sub

	''' <summary>
	''' Deletes records from the FreshStockType table by primary key.
	''' </summary>
	''' <param name="scConnection">SqlConnection to be used for the query</param>
	''' <param name="lngfldFreshStockTypeID">Primary key field</param>
	''' <remarks>Does not close the connection</remarks>
	Friend Shared Sub Delete(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
		ByVal lngfldFreshStockTypeID As Long)

		' The caller's connection must already be open. The command carries no transaction, so a
		' connection with a pending transaction makes ExecuteNonQuery throw.
		Try
			Const scSQL As String = "DELETE FROM [FreshStockType] " & _
			 "WHERE [fldFreshStockTypeID] = @fldFreshStockTypeID"

			' Encapsulate the SQL code in a command object
			Using scCommand As New System.Data.SqlClient.SqlCommand(scSQL, _
			 scConnection)
				scCommand.CommandTimeout = 30

				' Add WHERE parameters
				scCommand.Parameters.AddWithValue("@fldFreshStockTypeID", lngfldFreshStockTypeID)

				' Execute the command
				scCommand.ExecuteNonQuery()

			End Using

		Catch exError As System.Threading.ThreadAbortException
			' don't handle thread abort exception
			Throw

		Catch exError As System.Exception
			Throw New System.ApplicationException("clsDbFreshStockType.Delete: Error " & _
			 "deleting data from table ""FreshStockType"": " & exError.Message, exError)

		End Try

	End Sub

	''' <summary>
	''' Deletes records from the FreshStockType table by a composite search.
	''' </summary>
	''' <param name="scConnection">SqlConnection to be used for the query</param>
	''' <param name="aspParams">Array of the SqlParameter objects to query by</param>
	''' <remarks>Does not close the connection</remarks>
	Friend Shared Sub Delete(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
		ByVal ParamArray aspParams() As SqlParameter)

		' Same rules as the overload without a connection: the connection must be open, and
		' passing no parameters deletes every row.
		Try
			Dim spParameter As SqlParameter
			Dim lsParams As New List(Of String)

			' Initialize the SQL string
			Dim scSQL As String = "DELETE FROM [FreshStockType]"

			' Build out the rest of the SQL string based on which
			' parameters were provided
			For Each spParameter In aspParams
				If Not spParameter.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading " & _
					 "'@'. Parameter: " & spParameter.ParameterName)
				End If

				lsParams.Add("[" & spParameter.ParameterName.Trim( _
				 New Char() {"@"c}) & "] = " & spParameter.ParameterName)
			Next

			' If any WHERE parameters were supplied, add the WHERE clause
			' to the SQL code
			If lsParams.Count > 0 Then
				scSQL &= " WHERE " & Join(lsParams.ToArray, " AND ")
			End If

			' Encapsulate the SQL code in a command object
			Using scCommand As New System.Data.SqlClient.SqlCommand(scSQL, _
			 scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				' Execute the command
				scCommand.ExecuteNonQuery()

			End Using

		Catch exError As System.Threading.ThreadAbortException
			' don't handle thread abort exception
			Throw

		Catch exError As System.Exception
			Throw New System.ApplicationException("clsDbFreshStockType.Delete: Error " & _
			 "deleting data from table ""FreshStockType"": " & exError.Message, exError)

		End Try

	End Sub

	''' <summary>
	''' Deletes records from the FreshStockType table by primary key.
	''' </summary>
	''' <param name="scConnection">SqlConnection to be used for the query</param>
	''' <param name="stTransaction">SqlTransaction to be used for the query</param>
	''' <param name="lngfldFreshStockTypeID">Primary key field</param>
	''' <remarks>Does not commit or roll back the transaction.</remarks>
	Friend Shared Sub Delete(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
		ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
		ByVal lngfldFreshStockTypeID As Long)

		' The transaction must belong to scConnection. Commit or rollback is left to the caller.
		Try
			Const scSQL As String = "DELETE FROM [FreshStockType] " & _
			 "WHERE [fldFreshStockTypeID] = @fldFreshStockTypeID"

			' Encapsulate the SQL code in a command object
			Using scCommand As New System.Data.SqlClient.SqlCommand(scSQL, _
			 scConnection, stTransaction)
				scCommand.CommandTimeout = 30

				' Add WHERE parameters
				scCommand.Parameters.AddWithValue("@fldFreshStockTypeID", lngfldFreshStockTypeID)

				' Execute the command
				scCommand.ExecuteNonQuery()

			End Using

		Catch exError As System.Threading.ThreadAbortException
			' don't handle thread abort exception
			Throw

		Catch exError As System.Exception
			Throw New System.ApplicationException("clsDbFreshStockType.Delete: Error " & _
			 "deleting data from table ""FreshStockType"": " & exError.Message, exError)

		End Try

	End Sub

	''' <summary>
	''' Deletes records from the FreshStockType table by a composite search.
	''' </summary>
	''' <param name="scConnection">SqlConnection to be used for the query</param>
	''' <param name="stTransaction">SqlTransaction to be used for the query</param>
	''' <param name="aspParams">Array of the SqlParameter objects to query by</param>
	''' <remarks>Does not commit or roll back the transaction.</remarks>
	Friend Shared Sub Delete(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
		ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
		ByVal ParamArray aspParams() As SqlParameter)

		' The parameters run inside the caller's transaction, so a rollback also undoes a delete
		' of every row when no parameters were given.
		Try
			Dim spParameter As SqlParameter
			Dim lsParams As New List(Of String)

			' Initialize the SQL string
			Dim scSQL As String = "DELETE FROM [FreshStockType]"

			' Build out the rest of the SQL string based on which
			' parameters were provided
			For Each spParameter In aspParams
				If Not spParameter.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading " & _
					 "'@'. Parameter: " & spParameter.ParameterName)
				End If

				lsParams.Add("[" & spParameter.ParameterName.Trim( _
				 New Char() {"@"c}) & "] = " & spParameter.ParameterName)
			Next

			' If any WHERE parameters were supplied, add the WHERE clause
			' to the SQL code
			If lsParams.Count > 0 Then
				scSQL &= " WHERE " & Join(lsParams.ToArray, " AND ")
			End If

			' Encapsulate the SQL code in a command object
			Using scCommand As New System.Data.SqlClient.SqlCommand(scSQL, _
			 scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				' Execute the command
				scCommand.ExecuteNonQuery()

			End Using

		Catch exError As System.Threading.ThreadAbortException
			' don't handle thread abort exception
			Throw

		Catch exError As System.Exception
			Throw New System.ApplicationException("clsDbFreshStockType.Delete: Error " & _
			 "deleting data from table ""FreshStockType"": " & exError.Message, exError)

		End Try

	End Sub

#End Region

#Region "Table Lookups"

	''' <summary>
	''' Lookup a data row from the FreshStockType datatable by a composite search.
	''' </summary>
	''' <param name="dtTable">The "live" instance of the data table to pull
	''' the row from</param>
	''' <param name="aspParams">Array of the SqlParameter objects to query by</param>
	''' <returns>clsDrFreshStockType: A data row with any selected data, or nothing
	''' if no results (Remember to test for Nothing if the row is not guaranteed to
	''' exist.)
	''' </returns>
	Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtFreshStockType, _
		ByVal ParamArray aspParams() As SqlParameter) As clsDrFreshStockType

		' Each parameter becomes one term of a DataTable.Select filter, and the terms are joined
		' with AND. With no parameters the filter is empty, Select returns every row, and this
		' function returns the table's first row.
		Dim lsParams As New List(Of String)

		Try
			' Loop through parameter array and build a list of strings,
			' converting the parameters to use when querying the datatable
			For Each spParameter As SqlParameter In aspParams
				If Not spParameter.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading " & _
					 "'@'. Parameter: " & spParameter.ParameterName)
				End If

				' String is tested before IsNumeric so that numeric text such as "12" stays a
				' quoted text literal in the filter.
				If TypeOf (spParameter.Value) Is String Then
					' Substring(1) drops the leading '@' to give the column name. Single quotes
					' are doubled so the value stays one literal: "Joe's" becomes 'Joe''s'.
					lsParams.Add(spParameter.ParameterName.Substring(1) & " = " & _
					 "'" & CType(spParameter.Value, String).Replace("'", "''") & "'")

				ElseIf TypeOf (spParameter.Value) Is Boolean Then
					' CStr gives "True" or "False", which the filter parser reads as Boolean
					' literals.
					lsParams.Add(spParameter.ParameterName.Substring(1) & " = " & _
					 CStr(CType(spParameter.Value, Boolean)))

				ElseIf TypeOf (spParameter.Value) Is DateTime Then
					' The invariant culture keeps the date text from depending on the user's
					' regional settings.
					lsParams.Add(String.Format(System.Globalization.CultureInfo. _
					 InvariantCulture.DateTimeFormat, _
					 spParameter.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParameter.Value))

				ElseIf IsNumeric(spParameter.Value) Then
					' The invariant culture writes '.' as the decimal separator, so 1.5 becomes
					' "1.5" and not "1,5" under a comma-decimal culture.
					lsParams.Add(String.Format(System.Globalization.CultureInfo. _
					 InvariantCulture.NumberFormat, _
					 spParameter.ParameterName.Substring(1) & " = {0}", spParameter.Value))

				ElseIf TypeOf (spParameter.Value) Is Guid Then
					lsParams.Add(spParameter.ParameterName.Substring(1) & " = " & _
					 "'" & DirectCast(spParameter.Value, System.Guid).ToString() & "'")

				Else
					' Any other value type is rejected here, and the Catch below wraps the error.
					Throw New System.ApplicationException("Cannot select by data type '" & _
					 spParameter.Value.GetType().ToString() & "' on field [" & _
					 spParameter.ParameterName.Substring(1) & "]")

				End If
			Next

			' Select the data row(s) 
			Dim drResults() As clsDrFreshStockType = _
			 dtTable.Select(String.Join(" AND ", lsParams.ToArray))

			' Test for no results, and exit Function if necessary
			If drResults Is Nothing OrElse drResults.Length = 0 Then Return Nothing

			' Return the first (only) element of the returned array
			Return drResults(0)

		Catch exError As System.Threading.ThreadAbortException
			' don't handle thread abort exception
			Throw

		Catch exError As System.Exception
			' When several rows match, only the first one Select returned is used.
			Throw New System.ApplicationException("clsDbFreshStockType.LookupDataRowFromTable: " & _
			 "Error filtering data in table ""FreshStockType"": " & exError.Message, exError)

		End Try

	End Function

	''' <summary>
	''' Lookup one or more data rows from the FreshStockType datatable by a composite
	''' search, and return those search results in a new data table of the same type.
	''' </summary>
	''' <param name="dtTable">The "live" instance of the data table to pull
	''' the row from</param>
	''' <param name="aspParams">Array of the SqlParameter objects to query by</param>
	''' <returns>clsDtFreshStockType: A data table containing the search results.
	''' </returns>
	Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtFreshStockType, _
		ByVal ParamArray aspParams() As SqlParameter) As clsDtFreshStockType

		Dim lsParams As New List(Of String)

		Try
			' Create a new, empty result datatable
			Dim dtResults As New clsDtFreshStockType()

			' Loop through parameter array and build a list of strings,
			' converting the parameters to use when querying the datatable
			For Each spParameter As SqlParameter In aspParams
				If Not spParameter.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading " & _
					 "'@'. Parameter: " & spParameter.ParameterName)
				End If

				If TypeOf (spParameter.Value) Is String Then
					lsParams.Add(spParameter.ParameterName.Substring(1) & " = " & _
					 "'" & CType(spParameter.Value, String).Replace("'", "''") & "'")

				ElseIf TypeOf (spParameter.Value) Is Boolean Then
					lsParams.Add(spParameter.ParameterName.Substring(1) & " = " & _
					 CStr(CType(spParameter.Value, Boolean)))

				ElseIf TypeOf (spParameter.Value) Is DateTime Then
					lsParams.Add(String.Format(System.Globalization.CultureInfo. _
					 InvariantCulture.DateTimeFormat, _
					 spParameter.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParameter.Value))

				ElseIf IsNumeric(spParameter.Value) Then
					lsParams.Add(String.Format(System.Globalization.CultureInfo. _
					 InvariantCulture.NumberFormat, _
					 spParameter.ParameterName.Substring(1) & " = {0}", spParameter.Value))

				ElseIf TypeOf (spParameter.Value) Is Guid Then
					lsParams.Add(spParameter.ParameterName.Substring(1) & " = " & _
					 "'" & DirectCast(spParameter.Value, System.Guid).ToString() & "'")

				Else
					Throw New System.ApplicationException("Cannot select by data type '" & _
					 spParameter.Value.GetType().ToString() & "' on field [" & _
					 spParameter.ParameterName.Substring(1) & "]")

				End If
			Next

			' Select the data row(s) 
			Dim drResults() As clsDrFreshStockType = _
			 dtTable.Select(String.Join(" AND ", lsParams.ToArray))

			' Return the new datatable of results
			If drResults IsNot Nothing Then
				' ImportRow copies each row into dtResults, so changes to the result rows do not
				' reach dtTable.
				For Each drResult As clsDrFreshStockType In drResults
					dtResults.ImportRow(drResult)
				Next
			End If

			' When nothing matches, an empty table comes back and never Nothing.
			Return dtResults

		Catch exError As System.Threading.ThreadAbortException
			' don't handle thread abort exception
			Throw

		Catch exError As System.Exception
			Throw New System.ApplicationException("clsDbFreshStockType.LookupDataTableFromTable: " & _
			 "Error filtering data in table ""FreshStockType"": " & exError.Message, exError)

		End Try

	End Function

#End Region

#Region "Parameter Definitions"

	''' <summary>
	''' Create a parameter for the [fldFreshStockTypeID] field
	''' </summary>
	Friend Shared Function ParamfldFreshStockTypeID(ByVal lngfldFreshStockTypeID As Long) _
	 As System.Data.SqlClient.SqlParameter
		Dim spParameter As New System.Data.SqlClient.SqlParameter()
		spParameter.ParameterName = "@fldFreshStockTypeID"
		' BigInt matches the Long type of the fldFreshStockTypeID column.
		spParameter.SqlDbType = System.Data.SqlDbType.BigInt
		spParameter.Value = lngfldFreshStockTypeID

		Return spParameter
	End Function

	''' <summary>
	''' Create a parameter for the [fldFreshStockTypeDescription] field
	''' </summary>
	Friend Shared Function ParamfldFreshStockTypeDescription( _
	 ByVal strfldFreshStockTypeDescription As String) As System.Data.SqlClient.SqlParameter
		Dim spParameter As New System.Data.SqlClient.SqlParameter()
		spParameter.ParameterName = "@fldFreshStockTypeDescription"
		spParameter.SqlDbType = System.Data.SqlDbType.VarChar
		spParameter.Value = strfldFreshStockTypeDescription

		Return spParameter
	End Function

	''' <summary>
	''' Create a parameter for the [fldFreshStockTypeDescription] field
	''' </summary>
	''' <remarks>Specifically formatted for SQL LIKE clauses - Use
	''' ParamfldFreshStockTypeDescription if an exact match is desired.</remarks>
	Friend Shared Function LikeParamfldFreshStockTypeDescription( _
	 ByVal strfldFreshStockTypeDescription As String) As System.Data.SqlClient.SqlParameter
		Dim spParameter As New System.Data.SqlClient.SqlParameter()
		spParameter.ParameterName = "@fldFreshStockTypeDescription"
		spParameter.SqlDbType = System.Data.SqlDbType.VarChar
		' The value is wrapped in '%' to match anywhere in the text, and a literal '%', '_' or '['
		' is bracketed: "50%" becomes "%50[%]%". The name is the same as the exact-match
		' parameter's, so only one of the two can be in a command. The Delete overloads here build
		' '=' terms, so this value suits only SQL that compares with LIKE.
		spParameter.Value = "%" & EscapeLikeWildcards(strfldFreshStockTypeDescription) & "%"

		Return spParameter
	End Function

    ''' <summary>
    ''' Create a parameter for the [fldFreshStockTypeActive] field
    ''' </summary>
    Friend Shared Function ParamfldFreshStockTypeActive( _
     ByVal blnfldFreshStockTypeActive As Boolean) As System.Data.SqlClient.SqlParameter
        Dim spParameter As New System.Data.SqlClient.SqlParameter()
        spParameter.ParameterName = "@fldFreshStockTypeActive"
        ' Bit maps the Boolean to the SQL bit type.
        spParameter.SqlDbType = System.Data.SqlDbType.Bit
        spParameter.Value = blnfldFreshStockTypeActive

        Return spParameter
    End Function

#End Region

End Class

#Region "DataTable"

Partial Friend NotInheritable Class clsDbFreshStockType

	''' <summary>
	''' Represents the strongly named DataTable class.
	''' </summary>
	Partial Friend Class clsDtFreshStockType
		Inherits System.Data.TypedTableBase(Of clsDrFreshStockType)

		Private m_dcfldFreshStockTypeID As DataColumn
		Private m_dcfldFreshStockTypeDescription As DataColumn
		Private m_dcfldFreshStockTypeActive As DataColumn

        ''' <summary>
        ''' Columns are created between BeginInit and EndInit, so the table is set up as one step.
        ''' </summary>
        Public Sub New()
            MyBase.New()

            Me.TableName = "FreshStockType"

            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' The source table must belong to a DataSet, because its settings are compared with the
        ''' DataSet's. Case sensitivity, locale and namespace are copied only when they differ from
        ''' the DataSet's, and otherwise this table keeps its own.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)

            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then Me.CaseSensitive = table.CaseSensitive
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then Me.Locale = table.Locale
            If (table.Namespace <> table.DataSet.Namespace) Then Me.Namespace = table.Namespace
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity

        End Sub

        ''' <summary>
        ''' The columns come from the serialized data, so InitVars only rebinds the column fields by
        ''' name instead of creating them.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        Public ReadOnly Property fldFreshStockTypeIDColumn() As System.Data.DataColumn
            Get
                Return Me.m_dcfldFreshStockTypeID
            End Get
        End Property

        Public ReadOnly Property fldFreshStockTypeDescriptionColumn() As System.Data.DataColumn
            Get
                Return Me.m_dcfldFreshStockTypeDescription
            End Get
        End Property

        Public ReadOnly Property fldFreshStockTypeActiveColumn() As System.Data.DataColumn
            Get
                Return Me.m_dcfldFreshStockTypeActive
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrFreshStockType
            Get
                Return CType(Me.Rows(index), clsDrFreshStockType)
            End Get
        End Property

        Public Event FreshStockTypeRowChanging As FreshStockTypeRowChangeEventHandler
        Public Event FreshStockTypeRowChanged As FreshStockTypeRowChangeEventHandler
        Public Event FreshStockTypeRowDeleting As FreshStockTypeRowChangeEventHandler
        Public Event FreshStockTypeRowDeleted As FreshStockTypeRowChangeEventHandler

        Public Overloads Sub AddFreshStockTypeRow(ByVal row As clsDrFreshStockType)
            Me.Rows.Add(row)
        End Sub

        Public Overloads Function AddFreshStockTypeRow( _
          ByVal fldFreshStockTypeID As Long, _
          ByVal fldFreshStockTypeDescription As String, _
          ByVal fldFreshStockTypeActive As Boolean _
         ) As clsDrFreshStockType

            Dim rowFreshStockTypeRow As clsDrFreshStockType = CType(Me.NewRow, clsDrFreshStockType)
            ' The values must follow the column order set up in InitClass: ID, description,
            ' active.
            Dim columnValuesArray() As Object = New Object() {fldFreshStockTypeID, fldFreshStockTypeDescription, fldFreshStockTypeActive}

            rowFreshStockTypeRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowFreshStockTypeRow)

            Return rowFreshStockTypeRow
        End Function

        ''' <summary>
        ''' MyBase.Clone copies the columns into a new instance made by CreateInstance. InitVars
        ''' then points the column fields at the clone's own columns instead of the source's.
        ''' </summary>
        Public Overrides Function Clone() As System.Data.DataTable
            Dim cln As clsDtFreshStockType = CType(MyBase.Clone, clsDtFreshStockType)
            cln.InitVars()

            Return cln
        End Function

        ''' <summary>
        ''' Clone and Copy create their new table through this, so they return a
        ''' clsDtFreshStockType.
        ''' </summary>
        Protected Overrides Function CreateInstance() As System.Data.DataTable
            Return New clsDtFreshStockType()
        End Function

        ''' <summary>
        ''' Columns are found by name. A name with no matching column leaves its field as Nothing.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcfldFreshStockTypeID = MyBase.Columns(FieldNamefldFreshStockTypeID)
            Me.m_dcfldFreshStockTypeDescription = MyBase.Columns(FieldNamefldFreshStockTypeDescription)
            Me.m_dcfldFreshStockTypeActive = MyBase.Columns(FieldNamefldFreshStockTypeActive)
        End Sub

        Private Sub InitClass()
            Me.m_dcfldFreshStockTypeID = New System.Data.DataColumn(FieldNamefldFreshStockTypeID, GetType(Long), Nothing, System.Data.MappingType.Element)
            ' None of the three columns accepts DBNull, so a row that lacks any of the values is
            ' rejected.
            Me.m_dcfldFreshStockTypeID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldFreshStockTypeID)
            Me.m_dcfldFreshStockTypeDescription = New System.Data.DataColumn(FieldNamefldFreshStockTypeDescription, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldFreshStockTypeDescription.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldFreshStockTypeDescription)
            Me.m_dcfldFreshStockTypeActive = New System.Data.DataColumn(FieldNamefldFreshStockTypeActive, GetType(Boolean), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldFreshStockTypeActive.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldFreshStockTypeActive)
        End Sub

        Public Function NewFreshStockTypeRow() As clsDrFreshStockType
            Return CType(Me.NewRow, clsDrFreshStockType)
        End Function

    End Class

End Class

#End Region
