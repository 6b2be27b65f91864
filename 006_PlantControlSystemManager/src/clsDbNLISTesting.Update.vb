Imports System.Data.SqlClient

Partial Friend Class clsDbNLISTesting

	' Field names

	' *** Update methods ***

  ''' *********************************************************************
  ''' <summary>
  ''' UPDATE a record in the [NLISTesting] table
  ''' </summary>
  ''' *********************************************************************
	Friend Shared Sub Update(ByVal lngfldNLISTestingID As Long, _
			ByVal strfldNLISTestingType As String, _
			ByVal strfldNLISTestingProgram As String, _
			ByVal strfldNLISTestingstatusCode As String, _
			ByVal strfldNLISTestingStateCode As String, _
			ByVal strfldNLISTestingProcessorType As String, _
			ByVal strfldNLISTestingRegim As String, _
			ByVal strfldNLISTestingBasis As String, _
			ByVal blnfldNLISTestingReportable As Boolean, _
			ByVal blnfldNLISTestingCritical As Boolean, _
			ByVal blnfldNLISTestingResidue As Boolean, _
			ByVal strfldNLISTestingAction As String, _
			ByVal strfldNLISTestingInstructions As String)

		' This is a full update: all twelve columns are overwritten from the arguments. The
		' affected row count is discarded, so an ID that matches no record changes nothing and
		' raises no error. Any failure other than a thread abort comes back as
		' ApplicationException, with the original exception, often a SqlException, as
		' InnerException.
		Try

			' Define the UPDATE SQL statement.
			' Notes: Field names and table name in brackets
			'			 ID field (primary key) = @ID
			'			 In general all fields = @field_name
			Const SQL As String = "UPDATE [NLISTesting] " & _
					"SET [fldNLISTestingType] = @fldNLISTestingType, " &
			"[fldNLISTestingProgram] = @fldNLISTestingProgram, " &
			"[fldNLISTestingstatusCode] = @fldNLISTestingstatusCode, " &
			"[fldNLISTestingStateCode] = @fldNLISTestingStateCode, " &
			"[fldNLISTestingProcessorType] = @fldNLISTestingProcessorType, " &
			"[fldNLISTestingRegim] = @fldNLISTestingRegim, " &
			"[fldNLISTestingBasis] = @fldNLISTestingBasis, " &
			"[fldNLISTestingReportable] = @fldNLISTestingReportable, " &
			"[fldNLISTestingCritical] = @fldNLISTestingCritical, " &
			"[fldNLISTestingResidue] = @fldNLISTestingResidue, " &
			"[fldNLISTestingAction] = @fldNLISTestingAction, " &
			"[fldNLISTestingInstructions] = @fldNLISTestingInstructions " & _
					"WHERE [fldNLISTestingID] = @fldNLISTestingID"

			' Create a new SqlConnection using the application's connection string
			' Use a "Using" block so that the connection is cleaned up and the network resource
			' is released immediately after the code finishes executing 
			Using cnSql As New SqlConnection(Connection.PcsConnectionString)
				' Opening inside the Using means the connection is disposed even when Open or the
				' update throws. Each call gets its own connection, so this overload cannot take
				' part in a caller's transaction.
				cnSql.Open()

				' Create a new SqlCommand with parameters
				Using cmdSQL As New SqlClient.SqlCommand(SQL, cnSql)
					' The value is in seconds. A timeout raises a SqlException, which the Catch
					' below wraps like any other error.
					cmdSQL.CommandTimeout = 30


					' String arguments must not be Nothing. A parameter whose Value is Nothing
					' counts as not supplied, and the server rejects the whole command. No size is
					' set on the VarChar parameters, so it is taken from each value, and a value
					' longer than its column fails at the server.
					cmdSQL.Parameters.Add("@fldNLISTestingID", SqlDbType.BigInt).Value = lngfldNLISTestingID
					cmdSQL.Parameters.Add("@fldNLISTestingType", SqlDbType.VarChar).Value = strfldNLISTestingType
					cmdSQL.Parameters.Add("@fldNLISTestingProgram", SqlDbType.VarChar).Value = strfldNLISTestingProgram
					cmdSQL.Parameters.Add("@fldNLISTestingstatusCode", SqlDbType.VarChar).Value = strfldNLISTestingstatusCode
					cmdSQL.Parameters.Add("@fldNLISTestingStateCode", SqlDbType.VarChar).Value = strfldNLISTestingStateCode
					cmdSQL.Parameters.Add("@fldNLISTestingProcessorType", SqlDbType.VarChar).Value = strfldNLISTestingProcessorType
					cmdSQL.Parameters.Add("@fldNLISTestingRegim", SqlDbType.VarChar).Value = strfldNLISTestingRegim
					cmdSQL.Parameters.Add("@fldNLISTestingBasis", SqlDbType.VarChar).Value = strfldNLISTestingBasis
					' A Boolean maps straight to bit: True is stored as 1 and False as 0.
					cmdSQL.Parameters.Add("@fldNLISTestingReportable", SqlDbType.Bit).Value = blnfldNLISTestingReportable
					cmdSQL.Parameters.Add("@fldNLISTestingCritical", SqlDbType.Bit).Value = blnfldNLISTestingCritical
					cmdSQL.Parameters.Add("@fldNLISTestingResidue", SqlDbType.Bit).Value = blnfldNLISTestingResidue
					cmdSQL.Parameters.Add("@fldNLISTestingAction", SqlDbType.VarChar).Value = strfldNLISTestingAction
					cmdSQL.Parameters.Add("@fldNLISTestingInstructions", SqlDbType.VarChar).Value = strfldNLISTestingInstructions

					' Execute the SQL
					cmdSQL.ExecuteNonQuery()
				End Using

				' Close the connection (although the Using block would do it automatically)
				cnSql.Close()
			End Using

		Catch _ThreadAbortException As Threading.ThreadAbortException
			' Do not treat as error (occurs when form is closed before retrieval of data is complete)
			Throw

		Catch ex As Exception
			' Notify the user of any errors that occur
			Throw New ApplicationException("clsDbNLISTesting.Update: Error updating record in table ""NLISTesting"": " & ex.Message, ex)

		End Try

	End Sub

  ''' *********************************************************************
  ''' <summary>
  ''' UPDATE a record in the [NLISTesting] table
  ''' </summary>
  ''' 
  ''' <param name="drRow">NLISTesting DataRow</param>
  ''' *********************************************************************
	Friend Shared Sub Update(ByVal drRow As clsDbNLISTesting.clsDrNLISTesting)

		' This runs the same statement as the argument overload, with every value read from drRow
		' through the FieldName constants. The row's ID column selects the record to update, so it
		' must hold the key of an existing record, or nothing is changed.
		Try

			' Define the UPDATE SQL statement.
			' Notes: Field names and table name in brackets
			'			 ID field (primary key) = @ID
			'			 In general all fields = @field_name
			Const SQL As String = "UPDATE [NLISTesting] " & _
					"SET [fldNLISTestingType] = @fldNLISTestingType, " &
			"[fldNLISTestingProgram] = @fldNLISTestingProgram, " &
			"[fldNLISTestingstatusCode] = @fldNLISTestingstatusCode, " &
			"[fldNLISTestingStateCode] = @fldNLISTestingStateCode, " &
			"[fldNLISTestingProcessorType] = @fldNLISTestingProcessorType, " &
			"[fldNLISTestingRegim] = @fldNLISTestingRegim, " &
			"[fldNLISTestingBasis] = @fldNLISTestingBasis, " &
			"[fldNLISTestingReportable] = @fldNLISTestingReportable, " &
			"[fldNLISTestingCritical] = @fldNLISTestingCritical, " &
			"[fldNLISTestingResidue] = @fldNLISTestingResidue, " &
			"[fldNLISTestingAction] = @fldNLISTestingAction, " &
			"[fldNLISTestingInstructions] = @fldNLISTestingInstructions " & _
					"WHERE [fldNLISTestingID] = @fldNLISTestingID"

			' Create a new SqlConnection using the application's connection string
			' Use a "Using" block so that the connection is cleaned up and the network resource
			' is released immediately after the code finishes executing 
			Using cnSql As New SqlConnection(Connection.PcsConnectionString)
				cnSql.Open()

				' Create a new SqlCommand with parameters
				Using cmdSQL As New SqlClient.SqlCommand(SQL, cnSql)
					cmdSQL.CommandTimeout = 30


					' Values go in as the row returns them, with no conversion. Each must suit the
					' declared SqlDbType: a whole number for the BigInt key, a Boolean for the
					' three bit flags and text for the VarChar columns.
					cmdSQL.Parameters.Add("@fldNLISTestingID", SqlDbType.BigInt).Value = drRow(FieldNamefldNLISTestingID)
					cmdSQL.Parameters.Add("@fldNLISTestingType", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISTestingType)
					cmdSQL.Parameters.Add("@fldNLISTestingProgram", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISTestingProgram)
					cmdSQL.Parameters.Add("@fldNLISTestingstatusCode", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISTestingstatusCode)
					cmdSQL.Parameters.Add("@fldNLISTestingStateCode", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISTestingStateCode)
					cmdSQL.Parameters.Add("@fldNLISTestingProcessorType", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISTestingProcessorType)
					cmdSQL.Parameters.Add("@fldNLISTestingRegim", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISTestingRegim)
					cmdSQL.Parameters.Add("@fldNLISTestingBasis", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISTestingBasis)
					cmdSQL.Parameters.Add("@fldNLISTestingReportable", SqlDbType.Bit).Value = drRow(FieldNamefldNLISTestingReportable)
					cmdSQL.Parameters.Add("@fldNLISTestingCritical", SqlDbType.Bit).Value = drRow(FieldNamefldNLISTestingCritical)
					cmdSQL.Parameters.Add("@fldNLISTestingResidue", SqlDbType.Bit).Value = drRow(FieldNamefldNLISTestingResidue)
					cmdSQL.Parameters.Add("@fldNLISTestingAction", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISTestingAction)
					cmdSQL.Parameters.Add("@fldNLISTestingInstructions", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISTestingInstructions)
					' Execute the SQL
					cmdSQL.ExecuteNonQuery()
				End Using

				' Close the connection (although the Using block would do it automatically)
				cnSql.Close()
			End Using

		Catch _ThreadAbortException As Threading.ThreadAbortException
			' Do not treat as error (occurs when form is closed before retrieval of data is complete)
			Throw

		Catch ex As Exception
			' Notify the user of any errors that occur
			Throw New ApplicationException("clsDbNLISTesting.Update: Error updating record in table ""NLISTesting"": " & ex.Message, ex)

		End Try

	End Sub

  ''' *********************************************************************
  ''' <summary>
  ''' UPDATE a record in the [NLISTesting] table
  ''' </summary>
  ''' 
  ''' <param name="lngfldNLISTestingID">NLISTesting Primary Key</param>
  ''' <param name="aspParams">Array of update parameters (e.g. {New SqlParameter("@FooId", 1),
  ''' New SqlParameter("@FooDate", Now)}</param>
  ''' *********************************************************************
	Friend Shared Sub Update(lngfldNLISTestingID As Long, _
		ParamArray aspParams() As SqlParameter)

		' With no aspParams the SET list is empty, so the statement reads "SET  WHERE ..." and the
		' server rejects it. The same happens if one column is named twice, since it then appears
		' twice in the SET list. Either error comes back wrapped as ApplicationException.
		Dim astrSqlSetList As New List(Of String)

		' The name check sits inside the Try, so its exception is wrapped in the same way as
		' database errors.
		Try

			' Build the List of fields to update.
			' Validate the fields passed in the array first
			For Each spParameter As SqlParameter In aspParams
				' Only the leading "@" is checked. The rest of the name goes into the SQL text, in
				' brackets, as the column to set, so it must be exactly a column of NLISTesting.
				' For example "@fldNLISTestingCritical" becomes "[fldNLISTestingCritical] =
				' @fldNLISTestingCritical".
				If Not spParameter.ParameterName.StartsWith("@") Then
					' This throw happens before any connection is opened. The Catch below still
					' wraps it, so the caller sees "clsDbNLISTesting.Update: Error updating
					' record..." followed by this text.
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
				End If

				' Validation OK -- add the parameter to the List
				astrSqlSetList.Add("[" & spParameter.ParameterName.TrimStart("@"c) & "] = " & spParameter.ParameterName)
			Next

			' Define the SQL UPDATE statement.
			' Notes: Field names and table name in brackets
			Dim strSQL As String = "UPDATE [NLISTesting] " & _
				"SET " & String.Join(", ", astrSqlSetList.ToArray) & " " & _
				"WHERE [fldNLISTestingID] = @fldNLISTestingID"

			' Create a new SqlConnection using the application's connection string
			' Use a "Using" block so that the connection is cleaned up and the network resource
			' is released immediately after the code finishes executing 
			Using cnSql As New SqlConnection(Connection.PcsConnectionString)
				' The connection is opened only after the SET list has been built and checked, so
				' a bad parameter name never costs a connection.
				cnSql.Open()

				' Create a new SqlCommand with parameters
				Using cmdSQL As New SqlClient.SqlCommand(strSQL, cnSql)
					cmdSQL.CommandTimeout = 30

					' The key parameter is added before the caller's ones. An aspParams entry
					' named @fldNLISTestingID would clash with it and would also put the key in
					' the SET list, so the key cannot be changed through this overload. AddRange
					' takes the caller's SqlParameter objects themselves, and SqlClient rejects a
					' parameter that already belongs to another command, so pass new objects on
					' each call.
					cmdSQL.Parameters.Add("@fldNLISTestingID", SqlDbType.BigInt).Value = lngfldNLISTestingID

					' Add the update parameters
					cmdSQL.Parameters.AddRange(aspParams)

					' Execute the SQL
					cmdSQL.ExecuteNonQuery()
				End Using

				' Close the connection (although the Using block would do it automatically)
				cnSql.Close()
			End Using

		Catch _ThreadAbortException As Threading.ThreadAbortException
			' Do not treat as error (occurs when form is closed before retrieval of data is complete)
			Throw

		Catch ex As Exception
			' Notify the user of any errors that occur
			Throw New ApplicationException("clsDbNLISTesting.Update: Error updating record in table ""NLISTesting"": " & ex.Message, ex)

		End Try

	End Sub

  ''' *********************************************************************
  ''' <summary>
  ''' UPDATE a record in the [NLISTesting] table
  ''' </summary>
  ''' 
  ''' <param name="scConnection">SqlConnection situs</param>
  ''' *********************************************************************
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
			ByVal lngfldNLISTestingID As Long, _
			ByVal strfldNLISTestingType As String, _
			ByVal strfldNLISTestingProgram As String, _
			ByVal strfldNLISTestingstatusCode As String, _
			ByVal strfldNLISTestingStateCode As String, _
			ByVal strfldNLISTestingProcessorType As String, _
			ByVal strfldNLISTestingRegim As String, _
			ByVal strfldNLISTestingBasis As String, _
			ByVal blnfldNLISTestingReportable As Boolean, _
			ByVal blnfldNLISTestingCritical As Boolean, _
			ByVal blnfldNLISTestingResidue As Boolean, _
			ByVal strfldNLISTestingAction As String, _
			ByVal strfldNLISTestingInstructions As String)

		' The caller owns scConnection. It must already be open, and this method neither opens nor
		' closes it. If a transaction is pending on that connection, this overload fails because
		' the command is given no transaction, so use the SqlTransaction overload there.
		Try

			' Define the UPDATE SQL statement.
			' Notes: Field names and table name in brackets
			'			 ID field (primary key) = @ID
			'			 In general all fields = @field_name
			Const SQL As String = "UPDATE [NLISTesting] " & _
					"SET [fldNLISTestingType] = @fldNLISTestingType, " &
			"[fldNLISTestingProgram] = @fldNLISTestingProgram, " &
			"[fldNLISTestingstatusCode] = @fldNLISTestingstatusCode, " &
			"[fldNLISTestingStateCode] = @fldNLISTestingStateCode, " &
			"[fldNLISTestingProcessorType] = @fldNLISTestingProcessorType, " &
			"[fldNLISTestingRegim] = @fldNLISTestingRegim, " &
			"[fldNLISTestingBasis] = @fldNLISTestingBasis, " &
			"[fldNLISTestingReportable] = @fldNLISTestingReportable, " &
			"[fldNLISTestingCritical] = @fldNLISTestingCritical, " &
			"[fldNLISTestingResidue] = @fldNLISTestingResidue, " &
			"[fldNLISTestingAction] = @fldNLISTestingAction, " &
			"[fldNLISTestingInstructions] = @fldNLISTestingInstructions " & _
					"WHERE [fldNLISTestingID] = @fldNLISTestingID"

			' Create a new SqlCommand with passed connection
			' (Let the caller close the connection)
			Using cmdSQL As New SqlClient.SqlCommand(SQL, scConnection)
				cmdSQL.CommandTimeout = 30


				cmdSQL.Parameters.Add("@fldNLISTestingID", SqlDbType.BigInt).Value = lngfldNLISTestingID
				cmdSQL.Parameters.Add("@fldNLISTestingType", SqlDbType.VarChar).Value = strfldNLISTestingType
				cmdSQL.Parameters.Add("@fldNLISTestingProgram", SqlDbType.VarChar).Value = strfldNLISTestingProgram
				cmdSQL.Parameters.Add("@fldNLISTestingstatusCode", SqlDbType.VarChar).Value = strfldNLISTestingstatusCode
				cmdSQL.Parameters.Add("@fldNLISTestingStateCode", SqlDbType.VarChar).Value = strfldNLISTestingStateCode
				cmdSQL.Parameters.Add("@fldNLISTestingProcessorType", SqlDbType.VarChar).Value = strfldNLISTestingProcessorType
				cmdSQL.Parameters.Add("@fldNLISTestingRegim", SqlDbType.VarChar).Value = strfldNLISTestingRegim
				cmdSQL.Parameters.Add("@fldNLISTestingBasis", SqlDbType.VarChar).Value = strfldNLISTestingBasis
				cmdSQL.Parameters.Add("@fldNLISTestingReportable", SqlDbType.Bit).Value = blnfldNLISTestingReportable
				cmdSQL.Parameters.Add("@fldNLISTestingCritical", SqlDbType.Bit).Value = blnfldNLISTestingCritical
				cmdSQL.Parameters.Add("@fldNLISTestingResidue", SqlDbType.Bit).Value = blnfldNLISTestingResidue
				cmdSQL.Parameters.Add("@fldNLISTestingAction", SqlDbType.VarChar).Value = strfldNLISTestingAction
				cmdSQL.Parameters.Add("@fldNLISTestingInstructions", SqlDbType.VarChar).Value = strfldNLISTestingInstructions

				' Execute the SQL
				cmdSQL.ExecuteNonQuery()
			End Using

		Catch _ThreadAbortException As Threading.ThreadAbortException
			' Do not treat as error (occurs when form is closed before retrieval of data is complete)
			Throw

		Catch ex As Exception
			' Notify the user of any errors that occur
			Throw New ApplicationException("clsDbNLISTesting.Update: Error updating record in table ""NLISTesting"": " & ex.Message, ex)

		End Try

	End Sub

  ''' *********************************************************************
  ''' <summary>
  ''' UPDATE a record in the [NLISTesting] table
  ''' </summary>
  ''' 
  ''' <param name="scConnection">SqlConnection situs</param>
  ''' <param name="drRow">NLISTesting DataRow</param>
  ''' *********************************************************************
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal drRow As clsDbNLISTesting.clsDrNLISTesting)

		' The same ownership rule applies as in the overload above: scConnection must be open, and
		' it must carry no pending transaction. Values come from drRow as read, with no
		' conversion.
		Try

			' Define the UPDATE SQL statement.
			' Notes: Field names and table name in brackets
			'			 ID field (primary key) = @ID
			'			 In general all fields = @field_name
			Const SQL As String = "UPDATE [NLISTesting] " & _
					"SET [fldNLISTestingType] = @fldNLISTestingType, " &
			"[fldNLISTestingProgram] = @fldNLISTestingProgram, " &
			"[fldNLISTestingstatusCode] = @fldNLISTestingstatusCode, " &
			"[fldNLISTestingStateCode] = @fldNLISTestingStateCode, " &
			"[fldNLISTestingProcessorType] = @fldNLISTestingProcessorType, " &
			"[fldNLISTestingRegim] = @fldNLISTestingRegim, " &
			"[fldNLISTestingBasis] = @fldNLISTestingBasis, " &
			"[fldNLISTestingReportable] = @fldNLISTestingReportable, " &
			"[fldNLISTestingCritical] = @fldNLISTestingCritical, " &
			"[fldNLISTestingResidue] = @fldNLISTestingResidue, " &
			"[fldNLISTestingAction] = @fldNLISTestingAction, " &
			"[fldNLISTestingInstructions] = @fldNLISTestingInstructions " & _
					"WHERE [fldNLISTestingID] = @fldNLISTestingID"

			' Create a new SqlCommand with passed connection
			' (Let the caller close the connection)
			Using cmdSQL As New SqlClient.SqlCommand(SQL, scConnection)
				cmdSQL.CommandTimeout = 30


				cmdSQL.Parameters.Add("@fldNLISTestingID", SqlDbType.BigInt).Value = drRow(FieldNamefldNLISTestingID)
				cmdSQL.Parameters.Add("@fldNLISTestingType", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISTestingType)
				cmdSQL.Parameters.Add("@fldNLISTestingProgram", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISTestingProgram)
				cmdSQL.Parameters.Add("@fldNLISTestingstatusCode", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISTestingstatusCode)
				cmdSQL.Parameters.Add("@fldNLISTestingStateCode", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISTestingStateCode)
				cmdSQL.Parameters.Add("@fldNLISTestingProcessorType", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISTestingProcessorType)
				cmdSQL.Parameters.Add("@fldNLISTestingRegim", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISTestingRegim)
				cmdSQL.Parameters.Add("@fldNLISTestingBasis", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISTestingBasis)
				cmdSQL.Parameters.Add("@fldNLISTestingReportable", SqlDbType.Bit).Value = drRow(FieldNamefldNLISTestingReportable)
				cmdSQL.Parameters.Add("@fldNLISTestingCritical", SqlDbType.Bit).Value = drRow(FieldNamefldNLISTestingCritical)
				cmdSQL.Parameters.Add("@fldNLISTestingResidue", SqlDbType.Bit).Value = drRow(FieldNamefldNLISTestingResidue)
				cmdSQL.Parameters.Add("@fldNLISTestingAction", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISTestingAction)
				cmdSQL.Parameters.Add("@fldNLISTestingInstructions", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISTestingInstructions)
				' Execute the SQL
				cmdSQL.ExecuteNonQuery()
			End Using

		Catch _ThreadAbortException As Threading.ThreadAbortException
			' Do not treat as error (occurs when form is closed before retrieval of data is complete)
			Throw

		Catch ex As Exception
			' Notify the user of any errors that occur
			Throw New ApplicationException("clsDbNLISTesting.Update: Error updating record in table ""NLISTesting"": " & ex.Message, ex)

		End Try

	End Sub

  ''' *********************************************************************
  ''' <summary>
  ''' UPDATE a record in the [NLISTesting] table
  ''' </summary>
  ''' 
  ''' <param name="scConnection">SqlConnection situs</param>
  ''' <param name="lngfldNLISTestingID">NLISTesting Primary Key</param>
  ''' <param name="aspParams">Array of update parameters (e.g. {New SqlParameter("@FooId", 1),
  ''' New SqlParameter("@FooDate", Now)}</param>
  ''' *********************************************************************
	Friend Shared Sub Update(scConnection As SqlConnection, _
																							 lngfldNLISTestingID As Long, _
																							 ParamArray aspParams() As SqlParameter)

		Dim astrSqlSetList As New List(Of String)

		' The same name rules apply as in the ParamArray overload that opens its own connection.
		' Here scConnection must already be open, and it stays open afterwards.
		Try

			' Build the List of fields to update.
			' Validate the fields passed in the array first
			For Each spParameter As SqlParameter In aspParams
				' Only the "@" is checked. The remainder must be an exact column name of
				' NLISTesting.
				If Not spParameter.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
				End If

				' Validation OK -- add the parameter to the List
				astrSqlSetList.Add("[" & spParameter.ParameterName.TrimStart("@"c) & "] = " & spParameter.ParameterName)
			Next

			' Define the SQL UPDATE statement.
			' Notes: Field names and table name in brackets
			Dim strSQL As String = "UPDATE [NLISTesting] " & _
				"SET " & String.Join(", ", astrSqlSetList.ToArray) & " " & _
				"WHERE [fldNLISTestingID] = @fldNLISTestingID"

			' Create a new SqlCommand with passed connection
			' (Let the caller close the connection)
			Using cmdSQL As New SqlClient.SqlCommand(strSQL, scConnection)
				cmdSQL.CommandTimeout = 30

				' Added before the caller's parameters. An aspParams entry with this name clashes
				' with it, as in the overload above.
				cmdSQL.Parameters.Add("@fldNLISTestingID", SqlDbType.BigInt).Value = lngfldNLISTestingID

				' Add the update parameters
				cmdSQL.Parameters.AddRange(aspParams)

				' Execute the SQL
				cmdSQL.ExecuteNonQuery()
			End Using

		Catch _ThreadAbortException As Threading.ThreadAbortException
			' Do not treat as error (occurs when form is closed before retrieval of data is complete)
			Throw

		Catch ex As Exception
			' Notify the user of any errors that occur
			Throw New ApplicationException("clsDbNLISTesting.Update: Error updating record in table ""NLISTesting"": " & ex.Message, ex)

		End Try

	End Sub

  ''' *********************************************************************
  ''' <summary>
  ''' UPDATE a record in the [NLISTesting] table
  ''' </summary>
  ''' 
  ''' <param name="scConnection">SqlConnection situs</param>
  ''' <param name="stTransaction">SQL transacion</param>
  ''' <param name="lngfldNLISTestingID">NLISTesting Primary Key</param>
  ''' *********************************************************************
	Friend Shared Sub Update(scConnection As SqlConnection, _
																							 stTransaction As SqlTransaction, _
																							 lngfldNLISTestingID As Long, _
			ByVal strfldNLISTestingType As String, _
			ByVal strfldNLISTestingProgram As String, _
			ByVal strfldNLISTestingstatusCode As String, _
			ByVal strfldNLISTestingStateCode As String, _
			ByVal strfldNLISTestingProcessorType As String, _
			ByVal strfldNLISTestingRegim As String, _
			ByVal strfldNLISTestingBasis As String, _
			ByVal blnfldNLISTestingReportable As Boolean, _
			ByVal blnfldNLISTestingCritical As Boolean, _
			ByVal blnfldNLISTestingResidue As Boolean, _
			ByVal strfldNLISTestingAction As String, _
			ByVal strfldNLISTestingInstructions As String)

		' stTransaction must have been started on scConnection, because SqlClient rejects a
		' command whose transaction belongs to another connection. Commit and rollback are left to
		' the caller. A failure here is rethrown without rolling anything back, so the caller
		' decides whether earlier work in the transaction stands.
		Try

			' Define the UPDATE SQL statement.
			' Notes: Field names and table name in brackets
			'			 ID field (primary key) = @ID
			'			 In general all fields = @field_name
			Const SQL As String = "UPDATE [NLISTesting] " & _
					"SET [fldNLISTestingType] = @fldNLISTestingType, " &
			"[fldNLISTestingProgram] = @fldNLISTestingProgram, " &
			"[fldNLISTestingstatusCode] = @fldNLISTestingstatusCode, " &
			"[fldNLISTestingStateCode] = @fldNLISTestingStateCode, " &
			"[fldNLISTestingProcessorType] = @fldNLISTestingProcessorType, " &
			"[fldNLISTestingRegim] = @fldNLISTestingRegim, " &
			"[fldNLISTestingBasis] = @fldNLISTestingBasis, " &
			"[fldNLISTestingReportable] = @fldNLISTestingReportable, " &
			"[fldNLISTestingCritical] = @fldNLISTestingCritical, " &
			"[fldNLISTestingResidue] = @fldNLISTestingResidue, " &
			"[fldNLISTestingAction] = @fldNLISTestingAction, " &
			"[fldNLISTestingInstructions] = @fldNLISTestingInstructions " & _
					"WHERE [fldNLISTestingID] = @fldNLISTestingID"

			' Create a new SqlCommand with passed connection
			' (Let the caller close the connection)
			Using cmdSQL As New SqlClient.SqlCommand(SQL, scConnection, stTransaction)
				cmdSQL.CommandTimeout = 30


				cmdSQL.Parameters.Add("@fldNLISTestingID", SqlDbType.BigInt).Value = lngfldNLISTestingID
				cmdSQL.Parameters.Add("@fldNLISTestingType", SqlDbType.VarChar).Value = strfldNLISTestingType
				cmdSQL.Parameters.Add("@fldNLISTestingProgram", SqlDbType.VarChar).Value = strfldNLISTestingProgram
				cmdSQL.Parameters.Add("@fldNLISTestingstatusCode", SqlDbType.VarChar).Value = strfldNLISTestingstatusCode
				cmdSQL.Parameters.Add("@fldNLISTestingStateCode", SqlDbType.VarChar).Value = strfldNLISTestingStateCode
				cmdSQL.Parameters.Add("@fldNLISTestingProcessorType", SqlDbType.VarChar).Value = strfldNLISTestingProcessorType
				cmdSQL.Parameters.Add("@fldNLISTestingRegim", SqlDbType.VarChar).Value = strfldNLISTestingRegim
				cmdSQL.Parameters.Add("@fldNLISTestingBasis", SqlDbType.VarChar).Value = strfldNLISTestingBasis
				cmdSQL.Parameters.Add("@fldNLISTestingReportable", SqlDbType.Bit).Value = blnfldNLISTestingReportable
				cmdSQL.Parameters.Add("@fldNLISTestingCritical", SqlDbType.Bit).Value = blnfldNLISTestingCritical
				cmdSQL.Parameters.Add("@fldNLISTestingResidue", SqlDbType.Bit).Value = blnfldNLISTestingResidue
				cmdSQL.Parameters.Add("@fldNLISTestingAction", SqlDbType.VarChar).Value = strfldNLISTestingAction
				cmdSQL.Parameters.Add("@fldNLISTestingInstructions", SqlDbType.VarChar).Value = strfldNLISTestingInstructions

				' Execute the SQL
				cmdSQL.ExecuteNonQuery()
			End Using

		Catch _ThreadAbortException As Threading.ThreadAbortException
			' Do not treat as error (occurs when form is closed before retrieval of data is complete)
			Throw

		Catch ex As Exception
			' Notify the user of any errors that occur
			Throw New ApplicationException("clsDbNLISTesting.Update: Error updating record in table ""NLISTesting"": " & ex.Message, ex)

		End Try

	End Sub

  ''' *********************************************************************
  ''' <summary>
  ''' UPDATE a record in the [NLISTesting] table
  ''' </summary>
  ''' 
  ''' <param name="scConnection">SqlConnection situs</param>
  ''' <param name="stTransaction">SQL transacion</param>
  ''' <param name="drRow">NLISTesting DataRow</param>
  ''' *********************************************************************
	Friend Shared Sub Update(scConnection As SqlConnection, _
																							 stTransaction As SqlTransaction, _
																							 drRow As clsDbNLISTesting.clsDrNLISTesting)

		' The same transaction rules apply as in the argument overload. Here the key and all
		' values come from drRow, so the row's ID column decides which record is changed.
		Try

			' Define the UPDATE SQL statement.
			' Notes: Field names and table name in brackets
			'			 ID field (primary key) = @ID
			'			 In general all fields = @field_name
			Const SQL As String = "UPDATE [NLISTesting] " & _
					"SET [fldNLISTestingType] = @fldNLISTestingType, " &
			"[fldNLISTestingProgram] = @fldNLISTestingProgram, " &
			"[fldNLISTestingstatusCode] = @fldNLISTestingstatusCode, " &
			"[fldNLISTestingStateCode] = @fldNLISTestingStateCode, " &
			"[fldNLISTestingProcessorType] = @fldNLISTestingProcessorType, " &
			"[fldNLISTestingRegim] = @fldNLISTestingRegim, " &
			"[fldNLISTestingBasis] = @fldNLISTestingBasis, " &
			"[fldNLISTestingReportable] = @fldNLISTestingReportable, " &
			"[fldNLISTestingCritical] = @fldNLISTestingCritical, " &
			"[fldNLISTestingResidue] = @fldNLISTestingResidue, " &
			"[fldNLISTestingAction] = @fldNLISTestingAction, " &
			"[fldNLISTestingInstructions] = @fldNLISTestingInstructions " & _
					"WHERE [fldNLISTestingID] = @fldNLISTestingID"

			' Create a new SqlCommand with passed connection
			' (Let the caller close the connection)
			Using cmdSQL As New SqlClient.SqlCommand(SQL, scConnection, stTransaction)
				cmdSQL.CommandTimeout = 30


				cmdSQL.Parameters.Add("@fldNLISTestingID", SqlDbType.BigInt).Value = drRow(FieldNamefldNLISTestingID)
				cmdSQL.Parameters.Add("@fldNLISTestingType", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISTestingType)
				cmdSQL.Parameters.Add("@fldNLISTestingProgram", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISTestingProgram)
				cmdSQL.Parameters.Add("@fldNLISTestingstatusCode", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISTestingstatusCode)
				cmdSQL.Parameters.Add("@fldNLISTestingStateCode", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISTestingStateCode)
				cmdSQL.Parameters.Add("@fldNLISTestingProcessorType", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISTestingProcessorType)
				cmdSQL.Parameters.Add("@fldNLISTestingRegim", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISTestingRegim)
				cmdSQL.Parameters.Add("@fldNLISTestingBasis", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISTestingBasis)
				cmdSQL.Parameters.Add("@fldNLISTestingReportable", SqlDbType.Bit).Value = drRow(FieldNamefldNLISTestingReportable)
				cmdSQL.Parameters.Add("@fldNLISTestingCritical", SqlDbType.Bit).Value = drRow(FieldNamefldNLISTestingCritical)
				cmdSQL.Parameters.Add("@fldNLISTestingResidue", SqlDbType.Bit).Value = drRow(FieldNamefldNLISTestingResidue)
				cmdSQL.Parameters.Add("@fldNLISTestingAction", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISTestingAction)
				cmdSQL.Parameters.Add("@fldNLISTestingInstructions", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISTestingInstructions)
				' Execute the SQL
				cmdSQL.ExecuteNonQuery()
			End Using

		Catch _ThreadAbortException As Threading.ThreadAbortException
			' Do not treat as error (occurs when form is closed before retrieval of data is complete)
			Throw

		Catch ex As Exception
			' Notify the user of any errors that occur
			Throw New ApplicationException("clsDbNLISTesting.Update: Error updating record in table ""NLISTesting"": " & ex.Message, ex)

		End Try

	End Sub

End Class
