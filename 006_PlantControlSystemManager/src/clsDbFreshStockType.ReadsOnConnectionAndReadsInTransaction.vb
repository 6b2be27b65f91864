Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbFreshStockType

	''' <summary>
	''' Returns a dataset holding the row with the given ID, with an empty table when no row has it.
	''' Rows are filled under the name "FreshStockType", which must match the dataset's table name
	''' or Fill adds a separate table.
	''' </summary>
	Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
			ByVal lngfldFreshStockTypeID As Long _
			) As clsDsFreshStockType

		' The ThreadAbortException catch must stay above the general one, which would otherwise
		' wrap it. Every other error is rethrown as ApplicationException with the original kept as
		' InnerException.
		Try

			' Create SqlCommand
			Const strCommand As String = "SELECT " _
					& "[fldFreshStockTypeID]," _
					& " [fldFreshStockTypeDescription]," _
					& " [fldFreshStockTypeActive]" _
					& " FROM [FreshStockType]" _
					& " WHERE [fldFreshStockTypeID] = @fldFreshStockTypeID"

			' Fill opens scConnection if it is closed and closes it again afterwards; an open
			' connection is left open. AddWithValue with a Long sends the ID as bigint.
			Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strCommand, scConnection)

				' Set command timeout
				scCommand.CommandTimeout = 30

				' Add parameters
				scCommand.Parameters.AddWithValue("@fldFreshStockTypeID", lngfldFreshStockTypeID)

				' Create SqlDataAdapter
				Using sdaDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
					' Create DataSet
					GetDataSet = New clsDsFreshStockType()
					' Fill DataSet
					sdaDataAdapter.Fill(GetDataSet, "FreshStockType")
				End Using
			End Using

		Catch Exp As System.Threading.ThreadAbortException
			' This type of exception has no effect on our program
			' It is thrown when a Response.End() is called
			Throw

		Catch Exp As Exception
			' Add additional text to the Message property of the exception
			Throw New ApplicationException("clsDbFreshStockType.GetDataSet: Error retrieving data" _
					& " from table ""FreshStockType"": " _
					& Exp.Message, Exp)

		End Try

	End Function 'GetDataSet

	''' <summary>
	''' Same filter as GetDataSet plus a sort that CheckOrderBy validates while the text is built,
	''' so a bad sort fails before any database call.
	''' </summary>
	Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, _
			ByVal scConnection As SqlConnection, _
			ByVal lngfldFreshStockTypeID As Long _
			) As clsDsFreshStockType

		Try

			' Create SqlCommand
			Dim strCommand As String = "SELECT " _
					& "[fldFreshStockTypeID]," _
					& " [fldFreshStockTypeDescription]," _
					& " [fldFreshStockTypeActive]" _
					& " FROM [FreshStockType]" _
					& " WHERE [fldFreshStockTypeID] = @fldFreshStockTypeID" _
					& " ORDER BY " & CheckOrderBy(strOrderBy)

			Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strCommand, scConnection)

				' Set command timeout
				scCommand.CommandTimeout = 30

				' Add parameters
				scCommand.Parameters.AddWithValue("@fldFreshStockTypeID", lngfldFreshStockTypeID)

				' Create SqlDataAdapter
				Using sdaDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
					' Create DataSet
					GetDataSetSort = New clsDsFreshStockType()
					' Fill DataSet
					sdaDataAdapter.Fill(GetDataSetSort, "FreshStockType")
				End Using
			End Using

		Catch Exp As System.Threading.ThreadAbortException
			' This type of exception has no effect on our program
			' It is thrown when a Response.End() is called
			Throw

		Catch Exp As Exception
			' Add additional text to the Message property of the exception
			Throw New ApplicationException("clsDbFreshStockType.GetDataSet: Error retrieving data" _
					& " from table ""FreshStockType"": " _
					& Exp.Message, Exp)

		End Try

	End Function 'GetDataSetSort

	''' <summary>
	''' Same query and result as GetDataSet for the same ID.
	''' </summary>
	Friend Overloads Shared Function GetRecord(ByVal scConnection As SqlConnection, _
			ByVal lngfldFreshStockTypeID As Long _
			) As clsDsFreshStockType

		Try

			' Create SqlCommand
			Const strCommand As String = "SELECT " _
					& "[fldFreshStockTypeID]," _
					& " [fldFreshStockTypeDescription]," _
					& " [fldFreshStockTypeActive]" _
					& " FROM [FreshStockType]" _
					& " WHERE [fldFreshStockTypeID] = @fldFreshStockTypeID"

			Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strCommand, scConnection)

				' Set command timeout
				scCommand.CommandTimeout = 30

				' Add parameters
				scCommand.Parameters.AddWithValue("@fldFreshStockTypeID", lngfldFreshStockTypeID)

				' Create SqlDataAdapter
				Using sdaDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
					' Create DataSet
					GetRecord = New clsDsFreshStockType()
					' Fill DataSet
					sdaDataAdapter.Fill(GetRecord, "FreshStockType")
				End Using
			End Using

		Catch Exp As System.Threading.ThreadAbortException
			' This type of exception has no effect on our program
			' It is thrown when a Response.End() is called
			Throw

		Catch Exp As Exception
			' Add additional text to the Message property of the exception
			Throw New ApplicationException("clsDbFreshStockType.GetRecord: Error retrieving data" _
					& " from table ""FreshStockType"": " _
					& Exp.Message, Exp)

		End Try

	End Function 'GetRecord

	''' <summary>
	''' Exact-match lookup on whatever columns the parameters name; the dataset's table is empty
	''' when nothing matches.
	''' </summary>
	Friend Overloads Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As _
			SqlClient.SqlParameter) As clsDsFreshStockType

		Try

			Dim list As New List(Of String)
			Dim strCommand As String = "SELECT " _
					& "[fldFreshStockTypeID]," _
					& " [fldFreshStockTypeDescription]," _
					& " [fldFreshStockTypeActive]" _
					& " FROM [FreshStockType]"
			Dim p As SqlParameter
			For Each p In aspParams
				' The same name is also the SQL placeholder, so without the '@' the condition
				' would not bind to the parameter. This ApplicationException is caught below and
				' wrapped in a second one.
				If Not p.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
				End If
				' The column is the parameter name with every leading and trailing '@' trimmed, so
				' each name must equal a column of FreshStockType. A name that matches no column
				' fails on the server and comes back wrapped. For example @fldFreshStockTypeActive
				' gives "[fldFreshStockTypeActive] = @fldFreshStockTypeActive".
				list.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "]" & " = " & p.ParameterName)
			Next
			' With no parameters no WHERE clause is added and every row of the table is returned.
			If list.Count > 0 Then
				strCommand &= " WHERE " & Join(list.ToArray, " AND ")
			End If

			' Create SqlCommand
			Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strCommand, scConnection)
				' The value is in seconds and equals SqlCommand's own default.
				scCommand.CommandTimeout = 30 ' Set command timeout
				' AddRange attaches the caller's SqlParameter objects to this command. A
				' SqlParameter can belong to only one collection, so the same instances cannot be
				' passed to another call afterwards.
				scCommand.Parameters.AddRange(aspParams)
				' Create SqlDataAdapter
				Using sdaDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
					GetRecord = New clsDsFreshStockType() ' Create DataSet
					sdaDataAdapter.Fill(GetRecord, "FreshStockType") ' Fill DataSet
				End Using
			End Using

		Catch Exp As System.Threading.ThreadAbortException
			' This type of exception has no effect on our program.	It is thrown when a Response.End() is called
			Throw
		Catch Exp As Exception
			' Add additional text to the Message property of the exception
			Throw New ApplicationException _
			 ("clsDbFreshStockType.GetRecord: Error retrieving data from table ""FreshStockType"": " & Exp.Message, Exp)
		End Try

	End Function 'GetRecord

	''' <summary>
	''' As GetRecord, except string-valued parameters match with LIKE.
	''' </summary>
	Friend Overloads Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As _
			SqlClient.SqlParameter) As clsDsFreshStockType

		Try

			Dim list As New List(Of String)
			Dim strCommand As String = "SELECT " _
					& "[fldFreshStockTypeID]," _
					& " [fldFreshStockTypeDescription]," _
					& " [fldFreshStockTypeActive]" _
					& " FROM [FreshStockType]"
			Dim p As SqlParameter
			For Each p In aspParams
				If Not p.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
				End If
				' String values compare with LIKE, so the caller puts any % or _ wildcards in the
				' value itself; "Sand%" matches every description starting with Sand. Other
				' values, DBNull included, compare with =, and under SQL Server's default
				' ANSI_NULLS setting a DBNull value matches no row.
				If TypeOf p.Value Is String Then
					list.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "]" & " LIKE " & p.ParameterName)
				Else
					list.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "]" & " = " & p.ParameterName)
				End If
			Next
			If list.Count > 0 Then
				' Conditions are joined with AND, so a row must satisfy all of them. Two
				' parameters give "WHERE [fldFreshStockTypeActive] = @fldFreshStockTypeActive AND
				' [fldFreshStockTypeDescription] LIKE @fldFreshStockTypeDescription".
				strCommand &= " WHERE " & Join(list.ToArray, " AND ")
			End If

			' Create SqlCommand
			Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strCommand, scConnection)
				scCommand.CommandTimeout = 30 ' Set command timeout
				scCommand.Parameters.AddRange(aspParams)
				' Create SqlDataAdapter
				Using sdaDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
					GetRecordLike = New clsDsFreshStockType() ' Create DataSet
					sdaDataAdapter.Fill(GetRecordLike, "FreshStockType") ' Fill DataSet
				End Using
			End Using

		Catch Exp As System.Threading.ThreadAbortException
			' This type of exception has no effect on our program.	It is thrown when a Response.End() is called
			Throw
		Catch Exp As Exception
			' Add additional text to the Message property of the exception
			Throw New ApplicationException _
			 ("clsDbFreshStockType.GetRecord: Error retrieving data from table ""FreshStockType"": " & Exp.Message, Exp)
		End Try

	End Function 'GetRecordLike

	''' <summary>
	''' Has no filter, so the result is Nothing on an empty table and otherwise whichever row the
	''' server returns first.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDrFreshStockType

		Dim drReturn As clsDrFreshStockType = Nothing

		Try

			' Create SqlCommand
			Const strCommand As String = "SELECT " _
					& "[fldFreshStockTypeID]," _
					& " [fldFreshStockTypeDescription]," _
					& " [fldFreshStockTypeActive]" _
					& " FROM [FreshStockType]"

			' On a connection with an open local transaction, SqlClient refuses to run a command
			' that does not carry that transaction. stTransaction may be Nothing when none is
			' open; when given, it must belong to scConnection.
			Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strCommand, scConnection, stTransaction)

				' Set command timeout
				scCommand.CommandTimeout = 30

				' Create SqlDataAdapter
				Using sdaDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)

					' Fill DataTable
					Using dtDataTable As New clsDtFreshStockType
						sdaDataAdapter.Fill(dtDataTable)

						If dtDataTable.Rows.Count > 0 Then
							' The returned row keeps its link to dtDataTable; disposing the table
							' at End Using does not remove its rows, so the row stays readable.
							drReturn = CType(dtDataTable.Rows(0), clsDrFreshStockType)
						End If
					End Using
				End Using
			End Using

		Catch Exp As System.Threading.ThreadAbortException
			' This type of exception has no effect on our program
			' It is thrown when a Response.End() is called
			Throw

		Catch Exp As Exception
			' Add additional text to the Message property of the exception
			Throw New ApplicationException("clsDbFreshStockType.GetDataRow: Error retrieving data" _
					& " from table ""FreshStockType"": " _
					& Exp.Message, Exp)

		End Try

		Return drReturn

	End Function 'GetDataRow	

	''' <summary>
	''' Returns the first row matching all parameters, or Nothing when none does. With no ORDER BY
	''' the server may return matches in any order, so when several match, which one comes back is
	''' not fixed.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As _
			SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrFreshStockType

		' Grab one row
		' Return null if not found

		Dim drReturn As clsDrFreshStockType = Nothing

		Try

			Dim list As New List(Of String)
			Dim strCommand As String = "SELECT " _
					& "[fldFreshStockTypeID]," _
					& " [fldFreshStockTypeDescription]," _
					& " [fldFreshStockTypeActive]" _
					& " FROM [FreshStockType]"
			Dim p As SqlParameter
			For Each p In aspParams
				If Not p.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
				End If
				list.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "]" & " = " & p.ParameterName)
			Next

			If list.Count > 0 Then
				strCommand &= " WHERE " & Join(list.ToArray, " AND ")
			End If

			' Create SqlCommand
			Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strCommand, scConnection, stTransaction)
				scCommand.CommandTimeout = 30 ' Set command timeout
				scCommand.Parameters.AddRange(aspParams)
				' Create SqlDataAdapter
				Using sdaDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
					Using dtDataTable As New clsDtFreshStockType ' Fill DataTable
						sdaDataAdapter.Fill(dtDataTable)
						If dtDataTable.Rows.Count > 0 Then
							drReturn = CType(dtDataTable.Rows(0), clsDrFreshStockType)
						End If
					End Using
				End Using
			End Using
		Catch Exp As System.Threading.ThreadAbortException
			' This type of exception has no effect on our program.
			' It is thrown when a Response.End() is called
			Throw
		Catch Exp As Exception
			' Add additional text to the Message property of the exception
			Throw New ApplicationException _
			 ("clsDbFreshStockType.GetDataRow: Error retrieving data from table ""FreshStockType"": " & Exp.Message, Exp)
		End Try

		Return drReturn

	End Function 'GetDataRow

	''' <summary>
	''' As the parameter overload of GetDataRow, except string values match with LIKE, so a pattern
	''' can match several rows and only the first is returned.
	''' </summary>
	Friend Overloads Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As _
			SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrFreshStockType

		' Grab one row
		' Return null if not found

		Dim drReturn As clsDrFreshStockType = Nothing

		Try

			Dim list As New List(Of String)
			Dim strCommand As String = "SELECT " _
					& "[fldFreshStockTypeID]," _
					& " [fldFreshStockTypeDescription]," _
					& " [fldFreshStockTypeActive]" _
					& " FROM [FreshStockType]"
			Dim p As SqlParameter
			For Each p In aspParams
				If Not p.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
				End If
				If TypeOf p.Value Is String Then
					list.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "]" & " LIKE " & p.ParameterName)
				Else
					list.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "]" & " = " & p.ParameterName)
				End If
			Next

			If list.Count > 0 Then
				strCommand &= " WHERE " & Join(list.ToArray, " AND ")
			End If

			' Create SqlCommand
			Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strCommand, scConnection, stTransaction)
				scCommand.CommandTimeout = 30 ' Set command timeout
				scCommand.Parameters.AddRange(aspParams)
				' Create SqlDataAdapter
				Using sdaDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
					Using dtDataTable As New clsDtFreshStockType ' Fill DataTable
						sdaDataAdapter.Fill(dtDataTable)
						If dtDataTable.Rows.Count > 0 Then
							drReturn = CType(dtDataTable.Rows(0), clsDrFreshStockType)
						End If
					End Using
				End Using
			End Using
		Catch Exp As System.Threading.ThreadAbortException
			' This type of exception has no effect on our program.
			' It is thrown when a Response.End() is called
			Throw
		Catch Exp As Exception
			' Add additional text to the Message property of the exception
			Throw New ApplicationException _
			 ("clsDbFreshStockType.GetDataRow: Error retrieving data from table ""FreshStockType"": " & Exp.Message, Exp)
		End Try

		Return drReturn

	End Function 'GetDataRowLike

	''' <summary>
	''' Returns the row with the given ID, or Nothing when there is none.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlClient.SqlTransaction, _
			ByVal lngfldFreshStockTypeID As Long _
			) As clsDrFreshStockType

		Dim drReturn As clsDrFreshStockType = Nothing

		Try

			' Create SqlCommand
			Const strCommand As String = "SELECT " _
					& "[fldFreshStockTypeID]," _
					& " [fldFreshStockTypeDescription]," _
					& " [fldFreshStockTypeActive]" _
					& " FROM [FreshStockType]" _
					& " WHERE [fldFreshStockTypeID] = @fldFreshStockTypeID"

			Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strCommand, scConnection, stTransaction)

				' Set command timeout
				scCommand.CommandTimeout = 30

				' Add parameters
				scCommand.Parameters.AddWithValue("@fldFreshStockTypeID", lngfldFreshStockTypeID)

				' Create SqlDataAdapter
				Using sdaDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)

					' Fill DataTable
					Using dtDataTable As New clsDtFreshStockType
						sdaDataAdapter.Fill(dtDataTable)

						If dtDataTable.Rows.Count > 0 Then
							drReturn = CType(dtDataTable.Rows(0), clsDrFreshStockType)
						End If
					End Using
				End Using
			End Using

		Catch Exp As System.Threading.ThreadAbortException
			' This type of exception has no effect on our program
			' It is thrown when a Response.End() is called
			Throw

		Catch Exp As Exception
			' Add additional text to the Message property of the exception
			Throw New ApplicationException("clsDbFreshStockType.GetDataRow: Error retrieving data" _
					& " from table ""FreshStockType"": " _
					& Exp.Message, Exp)

		End Try

		Return drReturn

	End Function 'GetDataRow	

	''' <summary>
	''' Returns every row, unsorted, in a new table.
	''' </summary>
	Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As _
			SqlClient.SqlTransaction) As clsDtFreshStockType

		Try

			' Create SqlCommand
			Const strCommand As String = "SELECT " _
					& "[fldFreshStockTypeID]," _
					& " [fldFreshStockTypeDescription]," _
					& " [fldFreshStockTypeActive]" _
					& " FROM [FreshStockType]"

			Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strCommand, scConnection, stTransaction)

				' Set command timeout
				scCommand.CommandTimeout = 30

				' Create SqlDataAdapter
				Using sdaDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
					' Create DataTable
					GetDataTable = New clsDtFreshStockType()
					' Fill DataTable
					sdaDataAdapter.Fill(GetDataTable)
				End Using
			End Using

		Catch Exp As System.Threading.ThreadAbortException
			' This type of exception has no effect on our program
			' It is thrown when a Response.End() is called
			Throw

		Catch Exp As Exception
			' Add additional text to the Message property of the exception
			Throw New ApplicationException("clsDbFreshStockType.GetDataTable: Error retrieving data" _
					& " from table ""FreshStockType"": " _
					& Exp.Message, Exp)

		End Try

	End Function 'GetDataTable

	''' <summary>
	''' Returns every row, sorted by the validated strOrderBy.
	''' </summary>
	Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As _
			SqlClient.SqlTransaction) As clsDtFreshStockType

		Try

			' Create SqlCommand
			Dim strCommand As String = "SELECT " _
					& "[fldFreshStockTypeID]," _
					& " [fldFreshStockTypeDescription]," _
					& " [fldFreshStockTypeActive]" _
					& " FROM [FreshStockType]" _
					& " ORDER BY " & CheckOrderBy(strOrderBy)

			Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strCommand, scConnection, stTransaction)

				' Set command timeout
				scCommand.CommandTimeout = 30

				' Create SqlDataAdapter
				Using sdaDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
					' Create DataTable
					GetDataTableSort = New clsDtFreshStockType()
					' Fill DataTable
					sdaDataAdapter.Fill(GetDataTableSort)
				End Using
			End Using

		Catch Exp As System.Threading.ThreadAbortException
			' This type of exception has no effect on our program
			' It is thrown when a Response.End() is called
			Throw

		Catch Exp As Exception
			' Add additional text to the Message property of the exception
			Throw New ApplicationException("clsDbFreshStockType.GetDataTable: Error retrieving data" _
					& " from table ""FreshStockType"": " _
					& Exp.Message, Exp)

		End Try

	End Function 'GetDataTableSort

	''' <summary>
	''' Rows matching all parameters exactly; with no parameters, the whole table.
	''' </summary>
	Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As _
			SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtFreshStockType

		' Grab a set of rows

		Try
			Dim list As New List(Of String)
			Dim strCommand As String = "SELECT " _
					& "[fldFreshStockTypeID]," _
					& " [fldFreshStockTypeDescription]," _
					& " [fldFreshStockTypeActive]" _
					& " FROM [FreshStockType]"
			Dim p As SqlParameter
			For Each p In aspParams
				If Not p.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
				End If
				list.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "]" & " = " & p.ParameterName)
			Next
			If list.Count > 0 Then
				strCommand &= " WHERE " & Join(list.ToArray, " AND ")
			End If

			' Create SqlCommand
			Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strCommand, scConnection, stTransaction)
				scCommand.CommandTimeout = 30 ' Set command timeout
				scCommand.Parameters.AddRange(aspParams)
				' Create SqlDataAdapter
				Using sdaDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
					GetDataTable = New clsDtFreshStockType ' Create DataTable
					sdaDataAdapter.Fill(GetDataTable) ' Fill DataTable
				End Using
			End Using
		Catch Exp As System.Threading.ThreadAbortException
			' This type of exception has no effect on our program.
			' It is thrown when a Response.End() is called
			Throw
		Catch Exp As Exception
			' Add additional text to the Message property of the exception
			Throw New ApplicationException _
			 ("clsDbFreshStockType.GetDataTable: Error retrieving data from table ""FreshStockType"": " & Exp.Message, Exp)
		End Try

	End Function 'GetDataTable

	''' <summary>
	''' As GetDataTable with parameters, then sorted by strOrderBy.
	''' </summary>
	Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As _
			SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtFreshStockType

		' Grab a set of rows

		Try
			Dim list As New List(Of String)
			Dim strCommand As String = "SELECT " _
					& "[fldFreshStockTypeID]," _
					& " [fldFreshStockTypeDescription]," _
					& " [fldFreshStockTypeActive]" _
					& " FROM [FreshStockType]"
			Dim p As SqlParameter
			For Each p In aspParams
				If Not p.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
				End If
				list.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "]" & " = " & p.ParameterName)
			Next
			If list.Count > 0 Then
				strCommand &= " WHERE " & Join(list.ToArray, " AND ")
			End If
			' ORDER BY is appended only after the optional WHERE clause, the order SQL requires.
			strCommand &= " ORDER BY " & CheckOrderBy(strOrderBy)

			' Create SqlCommand
			Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strCommand, scConnection, stTransaction)
				scCommand.CommandTimeout = 30 ' Set command timeout
				scCommand.Parameters.AddRange(aspParams)
				' Create SqlDataAdapter
				Using sdaDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
					GetDataTableSort = New clsDtFreshStockType ' Create DataTable
					sdaDataAdapter.Fill(GetDataTableSort) ' Fill DataTable
				End Using
			End Using
		Catch Exp As System.Threading.ThreadAbortException
			' This type of exception has no effect on our program.
			' It is thrown when a Response.End() is called
			Throw
		Catch Exp As Exception
			' Add additional text to the Message property of the exception
			Throw New ApplicationException _
			 ("clsDbFreshStockType.GetDataTable: Error retrieving data from table ""FreshStockType"": " & Exp.Message, Exp)
		End Try

	End Function 'GetDataTableSort

	''' <summary>
	''' As GetDataTable with parameters, except string values match with LIKE.
	''' </summary>
	Friend Overloads Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As _
			SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtFreshStockType

		' Grab a set of rows

		Try
			Dim list As New List(Of String)
			Dim strCommand As String = "SELECT " _
					& "[fldFreshStockTypeID]," _
					& " [fldFreshStockTypeDescription]," _
					& " [fldFreshStockTypeActive]" _
					& " FROM [FreshStockType]"
			Dim p As SqlParameter
			For Each p In aspParams
				If Not p.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
				End If
				If TypeOf p.Value Is String Then
					list.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "]" & " LIKE " & p.ParameterName)
				Else
					list.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "]" & " = " & p.ParameterName)
				End If
			Next
			If list.Count > 0 Then
				strCommand &= " WHERE " & Join(list.ToArray, " AND ")
			End If

			' Create SqlCommand
			Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strCommand, scConnection, stTransaction)
				scCommand.CommandTimeout = 30 ' Set command timeout
				scCommand.Parameters.AddRange(aspParams)
				' Create SqlDataAdapter
				Using sdaDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
					GetDataTableLike = New clsDtFreshStockType ' Create DataTable
					sdaDataAdapter.Fill(GetDataTableLike) ' Fill DataTable
				End Using
			End Using
		Catch Exp As System.Threading.ThreadAbortException
			' This type of exception has no effect on our program.
			' It is thrown when a Response.End() is called
			Throw
		Catch Exp As Exception
			' Add additional text to the Message property of the exception
			Throw New ApplicationException _
			 ("clsDbFreshStockType.GetDataTable: Error retrieving data from table ""FreshStockType"": " & Exp.Message, Exp)
		End Try

	End Function 'GetDataTableLike

	''' <summary>
	''' As GetDataTableLike, then sorted by strOrderBy.
	''' </summary>
	Friend Overloads Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As _
			SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtFreshStockType

		' Grab a set of rows

		Try
			Dim list As New List(Of String)
			Dim strCommand As String = "SELECT " _
					& "[fldFreshStockTypeID]," _
					& " [fldFreshStockTypeDescription]," _
					& " [fldFreshStockTypeActive]" _
					& " FROM [FreshStockType]"
			Dim p As SqlParameter
			For Each p In aspParams
				If Not p.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
				End If
				If TypeOf p.Value Is String Then
					list.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "]" & " LIKE " & p.ParameterName)
				Else
					list.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "]" & " = " & p.ParameterName)
				End If
			Next
			If list.Count > 0 Then
				strCommand &= " WHERE " & Join(list.ToArray, " AND ")
			End If
			strCommand &= " ORDER BY " & CheckOrderBy(strOrderBy)

			' Create SqlCommand
			Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strCommand, scConnection, stTransaction)
				scCommand.CommandTimeout = 30 ' Set command timeout
				scCommand.Parameters.AddRange(aspParams)
				' Create SqlDataAdapter
				Using sdaDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
					GetDataTableLikeSort = New clsDtFreshStockType ' Create DataTable
					sdaDataAdapter.Fill(GetDataTableLikeSort) ' Fill DataTable
				End Using
			End Using
		Catch Exp As System.Threading.ThreadAbortException
			' This type of exception has no effect on our program.
			' It is thrown when a Response.End() is called
			Throw
		Catch Exp As Exception
			' Add additional text to the Message property of the exception
			Throw New ApplicationException _
			 ("clsDbFreshStockType.GetDataTable: Error retrieving data from table ""FreshStockType"": " & Exp.Message, Exp)
		End Try

	End Function 'GetDataTableLikeSort

	''' <summary>
	''' Rows with the given ID, returned as a table rather than a single row.
	''' </summary>
	Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As _
			SqlClient.SqlTransaction, _
			ByVal lngfldFreshStockTypeID As Long _
			) As clsDtFreshStockType

		Try

			' Create SqlCommand
			Const strCommand As String = "SELECT " _
					& "[fldFreshStockTypeID]," _
					& " [fldFreshStockTypeDescription]," _
					& " [fldFreshStockTypeActive]" _
					& " FROM [FreshStockType]" _
					& " WHERE [fldFreshStockTypeID] = @fldFreshStockTypeID"

			Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strCommand, scConnection, stTransaction)

				' Set command timeout
				scCommand.CommandTimeout = 30

				' Add parameters
				scCommand.Parameters.AddWithValue("@fldFreshStockTypeID", lngfldFreshStockTypeID)

				' Create SqlDataAdapter
				Using sdaDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
					' Create DataTable
					GetDataTable = New clsDtFreshStockType()
					' Fill DataTable
					sdaDataAdapter.Fill(GetDataTable)
				End Using
			End Using

		Catch Exp As System.Threading.ThreadAbortException
			' This type of exception has no effect on our program
			' It is thrown when a Response.End() is called
			Throw

		Catch Exp As Exception
			' Add additional text to the Message property of the exception
			Throw New ApplicationException("clsDbFreshStockType.GetDataTable: Error retrieving data" _
					& " from table ""FreshStockType"": " _
					& Exp.Message, Exp)

		End Try

	End Function 'GetDataTable

	''' <summary>
	''' Checks a caller's ORDER BY list before it is joined into the SQL text, because a sort clause
	''' cannot be sent as a parameter. Each comma-separated term must name one of the three
	''' FreshStockType columns. It may carry the table name in front and ASC or DESC after, all
	''' compared without regard to case. Any other term raises ArgumentException, which the calling
	''' query wraps in an ApplicationException.
	''' </summary>
	Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String

		' Each sort term must name a column of this table, optionally followed by ASC or DESC
		Dim astrColumns() As String = {"fldFreshStockTypeID", "fldFreshStockTypeDescription", "fldFreshStockTypeActive"}
		' A Nothing strOrderBy fails here with NullReferenceException, which the caller's catch
		' also wraps.
		For Each strTerm As String In strOrderBy.Split(","c)
			' Splitting on spaces and tabs with empty entries removed lets "fldFreshStockTypeID
			' DESC" count as two parts. A blank term, as from "" or a trailing comma, gives zero
			' parts and is rejected.
			Dim astrParts() As String = strTerm.Trim().Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
			' More than two parts, or a second part other than ASC or DESC, fails here before the
			' column name is looked at.
			Dim blnValid As Boolean = astrParts.Length = 1 OrElse (astrParts.Length = 2 AndAlso _
					(String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse _
					 String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase)))
			If blnValid Then
				Dim strColumn As String = astrParts(0)
				' The table prefix is removed before the brackets, so
				' "[FreshStockType].[fldFreshStockTypeActive]" ends as "fldFreshStockTypeActive".
				' Swapping the two steps would leave "FreshStockType].[fldFreshStockTypeActive"
				' and reject it.
				If strColumn.StartsWith("[FreshStockType].", StringComparison.OrdinalIgnoreCase) Then
					strColumn = strColumn.Substring("[FreshStockType].".Length)
				ElseIf strColumn.StartsWith("FreshStockType.", StringComparison.OrdinalIgnoreCase) Then
					strColumn = strColumn.Substring("FreshStockType.".Length)
				End If
				' Requiring more than two characters keeps "[]" from being cut to an empty name;
				' it then fails the column lookup like any unknown name.
				If strColumn.Length > 2 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then
					strColumn = strColumn.Substring(1, strColumn.Length - 2)
				End If
				blnValid = Array.Exists(astrColumns, Function(s As String) String.Equals(s, strColumn, StringComparison.OrdinalIgnoreCase))
			End If
			If Not blnValid Then
				Throw New ArgumentException("Invalid sort expression: " & strOrderBy, "strOrderBy")
			End If
		Next
		' The input comes back unchanged rather than rebuilt, so the server receives exactly the
		' text that passed the checks. For example "FreshStockType.[fldFreshStockTypeDescription]
		' desc, fldFreshStockTypeID" is returned as given.
		Return strOrderBy

	End Function 'CheckOrderBy

End Class 'clsDbFreshStockType
