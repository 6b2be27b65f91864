' Reads rows of the LotSchedule table from the SQL Server database named by
' Connection.PcsConnectionString into the typed classes clsDrLotSchedule, clsDtLotSchedule and
' clsDsLotSchedule. Every method takes the same path: build a SELECT of the sixteen listed
' columns, optionally add a WHERE clause from an ID or from caller-supplied SqlParameter objects,
' optionally add an ORDER BY taken from CheckOrderBy, then open a fresh connection, fill through a
' SqlDataAdapter and close. These methods keep no state of their own between calls, so they can be
' called in any order. Failures other than a thread abort are rethrown as ApplicationException
' with a label and the original exception as InnerException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbLotSchedule

	''' <summary>
	''' Returns the first LotSchedule row that matches every supplied parameter, or Nothing when
	''' none does. String values are matched with LIKE, so callers can pass wildcard patterns. Each
	''' parameter name without its '@' is used as the column name, so it must be exactly one of the
	''' selected columns.
	''' </summary>
	Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDrLotSchedule

		Dim drReturn As clsDrLotSchedule = Nothing

		Try

			Dim strSQL As String
			Dim Param As System.Data.SqlClient.SqlParameter
			' Holds one condition per parameter; they are later joined with AND, so a row must
			' satisfy all of them.
			Dim lstParams As New System.Collections.Generic.List(Of String)

			' The same sixteen-column list appears in every method here, and the adapter fills the
			' typed table by column name, so adding or renaming a column means changing each copy.
			strSQL = "SELECT [fldLotScheduleID], [fldLotScheduleDeliveryDate], [fldLotScheduleKillDate], [fldLotScheduleBoneDate], [fldLotScheduleClosed], [fldProducerID], [fldAgentID], [fldProcessorID], [fldLotScheduleNote], [fldLotScheduleCount], [fldLotScheduleMalePrice], [fldLotScheduleFemalePrice], [fldLotScheduleBone], [fldLotScheduleOver], [fldSpecieCode], [fldGradeFedCode]" & _
			" FROM [LotSchedule]"

			For Each Param In aspParams
				' This check runs inside the Try, so a bad name reaches the caller wrapped by the
				' generic Catch below, with this message appended after the label.
				If Not Param.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
				' String values become LIKE conditions and everything else, including numbers and
				' DBNull, becomes '='. Example: @fldLotScheduleNote = "late%" and @fldProducerID =
				' 7L give WHERE [fldLotScheduleNote] LIKE @fldLotScheduleNote AND [fldProducerID]
				' = @fldProducerID. Any % or _ wildcards must be inside the value itself.
				If TypeOf Param.Value Is String Then
					lstParams.Add("[" & Param.ParameterName.Trim("@"c) & "] LIKE " & Param.ParameterName)
				Else
					lstParams.Add("[" & Param.ParameterName.Trim("@"c) & "] = " & Param.ParameterName)
				End If
			Next

			' With no parameters no WHERE is added, so the query covers the whole table and the
			' row returned is whichever one the server sends first.
			If lstParams.Count > 0 Then
				strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")
			End If

			Using conn As New System.Data.SqlClient.SqlConnection(Connection.PcsConnectionString)
				conn.Open()
				Using cmd As New System.Data.SqlClient.SqlCommand(strSQL, conn)
					' Limits the query to 30 seconds; a timeout raised by SqlClient reaches the
					' caller wrapped by the Catch below.
					cmd.CommandTimeout = 30
					' The caller's own parameter objects are attached to this command. ADO.NET
					' lets a SqlParameter belong to only one command's collection, so callers
					' should build new ones for each call rather than reuse them with another
					' command.
					cmd.Parameters.AddRange(aspParams)
					Using da As New System.Data.SqlClient.SqlDataAdapter(cmd)
						Using dt As New clsDtLotSchedule
							' Fill uses the connection that is already open and leaves it open for
							' the explicit Close below.
							da.Fill(dt)
							' There is no ORDER BY, so when several rows match, the server decides
							' which one comes first. The cast relies on clsDtLotSchedule producing
							' clsDrLotSchedule rows.
							If dt.Rows.Count > 0 Then drReturn = DirectCast(dt.Rows(0), clsDrLotSchedule)
						End Using
					End Using
				End Using
				conn.Close()
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			' A thread abort is rethrown unchanged so it keeps its own type instead of being
			' wrapped by the next Catch.
			Throw
		Catch ex As System.Exception
			' Any other failure, whether connection, SQL or parameter-name, is wrapped with the
			' original message appended and the original kept as InnerException.
			Throw New System.ApplicationException("clsDbLotSchedule.GetDataRow: Error retrieving data from table ""LotSchedule"": " & ex.Message, ex)
		End Try

		' Nothing here means no row matched; a failure never reaches this line because both Catch
		' blocks throw.
		Return drReturn

	End Function

	''' <summary>
	''' Looks up a row by its fldLotScheduleID value and returns it, or Nothing when no row has that
	''' value; if several rows matched, only the first would be returned.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal lngfldLotScheduleID As System.Int64) As clsDrLotSchedule

		Dim drReturn As clsDrLotSchedule = Nothing

		Try

			Dim strSQL As String

			strSQL = "SELECT [fldLotScheduleID], [fldLotScheduleDeliveryDate], [fldLotScheduleKillDate], [fldLotScheduleBoneDate], [fldLotScheduleClosed], [fldProducerID], [fldAgentID], [fldProcessorID], [fldLotScheduleNote], [fldLotScheduleCount], [fldLotScheduleMalePrice], [fldLotScheduleFemalePrice], [fldLotScheduleBone], [fldLotScheduleOver], [fldSpecieCode], [fldGradeFedCode]" & _
			" FROM [LotSchedule]" & _
			" WHERE [fldLotScheduleID] = @fldLotScheduleID"

			Using conn As New System.Data.SqlClient.SqlConnection(Connection.PcsConnectionString)
				conn.Open()
				Using cmd As New System.Data.SqlClient.SqlCommand(strSQL, conn)
					cmd.CommandTimeout = 30
					' AddWithValue infers the SQL type from the Int64 argument, so the value is
					' sent as bigint.
					cmd.Parameters.AddWithValue("@fldLotScheduleID", lngfldLotScheduleID)
					Using da As New System.Data.SqlClient.SqlDataAdapter(cmd)
						Using dt As New clsDtLotSchedule
							da.Fill(dt)
							If dt.Rows.Count > 0 Then drReturn = DirectCast(dt.Rows(0), clsDrLotSchedule)
						End Using
					End Using
				End Using
				conn.Close()
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As System.Exception
			Throw New System.ApplicationException("clsDbLotSchedule.GetDataRow: Error retrieving data from table ""LotSchedule"": " & ex.Message, ex)
		End Try

		Return drReturn

	End Function

	''' <summary>
	''' Returns every row of LotSchedule, unfiltered and in server order; with no rows it returns an
	''' empty clsDtLotSchedule, not Nothing.
	''' </summary>
	Friend Shared Function GetDataTable() As clsDtLotSchedule

		Dim dtReturn As clsDtLotSchedule

		Try

			Dim strSQL As String

			strSQL = "SELECT [fldLotScheduleID], [fldLotScheduleDeliveryDate], [fldLotScheduleKillDate], [fldLotScheduleBoneDate], [fldLotScheduleClosed], [fldProducerID], [fldAgentID], [fldProcessorID], [fldLotScheduleNote], [fldLotScheduleCount], [fldLotScheduleMalePrice], [fldLotScheduleFemalePrice], [fldLotScheduleBone], [fldLotScheduleOver], [fldSpecieCode], [fldGradeFedCode]" & _
			" FROM [LotSchedule]"

			Using conn As New System.Data.SqlClient.SqlConnection(Connection.PcsConnectionString)
				conn.Open()
				Using cmd As New System.Data.SqlClient.SqlCommand(strSQL, conn)
					cmd.CommandTimeout = 30
					Using da As New System.Data.SqlClient.SqlDataAdapter(cmd)
						' The table is created inside the Try and returned only when Fill
						' succeeds, so the caller never receives a partly built table.
						dtReturn = New clsDtLotSchedule
						da.Fill(dtReturn)
					End Using
				End Using
				conn.Close()
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As System.Exception
			Throw New System.ApplicationException("clsDbLotSchedule.GetDataTable: Error retrieving data from table ""LotSchedule"": " & ex.Message, ex)
		End Try

		Return dtReturn

	End Function

	''' <summary>
	''' Returns all rows, sorted by the strOrderBy text after it passes through CheckOrderBy.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtLotSchedule

		Dim dtReturn As clsDtLotSchedule

		Try

			Dim strSQL As String

			' The ORDER BY text is concatenated into the SQL rather than passed as a parameter,
			' because SQL Server parameters carry values and cannot name columns or sort
			' directions; whatever CheckOrderBy returns is run as written.
			strSQL = "SELECT [fldLotScheduleID], [fldLotScheduleDeliveryDate], [fldLotScheduleKillDate], [fldLotScheduleBoneDate], [fldLotScheduleClosed], [fldProducerID], [fldAgentID], [fldProcessorID], [fldLotScheduleNote], [fldLotScheduleCount], [fldLotScheduleMalePrice], [fldLotScheduleFemalePrice], [fldLotScheduleBone], [fldLotScheduleOver], [fldSpecieCode], [fldGradeFedCode]" & _
			" FROM [LotSchedule] ORDER BY " & CheckOrderBy(strOrderBy)

			Using conn As New System.Data.SqlClient.SqlConnection(Connection.PcsConnectionString)
				conn.Open()
				Using cmd As New System.Data.SqlClient.SqlCommand(strSQL, conn)
					cmd.CommandTimeout = 30
					Using da As New System.Data.SqlClient.SqlDataAdapter(cmd)
						dtReturn = New clsDtLotSchedule
						da.Fill(dtReturn)
					End Using
				End Using
				conn.Close()
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As System.Exception
			Throw New System.ApplicationException("clsDbLotSchedule.GetDataTable: Error retrieving data from table ""LotSchedule"": " & ex.Message, ex)
		End Try

		Return dtReturn

	End Function

	''' <summary>
	''' Returns all rows that match every supplied parameter, using '=' for all of them, strings
	''' included, so a '%' in a string value is matched as a plain character rather than as a
	''' wildcard.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDtLotSchedule

		Dim dtReturn As clsDtLotSchedule

		Try

			Dim strSQL As String
			Dim Param As System.Data.SqlClient.SqlParameter
			Dim lstParams As New System.Collections.Generic.List(Of String)

			strSQL = "SELECT [fldLotScheduleID], [fldLotScheduleDeliveryDate], [fldLotScheduleKillDate], [fldLotScheduleBoneDate], [fldLotScheduleClosed], [fldProducerID], [fldAgentID], [fldProcessorID], [fldLotScheduleNote], [fldLotScheduleCount], [fldLotScheduleMalePrice], [fldLotScheduleFemalePrice], [fldLotScheduleBone], [fldLotScheduleOver], [fldSpecieCode], [fldGradeFedCode]" & _
			" FROM [LotSchedule]"

			For Each Param In aspParams
				If Not Param.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
				' Example: @fldAgentID = 3L and @fldLotScheduleClosed = True give WHERE
				' [fldAgentID] = @fldAgentID AND [fldLotScheduleClosed] = @fldLotScheduleClosed;
				' Trim strips '@' from both ends of the name.
				lstParams.Add("[" & Param.ParameterName.Trim("@"c) & "] = " & Param.ParameterName)
			Next

			' An explicitly empty array adds no WHERE, and every row is returned.
			If lstParams.Count > 0 Then
				strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")
			End If

			Using conn As New System.Data.SqlClient.SqlConnection(Connection.PcsConnectionString)
				conn.Open()
				Using cmd As New System.Data.SqlClient.SqlCommand(strSQL, conn)
					cmd.CommandTimeout = 30
					cmd.Parameters.AddRange(aspParams)
					Using da As New System.Data.SqlClient.SqlDataAdapter(cmd)
						dtReturn = New clsDtLotSchedule
						da.Fill(dtReturn)
					End Using
				End Using
				conn.Close()
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As System.Exception
			Throw New System.ApplicationException("clsDbLotSchedule.GetDataTable: Error retrieving data from table ""LotSchedule"": " & ex.Message, ex)
		End Try

		Return dtReturn

	End Function

	''' <summary>
	''' Combines the equality filter of the ParamArray GetDataTable with the ordering of
	''' GetDataTableSort.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDtLotSchedule

		Dim dtReturn As clsDtLotSchedule

		Try

			Dim strSQL As String
			Dim Param As System.Data.SqlClient.SqlParameter
			Dim lstParams As New System.Collections.Generic.List(Of String)

			strSQL = "SELECT [fldLotScheduleID], [fldLotScheduleDeliveryDate], [fldLotScheduleKillDate], [fldLotScheduleBoneDate], [fldLotScheduleClosed], [fldProducerID], [fldAgentID], [fldProcessorID], [fldLotScheduleNote], [fldLotScheduleCount], [fldLotScheduleMalePrice], [fldLotScheduleFemalePrice], [fldLotScheduleBone], [fldLotScheduleOver], [fldSpecieCode], [fldGradeFedCode]" & _
			" FROM [LotSchedule]"

			For Each Param In aspParams
				If Not Param.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
				lstParams.Add("[" & Param.ParameterName.Trim("@"c) & "] = " & Param.ParameterName)
			Next

			If lstParams.Count > 0 Then
				strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")
			End If

			' ORDER BY is appended only after the WHERE clause is complete, because SQL requires
			' it to follow WHERE; moving it above the filter loop would produce invalid SQL
			' whenever parameters are given.
			strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

			Using conn As New System.Data.SqlClient.SqlConnection(Connection.PcsConnectionString)
				conn.Open()
				Using cmd As New System.Data.SqlClient.SqlCommand(strSQL, conn)
					cmd.CommandTimeout = 30
					cmd.Parameters.AddRange(aspParams)
					Using da As New System.Data.SqlClient.SqlDataAdapter(cmd)
						dtReturn = New clsDtLotSchedule
						da.Fill(dtReturn)
					End Using
				End Using
				conn.Close()
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As System.Exception
			Throw New System.ApplicationException("clsDbLotSchedule.GetDataTable: Error retrieving data from table ""LotSchedule"": " & ex.Message, ex)
		End Try

		Return dtReturn

	End Function

	''' <summary>
	''' Returns every row that matches all supplied parameters, applying LIKE to string values and
	''' '=' to others, the same rule as GetDataRowLike but keeping all matches.
	''' </summary>
	Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDtLotSchedule

		Dim dtReturn As clsDtLotSchedule

		Try

			Dim strSQL As String
			Dim Param As System.Data.SqlClient.SqlParameter
			Dim lstParams As New System.Collections.Generic.List(Of String)

			strSQL = "SELECT [fldLotScheduleID], [fldLotScheduleDeliveryDate], [fldLotScheduleKillDate], [fldLotScheduleBoneDate], [fldLotScheduleClosed], [fldProducerID], [fldAgentID], [fldProcessorID], [fldLotScheduleNote], [fldLotScheduleCount], [fldLotScheduleMalePrice], [fldLotScheduleFemalePrice], [fldLotScheduleBone], [fldLotScheduleOver], [fldSpecieCode], [fldGradeFedCode]" & _
			" FROM [LotSchedule]"

			For Each Param In aspParams
				If Not Param.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
				' A String value such as "A%" on @fldSpecieCode yields [fldSpecieCode] LIKE
				' @fldSpecieCode and matches codes that begin with A; a numeric value yields '='.
				If TypeOf Param.Value Is String Then
					lstParams.Add("[" & Param.ParameterName.Trim("@"c) & "] LIKE " & Param.ParameterName)
				Else
					lstParams.Add("[" & Param.ParameterName.Trim("@"c) & "] = " & Param.ParameterName)
				End If
			Next

			If lstParams.Count > 0 Then
				strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")
			End If

			Using conn As New System.Data.SqlClient.SqlConnection(Connection.PcsConnectionString)
				conn.Open()
				Using cmd As New System.Data.SqlClient.SqlCommand(strSQL, conn)
					cmd.CommandTimeout = 30
					cmd.Parameters.AddRange(aspParams)
					Using da As New System.Data.SqlClient.SqlDataAdapter(cmd)
						dtReturn = New clsDtLotSchedule
						da.Fill(dtReturn)
					End Using
				End Using
				conn.Close()
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As System.Exception
			Throw New System.ApplicationException("clsDbLotSchedule.GetDataTable: Error retrieving data from table ""LotSchedule"": " & ex.Message, ex)
		End Try

		Return dtReturn

	End Function

	''' <summary>
	''' Filters as GetDataTableLike does, then sorts by the checked strOrderBy text appended after
	''' the WHERE clause.
	''' </summary>
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDtLotSchedule

		Dim dtReturn As clsDtLotSchedule

		Try

			Dim strSQL As String
			Dim Param As System.Data.SqlClient.SqlParameter
			Dim lstParams As New System.Collections.Generic.List(Of String)

			strSQL = "SELECT [fldLotScheduleID], [fldLotScheduleDeliveryDate], [fldLotScheduleKillDate], [fldLotScheduleBoneDate], [fldLotScheduleClosed], [fldProducerID], [fldAgentID], [fldProcessorID], [fldLotScheduleNote], [fldLotScheduleCount], [fldLotScheduleMalePrice], [fldLotScheduleFemalePrice], [fldLotScheduleBone], [fldLotScheduleOver], [fldSpecieCode], [fldGradeFedCode]" & _
			" FROM [LotSchedule]"

			For Each Param In aspParams
				If Not Param.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
				If TypeOf Param.Value Is String Then
					lstParams.Add("[" & Param.ParameterName.Trim("@"c) & "] LIKE " & Param.ParameterName)
				Else
					lstParams.Add("[" & Param.ParameterName.Trim("@"c) & "] = " & Param.ParameterName)
				End If
			Next

			If lstParams.Count > 0 Then
				strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")
			End If

			' Appended last so that it follows the WHERE clause built above.
			strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

			Using conn As New System.Data.SqlClient.SqlConnection(Connection.PcsConnectionString)
				conn.Open()
				Using cmd As New System.Data.SqlClient.SqlCommand(strSQL, conn)
					cmd.CommandTimeout = 30
					cmd.Parameters.AddRange(aspParams)
					Using da As New System.Data.SqlClient.SqlDataAdapter(cmd)
						dtReturn = New clsDtLotSchedule
						da.Fill(dtReturn)
					End Using
				End Using
				conn.Close()
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As System.Exception
			Throw New System.ApplicationException("clsDbLotSchedule.GetDataTable: Error retrieving data from table ""LotSchedule"": " & ex.Message, ex)
		End Try

		Return dtReturn

	End Function

	''' <summary>
	''' Returns the rows whose fldLotScheduleID equals the given value as a table. Unlike
	''' GetDataRow, it returns an empty table rather than Nothing when nothing matches.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal lngfldLotScheduleID As System.Int64) As clsDtLotSchedule

		Dim dtReturn As clsDtLotSchedule

		Try

			Dim strSQL As String

			strSQL = "SELECT [fldLotScheduleID], [fldLotScheduleDeliveryDate], [fldLotScheduleKillDate], [fldLotScheduleBoneDate], [fldLotScheduleClosed], [fldProducerID], [fldAgentID], [fldProcessorID], [fldLotScheduleNote], [fldLotScheduleCount], [fldLotScheduleMalePrice], [fldLotScheduleFemalePrice], [fldLotScheduleBone], [fldLotScheduleOver], [fldSpecieCode], [fldGradeFedCode]" & _
			" FROM [LotSchedule]" & _
			" WHERE [fldLotScheduleID] = @fldLotScheduleID"

			Using conn As New System.Data.SqlClient.SqlConnection(Connection.PcsConnectionString)
				conn.Open()
				Using cmd As New System.Data.SqlClient.SqlCommand(strSQL, conn)
					cmd.CommandTimeout = 30
					cmd.Parameters.AddWithValue("@fldLotScheduleID", lngfldLotScheduleID)
					Using da As New System.Data.SqlClient.SqlDataAdapter(cmd)
						dtReturn = New clsDtLotSchedule
						da.Fill(dtReturn)
					End Using
				End Using
				conn.Close()
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As System.Exception
			Throw New System.ApplicationException("clsDbLotSchedule.GetDataTable: Error retrieving data from table ""LotSchedule"": " & ex.Message, ex)
		End Try

		Return dtReturn

	End Function

	''' <summary>
	''' Filters on fldLotScheduleID as GetDataTable(Int64) does and sorts by the checked strOrderBy;
	''' the ORDER BY follows the WHERE in the same SQL text.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal lngfldLotScheduleID As System.Int64) As clsDtLotSchedule

		Dim dtReturn As clsDtLotSchedule

		Try

			Dim strSQL As String

			strSQL = "SELECT [fldLotScheduleID], [fldLotScheduleDeliveryDate], [fldLotScheduleKillDate], [fldLotScheduleBoneDate], [fldLotScheduleClosed], [fldProducerID], [fldAgentID], [fldProcessorID], [fldLotScheduleNote], [fldLotScheduleCount], [fldLotScheduleMalePrice], [fldLotScheduleFemalePrice], [fldLotScheduleBone], [fldLotScheduleOver], [fldSpecieCode], [fldGradeFedCode]" & _
			" FROM [LotSchedule]" & _
			" WHERE [fldLotScheduleID] = @fldLotScheduleID" & _
			" ORDER BY " & CheckOrderBy(strOrderBy)

			Using conn As New System.Data.SqlClient.SqlConnection(Connection.PcsConnectionString)
				conn.Open()
				Using cmd As New System.Data.SqlClient.SqlCommand(strSQL, conn)
					cmd.CommandTimeout = 30
					cmd.Parameters.AddWithValue("@fldLotScheduleID", lngfldLotScheduleID)
					Using da As New System.Data.SqlClient.SqlDataAdapter(cmd)
						dtReturn = New clsDtLotSchedule
						da.Fill(dtReturn)
					End Using
				End Using
				conn.Close()
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As System.Exception
			Throw New System.ApplicationException("clsDbLotSchedule.GetDataTable: Error retrieving data from table ""LotSchedule"": " & ex.Message, ex)
		End Try

		Return dtReturn

	End Function

	''' <summary>
	''' Returns every LotSchedule row inside a new clsDsLotSchedule instead of a bare table.
	''' </summary>
	Friend Shared Function GetDataSet() As clsDsLotSchedule

		Dim dsReturn As clsDsLotSchedule

		Try

			Dim strSQL As String

			strSQL = "SELECT [fldLotScheduleID], [fldLotScheduleDeliveryDate], [fldLotScheduleKillDate], [fldLotScheduleBoneDate], [fldLotScheduleClosed], [fldProducerID], [fldAgentID], [fldProcessorID], [fldLotScheduleNote], [fldLotScheduleCount], [fldLotScheduleMalePrice], [fldLotScheduleFemalePrice], [fldLotScheduleBone], [fldLotScheduleOver], [fldSpecieCode], [fldGradeFedCode]" & _
			" FROM [LotSchedule]"

			Using conn As New System.Data.SqlClient.SqlConnection(Connection.PcsConnectionString)
				conn.Open()
				Using cmd As New System.Data.SqlClient.SqlCommand(strSQL, conn)
					cmd.CommandTimeout = 30
					Using da As New System.Data.SqlClient.SqlDataAdapter(cmd)
						dsReturn = New clsDsLotSchedule
						' The name "LotSchedule" tells the adapter which table of the data set
						' receives the rows: a table by that name is filled if the set holds one,
						' and otherwise the adapter adds a new one.
						da.Fill(dsReturn, "LotSchedule")
					End Using
				End Using
				conn.Close()
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As System.Exception
			Throw New System.ApplicationException("clsDbLotSchedule.GetDataSet: Error retrieving data from table ""LotSchedule"": " & ex.Message, ex)
		End Try

		Return dsReturn

	End Function

	''' <summary>
	''' Same as GetDataSet, but the rows are ordered by the checked strOrderBy text.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsLotSchedule

		Dim dsReturn As clsDsLotSchedule

		Try

			Dim strSQL As String

			strSQL = "SELECT [fldLotScheduleID], [fldLotScheduleDeliveryDate], [fldLotScheduleKillDate], [fldLotScheduleBoneDate], [fldLotScheduleClosed], [fldProducerID], [fldAgentID], [fldProcessorID], [fldLotScheduleNote], [fldLotScheduleCount], [fldLotScheduleMalePrice], [fldLotScheduleFemalePrice], [fldLotScheduleBone], [fldLotScheduleOver], [fldSpecieCode], [fldGradeFedCode]" & _
			" FROM [LotSchedule] ORDER BY " & CheckOrderBy(strOrderBy)

			Using conn As New System.Data.SqlClient.SqlConnection(Connection.PcsConnectionString)
				conn.Open()
				Using cmd As New System.Data.SqlClient.SqlCommand(strSQL, conn)
					cmd.CommandTimeout = 30
					Using da As New System.Data.SqlClient.SqlDataAdapter(cmd)
						dsReturn = New clsDsLotSchedule
						da.Fill(dsReturn, "LotSchedule")
					End Using
				End Using
				conn.Close()
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As System.Exception
			Throw New System.ApplicationException("clsDbLotSchedule.GetDataSet: Error retrieving data from table ""LotSchedule"": " & ex.Message, ex)
		End Try

		Return dsReturn

	End Function

	''' <summary>
	''' Returns the rows that match all supplied parameters inside a new clsDsLotSchedule, using '='
	''' for every parameter; there is no LIKE form for data sets here.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsLotSchedule

		Dim dsReturn As clsDsLotSchedule

		Try

			Dim strSQL As String
			Dim Param As System.Data.SqlClient.SqlParameter
			Dim lstParams As New System.Collections.Generic.List(Of String)

			strSQL = "SELECT [fldLotScheduleID], [fldLotScheduleDeliveryDate], [fldLotScheduleKillDate], [fldLotScheduleBoneDate], [fldLotScheduleClosed], [fldProducerID], [fldAgentID], [fldProcessorID], [fldLotScheduleNote], [fldLotScheduleCount], [fldLotScheduleMalePrice], [fldLotScheduleFemalePrice], [fldLotScheduleBone], [fldLotScheduleOver], [fldSpecieCode], [fldGradeFedCode]" & _
			" FROM [LotSchedule]"

			For Each Param In aspParams
				If Not Param.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
				' Each parameter becomes [column] = @column, where the column is the parameter
				' name with '@' trimmed, so names must match the selected columns.
				lstParams.Add("[" & Param.ParameterName.Trim("@"c) & "] = " & Param.ParameterName)
			Next

			If lstParams.Count > 0 Then
				strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")
			End If

			Using conn As New System.Data.SqlClient.SqlConnection(Connection.PcsConnectionString)
				conn.Open()
				Using cmd As New System.Data.SqlClient.SqlCommand(strSQL, conn)
					cmd.CommandTimeout = 30
					cmd.Parameters.AddRange(aspParams)
					Using da As New System.Data.SqlClient.SqlDataAdapter(cmd)
						dsReturn = New clsDsLotSchedule
						' Rows go into the set's "LotSchedule" table, the same place the
						' unfiltered GetDataSet fills.
						da.Fill(dsReturn, "LotSchedule")
					End Using
				End Using
				conn.Close()
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As System.Exception
			Throw New System.ApplicationException("clsDbLotSchedule.GetDataSet: Error retrieving data from table ""LotSchedule"": " & ex.Message, ex)
		End Try

		Return dsReturn

	End Function

End Class
