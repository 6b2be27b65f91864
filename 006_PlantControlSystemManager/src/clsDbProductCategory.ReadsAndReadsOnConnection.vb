' Reads rows of the ProductCategory table into typed containers: a clsDsProductCategory DataSet, a
' clsDtProductCategory table, or a single clsDrProductCategory row. Methods that take no
' connection open their own from the shared connection string in modGlobals and dispose it before
' returning. Methods that take a connection run on the caller's connection and leave it to the
' caller. Filtered variants turn each SqlParameter name, minus its '@', into a column condition,
' joined with AND; the Like variants use LIKE for string values. Sort variants pass the caller's
' order text through CheckOrderBy before it is concatenated into the SQL.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbProductCategory

#Region "Methods - Select"

  ''' --------------------------------------------------------------------------------
  ''' <summary>
  '''   Returns a type-safe DataSet containing the requested data.
  ''' </summary>
  ''' <param name="strOrderBy">Sort order for the returned data.</param>
  ''' <returns>clsDsProductCategory</returns>
  ''' --------------------------------------------------------------------------------
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal lngfldProductCategoryID As Long) As clsDsProductCategory

    ' Everything inside is covered by the handlers below, including the sort check and opening the
    ' connection. A rejected sort order or a failed connection therefore reaches the caller as an
    ' ApplicationException, with the original error kept as InnerException.
    Try

      ' The ID is bound as a parameter, but the sort text is concatenated into the statement,
      ' which is why it has to pass CheckOrderBy first. The ORDER BY only ranks the rows that
      ' share the one requested ID.
      Dim strSQL As String = "SELECT [fldProductCategoryID], [fldProductCategoryDescription], [fldProductCategoryActive], [ProductCategoryForeColor], [ProductCategoryBackColor], [ProductCategorySortOrder], [ProductCategoryDescription], [ProductID], [ProductCategoryActive] FROM [ProductCategory] WHERE [fldProductCategoryID] = @fldProductCategoryID ORDER BY " & CheckOrderBy(strOrderBy)

      ' This method owns its connection. It is built from the shared connection string, opened
      ' here and disposed by the Using whether the method returns or throws, so nothing stays open
      ' for the caller.
      Using scConnection = New SqlConnection(Global.PlantControlSystemManager.modGlobals.Connection.PcsConnectionString)
        scConnection.Open()

        Using scCommand = New SqlCommand(strSQL, scConnection)
          ' Thirty seconds. A query that runs longer raises a SqlException, which the general
          ' handler below wraps.
          scCommand.CommandTimeout = 30
          ' AddWithValue infers the SQL type from the Long argument, so the ID is sent as a bigint
          ' value.
          scCommand.Parameters.AddWithValue("@fldProductCategoryID", lngfldProductCategoryID)

          Using sdaData As New SqlDataAdapter(scCommand)
            Dim dsReturn As New clsDsProductCategory
            ' The source table name ProductCategory decides which table of the DataSet receives
            ' the rows. An ID that matches nothing gives a DataSet whose table is empty, not
            ' Nothing, so callers test the row count.
            sdaData.Fill(dsReturn, "ProductCategory")

            ' Returning from inside the Using blocks still disposes the adapter, command and
            ' connection before the caller gets the DataSet, which holds its rows without needing
            ' the connection.
            Return dsReturn

          End Using
        End Using
        scConnection.Close()
      End Using

    Catch exThread As System.Threading.ThreadAbortException
      ' Rethrown unchanged so that an aborting thread is not converted into an
      ' ApplicationException by the general handler below.
      Throw

    Catch ex As Exception
      ' The new message carries the inner error's text, and the original exception is kept as
      ' InnerException, so callers can still reach the SqlException and its details.
      Throw New System.ApplicationException("clsDbProductCategory.GetDataSet: Error retrieving data from table ""ProductCategory"": " & ex.Message, ex)

    End Try

  End Function

  ''' --------------------------------------------------------------------------------
  ''' <summary>
  '''   Returns a type-safe DataSet containing the requested data.
  ''' </summary>
  ''' <returns>clsDsProductCategory</returns>
  ''' --------------------------------------------------------------------------------
  Friend Shared Overloads Function GetRecord(ByVal lngfldProductCategoryID As Long) As clsDsProductCategory

    ' Any failure below, from opening the connection to filling the DataSet, is rethrown as an
    ' ApplicationException wrapping the original error.
    Try

      ' The column list is the same in every query of the class. With no ORDER BY, rows sharing
      ' one ID come back in whatever order the server chooses.
      Dim strSQL As String = "SELECT [fldProductCategoryID], [fldProductCategoryDescription], [fldProductCategoryActive], [ProductCategoryForeColor], [ProductCategoryBackColor], [ProductCategorySortOrder], [ProductCategoryDescription], [ProductID], [ProductCategoryActive] FROM [ProductCategory] WHERE [fldProductCategoryID] = @fldProductCategoryID"

      ' Like GetDataSetSort, this opens a private connection for each call, so callers need not
      ' hold a connection of their own.
      Using scConnection = New SqlConnection(Global.PlantControlSystemManager.modGlobals.Connection.PcsConnectionString)
        scConnection.Open()

        Using scCommand = New SqlCommand(strSQL, scConnection)
          scCommand.CommandTimeout = 30
          ' The ID travels as a parameter value, never as SQL text, so any Long value is accepted,
          ' including zero and negative numbers; they simply match no row if none has that ID.
          scCommand.Parameters.AddWithValue("@fldProductCategoryID", lngfldProductCategoryID)

          Using sdaData As New SqlDataAdapter(scCommand)
            Dim dsReturn As New clsDsProductCategory
            ' An ID with no match leaves the ProductCategory table of the DataSet empty rather
            ' than returning Nothing.
            sdaData.Fill(dsReturn, "ProductCategory")

            Return dsReturn

          End Using
        End Using
        scConnection.Close()
      End Using

    Catch exThread As System.Threading.ThreadAbortException
      ' Passed on as is so that thread aborts are not wrapped like ordinary errors.
      Throw

    Catch ex As Exception
      Throw New System.ApplicationException("clsDbProductCategory.GetRecord: Error retrieving data from table ""ProductCategory"": " & ex.Message, ex)

    End Try

  End Function

  ''' --------------------------------------------------------------------------------
  ''' <summary>
  '''   Returns a type-safe DataSet containing the requested data.
  ''' </summary>
  ''' <returns>clsDsProductCategory</returns>
  ''' --------------------------------------------------------------------------------
  Friend Shared Overloads Function GetRecord(ByVal ParamArray aspParams As SqlParameter()) As clsDsProductCategory

    ' The name check below throws inside this Try, so a bad parameter name is wrapped by the
    ' general handler just like a database error.
    Try

      Dim strSQL As String
      ' One condition is collected per parameter. They are joined with AND below, so each extra
      ' parameter narrows the result further.
      Dim lstrSearchFor As New System.Collections.Generic.List(Of String)

      strSQL = "SELECT [fldProductCategoryID], [fldProductCategoryDescription], [fldProductCategoryActive], [ProductCategoryForeColor], [ProductCategoryBackColor], [ProductCategorySortOrder], [ProductCategoryDescription], [ProductID], [ProductCategoryActive] FROM [ProductCategory]"
      ' Each parameter name doubles as the column name. "@ProductID" with value 7 yields
      ' "[ProductID] = @ProductID"; adding "@fldProductCategoryActive" with True yields
      ' "[ProductID] = @ProductID AND [fldProductCategoryActive] = @fldProductCategoryActive".
      For Each parameter In aspParams
        ' The leading '@' is required because the same name is written into the SQL as the
        ' placeholder; without it the text would not be a parameter reference. The exception
        ' thrown here is caught below and wrapped a second time.
        If (parameter.ParameterName.StartsWith("@") = False) Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
        End If
        ' Trim strips '@' from both ends of the name, and the brackets quote the rest as a column
        ' identifier. The column must exist in ProductCategory or the server rejects the query.
        lstrSearchFor.Add("[" & parameter.ParameterName.Trim("@"c) & "] = " & parameter.ParameterName)
      Next
      ' With an empty parameter array the WHERE clause is left out and every row of the table is
      ' returned.
      If lstrSearchFor.Count > 0 Then
        strSQL &= " WHERE " & Join(lstrSearchFor.ToArray, " AND ")
      End If

      Using scConnection = New SqlConnection(Global.PlantControlSystemManager.modGlobals.Connection.PcsConnectionString)
        scConnection.Open()

        Using scCommand = New SqlCommand(strSQL, scConnection)
          scCommand.CommandTimeout = 30
          ' The caller's SqlParameter objects are attached to this command directly. AddRange
          ' rejects a parameter that already belongs to another command's collection.
          scCommand.Parameters.AddRange(aspParams)

          Using sdaData As New SqlDataAdapter(scCommand)
            Dim dsReturn As New clsDsProductCategory
            ' When nothing matches, the DataSet comes back with an empty ProductCategory table.
            sdaData.Fill(dsReturn, "ProductCategory")

            Return dsReturn

          End Using
        End Using
        scConnection.Close()
      End Using

    Catch exThread As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      ' The wrapped exception keeps the original as InnerException, whether the failure was the
      ' name check or the database call.
      Throw New System.ApplicationException("clsDbProductCategory.GetRecord: Error retrieving data from table ""ProductCategory"": " & ex.Message, ex)

    End Try

  End Function

  ''' --------------------------------------------------------------------------------
  ''' <summary>
  '''   Returns a type-safe DataSet containing the requested data.
  ''' </summary>
  ''' <returns>clsDsProductCategory</returns>
  ''' --------------------------------------------------------------------------------
  Friend Shared Overloads Function GetRecordLike(ByVal ParamArray aspParams As SqlParameter()) As clsDsProductCategory

    ' The name check and the query both sit inside this Try, so either failure reaches the caller
    ' wrapped in an ApplicationException.
    Try

      Dim strSQL As String
      ' Holds one condition per parameter; the conditions are joined with AND, so every parameter
      ' must match.
      Dim lstrSearchFor As New System.Collections.Generic.List(Of String)

      strSQL = "SELECT [fldProductCategoryID], [fldProductCategoryDescription], [fldProductCategoryActive], [ProductCategoryForeColor], [ProductCategoryBackColor], [ProductCategorySortOrder], [ProductCategoryDescription], [ProductID], [ProductCategoryActive] FROM [ProductCategory]"
      ' A parameter with an empty array of arguments adds nothing, and the whole table is read.
      For Each parameter In aspParams
        If (parameter.ParameterName.StartsWith("@") = False) Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
        End If
        ' Only the run-time type of Value picks the operator: a String uses LIKE, and anything
        ' else, including Nothing or DBNull, uses =. For example, "@fldProductCategoryDescription"
        ' = "Cab%" yields "[fldProductCategoryDescription] LIKE @fldProductCategoryDescription"
        ' and matches descriptions that begin with "Cab", while "@ProductID" = 7 still compares
        ' with =.
        If (TypeOf parameter.Value Is String) Then
          ' No wildcards are added here; the caller puts % or _ into the value. A value without
          ' them is still read as a pattern, so characters such as _ or [ keep their LIKE meaning.
          lstrSearchFor.Add("[" & parameter.ParameterName.Trim("@"c) & "] LIKE " & parameter.ParameterName)
        Else
          lstrSearchFor.Add("[" & parameter.ParameterName.Trim("@"c) & "] = " & parameter.ParameterName)
        End If
      Next
      If lstrSearchFor.Count > 0 Then
        strSQL &= " WHERE " & Join(lstrSearchFor.ToArray, " AND ")
      End If

      ' A private connection is opened for this call and disposed on every exit path.
      Using scConnection = New SqlConnection(Global.PlantControlSystemManager.modGlobals.Connection.PcsConnectionString)
        scConnection.Open()

        Using scCommand = New SqlCommand(strSQL, scConnection)
          scCommand.CommandTimeout = 30
          ' The same parameter objects that named the columns now supply the values, so the names
          ' in the SQL and in the collection agree.
          scCommand.Parameters.AddRange(aspParams)

          Using sdaData As New SqlDataAdapter(scCommand)
            Dim dsReturn As New clsDsProductCategory
            sdaData.Fill(dsReturn, "ProductCategory")

            Return dsReturn

          End Using
        End Using
        scConnection.Close()
      End Using

    Catch exThread As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New System.ApplicationException("clsDbProductCategory.GetRecord: Error retrieving data from table ""ProductCategory"": " & ex.Message, ex)

    End Try

  End Function


#End Region

#Region "Methods - Select (Lookup Tables)"

  ''' --------------------------------------------------------------------------------
  ''' <summary>
  '''   Returns the first row of the table.
  ''' </summary>
  ''' <returns>clsDrProductCategory</returns>
  ''' <remarks>The returned value will be Nothing if the table has no rows.</remarks>
  ''' --------------------------------------------------------------------------------
  Friend Shared Function GetDataRow(ByVal scConnection As Data.SqlClient.SqlConnection) As clsDrProductCategory

    ' Stays Nothing unless a row is read, so an empty table gives Nothing instead of an error.
    Dim drReturn As clsDrProductCategory = Nothing

    Try

      ' There is no WHERE and no ORDER BY: every row is fetched and only the first is kept, and
      ' which row comes first is up to the server.
      Dim strSQL As String = "SELECT [fldProductCategoryID], [fldProductCategoryDescription], [fldProductCategoryActive], [ProductCategoryForeColor], [ProductCategoryBackColor], [ProductCategorySortOrder], [ProductCategoryDescription], [ProductID], [ProductCategoryActive] FROM [ProductCategory]"

      ' The connection belongs to the caller and is neither closed nor disposed here. Fill opens a
      ' closed connection for the read and closes it again afterwards, and it leaves an open
      ' connection open.
      Using scCommand As New Data.SqlClient.SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 30

        ' Get the data.
        Using sdaData As New Data.SqlClient.SqlDataAdapter(scCommand)
          Using dtResults As New clsDtProductCategory
            ' The rows are filled into a typed clsDtProductCategory, so Rows(0) can be handed back
            ' as a clsDrProductCategory.
            sdaData.Fill(dtResults)

            ' Check to see if any rows were returned.
            If (dtResults.Rows.Count > 0) Then
              ' Only the first row is kept, even when the table holds many.
              drReturn = dtResults.Rows(0)
            End If

          End Using
        End Using
      End Using

    Catch exThread As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      ' Wraps every other error in an ApplicationException that keeps the original as
      ' InnerException; the return below is then never reached.
      Throw New System.ApplicationException("clsDbProductCategory.GetDataRow: Error retrieving data from table ""ProductCategory"": " & ex.Message, ex)

    End Try

    ' Reached only without an exception; the value is Nothing when the query returned zero rows.
    Return drReturn

  End Function

  ''' --------------------------------------------------------------------------------
  ''' <summary>
  '''   Returns the row for the passed parameter.
  ''' </summary>
  ''' <returns>clsDrProductCategory</returns>
  ''' <remarks>The returned value will be Nothing if no rows satisfy the filter
  '''   requirements.</remarks>
  ''' --------------------------------------------------------------------------------
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDrProductCategory

    ' Remains Nothing when no row satisfies the filter.
    Dim drReturn As clsDrProductCategory = Nothing

    Try

      Dim strSQL As String
      Dim lstrSearchFor As New System.Collections.Generic.List(Of String)

      strSQL = "SELECT [fldProductCategoryID], [fldProductCategoryDescription], [fldProductCategoryActive], [ProductCategoryForeColor], [ProductCategoryBackColor], [ProductCategorySortOrder], [ProductCategoryDescription], [ProductID], [ProductCategoryActive] FROM [ProductCategory]"
      ' Builds the same AND-joined equality filter as the parameter overload of GetRecord, but
      ' runs it on the caller's connection instead of a private one.
      For Each parameter In aspParams
        ' A missing '@' throws here, and the handler below wraps that exception in another
        ' ApplicationException.
        If (parameter.ParameterName.StartsWith("@") = False) Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
        End If
        lstrSearchFor.Add("[" & parameter.ParameterName.Trim("@"c) & "] = " & parameter.ParameterName)
      Next
      ' With no parameters there is no filter, and the first row of the whole table is returned.
      If lstrSearchFor.Count > 0 Then
        strSQL &= " WHERE " & Join(lstrSearchFor.ToArray, " AND ")
      End If

      Using scCommand As New SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 30
        ' The parameters are attached to this command's collection, so objects already owned by
        ' another command are rejected.
        scCommand.Parameters.AddRange(aspParams)

        ' Get the data.
        Using sdaData As New SqlDataAdapter(scCommand)
          Using dtResults As New clsDtProductCategory
            ' Fill opens and closes the caller's connection itself only if it arrived closed.
            sdaData.Fill(dtResults)

            ' Check to see if any rows were returned.
            If (dtResults.Rows.Count > 0) Then
              ' When several rows match, only the first is returned, and without an ORDER BY the
              ' server decides which one that is.
              drReturn = dtResults.Rows(0)
            End If

          End Using
        End Using
      End Using

    Catch exThread As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New System.ApplicationException("clsDbProductCategory.GetDataRow: Error retrieving data from table ""ProductCategory"": " & ex.Message, ex)

    End Try

    Return drReturn

  End Function


  ''' --------------------------------------------------------------------------------
  ''' <summary>
  '''   Returns the row for the passed parameter.
  ''' </summary>
  ''' <returns>clsDrProductCategory</returns>
  ''' <remarks>The returned value will be Nothing if no rows satisfy the filter
  '''   requirements.</remarks>
  ''' --------------------------------------------------------------------------------
  Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDrProductCategory

    ' Returned unchanged as Nothing when nothing matches the patterns.
    Dim drReturn As clsDrProductCategory = Nothing

    Try

      Dim strSQL As String
      Dim lstrSearchFor As New System.Collections.Generic.List(Of String)

      strSQL = "SELECT [fldProductCategoryID], [fldProductCategoryDescription], [fldProductCategoryActive], [ProductCategoryForeColor], [ProductCategoryBackColor], [ProductCategorySortOrder], [ProductCategoryDescription], [ProductID], [ProductCategoryActive] FROM [ProductCategory]"
      ' Column names come from the parameter names with '@' removed, exactly as in GetDataRow.
      For Each parameter In aspParams
        If (parameter.ParameterName.StartsWith("@") = False) Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
        End If
        ' String values are compared with LIKE, all others with =, the same rule GetRecordLike
        ' uses.
        If (TypeOf parameter.Value Is String) Then
          lstrSearchFor.Add("[" & parameter.ParameterName.Trim("@"c) & "] LIKE " & parameter.ParameterName)
        Else
          lstrSearchFor.Add("[" & parameter.ParameterName.Trim("@"c) & "] = " & parameter.ParameterName)
        End If
      Next
      If lstrSearchFor.Count > 0 Then
        strSQL &= " WHERE " & Join(lstrSearchFor.ToArray, " AND ")
      End If

      Using scCommand As New SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 30
        ' The values are bound, not concatenated, so the wildcards come only from the values
        ' themselves.
        scCommand.Parameters.AddRange(aspParams)

        ' Get the data.
        Using sdaData As New SqlDataAdapter(scCommand)
          Using dtResults As New clsDtProductCategory
            sdaData.Fill(dtResults)

            ' Check to see if any rows were returned.
            If (dtResults.Rows.Count > 0) Then
              ' A pattern can match many rows: "%" matches every non-null description, yet only
              ' the first row read is returned.
              drReturn = dtResults.Rows(0)
            End If

          End Using
        End Using
      End Using

    Catch exThread As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New System.ApplicationException("clsDbProductCategory.GetDataRow: Error retrieving data from table ""ProductCategory"": " & ex.Message, ex)

    End Try

    Return drReturn

  End Function

  ''' --------------------------------------------------------------------------------
  ''' <summary>
  '''   Returns the row for the passed ID.
  ''' </summary>
  ''' <returns>clsDrProductCategory</returns>
  ''' <remarks>The returned value will be Nothing if no rows satisfy the filter
  '''   requirements.</remarks>
  ''' --------------------------------------------------------------------------------
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal lngfldProductCategoryID As Long) As clsDrProductCategory

    ' Stays Nothing when no row has the requested ID.
    Dim drReturn As clsDrProductCategory = Nothing

    Try

      ' Matches a single ID on the caller's connection, the same query GetRecord(Long) runs on its
      ' own connection.
      Dim strSQL As String = "SELECT [fldProductCategoryID], [fldProductCategoryDescription], [fldProductCategoryActive], [ProductCategoryForeColor], [ProductCategoryBackColor], [ProductCategorySortOrder], [ProductCategoryDescription], [ProductID], [ProductCategoryActive] FROM [ProductCategory] WHERE [fldProductCategoryID] = @fldProductCategoryID"

      Using scCommand As New SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 30
        ' The Long is bound with an inferred bigint type, so no ID value can alter the SQL text.
        scCommand.Parameters.AddWithValue("@fldProductCategoryID", lngfldProductCategoryID)

        ' Get the data.
        Using sdaData As New SqlDataAdapter(scCommand)
          Using dtResults As New clsDtProductCategory
            ' Fill leaves the connection in the open or closed state it arrived in.
            sdaData.Fill(dtResults)

            ' Check to see if any rows were returned.
            If (dtResults.Rows.Count > 0) Then
              ' If more than one row carries the ID, only the first read is returned.
              drReturn = dtResults.Rows(0)
            End If

          End Using
        End Using
      End Using

    Catch exThread As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New System.ApplicationException("clsDbProductCategory.GetDataRow: Error retrieving data from table ""ProductCategory"": " & ex.Message, ex)

    End Try

    Return drReturn

  End Function

  ''' --------------------------------------------------------------------------------
  ''' <summary>
  '''   Returns a type-safe DataTable containing the entire table.
  ''' </summary>
  ''' <returns>clsDtProductCategory</returns>
  ''' --------------------------------------------------------------------------------
  Friend Shared Function GetDataTable(ByVal scConnection As Data.SqlClient.SqlConnection) As clsDtProductCategory

    ' Failures reach the caller as an ApplicationException holding the original error.
    Try

      ' The whole table is read with no filter and no ORDER BY, so row order is up to the server.
      Dim strSQL As String = "SELECT [fldProductCategoryID], [fldProductCategoryDescription], [fldProductCategoryActive], [ProductCategoryForeColor], [ProductCategoryBackColor], [ProductCategorySortOrder], [ProductCategoryDescription], [ProductID], [ProductCategoryActive] FROM [ProductCategory]"

      ' Runs on the caller's connection, which is neither closed nor disposed here.
      Using scCommand As New SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 30
        Using sdaData As New SqlDataAdapter(scCommand)
          Dim dtReturn As New clsDtProductCategory
          ' Fill opens a closed connection for the read and closes it again; an empty table yields
          ' a table with zero rows.
          sdaData.Fill(dtReturn)

          ' The table is created outside any Using, so it survives the method and belongs to the
          ' caller.
          Return dtReturn

        End Using
      End Using

    Catch exThread As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New System.ApplicationException("clsDbProductCategory.GetDataTable: Error retrieving data from table ""ProductCategory"": " & ex.Message, ex)

    End Try

  End Function

  ''' --------------------------------------------------------------------------------
  ''' <summary>
  '''   Returns a type-safe DataTable containing the entire table, sorted.
  ''' </summary>
  ''' <returns>clsDtProductCategory</returns>
  ''' --------------------------------------------------------------------------------
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As Data.SqlClient.SqlConnection) As clsDtProductCategory

    ' The sort check runs inside this Try, so a rejected order text is thrown to the caller
    ' wrapped in an ApplicationException.
    Try

      ' The order text is concatenated into the statement, so it must pass CheckOrderBy before the
      ' command is built.
      Dim strSQL As String = "SELECT [fldProductCategoryID], [fldProductCategoryDescription], [fldProductCategoryActive], [ProductCategoryForeColor], [ProductCategoryBackColor], [ProductCategorySortOrder], [ProductCategoryDescription], [ProductID], [ProductCategoryActive] FROM [ProductCategory] ORDER BY " & CheckOrderBy(strOrderBy)

      Using scCommand As New SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 30
        Using sdaData As New SqlDataAdapter(scCommand)
          Dim dtReturn As New clsDtProductCategory
          ' The rows arrive in the order the ORDER BY gives, and the table keeps that order.
          sdaData.Fill(dtReturn)

          Return dtReturn

        End Using
      End Using

    Catch exThread As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New System.ApplicationException("clsDbProductCategory.GetDataTable: Error retrieving data from table ""ProductCategory"": " & ex.Message, ex)

    End Try

  End Function

  ''' --------------------------------------------------------------------------------
  ''' <summary>
  '''   Returns a type-safe DataTable containing the matching rows.
  ''' </summary>
  ''' <returns>clsDtProductCategory</returns>
  ''' --------------------------------------------------------------------------------
  Friend Shared Function GetDataTable(ByVal scConnection As Data.SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDtProductCategory

    ' Both a bad parameter name and a database error end up wrapped in an ApplicationException.
    Try

      Dim strSQL As String
      Dim lstrSearchFor As New System.Collections.Generic.List(Of String)

      strSQL = "SELECT [fldProductCategoryID], [fldProductCategoryDescription], [fldProductCategoryActive], [ProductCategoryForeColor], [ProductCategoryBackColor], [ProductCategorySortOrder], [ProductCategoryDescription], [ProductID], [ProductCategoryActive] FROM [ProductCategory]"
      ' For example, "@ProductID" with value 3 yields "[ProductID] = @ProductID".
      For Each parameter In aspParams
        If (parameter.ParameterName.StartsWith("@") = False) Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
        End If
        lstrSearchFor.Add("[" & parameter.ParameterName.Trim("@"c) & "] = " & parameter.ParameterName)
      Next
      ' An empty parameter array gives the same result as the connection-only GetDataTable
      ' overload.
      If lstrSearchFor.Count > 0 Then
        strSQL &= " WHERE " & Join(lstrSearchFor.ToArray, " AND ")
      End If

      Using scCommand As New SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 30
        ' The caller's parameters are attached here, so they must not already belong to another
        ' command.
        scCommand.Parameters.AddRange(aspParams)
        Using sdaData As New SqlDataAdapter(scCommand)
          Dim dtReturn As New clsDtProductCategory
          ' No match yields an empty table, not Nothing.
          sdaData.Fill(dtReturn)

          Return dtReturn

        End Using
      End Using

    Catch exThread As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New System.ApplicationException("clsDbProductCategory.GetDataTable: Error retrieving data from table ""ProductCategory"": " & ex.Message, ex)

    End Try

  End Function

  ''' --------------------------------------------------------------------------------
  ''' <summary>
  '''   Returns a type-safe DataTable containing the matching rows, sorted.
  ''' </summary>
  ''' <returns>clsDtProductCategory</returns>
  ''' --------------------------------------------------------------------------------
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As Data.SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDtProductCategory

    ' A bad name or a rejected sort order is thrown inside this Try and reaches the caller
    ' wrapped.
    Try

      Dim strSQL As String
      Dim lstrSearchFor As New System.Collections.Generic.List(Of String)

      strSQL = "SELECT [fldProductCategoryID], [fldProductCategoryDescription], [fldProductCategoryActive], [ProductCategoryForeColor], [ProductCategoryBackColor], [ProductCategorySortOrder], [ProductCategoryDescription], [ProductID], [ProductCategoryActive] FROM [ProductCategory]"
      For Each parameter In aspParams
        If (parameter.ParameterName.StartsWith("@") = False) Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
        End If
        ' Each parameter becomes an equality condition on the column named by the parameter name
        ' without its '@'.
        lstrSearchFor.Add("[" & parameter.ParameterName.Trim("@"c) & "] = " & parameter.ParameterName)
      Next
      If lstrSearchFor.Count > 0 Then
        strSQL &= " WHERE " & Join(lstrSearchFor.ToArray, " AND ")
      End If
      ' ORDER BY must follow the WHERE clause in SQL, so it is appended only after the filter is
      ' complete. With "@ProductID" = 3, the statement ends in "WHERE [ProductID] = @ProductID
      ' ORDER BY " followed by the text CheckOrderBy returns.
      strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

      Using scCommand As New SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 30
        ' The values are bound here, after the SQL text is complete.
        scCommand.Parameters.AddRange(aspParams)
        Using sdaData As New SqlDataAdapter(scCommand)
          Dim dtReturn As New clsDtProductCategory
          sdaData.Fill(dtReturn)

          Return dtReturn

        End Using
      End Using

    Catch exThread As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New System.ApplicationException("clsDbProductCategory.GetDataTable: Error retrieving data from table ""ProductCategory"": " & ex.Message, ex)

    End Try

  End Function

  ''' --------------------------------------------------------------------------------
  ''' <summary>
  '''   Returns a type-safe DataTable containing the matching rows.
  ''' </summary>
  ''' <returns>clsDtProductCategory</returns>
  ''' --------------------------------------------------------------------------------
  Friend Shared Function GetDataTableLike(ByVal scConnection As Data.SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDtProductCategory

    ' Bad parameter names and database errors are both rethrown as an ApplicationException that
    ' wraps the original.
    Try

      Dim strSQL As String
      Dim lstrSearchFor As New System.Collections.Generic.List(Of String)

      strSQL = "SELECT [fldProductCategoryID], [fldProductCategoryDescription], [fldProductCategoryActive], [ProductCategoryForeColor], [ProductCategoryBackColor], [ProductCategorySortOrder], [ProductCategoryDescription], [ProductID], [ProductCategoryActive] FROM [ProductCategory]"
      For Each parameter In aspParams
        If (parameter.ParameterName.StartsWith("@") = False) Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
        End If
        ' A String value yields LIKE and any other value yields =, so "@ProductID" = 5 and
        ' "@fldProductCategoryDescription" = "%Door%" combine as an equality AND a pattern match.
        If (TypeOf parameter.Value Is String) Then
          lstrSearchFor.Add("[" & parameter.ParameterName.Trim("@"c) & "] LIKE " & parameter.ParameterName)
        Else
          lstrSearchFor.Add("[" & parameter.ParameterName.Trim("@"c) & "] = " & parameter.ParameterName)
        End If
      Next
      If lstrSearchFor.Count > 0 Then
        strSQL &= " WHERE " & Join(lstrSearchFor.ToArray, " AND ")
      End If

      Using scCommand As New SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 30
        ' Wildcards reach the server inside the bound values, never as SQL text.
        scCommand.Parameters.AddRange(aspParams)
        Using sdaData As New SqlDataAdapter(scCommand)
          Dim dtReturn As New clsDtProductCategory
          ' No match yields an empty table owned by the caller.
          sdaData.Fill(dtReturn)

          Return dtReturn

        End Using
      End Using

    Catch exThread As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New System.ApplicationException("clsDbProductCategory.GetDataTable: Error retrieving data from table ""ProductCategory"": " & ex.Message, ex)

    End Try

  End Function

  ''' --------------------------------------------------------------------------------
  ''' <summary>
  '''   Returns a type-safe DataTable containing the matching rows, sorted.
  ''' </summary>
  ''' <returns>clsDtProductCategory</returns>
  ''' --------------------------------------------------------------------------------
  Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As Data.SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDtProductCategory

    ' Name checks, the sort check and the query all throw inside this Try and are wrapped below.
    Try

      Dim strSQL As String
      Dim lstrSearchFor As New System.Collections.Generic.List(Of String)

      strSQL = "SELECT [fldProductCategoryID], [fldProductCategoryDescription], [fldProductCategoryActive], [ProductCategoryForeColor], [ProductCategoryBackColor], [ProductCategorySortOrder], [ProductCategoryDescription], [ProductID], [ProductCategoryActive] FROM [ProductCategory]"
      For Each parameter In aspParams
        If (parameter.ParameterName.StartsWith("@") = False) Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
        End If
        ' The same operator choice as GetDataTableLike: LIKE for String values, = for all others.
        If (TypeOf parameter.Value Is String) Then
          lstrSearchFor.Add("[" & parameter.ParameterName.Trim("@"c) & "] LIKE " & parameter.ParameterName)
        Else
          lstrSearchFor.Add("[" & parameter.ParameterName.Trim("@"c) & "] = " & parameter.ParameterName)
        End If
      Next
      If lstrSearchFor.Count > 0 Then
        strSQL &= " WHERE " & Join(lstrSearchFor.ToArray, " AND ")
      End If
      ' Appended after the WHERE clause. A Nothing or empty sort order passes the check and
      ' leaves the rows unsorted.
      strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

      Using scCommand As New SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 30
        ' The parameters supply the values for both the = and the LIKE conditions built above.
        scCommand.Parameters.AddRange(aspParams)
        Using sdaData As New SqlDataAdapter(scCommand)
          Dim dtReturn As New clsDtProductCategory
          ' The result is an unconnected table that keeps the sorted order.
          sdaData.Fill(dtReturn)

          Return dtReturn

        End Using
      End Using

    Catch exThread As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New System.ApplicationException("clsDbProductCategory.GetDataTable: Error retrieving data from table ""ProductCategory"": " & ex.Message, ex)

    End Try

  End Function

  ''' --------------------------------------------------------------------------------
  ''' <summary>
  '''   Accepts only column names, brackets, commas, dots and blanks as a sort order.
  ''' </summary>
  ''' --------------------------------------------------------------------------------
  Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String

    ' The pattern allows only a comma-separated list of column names, each optionally followed by
    ' ASC or DESC, which covers sort lists such as "[ProductCategorySortOrder] DESC,
    ' [fldProductCategoryDescription]". A semicolon, quote, parenthesis, hyphen or further word
    ' fails the match and throws before any SQL is built.
    If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
      Throw New System.ApplicationException("Invalid sort order: " & strOrderBy)
    End If

    ' That surfaces as the caller's wrapped ApplicationException. Nothing or an empty sort order
    ' gives a term that leaves the rows unsorted.
    Return OrderByTerm(strOrderBy)

  End Function

#End Region

End Class
