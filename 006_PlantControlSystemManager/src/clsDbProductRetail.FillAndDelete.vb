Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbProductRetail

#Region " Public Methods "

  '''*****************************************************************************
  ''' <summary>Fills the specified <see cref="DataSet" /> with data.</summary>
	''' <param name="dsDataSet">A <see cref="DataSet" /> object which will be filled with data.</param>
  ''' <param name="strOrderBy">Sort order for the fill</param>
  ''' <param name="lngfldProductRetailCompanyID">Company ID of the records to return</param>
  '''*****************************************************************************
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal lngfldProductRetailCompanyID As Int64)

    ' Opens and closes its own connection built from PcsConnectionString. The read therefore takes
    ' no part in any transaction the caller holds on another connection.
    Try
      Dim strSQLStatement As String
      ' The ORDER BY text is built before the connection is opened, so an invalid strOrderBy
      ' throws without touching the database.
      strSQLStatement = "SELECT " & _
                              "[fldProductRetailCompanyID], " & _
                              "[fldProductRetailLevel], " & _
                              "[ProductRetailMargin], " & _
                              "[ProductRetailGroup] " & _
                            "FROM [ProductRetail] " & _
                            "WHERE [fldProductRetailCompanyID] = @fldProductRetailCompanyID " & _
                            "ORDER BY " & BuildOrderByClause(strOrderBy)

      ' Using closes and disposes the connection even when Fill throws.
      Using cmConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
        cmConnection.Open()
        Using cmCommand As New SqlClient.SqlCommand(strSQLStatement, cmConnection)
          ' CommandTimeout is in seconds. A query that runs longer than 30 seconds fails with a
          ' SqlException, which the Catch below wraps.
          cmCommand.CommandTimeout = 30
          ' AddWithValue infers SqlDbType.BigInt from the Int64 argument.
          cmCommand.Parameters.AddWithValue("@fldProductRetailCompanyID", lngfldProductRetailCompanyID)
          Using adpAdapter As New SqlClient.SqlDataAdapter(cmCommand)
            ' Fill adds rows to the "ProductRetail" table of dsDataSet and creates that table when
            ' it is absent. Without a primary key on the DataTable, filling twice adds the same
            ' rows twice; with one, matching rows are refreshed instead.
            adpAdapter.Fill(dsDataSet, "ProductRetail")
          End Using
        End Using
        cmConnection.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      ' The abort is rethrown unwrapped. This clause has to stay ahead of Catch ex As Exception,
      ' which would otherwise wrap the abort.
      Throw
    Catch ex As Exception
      ' Every other failure reaches the caller as an ApplicationException with the original as
      ' InnerException. This includes a timeout, a lost connection and an invalid order by clause.
      Throw New System.ApplicationException("clsDbProductRetail.Fill: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)
    End Try

  End Sub


  '''*****************************************************************************
	''' <summary>Fills the specified <see cref="DataSet" /> with data.</summary>
	''' <param name="dsDataSet">A <see cref="DataSet" /> object which will be filled with data.</param>
	''' <param name="scConnection">
	''' An open <see cref="SqlConnection" /> instance to use when communicating
	''' with the data source.
	''' </param>
	''' <remarks>
  ''' Examples: <code>
  ''' ''Returns all records ordered by primary key
  ''' clsDbProductRetail.Fill(dsDataSet, scConnection)
  ''' </code>
  ''' </remarks>
  '''*****************************************************************************
	Friend Shared Sub Fill( _
			ByVal dsDataSet As DataSet, _
			ByVal scConnection As SqlConnection _
	)
    ' Loads every row, with no filter and no order. SqlDataAdapter.Fill opens a closed connection
    ' and closes it again, and leaves an open one open. If scConnection has a pending local
    ' transaction, the command runs without it and execution throws InvalidOperationException; use
    ' the stTransaction overloads in that case.
    Try
      Dim strSQLStatement As String
      strSQLStatement = "SELECT " & _
                              "[fldProductRetailCompanyID], " & _
                              "[fldProductRetailLevel], " & _
                              "[ProductRetailMargin], " & _
                              "[ProductRetailGroup] " & _
                            "FROM [ProductRetail]"
      Using cmCommand As New SqlClient.SqlCommand(strSQLStatement, scConnection)
        cmCommand.CommandTimeout = 30
        Using adpAdapter As New SqlClient.SqlDataAdapter(cmCommand)
          adpAdapter.Fill(dsDataSet, "ProductRetail")
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New System.ApplicationException("clsDbProductRetail.Fill: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)
    End Try
	End Sub

  '''*****************************************************************************
  ''' <summary>Fills the specified <see cref="DataSet" /> with data.</summary>
  ''' <param name="dsDataSet">A <see cref="DataSet" /> object which will be filled with data.</param>
  ''' <param name="scConnection">
  ''' An open <see cref="SqlConnection" /> instance to use when communicating
  ''' with the data source.
  ''' </param>
  ''' <remarks>
  ''' Examples: <code>
  ''' ''Returns all records ordered by the specified order by clause
  ''' clsDbProductRetail.FillSort(dsDataSet, "[fldProductRetailCompanyID] DESC", scConnection)
  ''' </code>
  ''' </remarks>
  '''*****************************************************************************
  Friend Shared Sub FillSort( _
      ByVal dsDataSet As DataSet, _
      ByVal strOrderBy As String, _
      ByVal scConnection As SqlConnection _
  )
    ' Loads every row in the order given by strOrderBy on the passed connection. The same
    ' connection and transaction rules apply as for Fill without a transaction.
    Try
      Dim strSQLStatement As String
      strSQLStatement = "SELECT " & _
                              "[fldProductRetailCompanyID], " & _
                              "[fldProductRetailLevel], " & _
                              "[ProductRetailMargin], " & _
                              "[ProductRetailGroup] " & _
                            "FROM [ProductRetail]" & _
                            " ORDER BY " & BuildOrderByClause(strOrderBy)
      Using cmCommand As New SqlClient.SqlCommand(strSQLStatement, scConnection)
        cmCommand.CommandTimeout = 30
        Using adpAdapter As New SqlClient.SqlDataAdapter(cmCommand)
          adpAdapter.Fill(dsDataSet, "ProductRetail")
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New System.ApplicationException("clsDbProductRetail.Fill: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)
    End Try
  End Sub

  '''*****************************************************************************
	''' <summary>Fills the specified <see cref="DataSet" /> with data.</summary>
	''' <param name="dsDataSet">A <see cref="DataSet" /> object which will be filled with data.</param>
	''' <param name="scConnection">
	''' An open <see cref="SqlConnection" /> instance to use when communicating
	''' with the data source.
	''' </param>
  ''' <param name="aspParams">
  ''' A list of parameters (field name, value pairs) which are used to control the rows returned.
  ''' </param>
  ''' <remarks>
  ''' Examples: <code>
  ''' ''Returns all records matching the specified parameters
  ''' clsDbProductRetail.Fill(dsDataSet, scConnection, New SqlParameter("@fldProductRetailCompanyID", [string]), ...)
  ''' </code>
  ''' </remarks>
  '''*****************************************************************************
	Friend Shared Sub Fill( _
			ByVal dsDataSet As DataSet, _
			ByVal scConnection As SqlConnection, _
      ByVal ParamArray aspParams As SqlParameter() _
	)
    ' Loads the rows equal to every given parameter. Each parameter name must be "@" plus a column
    ' name.
    Try
      Dim strSQLStatement As String
      Dim astrWhereParams As New System.Collections.Generic.List(Of String)
      strSQLStatement = "SELECT " & _
                              "[fldProductRetailCompanyID], " & _
                              "[fldProductRetailLevel], " & _
                              "[ProductRetailMargin], " & _
                              "[ProductRetailGroup] " & _
                            "FROM [ProductRetail]"
      ' Each parameter name, without its "@", becomes the column name in the WHERE clause, so the
      ' name must match a column of ProductRetail or the server rejects the query. For example,
      ' New SqlParameter("@fldProductRetailLevel", 2) yields "[fldProductRetailLevel] =
      ' @fldProductRetailLevel".
      For Each spParam As SqlParameter In aspParams
        ' This check runs before any SQL is sent. The exception is raised inside the Try, so the
        ' caller receives it wrapped in a second ApplicationException.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' Trim("@"c) removes "@" from both ends of the name, and the parameter keeps its full name
        ' for the placeholder.
        astrWhereParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next
      ' With no parameters no WHERE clause is added, and every row of the table is loaded.
      If astrWhereParams.Count > 0 Then
        ' Conditions are joined with AND, so a row must satisfy every parameter. A parameter whose
        ' value is DBNull.Value produces "= @name", which matches no row under the default
        ' ANSI_NULLS setting.
        strSQLStatement &= " WHERE " & Join(astrWhereParams.ToArray, " AND ")
      End If
      Using cmCommand As New SqlClient.SqlCommand(strSQLStatement, scConnection)
        cmCommand.CommandTimeout = 30
        ' A SqlParameter can belong to only one SqlParameterCollection, and this collection is not
        ' cleared. The same parameter objects therefore cannot be added to another command
        ' afterwards.
        cmCommand.Parameters.AddRange(aspParams)
        Using adpAdapter As New SqlClient.SqlDataAdapter(cmCommand)
          adpAdapter.Fill(dsDataSet, "ProductRetail")
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New System.ApplicationException("clsDbProductRetail.Fill: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)
    End Try
	End Sub

  '''*****************************************************************************
  ''' <summary>Fills the specified <see cref="DataSet" /> with data.</summary>
  ''' <param name="dsDataSet">A <see cref="DataSet" /> object which will be filled with data.</param>
  ''' <param name="scConnection">
  ''' An open <see cref="SqlConnection" /> instance to use when communicating
  ''' with the data source.
  ''' </param>
  ''' <param name="aspParams">
  ''' A list of parameters (field name, value pairs) which are used to control the rows returned.
  ''' </param>
  ''' <remarks>
  ''' Examples: <code>
  ''' ''Returns all records matching the specified parameters ordered by the specified order by clause
  ''' clsDbProductRetail.FillSort(dsDataSet, "[fldProductRetailCompanyID] ASC", scConnection, New SqlParameter("@fldProductRetailCompanyID", [string]), ...)
  ''' </code>
  ''' </remarks>
  '''*****************************************************************************
  Friend Shared Sub FillSort( _
      ByVal dsDataSet As DataSet, _
      ByVal strOrderBy As String, _
      ByVal scConnection As SqlConnection, _
      ByVal ParamArray aspParams As SqlParameter() _
  )
    ' Same filter as Fill with parameters, sorted by strOrderBy.
    Try
      Dim strSQLStatement As String
      Dim astrWhereParams As New System.Collections.Generic.List(Of String)
      strSQLStatement = "SELECT " & _
                              "[fldProductRetailCompanyID], " & _
                              "[fldProductRetailLevel], " & _
                              "[ProductRetailMargin], " & _
                              "[ProductRetailGroup] " & _
                            "FROM [ProductRetail]"
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        astrWhereParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next
      If astrWhereParams.Count > 0 Then
        strSQLStatement &= " WHERE " & Join(astrWhereParams.ToArray, " AND ")
      End If
      ' ORDER BY is appended after the WHERE clause, as SQL requires. It is built even when there
      ' are no parameters.
      strSQLStatement &= " ORDER BY " & BuildOrderByClause(strOrderBy)
      Using cmCommand As New SqlClient.SqlCommand(strSQLStatement, scConnection)
        cmCommand.CommandTimeout = 30
        cmCommand.Parameters.AddRange(aspParams)
        Using adpAdapter As New SqlClient.SqlDataAdapter(cmCommand)
          adpAdapter.Fill(dsDataSet, "ProductRetail")
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New System.ApplicationException("clsDbProductRetail.Fill: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)
    End Try
  End Sub

  '''*****************************************************************************
  ''' <summary>Fills the specified <see cref="DataSet" /> with data.</summary>
  ''' <param name="dsDataSet">A <see cref="DataSet" /> object which will be filled with data.</param>
  ''' <param name="scConnection">
  ''' An open <see cref="SqlConnection" /> instance to use when communicating
  ''' with the data source.
  ''' </param>
  ''' <param name="aspParams">
  ''' A list of parameters (field name, value pairs) which are used to control the rows returned.
  ''' </param>
  ''' <remarks>
  ''' Examples: <code>
  ''' ''Returns all records matching the specified parameters where string fields use a LIKE operation
  ''' clsDbProductRetail.FillLike(dsDataSet, scConnection, New SqlParameter("@fldProductRetailCompanyID", [string]), ...)
  ''' </code>
  ''' </remarks>
  '''*****************************************************************************
  Friend Shared Sub FillLike( _
      ByVal dsDataSet As DataSet, _
      ByVal scConnection As SqlConnection, _
      ByVal ParamArray aspParams As SqlParameter() _
  )
    ' Like Fill with parameters, except that string values are compared with LIKE.
    Try
      Dim strSQLStatement As String
      Dim astrWhereParams As New System.Collections.Generic.List(Of String)
      strSQLStatement = "SELECT " & _
                              "[fldProductRetailCompanyID], " & _
                              "[fldProductRetailLevel], " & _
                              "[ProductRetailMargin], " & _
                              "[ProductRetailGroup] " & _
                            "FROM [ProductRetail]"
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' Only a value whose runtime type is String gets LIKE. Every other type, including
        ' DBNull.Value and numbers, gets "=". No wildcards are added, so the caller puts "%" or
        ' "_" into the value: "A%" for @ProductRetailGroup matches groups starting with A, while
        ' "A" matches only "A".
        If TypeOf (spParam.Value) Is String Then
          astrWhereParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
        Else
          astrWhereParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next
      If astrWhereParams.Count > 0 Then
        strSQLStatement &= " WHERE " & Join(astrWhereParams.ToArray, " AND ")
      End If
      Using cmCommand As New SqlClient.SqlCommand(strSQLStatement, scConnection)
        cmCommand.CommandTimeout = 30
        cmCommand.Parameters.AddRange(aspParams)
        Using adpAdapter As New SqlClient.SqlDataAdapter(cmCommand)
          adpAdapter.Fill(dsDataSet, "ProductRetail")
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New System.ApplicationException("clsDbProductRetail.Fill: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)
    End Try
  End Sub

  '''*****************************************************************************
  ''' <summary>Fills the specified <see cref="DataSet" /> with data.</summary>
  ''' <param name="dsDataSet">A <see cref="DataSet" /> object which will be filled with data.</param>
  ''' <param name="strOrderBy">Sort the records by the specified order by clause</param>
  ''' <param name="scConnection">
  ''' An open <see cref="SqlConnection" /> instance to use when communicating
  ''' with the data source.
  ''' </param>
  ''' <param name="aspParams">
  ''' A list of parameters (field name, value pairs) which are used to control the rows returned.
  ''' </param>
  ''' <remarks>
  ''' Examples: <code>
  ''' ''Returns all records matching the specified parameters where string fields use a LIKE operation ordered by the specified order by clause
  ''' clsDbProductRetail.FillLikeSort(dsDataSet, "[fldProductRetailCompanyID] DESC", scConnection, New SqlParameter("@fldProductRetailCompanyID", [string]), ...)
  ''' </code>
  ''' </remarks>
  '''*****************************************************************************
  Friend Shared Sub FillLikeSort( _
      ByVal dsDataSet As DataSet, _
      ByVal strOrderBy As String, _
      ByVal scConnection As SqlConnection, _
      ByVal ParamArray aspParams As SqlParameter() _
  )
    ' Same LIKE filter as FillLike, sorted by strOrderBy.
    Try
      Dim strSQLStatement As String
      Dim astrWhereParams As New System.Collections.Generic.List(Of String)
      strSQLStatement = "SELECT " & _
                              "[fldProductRetailCompanyID], " & _
                              "[fldProductRetailLevel], " & _
                              "[ProductRetailMargin], " & _
                              "[ProductRetailGroup] " & _
                            "FROM [ProductRetail]"
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        If TypeOf (spParam.Value) Is String Then
          astrWhereParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
        Else
          astrWhereParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next
      If astrWhereParams.Count > 0 Then
        strSQLStatement &= " WHERE " & Join(astrWhereParams.ToArray, " AND ")
      End If
      strSQLStatement &= " ORDER BY " & BuildOrderByClause(strOrderBy)
      Using cmCommand As New SqlClient.SqlCommand(strSQLStatement, scConnection)
        cmCommand.CommandTimeout = 30
        cmCommand.Parameters.AddRange(aspParams)
        Using adpAdapter As New SqlClient.SqlDataAdapter(cmCommand)
          adpAdapter.Fill(dsDataSet, "ProductRetail")
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New System.ApplicationException("clsDbProductRetail.Fill: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)
    End Try
  End Sub

  '''*****************************************************************************
  ''' <summary>Fills the specified <see cref="DataSet" /> with data.</summary>
  ''' <param name="dsDataSet">A <see cref="DataSet" /> object which will be filled with data.</param>
  ''' <param name="scConnection">
  ''' An open <see cref="SqlConnection" /> instance to use when communicating
  ''' with the data source.
  ''' </param>
  ''' <param name="lngfldProductRetailCompanyID">Company ID of the records to return</param>
  ''' <remarks>
  ''' Examples: <code>
  ''' ''Returns specific  record for primary key
  ''' clsDbProductRetail.Fill(dsDataSet, scConnection, param1)
  ''' </code></remarks>
  '''*****************************************************************************
  Friend Shared Sub Fill( _
    ByVal dsDataSet As DataSet, _
    ByVal scConnection As SqlConnection, _
    ByVal lngfldProductRetailCompanyID As Int64 _
  )
    ' Loads every row with this company ID, which can be several rows. A company with no rows adds
    ' nothing and raises no error.
    Try
      Dim strSQLStatement As String
      strSQLStatement = "SELECT " & _
                              "[fldProductRetailCompanyID], " & _
                              "[fldProductRetailLevel], " & _
                              "[ProductRetailMargin], " & _
                              "[ProductRetailGroup] " & _
                            "FROM [ProductRetail] " & _
                            "WHERE [fldProductRetailCompanyID] = @fldProductRetailCompanyID"

      Using cmCommand As New SqlClient.SqlCommand(strSQLStatement, scConnection)
        cmCommand.CommandTimeout = 30
        cmCommand.Parameters.AddWithValue("@fldProductRetailCompanyID", lngfldProductRetailCompanyID)
        Using adpAdapter As New SqlClient.SqlDataAdapter(cmCommand)
          adpAdapter.Fill(dsDataSet, "ProductRetail")
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New System.ApplicationException("clsDbProductRetail.Fill: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)
    End Try
  End Sub

  '''*****************************************************************************
  ''' <summary>Fills the specified <see cref="DataSet" /> with data.</summary>
  ''' <param name="dsDataSet">A <see cref="DataSet" /> object which will be filled with data.</param>
  ''' <param name="strOrderBy">Sort the records by the specified order by clause</param>
  ''' <param name="scConnection">
  ''' An open <see cref="SqlConnection" /> instance to use when communicating
  ''' with the data source.
  ''' </param>
  ''' <param name="lngfldProductRetailCompanyID">One or more fields which defines the primary key</param>
  ''' <remarks>
  ''' Examples: <code>
  ''' ''Returns specific record for primary key
  ''' clsDbProductRetail.FillSort(dsDataSet, "[fldProductRetailLevel] DESC", scConnection, param1)
  ''' </code></remarks>
  '''*****************************************************************************
  Friend Shared Sub FillSort( _
  ByVal dsDataSet As DataSet, _
  ByVal strOrderBy As String, _
  ByVal scConnection As SqlConnection, _
  ByVal lngfldProductRetailCompanyID As Int64 _
)
    ' Loads one company's rows sorted by strOrderBy. The order clause is checked before the
    ' command is created.
    Try
      Dim strSQLStatement As String
      strSQLStatement = "SELECT " & _
                              "[fldProductRetailCompanyID], " & _
                              "[fldProductRetailLevel], " & _
                              "[ProductRetailMargin], " & _
                              "[ProductRetailGroup] " & _
                            "FROM [ProductRetail] " & _
                            "WHERE [fldProductRetailCompanyID] = @fldProductRetailCompanyID " & _
                            "ORDER BY " & BuildOrderByClause(strOrderBy)

      Using cmCommand As New SqlClient.SqlCommand(strSQLStatement, scConnection)
        cmCommand.CommandTimeout = 30
        cmCommand.Parameters.AddWithValue("@fldProductRetailCompanyID", lngfldProductRetailCompanyID)
        Using adpAdapter As New SqlClient.SqlDataAdapter(cmCommand)
          adpAdapter.Fill(dsDataSet, "ProductRetail")
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New System.ApplicationException("clsDbProductRetail.Fill: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)
    End Try
  End Sub

  '''*****************************************************************************
	''' <summary>Fills the specified <see cref="DataSet" /> with data.</summary>
	''' <param name="dsDataSet">A <see cref="DataSet" /> object which will be filled with data.</param>
	''' <param name="scConnection">
	''' An open <see cref="SqlConnection" /> instance to use when communicating
	''' with the data source.
	''' </param>
	''' <param name="stTransaction">
	''' The <see cref="SqlTransaction" /> object within which to execute this command.
	''' </param>
	''' <remarks>
  ''' Examples: <code>
  ''' ''Returns all records as part of the specified transaction
  ''' clsDbProductRetail.Fill(dsDataSet, scConnection, stTransaction)
  ''' </code>
  ''' </remarks>
  '''*****************************************************************************
	Friend Shared Sub Fill( _
			ByVal dsDataSet As DataSet, _
			ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction _
	)
    ' Loads every row inside stTransaction. Use this overload when scConnection has a pending
    ' local transaction.
    Try
      Dim strSQLStatement As String
      strSQLStatement = "SELECT " & _
                              "[fldProductRetailCompanyID], " & _
                              "[fldProductRetailLevel], " & _
                              "[ProductRetailMargin], " & _
                              "[ProductRetailGroup] " & _
                            "FROM [ProductRetail]"
      ' stTransaction must belong to scConnection. A transaction from another connection makes the
      ' command throw when it runs.
      Using cmCommand As New SqlClient.SqlCommand(strSQLStatement, scConnection, stTransaction)
        cmCommand.CommandTimeout = 30
        Using adpAdapter As New SqlClient.SqlDataAdapter(cmCommand)
          adpAdapter.Fill(dsDataSet, "ProductRetail")
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New System.ApplicationException("clsDbProductRetail.Fill: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)
    End Try
	End Sub

  '''*****************************************************************************
  ''' <summary>Fills the specified <see cref="DataSet" /> with data.</summary>
  ''' <param name="dsDataSet">A <see cref="DataSet" /> object which will be filled with data.</param>
  ''' <param name="strOrderBy">Sort the records by the specified order by clause</param>
  ''' <param name="scConnection">
  ''' An open <see cref="SqlConnection" /> instance to use when communicating
  ''' with the data source.
  ''' </param>
  ''' <param name="stTransaction">
  ''' The <see cref="SqlTransaction" /> object within which to execute this command.
  ''' </param>
  ''' <remarks>
  ''' Examples: <code>
  ''' ''Returns all records as part of the specified transaction ordered by the specified order by clause
  ''' clsDbProductRetail.FillSort(dsDataSet, "[fldProductRetailCompanyID] DESC", scConnection, stTransaction)
  ''' </code>
  ''' </remarks>
  '''*****************************************************************************
  Friend Shared Sub FillSort( _
      ByVal dsDataSet As DataSet, _
      ByVal strOrderBy As String, _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction _
  )
    ' Loads every row inside stTransaction, sorted by strOrderBy.
    Try
      Dim strSQLStatement As String
      strSQLStatement = "SELECT " & _
                              "[fldProductRetailCompanyID], " & _
                              "[fldProductRetailLevel], " & _
                              "[ProductRetailMargin], " & _
                              "[ProductRetailGroup] " & _
                            "FROM [ProductRetail]" & _
                            " ORDER BY " & BuildOrderByClause(strOrderBy)
      Using cmCommand As New SqlClient.SqlCommand(strSQLStatement, scConnection, stTransaction)
        cmCommand.CommandTimeout = 30
        Using adpAdapter As New SqlClient.SqlDataAdapter(cmCommand)
          adpAdapter.Fill(dsDataSet, "ProductRetail")
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New System.ApplicationException("clsDbProductRetail.Fill: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)
    End Try
  End Sub

  '''*****************************************************************************
	''' <summary>Fills the specified <see cref="DataSet" /> with data.</summary>
	''' <param name="dsDataSet">A <see cref="DataSet" /> object which will be filled with data.</param>
	''' <param name="scConnection">
	''' An open <see cref="SqlConnection" /> instance to use when communicating
	''' with the data source.
	''' </param>
	''' <param name="stTransaction">
	''' The <see cref="SqlTransaction" /> object within which to execute this command.
	''' </param>
  ''' <param name="aspParams">
  ''' A list of parameters (field name, value pairs) which are used to control the rows returned.
  ''' </param>
	''' <remarks>
  ''' Examples: <code>
  ''' ''Returns all records matching the specified parameters as part of the specified transaction
  ''' clsDbProductRetail.Fill(dsDataSet, scConnection, stTransaction, New SqlParameter("@fldProductRetailCompanyID", [string]), ...)
  ''' </code>
  ''' </remarks>
  '''*****************************************************************************
	Friend Shared Sub Fill( _
			ByVal dsDataSet As DataSet, _
			ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, _
      ByVal ParamArray aspParams As SqlParameter() _
	)
    ' Equality filter on the given parameters, run inside stTransaction.
    Try
      Dim strSQLStatement As String
      Dim astrWhereParams As New System.Collections.Generic.List(Of String)
      strSQLStatement = "SELECT " & _
                              "[fldProductRetailCompanyID], " & _
                              "[fldProductRetailLevel], " & _
                              "[ProductRetailMargin], " & _
                              "[ProductRetailGroup] " & _
                            "FROM [ProductRetail]"
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        astrWhereParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next
      If astrWhereParams.Count > 0 Then
        strSQLStatement &= " WHERE " & Join(astrWhereParams.ToArray, " AND ")
      End If
      Using cmCommand As New SqlClient.SqlCommand(strSQLStatement, scConnection, stTransaction)
        cmCommand.CommandTimeout = 30
        cmCommand.Parameters.AddRange(aspParams)
        Using adpAdapter As New SqlClient.SqlDataAdapter(cmCommand)
          adpAdapter.Fill(dsDataSet, "ProductRetail")
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New System.ApplicationException("clsDbProductRetail.Fill: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)
    End Try
	End Sub

  '''*****************************************************************************
  ''' <summary>Fills the specified <see cref="DataSet" /> with data.</summary>
  ''' <param name="dsDataSet">A <see cref="DataSet" /> object which will be filled with data.</param>
  ''' <param name="strOrderBy">Sort the records by the specified order by clause</param>
  ''' <param name="scConnection">
  ''' An open <see cref="SqlConnection" /> instance to use when communicating
  ''' with the data source.
  ''' </param>
  ''' <param name="stTransaction">
  ''' The <see cref="SqlTransaction" /> object within which to execute this command.
  ''' </param>
  ''' <param name="aspParams">
  ''' A list of parameters (field name, value pairs) which are used to control the rows returned.
  ''' </param>
  ''' <remarks>
  ''' Examples: <code>
  ''' ''Returns all records matching the specified parameters as part of the specified transaction ordered by the specified order by clause
  ''' clsDbProductRetail.FillSort(dsDataSet, "[fldProductRetailCompanyID] DESC", scConnection, stTransaction,  New SqlParameter("@fldProductRetailCompanyID", [string]), ...)
  ''' </code>
  ''' </remarks>
  '''*****************************************************************************
  Friend Shared Sub FillSort( _
      ByVal dsDataSet As DataSet, _
      ByVal strOrderBy As String, _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal ParamArray aspParams As SqlParameter() _
  )
    ' Equality filter on the given parameters inside stTransaction, sorted by strOrderBy.
    Try
      Dim strSQLStatement As String
      Dim astrWhereParams As New System.Collections.Generic.List(Of String)
      strSQLStatement = "SELECT " & _
                              "[fldProductRetailCompanyID], " & _
                              "[fldProductRetailLevel], " & _
                              "[ProductRetailMargin], " & _
                              "[ProductRetailGroup] " & _
                            "FROM [ProductRetail]"
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        astrWhereParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next
      If astrWhereParams.Count > 0 Then
        strSQLStatement &= " WHERE " & Join(astrWhereParams.ToArray, " AND ")
      End If
      ' ORDER BY follows the optional WHERE clause, as SQL requires.
      strSQLStatement &= " ORDER BY " & BuildOrderByClause(strOrderBy)
      Using cmCommand As New SqlClient.SqlCommand(strSQLStatement, scConnection, stTransaction)
        cmCommand.CommandTimeout = 30
        cmCommand.Parameters.AddRange(aspParams)
        Using adpAdapter As New SqlClient.SqlDataAdapter(cmCommand)
          adpAdapter.Fill(dsDataSet, "ProductRetail")
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New System.ApplicationException("clsDbProductRetail.Fill: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)
    End Try
  End Sub

  '''*****************************************************************************
  ''' <summary>Fills the specified <see cref="DataSet" /> with data.</summary>
  ''' <param name="dsDataSet">A <see cref="DataSet" /> object which will be filled with data.</param>
  ''' <param name="scConnection">
  ''' An open <see cref="SqlConnection" /> instance to use when communicating
  ''' with the data source.
  ''' </param>
  ''' <param name="stTransaction">
  ''' The <see cref="SqlTransaction" /> object within which to execute this command.
  ''' </param>
  ''' <param name="aspParams">
  ''' A list of parameters (field name, value pairs) which are used to control the rows returned.
  ''' </param>
  ''' <remarks>
  ''' Examples: <code>
  ''' ''Returns all records matching the specified parameters as part of the specified transaction where string fields use a LIKE operation
  ''' clsDbProductRetail.FillLike(dsDataSet, scConnection, stTransaction,  New SqlParameter("@fldProductRetailCompanyID", [string]), ...)
  ''' </code>
  ''' </remarks>
  '''*****************************************************************************
  Friend Shared Sub FillLike( _
      ByVal dsDataSet As DataSet, _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal ParamArray aspParams As SqlParameter() _
  )
    ' LIKE for string values and "=" for all others, run inside stTransaction.
    Try
      Dim strSQLStatement As String
      Dim astrWhereParams As New System.Collections.Generic.List(Of String)
      strSQLStatement = "SELECT " & _
                              "[fldProductRetailCompanyID], " & _
                              "[fldProductRetailLevel], " & _
                              "[ProductRetailMargin], " & _
                              "[ProductRetailGroup] " & _
                            "FROM [ProductRetail]"
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        If TypeOf (spParam.Value) Is String Then
          astrWhereParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
        Else
          astrWhereParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next
      If astrWhereParams.Count > 0 Then
        strSQLStatement &= " WHERE " & Join(astrWhereParams.ToArray, " AND ")
      End If
      Using cmCommand As New SqlClient.SqlCommand(strSQLStatement, scConnection, stTransaction)
        cmCommand.CommandTimeout = 30
        cmCommand.Parameters.AddRange(aspParams)
        Using adpAdapter As New SqlClient.SqlDataAdapter(cmCommand)
          adpAdapter.Fill(dsDataSet, "ProductRetail")
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New System.ApplicationException("clsDbProductRetail.Fill: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)
    End Try
  End Sub

  '''*****************************************************************************
  ''' <summary>Fills the specified <see cref="DataSet" /> with data.</summary>
  ''' <param name="dsDataSet">A <see cref="DataSet" /> object which will be filled with data.</param>
  ''' <param name="strOrderBy">Sort the records by the specified order by clause</param>
  ''' <param name="scConnection">
  ''' An open <see cref="SqlConnection" /> instance to use when communicating
  ''' with the data source.
  ''' </param>
  ''' <param name="stTransaction">
  ''' The <see cref="SqlTransaction" /> object within which to execute this command.
  ''' </param>
  ''' <param name="aspParams">
  ''' A list of parameters (field name, value pairs) which are used to control the rows returned.
  ''' </param>
  ''' <remarks>
  ''' Examples: <code>
  ''' ''Returns all records matching the specified parameters as part of the specified transaction where string fields use a LIKE operation ordered by the specified order by clause
  ''' clsDbProductRetail.FillLikeSort(dsDataSet, "[fldProductRetailCompanyID] DESC", scConnection, stTransaction,  New SqlParameter("@fldProductRetailCompanyID", [string]), ...)
  ''' </code>
  ''' </remarks>
  '''*****************************************************************************
  Friend Shared Sub FillLikeSort( _
      ByVal dsDataSet As DataSet, _
      ByVal strOrderBy As String, _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal ParamArray aspParams As SqlParameter() _
  )
    ' LIKE filter inside stTransaction, sorted by strOrderBy.
    Try
      Dim strSQLStatement As String
      Dim astrWhereParams As New System.Collections.Generic.List(Of String)
      strSQLStatement = "SELECT " & _
                              "[fldProductRetailCompanyID], " & _
                              "[fldProductRetailLevel], " & _
                              "[ProductRetailMargin], " & _
                              "[ProductRetailGroup] " & _
                            "FROM [ProductRetail]"
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        If TypeOf (spParam.Value) Is String Then
          astrWhereParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
        Else
          astrWhereParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next
      If astrWhereParams.Count > 0 Then
        strSQLStatement &= " WHERE " & Join(astrWhereParams.ToArray, " AND ")
      End If
      ' ORDER BY follows the optional WHERE clause, as SQL requires.
      strSQLStatement &= " ORDER BY " & BuildOrderByClause(strOrderBy)
      Using cmCommand As New SqlClient.SqlCommand(strSQLStatement, scConnection, stTransaction)
        cmCommand.CommandTimeout = 30
        cmCommand.Parameters.AddRange(aspParams)
        Using adpAdapter As New SqlClient.SqlDataAdapter(cmCommand)
          adpAdapter.Fill(dsDataSet, "ProductRetail")
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New System.ApplicationException("clsDbProductRetail.Fill: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)
    End Try
  End Sub

  '''*****************************************************************************
	''' <summary>Fills the specified <see cref="DataSet" /> with data.</summary>
	''' <param name="dsDataSet">A <see cref="DataSet" /> object which will be filled with data.</param>
	''' <param name="scConnection">
	''' An open <see cref="SqlConnection" /> instance to use when communicating
	''' with the data source.
	''' </param>
	''' <param name="stTransaction">
	''' The <see cref="SqlTransaction" /> object within which to execute this command.
	''' </param>
	''' <param name="lngfldProductRetailCompanyID">Company ID of the records to return</param>
	''' <remarks>
  ''' Examples: <code>
  ''' ''Returns specific  record for primary key
  ''' clsDbProductRetail.Fill(dsDataSet, scConnection, stTransaction, param1)
  ''' </code>
  ''' </remarks>
  '''*****************************************************************************
	Friend Shared Sub Fill( _
			ByVal dsDataSet As DataSet, _
			ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, _
      ByVal lngfldProductRetailCompanyID As Int64 _
	)
    ' Loads one company's rows inside stTransaction. No rows is not an error.
    Try
      Dim strSQLStatement As String
      strSQLStatement = "SELECT " & _
                              "[fldProductRetailCompanyID], " & _
                              "[fldProductRetailLevel], " & _
                              "[ProductRetailMargin], " & _
                              "[ProductRetailGroup] " & _
                            "FROM [ProductRetail] " & _
                            "WHERE [fldProductRetailCompanyID] = @fldProductRetailCompanyID"

      Using cmCommand As New SqlClient.SqlCommand(strSQLStatement, scConnection, stTransaction)
        cmCommand.CommandTimeout = 30
        cmCommand.Parameters.AddWithValue("@fldProductRetailCompanyID", lngfldProductRetailCompanyID)
        Using adpAdapter As New SqlClient.SqlDataAdapter(cmCommand)
          adpAdapter.Fill(dsDataSet, "ProductRetail")
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New System.ApplicationException("clsDbProductRetail.Fill: Error retrieving data from table ""ProductRetail"": " & ex.Message, ex)
    End Try
	End Sub


  '''*****************************************************************************
	''' <summary>Deletes the records of the specified company.</summary>
	''' <param name="lngfldProductRetailCompanyID">Company ID of the records to delete</param>
	''' <remarks>
  ''' Examples: <code>
  ''' ''Delete record from table
  ''' clsDbProductRetail.Delete(param1)
  ''' </code>
  ''' </remarks>
  '''*****************************************************************************
  Friend Shared Sub Delete(ByVal lngfldProductRetailCompanyID As Int64)

    ' Removes every row of the company in one statement, on its own connection. It runs outside
    ' any transaction the caller holds and commits at once. A company with no rows deletes nothing
    ' and raises no error.
    Try
      Dim strSQLStatement As String
      strSQLStatement = "DELETE FROM [ProductRetail] WHERE [fldProductRetailCompanyID] = @fldProductRetailCompanyID"

      Using cmConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
        cmConnection.Open()
        Using cmCommand As New SqlClient.SqlCommand(strSQLStatement, cmConnection)
          cmCommand.CommandTimeout = 30
          ' The Int64 company ID is sent as BigInt.
          cmCommand.Parameters.AddWithValue("@fldProductRetailCompanyID", lngfldProductRetailCompanyID)
          ' The affected-row count from ExecuteNonQuery is not used, so callers cannot tell
          ' whether any row was deleted.
          cmCommand.ExecuteNonQuery()
        End Using
        cmConnection.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      ' Failures reach the caller as ApplicationException with the original as InnerException. The
      ' Using block still closes the connection.
      Throw New System.ApplicationException("clsDbProductRetail.Delete: Error deleting data from table ""ProductRetail"": " & ex.Message, ex)
    End Try

  End Sub


#End Region

#Region " Private Methods "

  '''*****************************************************************************
  ''' <summary>Builds an order by clause from the columns of the table with an optional ASC or DESC.</summary>
  ''' <param name="strOrderBy">Comma separated list of columns, each optionally followed by ASC or DESC</param>
  '''*****************************************************************************
  Private Shared Function BuildOrderByClause(ByVal strOrderBy As String) As String
    ' Only these four column names can be sorted on, and the name written into the SQL always
    ' comes from this array, not from the caller's text. For example, "[fldproductretaillevel]
    ' desc, ProductRetailGroup" becomes "[fldProductRetailLevel] DESC, [ProductRetailGroup]". A
    ' new column of the table can be sorted on only after it is added here.
    Dim astrColumns() As String = {"fldProductRetailCompanyID", "fldProductRetailLevel", "ProductRetailMargin", "ProductRetailGroup"}
    Dim astrItems As New System.Collections.Generic.List(Of String)
    ' Nothing is rejected here, and there is no default order. Every FillSort and FillLikeSort
    ' overload therefore needs a non-empty clause.
    If strOrderBy Is Nothing Then
      Throw New System.ApplicationException("Invalid order by clause.")
    End If
    ' An empty string, a blank item or a trailing comma gives an item with no words, which fails
    ' the length check below. So "" and "fldProductRetailLevel," both throw.
    For Each strItem As String In strOrderBy.Split(","c)
      ' Spaces and tabs both separate the column from its direction. Each item must be one column,
      ' or one column plus one direction, so an item such as "fldProductRetailLevel DESC x" is
      ' rejected.
      Dim astrParts() As String = strItem.Trim().Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
      If astrParts.Length < 1 OrElse astrParts.Length > 2 Then
        Throw New System.ApplicationException("Invalid order by clause: " & strOrderBy)
      End If
      Dim strColumn As String = astrParts(0)
      ' Square brackets are stripped only when something sits between them. "[]" stays as it is
      ' and then fails the column match.
      If strColumn.Length > 2 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then
        strColumn = strColumn.Substring(1, strColumn.Length - 2)
      End If
      ' Matching ignores case, and brackets are removed first, so "[ProductRetailMargin]" and
      ' "productretailmargin" resolve to the same entry.
      Dim strMatch As String = Array.Find(astrColumns, Function(c As String) String.Equals(c, strColumn, StringComparison.OrdinalIgnoreCase))
      If strMatch Is Nothing Then
        Throw New System.ApplicationException("Invalid order by column: " & astrParts(0))
      End If
      Dim strEntry As String = "[" & strMatch & "]"
      If astrParts.Length = 2 Then
        ' The direction is upper-cased before the check, so "desc" is accepted and written as
        ' "DESC". An item without a direction gets none, and the server's default ascending order
        ' applies.
        Dim strDirection As String = astrParts(1).ToUpperInvariant()
        If strDirection <> "ASC" AndAlso strDirection <> "DESC" Then
          Throw New System.ApplicationException("Invalid order by direction: " & astrParts(1))
        End If
        strEntry &= " " & strDirection
      End If
      astrItems.Add(strEntry)
    Next
    ' Items keep the caller's order. The result has no leading "ORDER BY"; each caller adds that
    ' itself.
    Return String.Join(", ", astrItems.ToArray())
  End Function

#End Region

End Class
