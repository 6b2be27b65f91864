Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbMSAGrade

  ''' <summary>
  ''' Fill the passed DataSet with the MSAGrade data
  ''' </summary>
	''' <param name="dsDataSet">DataSet to fill</param>
	''' <param name="strOrderBy">Sort Order</param>
	''' <param name="lngfldMSAGradeID">fldMSAGradeID value used to select data</param>
	''' <remarks>
	''' DataSet must already contain the MSAGrade table schema
	''' </remarks>
	''' <history>
	''' ?            - Added Comment
	''' </history>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
														 ByVal strOrderBy As String, _
														 ByVal lngfldMSAGradeID As Long)
		' Build the SQL Select
    Dim strSQL As String = "SELECT [fldMSAGradeID], [fldMSAGradeDescription], [fldMSAGradeActive] FROM [MSAGrade] WHERE [fldMSAGradeID] = @fldMSAGradeID ORDER BY " & OrderByTerm(strOrderBy)

    ' Opens and closes its own connection from Connection.PcsConnectionString, so the read runs
    ' outside any caller's transaction. strOrderBy is appended verbatim after ORDER BY and must be
    ' a valid ordering list such as "[fldMSAGradeDescription] ASC".
    Try

      ' Get Connection to the Database using configured Connection string
      Using cnPcs As New SqlConnection(Connection.PcsConnectionString)
        ' Open DB connection
        cnPcs.Open()

        ' Get Command Object for this connection
        Using cmdSelect As New SqlCommand(strSQL, cnPcs)
          ' Thirty seconds. A slower query raises a SqlException that surfaces wrapped in the
          ' ApplicationException below.
          cmdSelect.CommandTimeout = 30

          ' AddWithValue infers the SQL type from the Long, so the value is sent as bigint.
          cmdSelect.Parameters.AddWithValue("@fldMSAGradeID", lngfldMSAGradeID)

          ' Get Adapter to fill data
          Using daTable As New SqlDataAdapter(cmdSelect)
            ' Fill adds to the existing "MSAGrade" table. If that table has a primary key, rows
            ' with matching keys are overwritten; otherwise each call appends another copy of the
            ' rows.
            daTable.Fill(dsDataSet, "MSAGrade")
          End Using
        End Using

        ' Close connection to DB
        cnPcs.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      ' ThreadAbortException is rethrown as is so it is not wrapped. This handler must stay ahead
      ' of the general Exception handler, which would otherwise catch it first.
      Throw   'Ignore this Exception
    Catch ex As Exception

      ' Save current stack trace and Report Error
      Throw New ApplicationException("clsDbMSAGrade.Fill: " & _
                                     "Error retrieving data from table ""MSAGrade"": " & _
                                      ex.Message, ex)
    End Try

  End Sub

  ''' <summary>
  ''' Fill the passed DataSet with the MSAGrade data
  ''' </summary>
	''' <param name="dsDataSet">DataSet to fill</param>
	''' <param name="scConnection">SqlConnection to database</param>
	''' <remarks>
	''' DataSet must already contain the MSAGrade table schema
	''' </remarks>
	''' <history>
	''' ?            - Added Comment
	''' </history>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
												 ByVal scConnection As SqlConnection)
    'Build the SQL Select
    Dim strSQL As String = "SELECT [fldMSAGradeID], [fldMSAGradeDescription], [fldMSAGradeActive] FROM [MSAGrade]"

    ' The caller owns the connection; this method neither opens nor closes it. SqlDataAdapter.Fill
    ' opens a closed connection for the call and closes it again, but leaves an open one open. If
    ' the connection has an active transaction, use the overload that takes it, since SqlClient
    ' rejects a command on such a connection without its transaction.
    Try
      'Get Command Object for this connection
      Using cmdSelect As New SqlCommand(strSQL, scConnection)
        cmdSelect.CommandTimeout = 30

        'Get Adapter to fill data
        Using daTable As New SqlDataAdapter(cmdSelect)
          ' Repeated calls into the same DataSet append to, or merge by key into, the one
          ' "MSAGrade" table.
          daTable.Fill(dsDataSet, "MSAGrade")
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      'Ignore this Exception
      Throw
    Catch ex As Exception
      'Save current stack trace and Report Error
      Throw New ApplicationException("clsDbMSAGrade.Fill: " & _
                                     "Error retrieving data from table ""MSAGrade"": " & _
                                      ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Fill the passed DataSet with the MSAGrade data
  ''' </summary>
	''' <param name="dsDataSet">DataSet to fill</param>
	''' <param name="strOrderBy">Sort Order</param>
	''' <param name="scConnection">SqlConnection to database</param>
	''' <remarks>
	''' DataSet must already contain the MSAGrade table schema
	''' </remarks>
	''' <history>
	''' ?            - Added Comment
	''' </history>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
														 ByVal strOrderBy As String, _
														 ByVal scConnection As SqlConnection)
    'Build the SQL Select
    Dim strSQL As String = "SELECT [fldMSAGradeID], [fldMSAGradeDescription], [fldMSAGradeActive] FROM [MSAGrade] ORDER BY " & OrderByTerm(strOrderBy)

    ' Same as the connection overload above, with strOrderBy appended verbatim after ORDER BY.
    Try
      'Get Command Object for this connection
      Using cmdSelect As New SqlCommand(strSQL, scConnection)
        cmdSelect.CommandTimeout = 30

        'Get Adapter to fill data
        Using daTable As New SqlDataAdapter(cmdSelect)
          daTable.Fill(dsDataSet, "MSAGrade")
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      'Ignore this Exception
      Throw
    Catch ex As Exception
      'Save current stack trace and Report Error
      Throw New ApplicationException("clsDbMSAGrade.Fill: " & _
                                     "Error retrieving data from table ""MSAGrade"": " & _
                                      ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Fill the passed DataSet with the MSAGrade data
  ''' </summary>
	''' <param name="dsDataSet">DataSet to fill</param>
	''' <param name="scConnection">SqlConnection to database</param>
	''' <param name="aspParams">Array of SqlParameters to filter the data by</param>
	''' <remarks>
	''' DataSet must already contain the MSAGrade table schema
	''' </remarks>
	''' <history>
	''' ?            - Added Comment
	''' </history>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
												 ByVal scConnection As SqlConnection, _
												 ByVal ParamArray aspParams() As SqlParameter)
    ' Each parameter becomes an equality condition on the column of the same name.
    Try
      ' Build list of filters, if any, for the SQL Select
			Dim lstFilter As New List(Of String)
			Dim strSql As String = "SELECT [fldMSAGradeID], [fldMSAGradeDescription], [fldMSAGradeActive] FROM [MSAGrade]"

			For Each objParam As SqlParameter In aspParams
				' This check runs before the command is built. The exception raised here is caught
				' below and rethrown wrapped in the "Error retrieving data" ApplicationException.
				If Not objParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " & _
						objParam.ParameterName)
				End If
				' The column name is the parameter name with every leading and trailing '@'
				' trimmed, so "@fldMSAGradeActive" yields "[fldMSAGradeActive] =
				' @fldMSAGradeActive". The name must therefore match a column of MSAGrade exactly.
				lstFilter.Add("[" & objParam.ParameterName.Trim("@"c) & "] = " & objParam.ParameterName)
			Next

			' Filters are joined with AND, so every parameter must match. With no parameters the
			' WHERE is omitted and the whole table is loaded. For example, two parameters give "
			' WHERE [fldMSAGradeID] = @fldMSAGradeID AND [fldMSAGradeActive] =
			' @fldMSAGradeActive".
			If lstFilter.Count > 0 Then strSql &= " WHERE " & Join(lstFilter.ToArray, " AND ")

      'Get Command Object for this connection
			Using cmdSelect As New SqlCommand(strSql, scConnection)
        cmdSelect.CommandTimeout = 30
        ' A SqlParameter can belong to only one command's collection at a time. Callers must pass
        ' fresh parameter objects to each call rather than reuse ones already added to another
        ' command.
        cmdSelect.Parameters.AddRange(aspParams)

        'Get Adapter to fill data
        Using daTable As New SqlDataAdapter(cmdSelect)
          ' The returned row count is ignored; a filter that matches nothing leaves the table
          ' unchanged and raises no error.
          daTable.Fill(dsDataSet, "MSAGrade")
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw   'Ignore this Exception
    Catch ex As Exception
      ' Save current stack trace and Report Error
      Throw New ApplicationException("clsDbMSAGrade.Fill: " & _
                                     "Error retrieving data from table ""MSAGrade"": " & _
                                      ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Fill the passed DataSet with the MSAGrade data
  ''' </summary>
	''' <param name="dsDataSet">DataSet to fill</param>
	''' <param name="strOrderBy">Sort Order</param>
	''' <param name="scConnection">SqlConnection to database</param>
	''' <param name="aspParams">Array of SqlParameters to filter the data by</param>
	''' <remarks>
	''' DataSet must already contain the MSAGrade table schema
	''' </remarks>
	''' <history>
	''' ?            - Added Comment
	''' </history>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
														 ByVal strOrderBy As String, _
														 ByVal scConnection As SqlConnection, _
														 ByVal ParamArray aspParams() As SqlParameter)
    ' Same filtering as Fill with parameters, followed by the sort order.
    Try
      ' Build list of filters, if any, for the SQL Select
			Dim lstFilter As New List(Of String)
			Dim strSql As String = "SELECT [fldMSAGradeID], [fldMSAGradeDescription], [fldMSAGradeActive] FROM [MSAGrade]"

			For Each objParam As SqlParameter In aspParams
				If Not objParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " & _
						objParam.ParameterName)
				End If
				lstFilter.Add("[" & objParam.ParameterName.Trim("@"c) & "] = " & objParam.ParameterName)
			Next

			If lstFilter.Count > 0 Then strSql &= " WHERE " & Join(lstFilter.ToArray, " AND ")
			' ORDER BY must follow the WHERE clause, so the sort is appended only after all
			' filters. It is appended even when there are no filters.
			strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

      'Get Command Object for this connection
			Using cmdSelect As New SqlCommand(strSql, scConnection)
        cmdSelect.CommandTimeout = 30
        cmdSelect.Parameters.AddRange(aspParams)

        'Get Adapter to fill data
        Using daTable As New SqlDataAdapter(cmdSelect)
          daTable.Fill(dsDataSet, "MSAGrade")
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw   'Ignore this Exception
    Catch ex As Exception
      ' Save current stack trace and Report Error
      Throw New ApplicationException("clsDbMSAGrade.Fill: " & _
                                     "Error retrieving data from table ""MSAGrade"": " & _
                                      ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Fill the passed DataSet with the MSAGrade data
  ''' </summary>
	''' <param name="dsDataSet">DataSet to fill</param>
	''' <param name="scConnection">SqlConnection to database</param>
	''' <param name="aspParams">Array of SqlParameters to filter the data by. Uses LIKE on string fields</param>
	''' <remarks>
	''' DataSet must already contain the MSAGrade table schema
	''' </remarks>
	''' <history>
	''' ?            - Added Comment
	''' </history>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
													 ByVal scConnection As SqlConnection, _
													 ByVal ParamArray aspParams() As SqlParameter)
    ' Like Fill with parameters, but string-valued parameters are matched with LIKE and all other
    ' values with "=".
    Try
      ' Build list of filters, if any, for the SQL Select
			Dim lstFilter As New List(Of String)
			Dim strSql As String = "SELECT [fldMSAGradeID], [fldMSAGradeDescription], [fldMSAGradeActive] FROM [MSAGrade]"

			For Each objParam As SqlParameter In aspParams
				If Not objParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " & _
						objParam.ParameterName)
				End If
				' Only a String value selects LIKE, and the caller supplies any wildcards. For
				' example, "Line%" matches values starting with "Line", while a value without
				' wildcards behaves much like equality. Nothing or DBNull is not a String, so it
				' falls to the "=" branch.
				If TypeOf (objParam.Value) Is String Then
					lstFilter.Add("[" & objParam.ParameterName.Trim("@"c) & "] LIKE " & objParam.ParameterName)
				Else
					' A DBNull value here produces "= NULL", which under default ANSI_NULLS
					' matches no rows; it does not select rows whose column is null.
					lstFilter.Add("[" & objParam.ParameterName.Trim("@"c) & "] = " & objParam.ParameterName)
				End If
			Next

			If lstFilter.Count > 0 Then strSql &= " WHERE " & Join(lstFilter.ToArray, " AND ")

      'Get Command Object for this connection
			Using cmdSelect As New SqlCommand(strSql, scConnection)
        cmdSelect.CommandTimeout = 30
        cmdSelect.Parameters.AddRange(aspParams)

        'Get Adapter to fill data
        Using daTable As New SqlDataAdapter(cmdSelect)
          daTable.Fill(dsDataSet, "MSAGrade")
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw   'Ignore this Exception
    Catch ex As Exception
      ' Save current stack trace and Report Error
      Throw New ApplicationException("clsDbMSAGrade.Fill: " & _
                                     "Error retrieving data from table ""MSAGrade"": " & _
                                      ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Fill the passed DataSet with the MSAGrade data
  ''' </summary>
	''' <param name="dsDataSet">DataSet to fill</param>
	''' <param name="strOrderBy">Sort Order</param>
	''' <param name="scConnection">SqlConnection to database</param>
	''' <param name="aspParams">Array of SqlParameters to filter the data by. Uses LIKE on string fields</param>
	''' <remarks>
	''' DataSet must already contain the MSAGrade table schema
	''' </remarks>
	''' <history>
	''' ?            - Added Comment
	''' </history>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
															 ByVal strOrderBy As String, _
															 ByVal scConnection As SqlConnection, _
															 ByVal ParamArray aspParams() As SqlParameter)
    ' Same as FillLike, followed by the sort order.
    Try
      ' Build list of filters, if any, for the SQL Select
			Dim lstFilter As New List(Of String)
			Dim strSql As String = "SELECT [fldMSAGradeID], [fldMSAGradeDescription], [fldMSAGradeActive] FROM [MSAGrade]"

			For Each objParam As SqlParameter In aspParams
				If Not objParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " & _
						objParam.ParameterName)
				End If
				If TypeOf (objParam.Value) Is String Then
					lstFilter.Add("[" & objParam.ParameterName.Trim("@"c) & "] LIKE " & objParam.ParameterName)
				Else
					lstFilter.Add("[" & objParam.ParameterName.Trim("@"c) & "] = " & objParam.ParameterName)
				End If
			Next

			If lstFilter.Count > 0 Then strSql &= " WHERE " & Join(lstFilter.ToArray, " AND ")
			strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

      'Get Command Object for this connection
			Using cmdSelect As New SqlCommand(strSql, scConnection)
        cmdSelect.CommandTimeout = 30
        cmdSelect.Parameters.AddRange(aspParams)

        'Get Adapter to fill data
        Using daTable As New SqlDataAdapter(cmdSelect)
          daTable.Fill(dsDataSet, "MSAGrade")
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw   'Ignore this Exception
    Catch ex As Exception
      ' Save current stack trace and Report Error
      Throw New ApplicationException("clsDbMSAGrade.Fill: " & _
                                     "Error retrieving data from table ""MSAGrade"": " & _
                                      ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Fill the passed DataSet with the MSAGrade data
  ''' </summary>
	''' <param name="dsDataSet">DataSet to fill</param>
	''' <param name="scConnection">SqlConnection to database</param>
	''' <param name="lngfldMSAGradeID">fldMSAGradeID value used to select data</param>
	''' <remarks>
	''' DataSet must already contain the MSAGrade table schema
	''' </remarks>
	''' <history>
	''' ?            - Added Comment
	''' </history>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
												 ByVal scConnection As SqlConnection, _
												 ByVal lngfldMSAGradeID As Long)
		'Build the SQL Select
    Dim strSQL As String = "SELECT [fldMSAGradeID], [fldMSAGradeDescription], [fldMSAGradeActive] FROM [MSAGrade] WHERE [fldMSAGradeID] = @fldMSAGradeID"

    ' Loads the rows whose fldMSAGradeID equals the id. An id with no row adds nothing and raises
    ' no error.
    Try
      'Get Command Object for this connection
      Using cmdSelect As New SqlCommand(strSQL, scConnection)
        cmdSelect.CommandTimeout = 30

        cmdSelect.Parameters.AddWithValue("@fldMSAGradeID", lngfldMSAGradeID)

        'Get Adapter to fill data
        Using daTable As New SqlDataAdapter(cmdSelect)
          daTable.Fill(dsDataSet, "MSAGrade")
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      'Ignore this Exception
      Throw
    Catch ex As Exception
      'Save current stack trace and Report Error
      Throw New ApplicationException("clsDbMSAGrade.Fill: " & _
                                     "Error retrieving data from table ""MSAGrade"": " & _
                                      ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Fill the passed DataSet with the MSAGrade data
  ''' </summary>
	''' <param name="dsDataSet">DataSet to fill</param>
	''' <param name="strOrderBy">Sort Order</param>
	''' <param name="scConnection">SqlConnection to database</param>
	''' <param name="lngfldMSAGradeID">fldMSAGradeID value used to select data</param>
	''' <remarks>
	''' DataSet must already contain the MSAGrade table schema
	''' </remarks>
	''' <history>
	''' ?            - Added Comment
	''' </history>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
														 ByVal strOrderBy As String, _
														 ByVal scConnection As SqlConnection, _
														 ByVal lngfldMSAGradeID As Long)
		'Build the SQL Select
    Dim strSQL As String = "SELECT [fldMSAGradeID], [fldMSAGradeDescription], [fldMSAGradeActive] FROM [MSAGrade] WHERE [fldMSAGradeID] = @fldMSAGradeID ORDER BY " & OrderByTerm(strOrderBy)

    ' Same as the id overload above, with strOrderBy appended verbatim after ORDER BY.
    Try
      'Get Command Object for this connection
      Using cmdSelect As New SqlCommand(strSQL, scConnection)
        cmdSelect.CommandTimeout = 30

        cmdSelect.Parameters.AddWithValue("@fldMSAGradeID", lngfldMSAGradeID)

        'Get Adapter to fill data
        Using daTable As New SqlDataAdapter(cmdSelect)
          daTable.Fill(dsDataSet, "MSAGrade")
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      'Ignore this Exception
      Throw
    Catch ex As Exception
      'Save current stack trace and Report Error
      Throw New ApplicationException("clsDbMSAGrade.Fill: " & _
                                     "Error retrieving data from table ""MSAGrade"": " & _
                                      ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Fill the passed DataSet with the MSAGrade data
  ''' </summary>
	''' <param name="dsDataSet">DataSet to fill</param>
	''' <param name="scConnection">SqlConnection to database</param>
	''' <param name="stTransaction">SqlTransaction to database</param>
	''' <remarks>
	''' DataSet must already contain the MSAGrade table schema
	''' </remarks>
	''' <history>
	''' ?            - Added Comment
	''' </history>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
												 ByVal scConnection As SqlConnection, _
												 ByVal stTransaction As SqlTransaction)
    'Build the SQL Select
    Dim strSQL As String = "SELECT [fldMSAGradeID], [fldMSAGradeDescription], [fldMSAGradeActive] FROM [MSAGrade]"

    ' The command carries stTransaction, so the connection must be open and be the one the
    ' transaction was started on. Reading inside the transaction lets it see that transaction's
    ' own uncommitted changes.
    Try
      'Get Command Object for this connection
      Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
        cmdSelect.CommandTimeout = 30

        'Get Adapter to fill data
        Using daTable As New SqlDataAdapter(cmdSelect)
          daTable.Fill(dsDataSet, "MSAGrade")
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      'Ignore this Exception
      Throw
    Catch ex As Exception
      'Save current stack trace and Report Error
      Throw New ApplicationException("clsDbMSAGrade.Fill: " & _
                                     "Error retrieving data from table ""MSAGrade"": " & _
                                      ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Fill the passed DataSet with the MSAGrade data
  ''' </summary>
	''' <param name="dsDataSet">DataSet to fill</param>
	''' <param name="strOrderBy">Sort Order</param>
	''' <param name="scConnection">SqlConnection to database</param>
	''' <param name="stTransaction">SqlTransaction to database</param>
	''' <remarks>
	''' DataSet must already contain the MSAGrade table schema
	''' </remarks>
	''' <history>
	''' ?            - Added Comment
	''' </history>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
														 ByVal strOrderBy As String, _
														 ByVal scConnection As SqlConnection, _
														 ByVal stTransaction As SqlTransaction)
    'Build the SQL Select
    Dim strSQL As String = "SELECT [fldMSAGradeID], [fldMSAGradeDescription], [fldMSAGradeActive] FROM [MSAGrade] ORDER BY " & OrderByTerm(strOrderBy)

    ' Same as the transaction overload above, sorted by strOrderBy.
    Try
      'Get Command Object for this connection
      Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
        cmdSelect.CommandTimeout = 30

        'Get Adapter to fill data
        Using daTable As New SqlDataAdapter(cmdSelect)
          daTable.Fill(dsDataSet, "MSAGrade")
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      'Ignore this Exception
      Throw
    Catch ex As Exception
      'Save current stack trace and Report Error
      Throw New ApplicationException("clsDbMSAGrade.Fill: " & _
                                     "Error retrieving data from table ""MSAGrade"": " & _
                                      ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Fill the passed DataSet with the MSAGrade data
  ''' </summary>
	''' <param name="dsDataSet">DataSet to fill</param>
	''' <param name="scConnection">SqlConnection to database</param>
	''' <param name="stTransaction">SqlTransaction to database</param>
	''' <param name="aspParams">Array of SqlParameters to filter the data by</param>
	''' <remarks>
	''' DataSet must already contain the MSAGrade table schema
	''' </remarks>
	''' <history>
	''' ?            - Added Comment
	''' </history>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
												 ByVal scConnection As SqlConnection, _
												 ByVal stTransaction As SqlTransaction, _
												 ByVal ParamArray aspParams() As SqlParameter)
    ' Equality filters run inside the caller's transaction; the parameter rules match the
    ' non-transaction overload.
    Try
      ' Build list of filters, if any, for the SQL Select
			Dim lstFilter As New List(Of String)
			Dim strSql As String = "SELECT [fldMSAGradeID], [fldMSAGradeDescription], [fldMSAGradeActive] FROM [MSAGrade]"

			For Each objParam As SqlParameter In aspParams
				If Not objParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " & _
						objParam.ParameterName)
				End If
				lstFilter.Add("[" & objParam.ParameterName.Trim("@"c) & "] = " & objParam.ParameterName)
			Next

			If lstFilter.Count > 0 Then strSql &= " WHERE " & Join(lstFilter.ToArray, " AND ")

      'Get Command Object for this connection
			Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)
        cmdSelect.CommandTimeout = 30
        ' These parameter objects stay attached to this command's collection, so they cannot be
        ' passed to another call.
        cmdSelect.Parameters.AddRange(aspParams)

        'Get Adapter to fill data
        Using daTable As New SqlDataAdapter(cmdSelect)
          daTable.Fill(dsDataSet, "MSAGrade")
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw   'Ignore this Exception
    Catch ex As Exception
      ' Save current stack trace and Report Error
      Throw New ApplicationException("clsDbMSAGrade.Fill: " & _
                                     "Error retrieving data from table ""MSAGrade"": " & _
                                      ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Fill the passed DataSet with the MSAGrade data
  ''' </summary>
	''' <param name="dsDataSet">DataSet to fill</param>
	''' <param name="strOrderBy">Sort Order</param>
	''' <param name="scConnection">SqlConnection to database</param>
	''' <param name="stTransaction">SqlTransaction to database</param>
	''' <param name="aspParams">Array of SqlParameters to filter the data by</param>
	''' <remarks>
	''' DataSet must already contain the MSAGrade table schema
	''' </remarks>
	''' <history>
	''' ?            - Added Comment
	''' </history>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
														 ByVal strOrderBy As String, _
														 ByVal scConnection As SqlConnection, _
														 ByVal stTransaction As SqlTransaction, _
														 ByVal ParamArray aspParams() As SqlParameter)
    ' Equality filters and sort order inside the caller's transaction.
    Try
      ' Build list of filters, if any, for the SQL Select
			Dim lstFilter As New List(Of String)
			Dim strSql As String = "SELECT [fldMSAGradeID], [fldMSAGradeDescription], [fldMSAGradeActive] FROM [MSAGrade]"

			For Each objParam As SqlParameter In aspParams
				If Not objParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " & _
						objParam.ParameterName)
				End If
				lstFilter.Add("[" & objParam.ParameterName.Trim("@"c) & "] = " & objParam.ParameterName)
			Next

			If lstFilter.Count > 0 Then strSql &= " WHERE " & Join(lstFilter.ToArray, " AND ")
			strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

      'Get Command Object for this connection
			Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)
        cmdSelect.CommandTimeout = 30
        cmdSelect.Parameters.AddRange(aspParams)

        'Get Adapter to fill data
        Using daTable As New SqlDataAdapter(cmdSelect)
          daTable.Fill(dsDataSet, "MSAGrade")
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw   'Ignore this Exception
    Catch ex As Exception
      ' Save current stack trace and Report Error
      Throw New ApplicationException("clsDbMSAGrade.Fill: " & _
                                     "Error retrieving data from table ""MSAGrade"": " & _
                                      ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Fill the passed DataSet with the MSAGrade data
  ''' </summary>
	''' <param name="dsDataSet">DataSet to fill</param>
	''' <param name="scConnection">SqlConnection to database</param>
	''' <param name="stTransaction">SqlTransaction to database</param>
	''' <param name="aspParams">Array of SqlParameters to filter the data by. Uses LIKE on string fields</param>
	''' <remarks>
	''' DataSet must already contain the MSAGrade table schema
	''' </remarks>
	''' <history>
	''' ?            - Added Comment
	''' </history>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
													 ByVal scConnection As SqlConnection, _
													 ByVal stTransaction As SqlTransaction, _
													 ByVal ParamArray aspParams() As SqlParameter)
    ' LIKE on string values and "=" on others, inside the caller's transaction.
    Try
      ' Build list of filters, if any, for the SQL Select
			Dim lstFilter As New List(Of String)
			Dim strSql As String = "SELECT [fldMSAGradeID], [fldMSAGradeDescription], [fldMSAGradeActive] FROM [MSAGrade]"

			For Each objParam As SqlParameter In aspParams
				If Not objParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " & _
						objParam.ParameterName)
				End If
				If TypeOf (objParam.Value) Is String Then
					lstFilter.Add("[" & objParam.ParameterName.Trim("@"c) & "] LIKE " & objParam.ParameterName)
				Else
					lstFilter.Add("[" & objParam.ParameterName.Trim("@"c) & "] = " & objParam.ParameterName)
				End If
			Next

			If lstFilter.Count > 0 Then strSql &= " WHERE " & Join(lstFilter.ToArray, " AND ")

      'Get Command Object for this connection
			Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)
        cmdSelect.CommandTimeout = 30
        cmdSelect.Parameters.AddRange(aspParams)

        'Get Adapter to fill data
        Using daTable As New SqlDataAdapter(cmdSelect)
          daTable.Fill(dsDataSet, "MSAGrade")
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw   'Ignore this Exception
    Catch ex As Exception
      ' Save current stack trace and Report Error
      Throw New ApplicationException("clsDbMSAGrade.Fill: " & _
                                     "Error retrieving data from table ""MSAGrade"": " & _
                                      ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Fill the passed DataSet with the MSAGrade data
  ''' </summary>
	''' <param name="dsDataSet">DataSet to fill</param>
	''' <param name="strOrderBy">Sort Order</param>
	''' <param name="scConnection">SqlConnection to database</param>
	''' <param name="stTransaction">SqlTransaction to database</param>
	''' <param name="aspParams">Array of SqlParameters to filter the data by. Uses LIKE on string fields</param>
	''' <remarks>
	''' DataSet must already contain the MSAGrade table schema
	''' </remarks>
	''' <history>
	''' ?            - Added Comment
	''' </history>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
															 ByVal strOrderBy As String, _
															 ByVal scConnection As SqlConnection, _
															 ByVal stTransaction As SqlTransaction, _
															 ByVal ParamArray aspParams() As SqlParameter)
    ' LIKE on string values and "=" on others, sorted, inside the caller's transaction.
    Try
      ' Build list of filters, if any, for the SQL Select
			Dim lstFilter As New List(Of String)
			Dim strSql As String = "SELECT [fldMSAGradeID], [fldMSAGradeDescription], [fldMSAGradeActive] FROM [MSAGrade]"

			For Each objParam As SqlParameter In aspParams
				If Not objParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " & _
						objParam.ParameterName)
				End If
				If TypeOf (objParam.Value) Is String Then
					lstFilter.Add("[" & objParam.ParameterName.Trim("@"c) & "] LIKE " & objParam.ParameterName)
				Else
					lstFilter.Add("[" & objParam.ParameterName.Trim("@"c) & "] = " & objParam.ParameterName)
				End If
			Next

			If lstFilter.Count > 0 Then strSql &= " WHERE " & Join(lstFilter.ToArray, " AND ")
			strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

      'Get Command Object for this connection
			Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)
        cmdSelect.CommandTimeout = 30
        cmdSelect.Parameters.AddRange(aspParams)

        'Get Adapter to fill data
        Using daTable As New SqlDataAdapter(cmdSelect)
          daTable.Fill(dsDataSet, "MSAGrade")
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw   'Ignore this Exception
    Catch ex As Exception
      ' Save current stack trace and Report Error
      Throw New ApplicationException("clsDbMSAGrade.Fill: " & _
                                     "Error retrieving data from table ""MSAGrade"": " & _
                                      ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Fill the passed DataSet with the MSAGrade data
  ''' </summary>
	''' <param name="dsDataSet">DataSet to fill</param>
	''' <param name="scConnection">SqlConnection to database</param>
	''' <param name="stTransaction">SqlTransaction to database</param>
	''' <param name="lngfldMSAGradeID">fldMSAGradeID value used to select data</param>
	''' <remarks>
	''' DataSet must already contain the MSAGrade table schema
	''' </remarks>
	''' <history>
	''' ?            - Added Comment
	''' </history>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
												 ByVal scConnection As SqlConnection, _
												 ByVal stTransaction As SqlTransaction, _
												 ByVal lngfldMSAGradeID As Long)
    'Build the SQL Select
    Dim strSQL As String = "SELECT [fldMSAGradeID], [fldMSAGradeDescription], [fldMSAGradeActive] FROM [MSAGrade] WHERE [fldMSAGradeID] = @fldMSAGradeID"

    ' Loads by id inside the caller's transaction; an id with no row adds nothing.
    Try
      'Get Command Object for this connection
      Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
        cmdSelect.CommandTimeout = 30

        cmdSelect.Parameters.AddWithValue("@fldMSAGradeID", lngfldMSAGradeID)

        'Get Adapter to fill data
        Using daTable As New SqlDataAdapter(cmdSelect)
          daTable.Fill(dsDataSet, "MSAGrade")
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      'Ignore this Exception
      Throw
    Catch ex As Exception
      'Save current stack trace and Report Error
      Throw New ApplicationException("clsDbMSAGrade.Fill: " & _
                                     "Error retrieving data from table ""MSAGrade"": " & _
                                      ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Delete data from MSAGrade based on passed fields
  ''' </summary>
  ''' <param name="lngfldMSAGradeID">fldMSAGradeID value used to select data to delete</param>
  ''' <remarks>
  ''' Creates it's own database connection
  ''' </remarks>
  ''' <history>
  ''' ?            - Added Comment
  ''' </history>
  Friend Shared Sub Delete(ByVal lngfldMSAGradeID As Long)
		'Build the SQL Delete
    Dim strSQL As String = "DELETE FROM [MSAGrade] WHERE [fldMSAGradeID] = @fldMSAGradeID"

    ' Uses its own connection, so the delete commits on its own and is not part of any caller's
    ' transaction. Deleting an id that does not exist is not an error.
    Try
      'Get Connection to the Database using configured Connection string
      Using cnPcs As New SqlConnection(Connection.PcsConnectionString)
        'Open DB connection
        cnPcs.Open()

        'Get Command Object for this connection
        Using cmdDelete As New SqlCommand(strSQL, cnPcs)
          cmdDelete.CommandTimeout = 30

          ' The Long is sent as bigint, matching the select overloads.
          cmdDelete.Parameters.AddWithValue("@fldMSAGradeID", lngfldMSAGradeID)

          'Execute command
					cmdDelete.ExecuteNonQuery()
				End Using

        'Close connection to DB
        cnPcs.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      'Ignore this Exception
      Throw
    Catch ex As Exception
			'Save current stack trace and Report Error
			Throw New ApplicationException("clsDbMSAGrade.Delete: " & _
																		 "Error deleting data from table ""MSAGrade"": " & _
																			ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Delete data from MSAGrade using passed in filter
  ''' </summary>
  ''' <param name="aspParams">Array of parameters used to filter the data to delete</param>
  ''' <remarks>
  ''' Creates it's own database connection
  ''' </remarks>
  ''' <history>
	''' ?            - Added Comment
  ''' </history>
  Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)
    ' Uses its own connection, so the delete is never part of a caller's transaction. Every
    ' parameter is an equality condition; there is no LIKE form for deletes.
    Try
			' Build list of filters, if any, for the SQL Delete
			Dim lstFilter As New List(Of String)
			Dim strSql As String = "DELETE FROM [MSAGrade]"
			' SQL Connection
			Using cnPcs As New SqlConnection(Connection.PcsConnectionString)
				' The connection is opened before the parameter names are checked. A bad name
				' still releases it, because the Using block disposes it when the exception
				' leaves.
				cnPcs.Open()
				For Each objParam As SqlParameter In aspParams
					If Not objParam.ParameterName.StartsWith("@") Then
						Throw New ApplicationException( _
							"Parameter name missing leading '@'. Parameter: " & _
							objParam.ParameterName)
					End If
					lstFilter.Add("[" & objParam.ParameterName.Trim("@"c) & "] = " & objParam.ParameterName)
				Next
				' With no parameters no WHERE clause is added, and the statement removes every row
				' of MSAGrade.
				If lstFilter.Count > 0 Then strSql &= " WHERE " & Join(lstFilter.ToArray, " AND ")
				' Create Command Object
				Using cmdDelete As New SqlCommand(strSql, cnPcs)
					cmdDelete.CommandTimeout = 30
					' The same single-collection rule applies: pass fresh parameter objects on
					' each call.
					cmdDelete.Parameters.AddRange(aspParams)
					' The affected row count is not checked, so a filter that matches nothing
					' completes without error.
					cmdDelete.ExecuteNonQuery()
				End Using
				' Close DB connection
				cnPcs.Close()
			End Using
    Catch ex As Threading.ThreadAbortException
      ' Rethrown unwrapped, as in the fill methods; keep it ahead of the general handler.
      Throw   'Ignore this Exception
    Catch ex As Exception
      ' Save current stack trace and Report Error
      Throw New ApplicationException("clsDbMSAGrade.Delete: " & _
                                     "Error deleting data from table ""MSAGrade"": " & _
                                      ex.Message, ex)
    End Try
  End Sub

End Class
