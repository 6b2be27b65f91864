' Reads and writes rows of the DeliveryEvent table through SqlClient. There are three update
' shapes: a full update from a clsRalbetoDrDeliveryEvent row, a full update from separate
' arguments, and a partial update built from caller-supplied parameters. Each shape comes with and
' without a SqlTransaction. The updates run on the caller's connection, which must already be
' open, while every reader opens its own connection from Connection.RalbetoConnectionString, fills
' a clsRalbetoDtDeliveryEvent and returns its first row or Nothing. Every method rethrows
' ThreadAbortException unchanged and wraps any other exception in an ApplicationException that
' keeps the original as InnerException.
Option Strict On
Option Explicit On


Imports System.Data.SqlClient


Partial Friend NotInheritable Class clsRalbetoDbDeliveryEvent


	' Field name constants


	''' <summary>
	''' Updates a record in the DeliveryEvent table.
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal drRow As clsRalbetoDrDeliveryEvent)
		' The command gets no transaction, so this overload suits a connection with no pending
		' local transaction; SqlClient refuses to run a command without its Transaction set while
		' one is pending, and the transaction overloads below cover that case.
		Try

			' Create SQL statement
			Dim strSQL As String
			' Every non-key column is overwritten from the row, and the row to change is found
			' only by DeliveryEventID. The affected-row count from ExecuteNonQuery is discarded,
			' so an ID that matches no record completes without any error.
			strSQL = "UPDATE [DeliveryEvent] " _
				 & "SET [DeliveryID] = @DeliveryID, " _
				 & "[OrderID] = @OrderID, " _
				 & "[DeliveryAcceptPerson] = @DeliveryAcceptPerson, " _
				 & "[DeliveryAcceptSignature] = @DeliveryAcceptSignature, " _
				 & "[PaymentType] = @PaymentType, " _
				 & "[PaymentAmount] = @PaymentAmount, " _
				 & "[DeliveryAcceptTimestamp] = @DeliveryAcceptTimestamp, " _
				 & "[DeliverEmployeeID] = @DeliverEmployeeID, " _
				 & "[DeliveredCartonCount] = @DeliveredCartonCount, " _
				 & "[DeliveredHookCount] = @DeliveredHookCount, " _
				 & "[HooksUsed] = @HooksUsed, " _
				 & "[HooksReturned] = @HooksReturned, " _
				 & "[GpsLongitude] = @GpsLongitude, " _
				 & "[GpsLatitude] = @GpsLatitude, " _
				 & "[DeviceID] = @DeviceID " _
			& "WHERE [DeliveryEventID] = @DeliveryEventID"

			' Create command
			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)

				' Set the command timeout.
				cmdToExecute.CommandTimeout = 15


				' Add the parameters
				cmdToExecute.Parameters.Add("@DeliveryEventID", SqlDbType.Int).Value = drRow.Item(FieldNameDeliveryEventID)
				' Values go straight from the row's Item. A null column in a DataRow already holds
				' DBNull.Value, which is sent as SQL NULL, so this overload needs none of the
				' per-column Nothing checks used by the argument overload.
				cmdToExecute.Parameters.Add("@DeliveryID", SqlDbType.Int).Value = drRow.Item(FieldNameDeliveryID)
				cmdToExecute.Parameters.Add("@OrderID", SqlDbType.Int).Value = drRow.Item(FieldNameOrderID)
				cmdToExecute.Parameters.Add("@DeliveryAcceptPerson", SqlDbType.VarChar).Value = drRow.Item(FieldNameDeliveryAcceptPerson)
				' The signature bytes are sent as Image, and PaymentAmount below as Money. Keep
				' these types in step with the other full-update overload and with the table.
				cmdToExecute.Parameters.Add("@DeliveryAcceptSignature", SqlDbType.Image).Value = drRow.Item(FieldNameDeliveryAcceptSignature)
				cmdToExecute.Parameters.Add("@PaymentType", SqlDbType.VarChar).Value = drRow.Item(FieldNamePaymentType)
				cmdToExecute.Parameters.Add("@PaymentAmount", SqlDbType.Money).Value = drRow.Item(FieldNamePaymentAmount)
				cmdToExecute.Parameters.Add("@DeliveryAcceptTimestamp", SqlDbType.DateTime).Value = drRow.Item(FieldNameDeliveryAcceptTimestamp)
				cmdToExecute.Parameters.Add("@DeliverEmployeeID", SqlDbType.Int).Value = drRow.Item(FieldNameDeliverEmployeeID)
				cmdToExecute.Parameters.Add("@DeliveredCartonCount", SqlDbType.Int).Value = drRow.Item(FieldNameDeliveredCartonCount)
				cmdToExecute.Parameters.Add("@DeliveredHookCount", SqlDbType.Int).Value = drRow.Item(FieldNameDeliveredHookCount)
				cmdToExecute.Parameters.Add("@HooksUsed", SqlDbType.Int).Value = drRow.Item(FieldNameHooksUsed)
				cmdToExecute.Parameters.Add("@HooksReturned", SqlDbType.Int).Value = drRow.Item(FieldNameHooksReturned)
				cmdToExecute.Parameters.Add("@GpsLongitude", SqlDbType.Decimal).Value = drRow.Item(FieldNameGpsLongitude)
				cmdToExecute.Parameters.Add("@GpsLatitude", SqlDbType.Decimal).Value = drRow.Item(FieldNameGpsLatitude)
				cmdToExecute.Parameters.Add("@DeviceID", SqlDbType.Int).Value = drRow.Item(FieldNameDeviceID)

				' Execute query.
				cmdToExecute.ExecuteNonQuery()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			' The abort is rethrown as it is, so callers see its own type and not an
			' ApplicationException wrapper.
			Throw
		Catch ex As Exception
			' Any other failure is wrapped, including a bad field name in drRow.Item and errors
			' from the server or connection. The original exception stays reachable as
			' InnerException.
			Throw New ApplicationException("clsRalbetoDbDeliveryEvent.Update: Error updating record in table ""DeliveryEvent"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Updates table DeliveryEvent record(s)
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal intDeliveryEventID As Integer, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

		' Builds the SET list from the caller's parameters, so only the named columns change and
		' every other column keeps its stored value.
		Dim strSQL As String
		Dim astrParamSQL As New List(Of String)

		' With no parameters the SET list is empty, the server rejects the resulting statement,
		' and the error comes back wrapped in the ApplicationException below.
		Try

			For Each sp As SqlParameter In aspParams
				' This ApplicationException is raised inside the Try, so the generic Catch wraps
				' it again, and its text ends up after the "Error updating record" prefix.
				If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException(String.Concat("Parameter name missing leading '@'. Parameter: ", sp.ParameterName))
				' Each parameter name doubles as its column name. For example, @PaymentType and
				' @PaymentAmount give "UPDATE [DeliveryEvent] SET [PaymentType] = @PaymentType,
				' [PaymentAmount] = @PaymentAmount WHERE [DeliveryEventID] = @DeliveryEventID".
				astrParamSQL.Add(String.Concat("[", sp.ParameterName.TrimStart("@"c), "] = ", sp.ParameterName))
			Next sp

			' Create SQL statement
			strSQL = "UPDATE [DeliveryEvent] SET " & String.Join(", ", astrParamSQL.ToArray()) & " WHERE [DeliveryEventID] = @DeliveryEventID"

			' Create command
			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)

				' Set the command timeout.
				cmdToExecute.CommandTimeout = 15


				' Add parameters
				cmdToExecute.Parameters.Add("@DeliveryEventID", SqlDbType.Int).Value = intDeliveryEventID
				' The caller's own SqlParameter objects join this command's collection; they are
				' not copies. SqlClient lets a parameter belong to only one collection at a time,
				' and a caller parameter named @DeliveryEventID would collide with the key
				' parameter added just above.
				cmdToExecute.Parameters.AddRange(aspParams)

				' Execute query.
				cmdToExecute.ExecuteNonQuery()

			End Using


		Catch ex As System.Threading.ThreadAbortException
			' Rethrown unchanged, as in the other overloads.
			Throw
		Catch ex As Exception
			' Wraps the failure, with the original kept as InnerException.
			Throw New ApplicationException("clsRalbetoDbDeliveryEvent.Update: Error updating record in table ""DeliveryEvent"": " & ex.Message, ex)
		End Try


	End Sub

	''' <summary>
	''' Updates a record in the DeliveryEvent table.
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intDeliveryEventID As Integer, ByVal intDeliveryID As Integer, ByVal intOrderID As Integer, ByVal strDeliveryAcceptPerson As String, ByVal abytDeliveryAcceptSignature() As Byte, ByVal strPaymentType As String, ByVal decPaymentAmount As Decimal, ByVal dtDeliveryAcceptTimestamp As Date, ByVal intDeliverEmployeeID As Integer, ByVal intDeliveredCartonCount As Integer, ByVal intDeliveredHookCount As Integer, ByVal intHooksUsed As Integer?, ByVal intHooksReturned As Integer?, ByVal decGpsLongitude As Decimal?, ByVal decGpsLatitude As Decimal?, ByVal intDeviceID As Integer?)
		' The command is enlisted in stTransaction, so the change commits or rolls back with it;
		' the transaction must belong to scConnection. Arguments of non-nullable types are always
		' written as given.
		Try

			' Create SQL statement
			Dim strSQL As String
			' Same column list as the row-based overloads; a column added to the table must be
			' added to all three full-update statements.
			strSQL = "UPDATE [DeliveryEvent] " _
				 & "SET [DeliveryID] = @DeliveryID, " _
				 & "[OrderID] = @OrderID, " _
				 & "[DeliveryAcceptPerson] = @DeliveryAcceptPerson, " _
				 & "[DeliveryAcceptSignature] = @DeliveryAcceptSignature, " _
				 & "[PaymentType] = @PaymentType, " _
				 & "[PaymentAmount] = @PaymentAmount, " _
				 & "[DeliveryAcceptTimestamp] = @DeliveryAcceptTimestamp, " _
				 & "[DeliverEmployeeID] = @DeliverEmployeeID, " _
				 & "[DeliveredCartonCount] = @DeliveredCartonCount, " _
				 & "[DeliveredHookCount] = @DeliveredHookCount, " _
				 & "[HooksUsed] = @HooksUsed, " _
				 & "[HooksReturned] = @HooksReturned, " _
				 & "[GpsLongitude] = @GpsLongitude, " _
				 & "[GpsLatitude] = @GpsLatitude, " _
				 & "[DeviceID] = @DeviceID " _
			& "WHERE [DeliveryEventID] = @DeliveryEventID"

			' Create command
			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

				' Set the command timeout.
				cmdToExecute.CommandTimeout = 15


				' Add the parameters
				cmdToExecute.Parameters.Add("@DeliveryEventID", SqlDbType.Int).Value = intDeliveryEventID
				' Each ID argument is written as passed.
				cmdToExecute.Parameters.Add("@DeliveryID", SqlDbType.Int).Value = intDeliveryID
				cmdToExecute.Parameters.Add("@OrderID", SqlDbType.Int).Value = intOrderID
				' Unlike the Integer? and Decimal? arguments further down, the string and
				' byte-array arguments are assigned with no DBNull check.
				cmdToExecute.Parameters.Add("@DeliveryAcceptPerson", SqlDbType.VarChar).Value = strDeliveryAcceptPerson
				cmdToExecute.Parameters.Add("@DeliveryAcceptSignature", SqlDbType.Image).Value = abytDeliveryAcceptSignature
				cmdToExecute.Parameters.Add("@PaymentType", SqlDbType.VarChar).Value = strPaymentType
				' The decimal is sent as Money, the same type the row-based overloads use for this
				' column.
				cmdToExecute.Parameters.Add("@PaymentAmount", SqlDbType.Money).Value = decPaymentAmount
				cmdToExecute.Parameters.Add("@DeliveryAcceptTimestamp", SqlDbType.DateTime).Value = dtDeliveryAcceptTimestamp
				cmdToExecute.Parameters.Add("@DeliverEmployeeID", SqlDbType.Int).Value = intDeliverEmployeeID
				cmdToExecute.Parameters.Add("@DeliveredCartonCount", SqlDbType.Int).Value = intDeliveredCartonCount
				cmdToExecute.Parameters.Add("@DeliveredHookCount", SqlDbType.Int).Value = intDeliveredHookCount
				' A Nullable with no value boxes to Nothing, not DBNull.Value, so the empty case
				' is mapped to DBNull by hand. For example, intHooksUsed = Nothing stores NULL,
				' while intHooksUsed = 3 stores 3.
				If intHooksUsed Is Nothing Then
					cmdToExecute.Parameters.Add("@HooksUsed", SqlDbType.Int).Value = System.DBNull.Value
				Else
					' A Nullable that has a value boxes to its underlying Integer, so the
					' parameter receives a plain value.
					cmdToExecute.Parameters.Add("@HooksUsed", SqlDbType.Int).Value = intHooksUsed
				End If
				' Same Nothing-to-DBNull mapping for the returned hook count.
				If intHooksReturned Is Nothing Then
					cmdToExecute.Parameters.Add("@HooksReturned", SqlDbType.Int).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@HooksReturned", SqlDbType.Int).Value = intHooksReturned
				End If
				' Same mapping for the GPS longitude.
				If decGpsLongitude Is Nothing Then
					cmdToExecute.Parameters.Add("@GpsLongitude", SqlDbType.Decimal).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@GpsLongitude", SqlDbType.Decimal).Value = decGpsLongitude
				End If
				' Same mapping for the GPS latitude.
				If decGpsLatitude Is Nothing Then
					cmdToExecute.Parameters.Add("@GpsLatitude", SqlDbType.Decimal).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@GpsLatitude", SqlDbType.Decimal).Value = decGpsLatitude
				End If
				' Same mapping for the device ID.
				If intDeviceID Is Nothing Then
					cmdToExecute.Parameters.Add("@DeviceID", SqlDbType.Int).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@DeviceID", SqlDbType.Int).Value = intDeviceID
				End If

				' Execute query.
				cmdToExecute.ExecuteNonQuery()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			' Rethrown unchanged.
			Throw
		Catch ex As Exception
			' Wraps every other failure, including one raised by the server inside the
			' transaction. Whether to roll back is left to the owner of stTransaction.
			Throw New ApplicationException("clsRalbetoDbDeliveryEvent.Update: Error updating record in table ""DeliveryEvent"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Updates a record in the DeliveryEvent table.
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsRalbetoDrDeliveryEvent)
		' Same as the first row-based overload, but the command is enlisted in stTransaction,
		' which must belong to scConnection.
		Try

			' Create SQL statement
			Dim strSQL As String
			' This statement must stay identical to the other full-update statements.
			strSQL = "UPDATE [DeliveryEvent] " _
				 & "SET [DeliveryID] = @DeliveryID, " _
				 & "[OrderID] = @OrderID, " _
				 & "[DeliveryAcceptPerson] = @DeliveryAcceptPerson, " _
				 & "[DeliveryAcceptSignature] = @DeliveryAcceptSignature, " _
				 & "[PaymentType] = @PaymentType, " _
				 & "[PaymentAmount] = @PaymentAmount, " _
				 & "[DeliveryAcceptTimestamp] = @DeliveryAcceptTimestamp, " _
				 & "[DeliverEmployeeID] = @DeliverEmployeeID, " _
				 & "[DeliveredCartonCount] = @DeliveredCartonCount, " _
				 & "[DeliveredHookCount] = @DeliveredHookCount, " _
				 & "[HooksUsed] = @HooksUsed, " _
				 & "[HooksReturned] = @HooksReturned, " _
				 & "[GpsLongitude] = @GpsLongitude, " _
				 & "[GpsLatitude] = @GpsLatitude, " _
				 & "[DeviceID] = @DeviceID " _
			& "WHERE [DeliveryEventID] = @DeliveryEventID"

			' Create command
			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

				' Set the command timeout.
				cmdToExecute.CommandTimeout = 15


				' Add the parameters
				cmdToExecute.Parameters.Add("@DeliveryEventID", SqlDbType.Int).Value = drRow.Item(FieldNameDeliveryEventID)
				' Row values pass through with DBNull for null columns, as in the overload without
				' a transaction.
				cmdToExecute.Parameters.Add("@DeliveryID", SqlDbType.Int).Value = drRow.Item(FieldNameDeliveryID)
				cmdToExecute.Parameters.Add("@OrderID", SqlDbType.Int).Value = drRow.Item(FieldNameOrderID)
				cmdToExecute.Parameters.Add("@DeliveryAcceptPerson", SqlDbType.VarChar).Value = drRow.Item(FieldNameDeliveryAcceptPerson)
				cmdToExecute.Parameters.Add("@DeliveryAcceptSignature", SqlDbType.Image).Value = drRow.Item(FieldNameDeliveryAcceptSignature)
				cmdToExecute.Parameters.Add("@PaymentType", SqlDbType.VarChar).Value = drRow.Item(FieldNamePaymentType)
				cmdToExecute.Parameters.Add("@PaymentAmount", SqlDbType.Money).Value = drRow.Item(FieldNamePaymentAmount)
				cmdToExecute.Parameters.Add("@DeliveryAcceptTimestamp", SqlDbType.DateTime).Value = drRow.Item(FieldNameDeliveryAcceptTimestamp)
				cmdToExecute.Parameters.Add("@DeliverEmployeeID", SqlDbType.Int).Value = drRow.Item(FieldNameDeliverEmployeeID)
				cmdToExecute.Parameters.Add("@DeliveredCartonCount", SqlDbType.Int).Value = drRow.Item(FieldNameDeliveredCartonCount)
				cmdToExecute.Parameters.Add("@DeliveredHookCount", SqlDbType.Int).Value = drRow.Item(FieldNameDeliveredHookCount)
				cmdToExecute.Parameters.Add("@HooksUsed", SqlDbType.Int).Value = drRow.Item(FieldNameHooksUsed)
				cmdToExecute.Parameters.Add("@HooksReturned", SqlDbType.Int).Value = drRow.Item(FieldNameHooksReturned)
				cmdToExecute.Parameters.Add("@GpsLongitude", SqlDbType.Decimal).Value = drRow.Item(FieldNameGpsLongitude)
				cmdToExecute.Parameters.Add("@GpsLatitude", SqlDbType.Decimal).Value = drRow.Item(FieldNameGpsLatitude)
				cmdToExecute.Parameters.Add("@DeviceID", SqlDbType.Int).Value = drRow.Item(FieldNameDeviceID)

				' Execute query.
				cmdToExecute.ExecuteNonQuery()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			' Rethrown unchanged.
			Throw
		Catch ex As Exception
			' Wraps the failure; the transaction is left for the caller to commit or roll back.
			Throw New ApplicationException("clsRalbetoDbDeliveryEvent.Update: Error updating record in table ""DeliveryEvent"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Updates table DeliveryEvent record(s)
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intDeliveryEventID As Integer, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

		' Transactional form of the partial update, which builds the SET list the same way from
		' parameter names.
		Dim strSQL As String
		Dim astrParamSQL As New List(Of String)

		' An empty parameter list again yields an empty SET list, which the server rejects; the
		' error surfaces as ApplicationException.
		Try

			For Each sp As SqlParameter In aspParams
				' This check is caught by the Catch below and wrapped a second time.
				If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException(String.Concat("Parameter name missing leading '@'. Parameter: ", sp.ParameterName))
				' TrimStart removes only the leading '@' characters, so "@HooksUsed" becomes
				' "[HooksUsed] = @HooksUsed".
				astrParamSQL.Add(String.Concat("[", sp.ParameterName.TrimStart("@"c), "] = ", sp.ParameterName))
			Next sp

			' Create SQL statement
			strSQL = "UPDATE [DeliveryEvent] SET " & String.Join(", ", astrParamSQL.ToArray()) & " WHERE [DeliveryEventID] = @DeliveryEventID"

			' Create command
			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

				' Set the command timeout.
				cmdToExecute.CommandTimeout = 15


				' Add parameters
				cmdToExecute.Parameters.Add("@DeliveryEventID", SqlDbType.Int).Value = intDeliveryEventID
				' The caller's parameter objects join this command's collection directly.
				cmdToExecute.Parameters.AddRange(aspParams)

				' Execute query.
				cmdToExecute.ExecuteNonQuery()

			End Using


		Catch ex As System.Threading.ThreadAbortException
			' Rethrown unchanged.
			Throw
		Catch ex As Exception
			' Wraps the failure, keeping the original as InnerException.
			Throw New ApplicationException("clsRalbetoDbDeliveryEvent.Update: Error updating record in table ""DeliveryEvent"": " & ex.Message, ex)
		End Try


	End Sub


	''' <summary>
	''' Returns a clsRalbetoDrDeliveryEvent object filled with the data taken from the DeliveryEvent table.
	''' </summary>
	Friend Shared Function GetDataRow() As clsRalbetoDrDeliveryEvent

		' The query has no WHERE clause, so the whole table is loaded into memory only to return
		' its first row.
		Dim pobjDataRecord As clsRalbetoDrDeliveryEvent = Nothing

		Try

			' Create SQL statement
			Dim strSQL As String
			strSQL = "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], [PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] FROM [DeliveryEvent]"

			' Fill Data Table
			Using scConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
				' This method opens its own connection, so it takes no part in a transaction an
				' Update overload holds on another connection.
				scConnection.Open()
				Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)

					' Set the command timeout.
					cmdToExecute.CommandTimeout = 15

					' Because the connection is already open, Fill leaves it open and does not
					' open or close it itself.
					Using theSQLAdapter As New SqlDataAdapter(cmdToExecute)
						Using datTable As New clsRalbetoDtDeliveryEvent
							theSQLAdapter.Fill(datTable)

							If datTable.Rows.Count > 0 Then
								' This cast holds only while clsRalbetoDtDeliveryEvent creates its
								' rows as clsRalbetoDrDeliveryEvent. When several rows match, only the
								' first is returned, and no order is set.
								pobjDataRecord = CType(datTable.Rows(0), clsRalbetoDrDeliveryEvent)
							End If
						End Using
					End Using
				End Using
				' Runs only on success. On an exception, the Using block's disposal closes the
				' connection instead.
				scConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			' Rethrown unchanged.
			Throw
		Catch ex As Exception
			' Read failures are wrapped with the method name and the original kept as
			' InnerException.
			Throw New ApplicationException("clsRalbetoDbDeliveryEvent.GetDataRow: Error retrieving data from table ""DeliveryEvent"": " & ex.Message, ex)
		End Try

		' Returns Nothing when the table holds no rows.
		Return pobjDataRecord

	End Function

	''' <summary>
	''' Returns a clsRalbetoDrDeliveryEvent object filled with data from the DeliveryEvent table.
	''' </summary>
	''' <param name="aspParams">The action parameters to be used as predicate for the query.  For example, passing the parameter object(s)
	''' sp = SqlParameter("@lname", "Smith") will cause data to be retrieved from the DeliveryEvent table where the last name is "Smith".</param>
	Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDrDeliveryEvent

		' Each parameter becomes an equality test, and the tests are joined with AND. With no
		' parameters the query has no WHERE clause and behaves like the parameterless overload.
		Dim pobjDataRecord As clsRalbetoDrDeliveryEvent = Nothing

		' Invalid names and server errors alike end in the wrapping Catch.
		Try

			' Create SQL statement
			Dim strSQL As String
			Dim objParam As System.Data.SqlClient.SqlParameter
			Dim astrParamSQL As New List(Of String)
			' Same column list as the other readers; the clsRalbetoDtDeliveryEvent columns must
			' accept it.
			strSQL = "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], [PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] FROM [DeliveryEvent]"
			For Each objParam In aspParams
				' This check is caught by the Catch below and wrapped.
				If Not objParam.ParameterName.StartsWith("@") Then Throw New ApplicationException(String.Concat("Parameter name missing leading '@'. Parameter: ", objParam.ParameterName))
				' Trim strips '@' from both ends of the name. For example, @OrderID = 5 and
				' @DeviceID = 2 give "WHERE [OrderID] = @OrderID AND [DeviceID] = @DeviceID". A
				' DBNull value compares with = and so matches no rows under the usual ANSI_NULLS
				' setting.
				astrParamSQL.Add(String.Concat("[", objParam.ParameterName.Trim(Chr(0 + Asc("@"))), "] = ", objParam.ParameterName))
			Next objParam
			' Join here is the Visual Basic string function; it gives the same result as
			' String.Join.
			If astrParamSQL.Count > 0 Then strSQL = String.Concat(strSQL, " WHERE ", Join(astrParamSQL.ToArray(), " AND "))

			' Fill Data Table
			Using scConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()
				Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)

					' Set the command timeout.
					cmdToExecute.CommandTimeout = 15

					' Add parameters
					cmdToExecute.Parameters.AddRange(aspParams)

					' The caller's parameters are already on the command, so the adapter's SELECT
					' uses them.
					Using theSQLAdapter As New SqlDataAdapter(cmdToExecute)
						Using datTable As New clsRalbetoDtDeliveryEvent
							theSQLAdapter.Fill(datTable)

							If datTable.Rows.Count > 0 Then
								' Returns only the first match; the query has no ORDER BY, so
								' which row comes first is not fixed.
								pobjDataRecord = CType(datTable.Rows(0), clsRalbetoDrDeliveryEvent)
							End If
						End Using
					End Using
				End Using
				' Closes on success; the Using closes the connection on failure.
				scConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			' Rethrown unchanged.
			Throw
		Catch ex As Exception
			' Wraps read failures.
			Throw New ApplicationException("clsRalbetoDbDeliveryEvent.GetDataRow: Error retrieving data from table ""DeliveryEvent"": " & ex.Message, ex)
		End Try

		' Returns Nothing when no row matches.
		Return pobjDataRecord

	End Function

	''' <summary>
	''' Returns a clsRalbetoDrDeliveryEvent object filled with data from the DeliveryEvent table.
	''' </summary>
	''' <param name="aspParams">The action parameters to be used as predicate for the query.  For example, passing the parameter object(s)
	''' sp = SqlParameter("@lname", "Sm%") will cause data to be retrieved from the DeliveryEvent table where the first few letters are "Sm".</param>
	Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDrDeliveryEvent

		' Works like the equality reader, but a parameter whose runtime Value is a String is
		' matched with LIKE. The choice follows the value's type, not the parameter's SqlDbType.
		Dim pobjDataRecord As clsRalbetoDrDeliveryEvent = Nothing

		Try

			' Create SQL statement
			Dim strSQL As String
			Dim objParam As System.Data.SqlClient.SqlParameter
			Dim astrParamSQL As New List(Of String)
			strSQL = "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], [PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] FROM [DeliveryEvent]"
			For Each objParam In aspParams
				' This check is caught by the Catch below and wrapped.
				If Not objParam.ParameterName.StartsWith("@") Then Throw New ApplicationException(String.Concat("Parameter name missing leading '@'. Parameter: ", objParam.ParameterName))
				If TypeOf objParam.Value Is String Then
					' For example, @DeliveryAcceptPerson = "Sm%" and @OrderID = 5 give
					' "[DeliveryAcceptPerson] LIKE @DeliveryAcceptPerson AND [OrderID] =
					' @OrderID". A string with no wildcard still goes through LIKE.
					astrParamSQL.Add(String.Concat("[", objParam.ParameterName.Trim(Chr(0 + Asc("@"))), "] LIKE ", objParam.ParameterName))
				Else
					' Values that are not strings, including DBNull, keep the = comparison.
					astrParamSQL.Add(String.Concat("[", objParam.ParameterName.Trim(Chr(0 + Asc("@"))), "] = ", objParam.ParameterName))
				End If
			Next objParam
			' With no parameters there is no WHERE clause, and the first row of the whole table
			' comes back.
			If astrParamSQL.Count > 0 Then strSQL = String.Concat(strSQL, " WHERE ", Join(astrParamSQL.ToArray(), " AND "))

			' Fill Data Table
			Using scConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()
				Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)

					' Set the command timeout.
					cmdToExecute.CommandTimeout = 15

					' Add parameters
					cmdToExecute.Parameters.AddRange(aspParams)

					' The adapter runs the command with the parameters already attached.
					Using theSQLAdapter As New SqlDataAdapter(cmdToExecute)
						Using datTable As New clsRalbetoDtDeliveryEvent
							theSQLAdapter.Fill(datTable)

							If datTable.Rows.Count > 0 Then
								' Only the first match is returned, in no fixed order.
								pobjDataRecord = CType(datTable.Rows(0), clsRalbetoDrDeliveryEvent)
							End If
						End Using
					End Using
				End Using
				' Closes on success; the Using closes the connection on failure.
				scConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			' Rethrown unchanged.
			Throw
		Catch ex As Exception
			' The wrapped message carries the GetDataRow name, the same as the other readers.
			Throw New ApplicationException("clsRalbetoDbDeliveryEvent.GetDataRow: Error retrieving data from table ""DeliveryEvent"": " & ex.Message, ex)
		End Try

		' Returns Nothing when nothing matches.
		Return pobjDataRecord

	End Function

	''' <summary>
	''' Returns a clsRalbetoDrDeliveryEvent object filled with data taken from the DeliveryEvent table.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal intDeliveryEventID As Integer) As clsRalbetoDrDeliveryEvent

		' Looks up a row by its DeliveryEventID and returns Nothing when no row has that ID.
		Dim pobjDataRecord As clsRalbetoDrDeliveryEvent = Nothing

		Try

			' Create SQL statement
			Dim strSQL As String
			' The key test is built into the statement, so only @DeliveryEventID has to be
			' supplied.
			strSQL = "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], [PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] FROM [DeliveryEvent] WHERE [DeliveryEventID] = @DeliveryEventID"

			' Fill Data Table
			Using scConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
				' This method opens its own connection, separate from any Update transaction.
				scConnection.Open()
				Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)

					' Set the command timeout.
					cmdToExecute.CommandTimeout = 15

					' Add parameters
					cmdToExecute.Parameters.AddWithValue("@DeliveryEventID", intDeliveryEventID)
					' AddWithValue infers Int from the Integer argument, which matches the Int
					' type the Update overloads use for this key.
					Using theSQLAdapter As New SqlDataAdapter(cmdToExecute)
						Using datTable As New clsRalbetoDtDeliveryEvent
							theSQLAdapter.Fill(datTable)

							If datTable.Rows.Count > 0 Then
								' Takes the first row if the ID matches more than one.
								pobjDataRecord = CType(datTable.Rows(0), clsRalbetoDrDeliveryEvent)
							End If
						End Using
					End Using
				End Using
				' Closes on success; the Using closes the connection on failure.
				scConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			' Rethrown unchanged.
			Throw
		Catch ex As Exception
			' Wraps read failures, keeping the original as InnerException.
			Throw New ApplicationException("clsRalbetoDbDeliveryEvent.GetDataRow: Error retrieving data from table ""DeliveryEvent"": " & ex.Message, ex)
		End Try

		' Returns Nothing when the ID is not found.
		Return pobjDataRecord

	End Function

End Class
