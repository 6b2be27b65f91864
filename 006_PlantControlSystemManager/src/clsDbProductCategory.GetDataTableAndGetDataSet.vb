Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsDbProductCategory

   ''' <summary>
   ''' Gets all data from the ProductCategory table in an untyped DataTable and returns it to the caller.
   ''' </summary>
   ''' <param name="strOrderBy">The final clause of the ORDER BY statement passed to SQL Server. This will control the order of the rows returned.</param>
   ''' <returns>A filled untyped DataTable containing rows from the ProductCategory table</returns>
   Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtProductCategory

      Dim objData As clsDtProductCategory = Nothing
      Try
         ' strOrderBy is appended to the SQL text rather than passed as a parameter, so it has to
         ' pass CheckOrderBy before the statement is built. No connection is opened for a clause
         ' that fails. The ArgumentException it throws reaches the caller wrapped in the
         ' ApplicationException below, as its InnerException.
         CheckOrderBy(strOrderBy)
         Dim strSQL As String = "SELECT [fldProductCategoryID], [fldProductCategoryDescription], [fldProductCategoryActive], [ProductCategoryForeColor], [ProductCategoryBackColor], [ProductCategorySortOrder], [ProductCategoryDescription], [ProductID], [ProductCategoryActive] FROM [ProductCategory] ORDER BY " & OrderByTerm(strOrderBy)

         Using cnn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
            cnn.Open()
            Using cmd As New SqlCommand(strSQL, cnn)
               ' A query that runs longer than 30 seconds raises a SqlException, which the catch
               ' below wraps.
               cmd.CommandTimeout = 30
               Using dad As New SqlDataAdapter(cmd)
                  objData = New clsDtProductCategory
                  dad.Fill(objData)
               End Using
            End Using
            ' The Using block closes the connection on the error path as well; this Close covers
            ' only the normal path.
            cnn.Close()
         End Using
      Catch ex As ThreadAbortException
         ' ThreadAbortException has its own catch so an abort passes through unwrapped instead of
         ' becoming an ApplicationException. The runtime raises it again at the end of any catch
         ' block anyway.
         Throw
      Catch ex As Exception
         ' Every other failure, including connection errors, timeouts and the argument checks
         ' above, is wrapped with a message naming the table. The original exception is kept as
         ' InnerException.
         Throw New ApplicationException("clsDbProductCategory.GetDataTable: Error retrieving data from table ""ProductCategory"": " & ex.Message, ex)
      End Try

      ' objData is set just before Fill, and any failure leaves by an exception, so a normal
      ' return is never Nothing. When no rows match, the table comes back empty.
      Return objData

   End Function

   ''' <summary>
   ''' Gets data from the ProductCategory table in an untyped DataTable for the caller.
   ''' </summary>
   ''' <param name="aspParams">Any number of SqlParameters. The values(s) will be used to control which rows are returned.</param>
   ''' <returns>A filled untyped DataTable containing rows from the ProductCategory table to the caller. The table columns are filtered by the supplied paramaters.</returns>
   Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDtProductCategory

      Dim objData As clsDtProductCategory = Nothing
      Try
         Dim strWhere As New List(Of String)
         Dim strSQL As String = "SELECT [fldProductCategoryID], [fldProductCategoryDescription], [fldProductCategoryActive], [ProductCategoryForeColor], [ProductCategoryBackColor], [ProductCategorySortOrder], [ProductCategoryDescription], [ProductID], [ProductCategoryActive] FROM [ProductCategory]"

         For Each spParam As SqlParameter In aspParams
            ' This check runs before the connection opens. Because it throws inside the Try, the
            ' caller receives an ApplicationException wrapped in a second ApplicationException.
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If
            ' The column name comes from the parameter name with '@' trimmed from both ends, so
            ' "@ProductID" gives "[ProductID] = @ProductID". The parameter name therefore has to
            ' equal a ProductCategory column name; any other name reaches SQL Server as an unknown
            ' column and fails there.
            strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
         Next

         If strWhere.Count > 0 Then
            ' Filters combine with AND, so a row must match every parameter. With no parameters
            ' the WHERE clause is left out and all rows come back.
            strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
         End If

         Using cnn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
            cnn.Open()
            Using cmd As New SqlCommand(strSQL, cnn)
               cmd.CommandTimeout = 30
               ' A SqlParameter can belong to only one SqlParameterCollection, and nothing here
               ' removes these from cmd.Parameters. The same parameter objects therefore cannot be
               ' passed to a second call; callers create new ones each time.
               cmd.Parameters.AddRange(aspParams)
               Using dad As New SqlDataAdapter(cmd)
                  objData = New clsDtProductCategory
                  dad.Fill(objData)
               End Using
            End Using
            cnn.Close()
         End Using
      Catch ex As ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbProductCategory.GetDataTable: Error retrieving data from table ""ProductCategory"": " & ex.Message, ex)
      End Try

      Return objData

   End Function

   ''' <summary>
   ''' Gets data from the ProductCategory table in an untyped DataTable for the caller.
   ''' </summary>
   ''' <param name="aspParams">Any number of SqlParameters. The values(s) will be used to control which rows are returned.</param>
   ''' <param name="strOrderBy">The final clause of the ORDER BY statement passed to SQL Server. This will control the order of the rows returned.</param>
   ''' <returns>A filled untyped DataTable containing rows from the ProductCategory table to the caller. The table columns are filtered by the supplied paramaters.</returns>
   Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                     ByVal ParamArray aspParams() As SqlParameter) As clsDtProductCategory

      Dim objData As clsDtProductCategory = Nothing
      Try
         ' CheckOrderBy runs before the WHERE text is built, so a bad clause fails before any
         ' parameter is looked at.
         CheckOrderBy(strOrderBy)
         Dim strWhere As New List(Of String)
         Dim strSQL As String = "SELECT [fldProductCategoryID], [fldProductCategoryDescription], [fldProductCategoryActive], [ProductCategoryForeColor], [ProductCategoryBackColor], [ProductCategorySortOrder], [ProductCategoryDescription], [ProductID], [ProductCategoryActive] FROM [ProductCategory]"

         For Each spParam As SqlParameter In aspParams
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If
            ' Same column-from-parameter rule as in GetDataTable: the name after '@' must be a
            ' ProductCategory column.
            strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
         Next

         If strWhere.Count > 0 Then
            strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
         End If

         ' ORDER BY goes after the WHERE clause, so it is appended last.
         strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

         Using cnn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
            cnn.Open()
            Using cmd As New SqlCommand(strSQL, cnn)
               cmd.CommandTimeout = 30
               cmd.Parameters.AddRange(aspParams)
               Using dad As New SqlDataAdapter(cmd)
                  objData = New clsDtProductCategory
                  dad.Fill(objData)
               End Using
            End Using
            cnn.Close()
         End Using
      Catch ex As ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbProductCategory.GetDataTable: Error retrieving data from table ""ProductCategory"": " & ex.Message, ex)
      End Try

      Return objData

   End Function


   ''' <summary>
   ''' Gets data from the ProductCategory table in an untyped DataTable for the caller.
   ''' </summary>
   ''' <param name="aspParams">Any number of SqlParameters. The values will be used to control which rows are returned using a SQL "LIKE" operator.</param>
   ''' <returns>A filled untyped DataTable containing rows from the ProductCategory table to the caller. The table columns are filtered by the supplied paramaters.</returns>
   Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDtProductCategory

      Dim objData As clsDtProductCategory = Nothing
      Try
         Dim strWhere As New List(Of String)
         Dim strSQL As String = "SELECT [fldProductCategoryID], [fldProductCategoryDescription], [fldProductCategoryActive], [ProductCategoryForeColor], [ProductCategoryBackColor], [ProductCategorySortOrder], [ProductCategoryDescription], [ProductID], [ProductCategoryActive] FROM [ProductCategory]"

         For Each spParam As SqlParameter In aspParams
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If
            ' Only String values get LIKE, so the caller supplies any % or _ wildcards; a string
            ' without them must match the whole value. Values of other types, including DBNull,
            ' compare with "=", and "= NULL" matches no row while ANSI_NULLS is on.
            If TypeOf spParam.Value Is String Then
               strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
            Else
               strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
            End If
         Next

         If strWhere.Count > 0 Then
            strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
         End If

         Using cnn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
            cnn.Open()
            Using cmd As New SqlCommand(strSQL, cnn)
               cmd.CommandTimeout = 30
               cmd.Parameters.AddRange(aspParams)
               Using dad As New SqlDataAdapter(cmd)
                  objData = New clsDtProductCategory
                  dad.Fill(objData)
               End Using
            End Using
            cnn.Close()
         End Using
      Catch ex As ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbProductCategory.GetDataTable: Error retrieving data from table ""ProductCategory"": " & ex.Message, ex)
      End Try

      Return objData

   End Function

   ''' <summary>
   ''' Gets data from the ProductCategory table in an untyped DataTable for the caller.
   ''' </summary>
   ''' <param name="aspParams">Any number of SqlParameters. The values will be used to control which rows are returned using a SQL "LIKE" operator.</param>
   ''' <param name="strOrderBy">The final clause of the ORDER BY statement passed to SQL Server. This will control the order of the rows returned.</param>
   ''' <returns>A filled untyped DataTable containing rows from the ProductCategory table to the caller. The table columns are filtered by the supplied paramaters.</returns>
   Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
                                     ByVal ParamArray aspParams() As SqlParameter) As clsDtProductCategory

      Dim objData As clsDtProductCategory = Nothing
      Try
         ' CheckOrderBy runs before the WHERE text is built, so a bad clause fails before any
         ' parameter is looked at.
         CheckOrderBy(strOrderBy)
         Dim strWhere As New List(Of String)
         Dim strSQL As String = "SELECT [fldProductCategoryID], [fldProductCategoryDescription], [fldProductCategoryActive], [ProductCategoryForeColor], [ProductCategoryBackColor], [ProductCategorySortOrder], [ProductCategoryDescription], [ProductID], [ProductCategoryActive] FROM [ProductCategory]"

         For Each spParam As SqlParameter In aspParams
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If
            ' As in GetDataTableLike, only String values use LIKE; all other values use "=".
            If TypeOf spParam.Value Is String Then
               strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
            Else
               strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
            End If
         Next

         If strWhere.Count > 0 Then
            strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
         End If

         strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

         Using cnn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
            cnn.Open()
            Using cmd As New SqlCommand(strSQL, cnn)
               cmd.CommandTimeout = 30
               cmd.Parameters.AddRange(aspParams)
               Using dad As New SqlDataAdapter(cmd)
                  objData = New clsDtProductCategory
                  dad.Fill(objData)
               End Using
            End Using
            cnn.Close()
         End Using
      Catch ex As ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbProductCategory.GetDataTable: Error retrieving data from table ""ProductCategory"": " & ex.Message, ex)
      End Try

      Return objData

   End Function

   ''' <summary>
   ''' Gets data from the ProductCategory table in an untyped DataTable for the caller.
   ''' </summary>
   ''' <param name="lngfldProductCategoryID">The primary key value of the row to be returned</param>
   ''' <returns>A filled untyped DataTable containing and columns from the retrieved row</returns>
   Friend Shared Function GetDataTable(ByVal lngfldProductCategoryID As Long) As clsDtProductCategory

      Dim objData As clsDtProductCategory = Nothing
      Try
         Dim strSQL As String = "SELECT [fldProductCategoryID], [fldProductCategoryDescription], [fldProductCategoryActive], [ProductCategoryForeColor], [ProductCategoryBackColor], [ProductCategorySortOrder], [ProductCategoryDescription], [ProductID], [ProductCategoryActive] FROM [ProductCategory] WHERE [fldProductCategoryID] = @fldProductCategoryID"

         Using cnn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
            cnn.Open()
            Using cmd As New SqlCommand(strSQL, cnn)
               cmd.CommandTimeout = 30
               ' AddWithValue infers the type from the Long, so the value is sent as bigint. An ID
               ' with no matching row gives an empty table.
               cmd.Parameters.AddWithValue("@fldProductCategoryID", lngfldProductCategoryID)
               Using dad As New SqlDataAdapter(cmd)
                  objData = New clsDtProductCategory
                  dad.Fill(objData)
               End Using
            End Using
            cnn.Close()
         End Using
      Catch ex As ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbProductCategory.GetDataTable: Error retrieving data from table ""ProductCategory"": " & ex.Message, ex)
      End Try

      Return objData

   End Function

   ''' <summary>
   ''' Gets data from the ProductCategory table in an untyped DataTable for the caller.
   ''' </summary>
   ''' <param name="lngfldProductCategoryID">The primary key value of the row to be returned</param>
   ''' <param name="strOrderBy">The final clause of the ORDER BY statement passed to SQL Server. This will control the order of the rows returned.</param>
   ''' <returns>A filled untyped DataTable containing and columns from the retrieved row</returns>
   Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                     ByVal lngfldProductCategoryID As Long) As clsDtProductCategory

      Dim objData As clsDtProductCategory = Nothing
      Try
         ' CheckOrderBy runs before any SQL is built or connection opened.
         CheckOrderBy(strOrderBy)
         ' The ID filter is a parameter, but the ORDER BY is text, which is why CheckOrderBy runs
         ' first here too.
         Dim strSQL As String = "SELECT [fldProductCategoryID], [fldProductCategoryDescription], [fldProductCategoryActive], [ProductCategoryForeColor], [ProductCategoryBackColor], [ProductCategorySortOrder], [ProductCategoryDescription], [ProductID], [ProductCategoryActive] FROM [ProductCategory] WHERE [fldProductCategoryID] = @fldProductCategoryID ORDER BY " & OrderByTerm(strOrderBy)

         Using cnn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
            cnn.Open()
            Using cmd As New SqlCommand(strSQL, cnn)
               cmd.CommandTimeout = 30
               cmd.Parameters.AddWithValue("@fldProductCategoryID", lngfldProductCategoryID)
               Using dad As New SqlDataAdapter(cmd)
                  objData = New clsDtProductCategory
                  dad.Fill(objData)
               End Using
            End Using
            cnn.Close()
         End Using
      Catch ex As ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbProductCategory.GetDataTable: Error retrieving data from table ""ProductCategory"": " & ex.Message, ex)
      End Try

      Return objData

   End Function


   ''' <summary>
   ''' Gets all data from the ProductCategory table in a typed DataSet and returns it to the caller.
   ''' </summary>
   ''' <returns>A filled typed DataSet containing rows from the ProductCategory table</returns>
   ''' <remarks>No rows or no parameter values filters the rows returned. All rows and all columns are retrieved from the ProductCategory table.</remarks>
   Friend Shared Overloads Function GetDataSet() As clsDsProductCategory

      Dim objData As clsDsProductCategory = Nothing
      Try
         ' There is no WHERE or ORDER BY, so every row comes back in whatever order SQL Server
         ' returns it.
         Dim strSQL As String = "SELECT [fldProductCategoryID], [fldProductCategoryDescription], [fldProductCategoryActive], [ProductCategoryForeColor], [ProductCategoryBackColor], [ProductCategorySortOrder], [ProductCategoryDescription], [ProductID], [ProductCategoryActive] FROM [ProductCategory]"

         Using cnn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
            cnn.Open()
            Using cmd As New SqlCommand(strSQL, cnn)
               cmd.CommandTimeout = 30
               Using dad As New SqlDataAdapter(cmd)
                  objData = New clsDsProductCategory
                  ' The table name is passed so the rows land in the DataSet table called
                  ' ProductCategory. Without a name the adapter fills a table called "Table"
                  ' instead.
                  dad.Fill(objData, "ProductCategory")
               End Using
            End Using
            cnn.Close()
         End Using
      Catch ex As ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbProductCategory.GetDataSet: Error retrieving data from table ""ProductCategory"": " & ex.Message, ex)
      End Try

      Return objData

   End Function


   ''' <summary>
   ''' Gets all data from the ProductCategory table in a typed DataSet and returns it to the caller.
   ''' </summary>
   ''' <param name="strOrderBy">The final clause of the ORDER BY statement passed to SQL Server. This will control the order of the rows returned.</param>
   ''' <returns>A filled typed DataSet containing rows from the ProductCategory table</returns>
   ''' <remarks>No rows or no parameter values filters the rows returned. All rows and all columns are retrieved from the ProductCategory table.</remarks>
   Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsProductCategory

      Dim objData As clsDsProductCategory = Nothing
      Try
         ' CheckOrderBy runs before the SQL is built or a connection opened.
         CheckOrderBy(strOrderBy)
         Dim strSQL As String = "SELECT [fldProductCategoryID], [fldProductCategoryDescription], [fldProductCategoryActive], [ProductCategoryForeColor], [ProductCategoryBackColor], [ProductCategorySortOrder], [ProductCategoryDescription], [ProductID], [ProductCategoryActive] FROM [ProductCategory] ORDER BY " & OrderByTerm(strOrderBy)

         Using cnn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
            cnn.Open()
            Using cmd As New SqlCommand(strSQL, cnn)
               cmd.CommandTimeout = 30
               Using dad As New SqlDataAdapter(cmd)
                  objData = New clsDsProductCategory
                  ' The table name is needed so the rows go into the ProductCategory table of the
                  ' DataSet.
                  dad.Fill(objData, "ProductCategory")
               End Using
            End Using
            cnn.Close()
         End Using
      Catch ex As ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbProductCategory.GetDataSet: Error retrieving data from table ""ProductCategory"": " & ex.Message, ex)
      End Try

      Return objData

   End Function

   ''' <summary>
   ''' Gets data from the ProductCategory table in a typed DataSet for the caller.
   ''' </summary>
   ''' <param name="aspParams">Any number of SqlParameters. The values(s) will be used to control which rows are returned.</param>
   ''' <returns>A filled typed DataSet containing rows from the ProductCategory table to the caller. The table columns are filtered by the supplied paramaters.</returns>
   Friend Shared Overloads Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsProductCategory

      Dim objData As clsDsProductCategory = Nothing
      Try
         Dim strWhere As New List(Of String)
         Dim strSQL As String = "SELECT [fldProductCategoryID], [fldProductCategoryDescription], [fldProductCategoryActive], [ProductCategoryForeColor], [ProductCategoryBackColor], [ProductCategorySortOrder], [ProductCategoryDescription], [ProductID], [ProductCategoryActive] FROM [ProductCategory]"

         For Each spParam As SqlParameter In aspParams
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If
            ' Same column-from-parameter rule as in GetDataTable: the name after '@' must be a
            ' ProductCategory column.
            strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
         Next

         If strWhere.Count > 0 Then
            strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
         End If

         Using cnn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
            cnn.Open()
            Using cmd As New SqlCommand(strSQL, cnn)
               cmd.CommandTimeout = 30
               ' These parameter objects stay in this command's collection, so callers pass new
               ' ones on each call.
               cmd.Parameters.AddRange(aspParams)
               Using dad As New SqlDataAdapter(cmd)
                  objData = New clsDsProductCategory
                  dad.Fill(objData, "ProductCategory")
               End Using
            End Using
            cnn.Close()
         End Using
      Catch ex As ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbProductCategory.GetDataSet: Error retrieving data from table ""ProductCategory"": " & ex.Message, ex)
      End Try

      Return objData

   End Function

   ''' <summary>
   ''' Gets data from the ProductCategory table in a typed DataSet for the caller.
   ''' </summary>
   ''' <param name="aspParams">Any number of SqlParameters. The values(s) will be used to control which rows are returned.</param>
   ''' <param name="strOrderBy">The final clause of the ORDER BY statement passed to SQL Server. This will control the order of the rows returned.</param>
   ''' <returns>A filled typed DataSet containing rows from the ProductCategory table to the caller. The table columns are filtered by the supplied paramaters.</returns>
   Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                     ByVal ParamArray aspParams() As SqlParameter) As clsDsProductCategory

      Dim objData As clsDsProductCategory = Nothing
      Try
         ' CheckOrderBy runs before the WHERE text is built, so a bad clause fails before any
         ' parameter is looked at.
         CheckOrderBy(strOrderBy)
         Dim strWhere As New List(Of String)
         Dim strSQL As String = "SELECT [fldProductCategoryID], [fldProductCategoryDescription], [fldProductCategoryActive], [ProductCategoryForeColor], [ProductCategoryBackColor], [ProductCategorySortOrder], [ProductCategoryDescription], [ProductID], [ProductCategoryActive] FROM [ProductCategory]"

         For Each spParam As SqlParameter In aspParams
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If
            strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
         Next

         If strWhere.Count > 0 Then
            strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
         End If

         strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

         Using cnn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
            cnn.Open()
            Using cmd As New SqlCommand(strSQL, cnn)
               cmd.CommandTimeout = 30
               cmd.Parameters.AddRange(aspParams)
               Using dad As New SqlDataAdapter(cmd)
                  objData = New clsDsProductCategory
                  dad.Fill(objData, "ProductCategory")
               End Using
            End Using
            cnn.Close()
         End Using
      Catch ex As ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbProductCategory.GetDataSet: Error retrieving data from table ""ProductCategory"": " & ex.Message, ex)
      End Try

      Return objData

   End Function


   ''' <summary>
   ''' Gets data from the ProductCategory table in a typed DataSet for the caller.
   ''' </summary>
   ''' <param name="aspParams">Any number of SqlParameters. The values will be used to control which rows are returned using a SQL "LIKE" operator.</param>
   ''' <returns>A filled typed DataSet containing rows from the ProductCategory table to the caller. The table columns are filtered by the supplied paramaters.</returns>
   Friend Shared Overloads Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsProductCategory

      Dim objData As clsDsProductCategory = Nothing
      Try
         Dim strWhere As New List(Of String)
         Dim strSQL As String = "SELECT [fldProductCategoryID], [fldProductCategoryDescription], [fldProductCategoryActive], [ProductCategoryForeColor], [ProductCategoryBackColor], [ProductCategorySortOrder], [ProductCategoryDescription], [ProductID], [ProductCategoryActive] FROM [ProductCategory]"

         For Each spParam As SqlParameter In aspParams
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If
            ' Only String values use LIKE, with wildcards supplied by the caller; other values use
            ' "=".
            If TypeOf spParam.Value Is String Then
               strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
            Else
               strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
            End If
         Next

         If strWhere.Count > 0 Then
            strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
         End If

         Using cnn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
            cnn.Open()
            Using cmd As New SqlCommand(strSQL, cnn)
               cmd.CommandTimeout = 30
               cmd.Parameters.AddRange(aspParams)
               Using dad As New SqlDataAdapter(cmd)
                  objData = New clsDsProductCategory
                  dad.Fill(objData, "ProductCategory")
               End Using
            End Using
            cnn.Close()
         End Using
      Catch ex As ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbProductCategory.GetDataSet: Error retrieving data from table ""ProductCategory"": " & ex.Message, ex)
      End Try

      Return objData

   End Function

   ''' <summary>
   ''' Gets data from the ProductCategory table in a typed DataSet for the caller.
   ''' </summary>
   ''' <param name="aspParams">Any number of SqlParameters. The values will be used to control which rows are returned using a SQL "LIKE" operator.</param>
   ''' <param name="strOrderBy">The final clause of the ORDER BY statement passed to SQL Server. This will control the order of the rows returned.</param>
   ''' <returns>A filled typed DataSet containing rows from the ProductCategory table to the caller. The table columns are filtered by the supplied paramaters.</returns>
   Friend Shared Overloads Function GetDataSetLikeSort(ByVal strOrderBy As String, _
                                     ByVal ParamArray aspParams() As SqlParameter) As clsDsProductCategory

      Dim objData As clsDsProductCategory = Nothing
      Try
         ' CheckOrderBy runs before the WHERE text is built, so a bad clause fails before any
         ' parameter is looked at.
         CheckOrderBy(strOrderBy)
         Dim strWhere As New List(Of String)
         Dim strSQL As String = "SELECT [fldProductCategoryID], [fldProductCategoryDescription], [fldProductCategoryActive], [ProductCategoryForeColor], [ProductCategoryBackColor], [ProductCategorySortOrder], [ProductCategoryDescription], [ProductID], [ProductCategoryActive] FROM [ProductCategory]"

         For Each spParam As SqlParameter In aspParams
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If
            ' Only String values use LIKE, with wildcards supplied by the caller; other values use
            ' "=".
            If TypeOf spParam.Value Is String Then
               strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
            Else
               strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
            End If
         Next

         If strWhere.Count > 0 Then
            strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
         End If

         strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

         Using cnn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
            cnn.Open()
            Using cmd As New SqlCommand(strSQL, cnn)
               cmd.CommandTimeout = 30
               cmd.Parameters.AddRange(aspParams)
               Using dad As New SqlDataAdapter(cmd)
                  objData = New clsDsProductCategory
                  dad.Fill(objData, "ProductCategory")
               End Using
            End Using
            cnn.Close()
         End Using
      Catch ex As ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbProductCategory.GetDataSet: Error retrieving data from table ""ProductCategory"": " & ex.Message, ex)
      End Try

      Return objData

   End Function

   ''' <summary>
   ''' Gets data from the ProductCategory table in a typed DataSet for the caller.
   ''' </summary>
   ''' <param name="lngfldProductCategoryID">The primary key value of the row to be returned</param>
   ''' <returns>A filled typed DataSet containing columns from the retrieved row</returns>
   Friend Shared Overloads Function GetDataSet(ByVal lngfldProductCategoryID As Long) As clsDsProductCategory

      Dim objData As clsDsProductCategory = Nothing
      Try
         Dim strSQL As String = "SELECT [fldProductCategoryID], [fldProductCategoryDescription], [fldProductCategoryActive], [ProductCategoryForeColor], [ProductCategoryBackColor], [ProductCategorySortOrder], [ProductCategoryDescription], [ProductID], [ProductCategoryActive] FROM [ProductCategory] WHERE [fldProductCategoryID] = @fldProductCategoryID"

         Using cnn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
            cnn.Open()
            Using cmd As New SqlCommand(strSQL, cnn)
               cmd.CommandTimeout = 30
               ' The Long is sent as bigint; an ID with no matching row gives an empty
               ' ProductCategory table in the DataSet.
               cmd.Parameters.AddWithValue("@fldProductCategoryID", lngfldProductCategoryID)
               Using dad As New SqlDataAdapter(cmd)
                  objData = New clsDsProductCategory
                  dad.Fill(objData, "ProductCategory")
               End Using
            End Using
            cnn.Close()
         End Using
      Catch ex As ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbProductCategory.GetDataSet: Error retrieving data from table ""ProductCategory"": " & ex.Message, ex)
      End Try

      Return objData

   End Function

   ''' <summary>
   ''' The order matches the SELECT list in every query here, so an ordinal in an ORDER BY clause
   ''' names the column at that position. For example, "7 DESC" sorts by ProductCategoryDescription
   ''' descending. A column added to or moved in the SELECT lists has to be added or moved here too,
   ''' or ordinals and names stop agreeing.
   ''' </summary>
   Private Shared ReadOnly mastrSortColumns() As String = {"fldProductCategoryID", "fldProductCategoryDescription", "fldProductCategoryActive", "ProductCategoryForeColor", "ProductCategoryBackColor", "ProductCategorySortOrder", "ProductCategoryDescription", "ProductID", "ProductCategoryActive"}

   Private Shared Function IsName(ByVal strPart As String, ByVal ParamArray astrNames() As String) As Boolean
      ' At most one pair of enclosing brackets is removed, and only when something lies between
      ' them. "[ProductID]" becomes "ProductID", while "[]" stays as it is and matches no name.
      If strPart.Length > 2 AndAlso strPart.StartsWith("[") AndAlso strPart.EndsWith("]") Then
         strPart = strPart.Substring(1, strPart.Length - 2)
      End If
      For Each strName As String In astrNames
         ' The comparison is ordinal and case-insensitive, so "productid" matches ProductID
         ' whatever the current culture.
         If String.Equals(strPart, strName, StringComparison.OrdinalIgnoreCase) Then Return True
      Next
      Return False
   End Function

End Class
