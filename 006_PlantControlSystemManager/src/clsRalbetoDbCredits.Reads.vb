Partial Friend NotInheritable Class clsRalbetoDbCredits
    ''' <summary>
    ''' Accesses all records from the Credits table and stores in datatable sorted by strOrderBy.
    ''' </summary>
    ''' <returns>A Credits datatable with all records.</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter()) As clsRalbetoDtCredits

        ' Everything below runs inside this Try, so the missing-'@' ApplicationException from the
        ' loop is caught by the general handler below. It is rethrown wrapped, with its own text
        ' after the "Error retrieving data" prefix.
        Try
            ' Define and fill dataset.
            ' Build select command.
            Dim strSql As String = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], [CreditReasonID], " & _
            "[Comment], [Imported], [CompanyID], [CreditApproved], [ApprovedByID] FROM [Credits]"
            ' Build WHERE clause.
            Dim lstrWhere As New List(Of String)
            Dim asp As SqlClient.SqlParameter
            ' With no parameters the loop does nothing, no WHERE clause is added and every row is
            ' returned. A Nothing element fails on ParameterName and surfaces as the wrapped
            ' exception.
            For Each asp In aspParams
                If Not asp.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " + asp.ParameterName)
                End If
                ' The column name is taken from the parameter name, so each parameter must be
                ' named after a Credits column. Example: "@CustomerID" and "@CompanyID" give "
                ' WHERE [CustomerID] = @CustomerID AND [CompanyID] = @CompanyID". Trim removes
                ' every leading and trailing '@', so "@@X" becomes "[X]" while the placeholder
                ' stays "@@X".
                lstrWhere.Add("[" & asp.ParameterName.Trim(New Char() {"@"c}) & "] = " & asp.ParameterName)
            Next
            ' Add the WHERE clause from the paramters.
            If lstrWhere.Count > 0 Then strSql &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            ' Add sort order.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scn.Open()

                ' Get records from database into DataTable.
                Using cmd As New SqlClient.SqlCommand(strSql, scn)
                    ' Fifteen seconds, half the SqlCommand default of 30. A slower query fails
                    ' with a timeout that is wrapped below.
                    cmd.CommandTimeout = 15
                    ' These are the caller's own parameter objects. AddRange rejects one that
                    ' already belongs to another command's collection.
                    cmd.Parameters.AddRange(aspParams)
                    Using da As New SqlClient.SqlDataAdapter(cmd)
                        GetDataTableSort = New clsRalbetoDtCredits
                        ' A filter that matches nothing leaves the table empty; no exception is
                        ' raised.
                        da.Fill(GetDataTableSort)
                    End Using
                End Using

                ' The Using block closes the connection on the exception path as well; this call
                ' covers only the normal path.
                scn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown as is, so an aborting thread is not reported as a data error.
            Throw
        Catch ex As Exception
            ' This prefix is shared by every DataTable method, so the inner exception's stack
            ' trace is what tells the overloads apart.
            Throw New System.ApplicationException("clsRalbetoDbCredits.GetDataTable: Error retrieving data from table ""Credits"": " & ex.Message, ex)
        End Try


    End Function
    ''' <summary>
    ''' Accesses all records that match the given parameters from the Credits table and stores in datatable.
    ''' </summary>
    ''' <param name="aspParams">Variable input of 0 to n SQL Parameters for filtering</param>
    ''' <returns>A Credits datatable with all matching records</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter()) As clsRalbetoDtCredits

        ' Same wrapping as GetDataTableSort: a missing '@' is reported inside the "Error
        ' retrieving data" message.
        Try
            ' Initialize and fill dataset.
            ' Define select command.
            Dim strSql As String = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], [CreditReasonID], " & _
            "[Comment], [Imported], [CompanyID], [CreditApproved], [ApprovedByID] FROM [Credits]"

            ' Build WHERE clause.
            Dim lstrWhere As New List(Of String)
            Dim asp As SqlClient.SqlParameter
            ' No parameters means no WHERE clause and every row.
            For Each asp In aspParams
                If Not asp.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " + asp.ParameterName)
                End If
                ' Only String values are compared with LIKE, so the caller supplies any wildcards.
                ' For example, "ABC%" matches every value starting with ABC. '%', '_' and '['
                ' inside the value act as pattern characters. Any other type, including Nothing or
                ' DBNull, is compared with =.
                If TypeOf asp.Value Is String Then
                    ' The parameter name must match a Credits column, as in GetDataTableSort.
                    lstrWhere.Add("[" & asp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & asp.ParameterName)
                Else
                    lstrWhere.Add("[" & asp.ParameterName.Trim(New Char() {"@"c}) & "] = " & asp.ParameterName)
                End If
            Next
            ' Add the WHERE clause from the paramters.
            If lstrWhere.Count > 0 Then strSql &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

            Using scn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scn.Open()

                ' Get records from database into DataTable.
                Using cmd As New SqlClient.SqlCommand(strSql, scn)
                    ' Same 15-second limit as the other queries in this class.
                    cmd.CommandTimeout = 15
                    ' Parameters already attached to another command are rejected here.
                    cmd.Parameters.AddRange(aspParams)
                    Using da As New SqlClient.SqlDataAdapter(cmd)
                        GetDataTableLike = New clsRalbetoDtCredits
                        da.Fill(GetDataTableLike)
                    End Using
                End Using

                scn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbCredits.GetDataTable: Error retrieving data from table ""Credits"": " & ex.Message, ex)
        End Try


    End Function
    ''' <summary>
    ''' Accesses all records that match the given parameters from the Credits table and stores in datatable sorted by strOrderBy.
    ''' </summary>
    ''' <param name="strOrderBy">Sort order for datatable.</param>
    ''' <param name="aspParams">Variable input of 0 to n SQL Paramaters for filtering for GetDataTableLike</param>
    ''' <returns>A Credits datatable with all matching records</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter()) As clsRalbetoDtCredits

        ' A missing '@' is reported through the general handler, wrapped like any database error.
        Try
            ' Initialize and fill dataset.
            ' Define select command.
            Dim strSql As String = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], [CreditReasonID], " & _
            "[Comment], [Imported], [CompanyID], [CreditApproved], [ApprovedByID] FROM [Credits]"

            ' Build WHERE clause.
            Dim lstrWhere As New List(Of String)
            Dim asp As SqlClient.SqlParameter
            For Each asp In aspParams
                If Not asp.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " + asp.ParameterName)
                End If
                ' Same rule as GetDataTableLike: String values use LIKE with caller-supplied
                ' wildcards; everything else, including Nothing or DBNull, uses =.
                If TypeOf asp.Value Is String Then
                    lstrWhere.Add("[" & asp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & asp.ParameterName)
                Else
                    lstrWhere.Add("[" & asp.ParameterName.Trim(New Char() {"@"c}) & "] = " & asp.ParameterName)
                End If
            Next
            ' Add the WHERE clause from the paramters.
            If lstrWhere.Count > 0 Then strSql &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

            ' Add sort order.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scn.Open()

                ' Get records from database into DataTable.
                Using cmd As New SqlClient.SqlCommand(strSql, scn)
                    cmd.CommandTimeout = 15
                    ' Parameter objects shared with another command are rejected here.
                    cmd.Parameters.AddRange(aspParams)
                    Using da As New SqlClient.SqlDataAdapter(cmd)
                        GetDataTableLikeSort = New clsRalbetoDtCredits
                        da.Fill(GetDataTableLikeSort)
                    End Using
                End Using

                scn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbCredits.GetDataTable: Error retrieving data from table ""Credits"": " & ex.Message, ex)
        End Try


    End Function
    ''' <summary>
    ''' Accesses records from the Credits table with CreditID = intCreditID and stores in DataTable.
    ''' </summary>
    ''' <param name="intCreditID">CreditID primary key value</param>
    ''' <returns>Credits with CreditID = intCreditID</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTable(ByVal intCreditID As Integer) As clsRalbetoDtCredits

        Try
            ' Initialize and fill dataset.
            ' Define select command.
            Dim strSql As String = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], [CreditReasonID], " & _
            "[Comment], [Imported], [CompanyID], [CreditApproved], [ApprovedByID] FROM [Credits] WHERE [CreditID] = @CreditID"

            Using scn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scn.Open()

                ' Get records from database into DataTable.
                Using cmd As New SqlClient.SqlCommand(strSql, scn)
                    cmd.CommandTimeout = 15
                    ' AddWithValue infers the SQL type from the Integer, so @CreditID is sent as
                    ' int.
                    cmd.Parameters.AddWithValue("@CreditID", intCreditID)
                    Using da As New SqlClient.SqlDataAdapter(cmd)
                        GetDataTable = New clsRalbetoDtCredits
                        ' A key with no row leaves the table empty rather than raising an error.
                        da.Fill(GetDataTable)
                    End Using
                End Using

                scn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbCredits.GetDataTable: Error retrieving data from table ""Credits"": " & ex.Message, ex)
        End Try


    End Function
    ''' <summary>
    ''' Accesses record from the Credits table with CreditID = intCreditID and stores in DataTable sorted by strOrderBy. 
    ''' </summary>
    ''' <param name="strOrderBy">Sort order for DataTable</param>
    ''' <param name="intCreditID">CreditID primary key value</param>
    ''' <returns>The Credits record matching the primary key with sort order</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal intCreditID As Integer) As clsRalbetoDtCredits

        ' An Integer second argument selects this overload over the ParamArray GetDataTableSort.
        Try
            ' Initialize and fill dataset.
            ' Define select command.
            Dim strSql As String = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], [CreditReasonID], " & _
            "[Comment], [Imported], [CompanyID], [CreditApproved], [ApprovedByID] FROM [Credits] WHERE [CreditID] = @CreditID ORDER BY " & OrderByTerm(strOrderBy)

            Using scn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scn.Open()

                ' Get records from database into DataTable.
                Using cmd As New SqlClient.SqlCommand(strSql, scn)
                    cmd.CommandTimeout = 15
                    cmd.Parameters.AddWithValue("@CreditID", intCreditID)
                    Using da As New SqlClient.SqlDataAdapter(cmd)
                        GetDataTableSort = New clsRalbetoDtCredits
                        da.Fill(GetDataTableSort)
                    End Using
                End Using

                scn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbCredits.GetDataTable: Error retrieving data from table ""Credits"": " & ex.Message, ex)
        End Try


    End Function
    ''' <summary>
    ''' Accesses all records from the Credits table and stores them in an enhanced dataset.
    ''' </summary>
    ''' <returns>A dataset of all records</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSet() As clsRalbetoDsCredits

        ' Called with no arguments, VB picks this overload over the ParamArray GetDataSet; either
        ' way every row is returned.
        Try
            ' Initialize and fill dataset.
            ' Define select command.
            Dim strSql As String = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], [CreditReasonID], " & _
            "[Comment], [Imported], [CompanyID], [CreditApproved], [ApprovedByID] FROM [Credits]"

            Using scn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scn.Open()

                ' Get records from database into DataTable.
                Using cmd As New SqlClient.SqlCommand(strSql, scn)
                    cmd.CommandTimeout = 15
                    Using da As New SqlClient.SqlDataAdapter(cmd)
                        GetDataSet = New clsRalbetoDsCredits
                        ' Rows go into the data set's table named "Credits". Fill creates a table
                        ' of that name if the data set has none.
                        da.Fill(GetDataSet, "Credits")
                    End Using
                End Using

                scn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' This prefix is shared by every DataSet method, so the inner exception's stack trace
            ' tells them apart.
            Throw New System.ApplicationException("clsRalbetoDbCredits.GetDataSet: Error retrieving data from table ""Credits"": " & ex.Message, ex)
        End Try


    End Function
    ''' <summary>
    ''' Accesses all records from the Credits table and stores them in an enhanced dataset sorted by strOrderBy.
    ''' </summary>
    ''' <param name="strOrderBy">Sort order for dataset</param>
    ''' <returns>A dataset of all records</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsRalbetoDsCredits

        ' Called with only a sort string, this overload wins over the ParamArray GetDataSetSort.
        Try
            ' Initialize and fill dataset.
            ' Define select command.
            Dim strSql As String = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], [CreditReasonID], " & _
            "[Comment], [Imported], [CompanyID], [CreditApproved], [ApprovedByID] FROM [Credits] ORDER BY " & OrderByTerm(strOrderBy)

            Using scn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scn.Open()

                ' Get records from database into DataTable.
                Using cmd As New SqlClient.SqlCommand(strSql, scn)
                    cmd.CommandTimeout = 15
                    Using da As New SqlClient.SqlDataAdapter(cmd)
                        GetDataSetSort = New clsRalbetoDsCredits
                        ' Rows land in the "Credits" table, created by Fill if the data set lacks
                        ' it.
                        da.Fill(GetDataSetSort, "Credits")
                    End Using
                End Using

                scn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbCredits.GetDataSet: Error retrieving data from table ""Credits"": " & ex.Message, ex)
        End Try


    End Function
    ''' <summary>
    ''' Accesses all records that match the given parameters from the Credits table and stores in a dataset.
    ''' </summary>
    ''' <param name="aspParams">Variable input of 0 to n SQL Parameters for filtering</param>
    ''' <returns>A dataset filtered by the given parameters</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter()) As clsRalbetoDsCredits

        ' A missing '@' or a Nothing parameter is reported through the general handler as a
        ' wrapped error.
        Try
            ' Initialize and fill dataset.
            ' Define select command.
            Dim strSql As String = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], [CreditReasonID], " & _
            "[Comment], [Imported], [CompanyID], [CreditApproved], [ApprovedByID] FROM [Credits]"

            ' Build WHERE clause.
            Dim lstrWhere As New List(Of String)
            Dim asp As SqlClient.SqlParameter
            For Each asp In aspParams
                If Not asp.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " + asp.ParameterName)
                End If
                ' Each parameter name must be a Credits column name plus a leading '@'; all
                ' conditions are joined with AND.
                lstrWhere.Add("[" & asp.ParameterName.Trim(New Char() {"@"c}) & "] = " & asp.ParameterName)
            Next
            ' Add the WHERE clause from the paramters.
            If lstrWhere.Count > 0 Then strSql &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

            Using scn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scn.Open()

                ' Get records from database into DataTable.
                Using cmd As New SqlClient.SqlCommand(strSql, scn)
                    cmd.CommandTimeout = 15
                    ' Parameter objects already owned by another command are rejected here.
                    cmd.Parameters.AddRange(aspParams)
                    Using da As New SqlClient.SqlDataAdapter(cmd)
                        GetDataSet = New clsRalbetoDsCredits
                        ' No match leaves the "Credits" table empty; no exception is raised.
                        da.Fill(GetDataSet, "Credits")
                    End Using
                End Using

                scn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbCredits.GetDataSet: Error retrieving data from table ""Credits"": " & ex.Message, ex)
        End Try


    End Function
    ''' <summary>
    ''' Accesses all records that match the given parameters from the Credits table and stores in a dataset sorted by strOrderBy.
    ''' </summary>
    ''' <param name="strOrderBy">Sort order for dataset</param>
    ''' <param name="aspParams">Variable input of 0 to n SQL Parameters for filtering</param>
    ''' <returns>Dataset of matching records</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter()) As clsRalbetoDsCredits

        Try
            ' Initialize and fill dataset.
            ' Define select command.
            Dim strSql As String = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], [CreditReasonID], " & _
            "[Comment], [Imported], [CompanyID], [CreditApproved], [ApprovedByID] FROM [Credits]"

            ' Build WHERE clause.
            Dim lstrWhere As New List(Of String)
            Dim asp As SqlClient.SqlParameter
            ' An empty parameter list adds no WHERE clause, so all rows come back in strOrderBy
            ' order.
            For Each asp In aspParams
                If Not asp.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " + asp.ParameterName)
                End If
                ' Exact match only; use GetDataSetLikeSort for patterns.
                lstrWhere.Add("[" & asp.ParameterName.Trim(New Char() {"@"c}) & "] = " & asp.ParameterName)
            Next
            ' Add the WHERE clause from the paramters.
            If lstrWhere.Count > 0 Then strSql &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

            ' Add sort order.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scn.Open()

                ' Get records from database into DataTable.
                Using cmd As New SqlClient.SqlCommand(strSql, scn)
                    cmd.CommandTimeout = 15
                    cmd.Parameters.AddRange(aspParams)
                    Using da As New SqlClient.SqlDataAdapter(cmd)
                        GetDataSetSort = New clsRalbetoDsCredits
                        da.Fill(GetDataSetSort, "Credits")
                    End Using
                End Using

                scn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbCredits.GetDataSet: Error retrieving data from table ""Credits"": " & ex.Message, ex)
        End Try


    End Function
    ''' <summary>
    ''' Accesses all records that match the given parameters from the Credits table and stores in a dataset.
    ''' </summary>
    ''' <param name="aspParams">Variable input of 0 to n SQL Parameters for filtering</param>
    ''' <returns>A dataset filtered by the given parameters</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter()) As clsRalbetoDsCredits

        Try
            ' Initialize and fill dataset.
            ' Define select command.
            Dim strSql As String = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], [CreditReasonID], " & _
            "[Comment], [Imported], [CompanyID], [CreditApproved], [ApprovedByID] FROM [Credits]"

            ' Build WHERE clause.
            Dim lstrWhere As New List(Of String)
            Dim asp As SqlClient.SqlParameter
            For Each asp In aspParams
                If Not asp.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " + asp.ParameterName)
                End If
                ' String values are compared with LIKE, with wildcards supplied by the caller.
                ' Other types, including Nothing or DBNull, fall to =.
                If TypeOf asp.Value Is String Then
                    ' The column comes from the parameter name, so the name must match a Credits
                    ' column.
                    lstrWhere.Add("[" & asp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & asp.ParameterName)
                Else
                    lstrWhere.Add("[" & asp.ParameterName.Trim(New Char() {"@"c}) & "] = " & asp.ParameterName)
                End If
            Next
            ' Add the WHERE clause from the paramters.
            If lstrWhere.Count > 0 Then strSql &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

            Using scn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scn.Open()

                ' Get records from database into DataTable.
                Using cmd As New SqlClient.SqlCommand(strSql, scn)
                    cmd.CommandTimeout = 15
                    ' Parameter objects already owned by another command are rejected here.
                    cmd.Parameters.AddRange(aspParams)
                    Using da As New SqlClient.SqlDataAdapter(cmd)
                        GetDataSetLike = New clsRalbetoDsCredits
                        da.Fill(GetDataSetLike, "Credits")
                    End Using
                End Using

                scn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbCredits.GetDataSet: Error retrieving data from table ""Credits"": " & ex.Message, ex)
        End Try


    End Function
    ''' <summary>
    ''' Accesses all records that match the given parameters from the Credits table and stores in a dataset sorted by strOrderBy.
    ''' </summary>
    ''' <param name="strOrderBy">Sort order for dataset</param>
    ''' <param name="aspParams">Variable input of 0 to n SQL Parameters for filtering</param>
    ''' <returns>Dataset of matching records</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter()) As clsRalbetoDsCredits

        Try
            ' Initialize and fill dataset.
            ' Define select command.
            Dim strSql As String = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], [CreditReasonID], " & _
            "[Comment], [Imported], [CompanyID], [CreditApproved], [ApprovedByID] FROM [Credits]"

            ' Build WHERE clause.
            Dim lstrWhere As New List(Of String)
            Dim asp As SqlClient.SqlParameter
            For Each asp In aspParams
                If Not asp.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " + asp.ParameterName)
                End If
                ' Same rule as GetDataSetLike: String values use LIKE, all other values use =.
                If TypeOf asp.Value Is String Then
                    lstrWhere.Add("[" & asp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & asp.ParameterName)
                Else
                    lstrWhere.Add("[" & asp.ParameterName.Trim(New Char() {"@"c}) & "] = " & asp.ParameterName)
                End If
            Next
            ' Add the WHERE clause from the paramters.
            If lstrWhere.Count > 0 Then strSql &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

            ' Add sort order.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scn.Open()

                ' Get records from database into DataTable.
                Using cmd As New SqlClient.SqlCommand(strSql, scn)
                    cmd.CommandTimeout = 15
                    cmd.Parameters.AddRange(aspParams)
                    Using da As New SqlClient.SqlDataAdapter(cmd)
                        GetDataSetLikeSort = New clsRalbetoDsCredits
                        da.Fill(GetDataSetLikeSort, "Credits")
                    End Using
                End Using

                scn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbCredits.GetDataSet: Error retrieving data from table ""Credits"": " & ex.Message, ex)
        End Try


    End Function
    ''' <summary>
    ''' Accesses records from the Credits table with CreditID = intCreditID and stores in a dataset.
    ''' </summary>
    ''' <param name="intCreditID">CreditID primary key value</param>
    ''' <returns>Credits with CreditID = intCreditID</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSet(ByVal intCreditID As Integer) As clsRalbetoDsCredits

        Try
            ' Initialize and fill dataset.
            ' Define select command.
            Dim strSql As String = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], [CreditReasonID], " & _
            "[Comment], [Imported], [CompanyID], [CreditApproved], [ApprovedByID] FROM [Credits] WHERE [CreditID] = @CreditID"

            Using scn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scn.Open()

                ' Get records from database into DataTable.
                Using cmd As New SqlClient.SqlCommand(strSql, scn)
                    cmd.CommandTimeout = 15
                    ' The Integer is sent as an int parameter, never concatenated into the
                    ' statement.
                    cmd.Parameters.AddWithValue("@CreditID", intCreditID)
                    Using da As New SqlClient.SqlDataAdapter(cmd)
                        GetDataSet = New clsRalbetoDsCredits
                        ' A key with no row leaves the "Credits" table empty.
                        da.Fill(GetDataSet, "Credits")
                    End Using
                End Using

                scn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbCredits.GetDataSet: Error retrieving data from table ""Credits"": " & ex.Message, ex)
        End Try


    End Function
    ''' <summary>
    ''' Accesses record from the Credits table with CreditID = intCreditID and stores in a dataset sorted by strOrderBy.
    ''' </summary>
    ''' <param name="strOrderBy">Sort order for dataset</param>
    ''' <param name="intCreditID">CreditID primary key value</param>
    ''' <returns>The Credits record matching the primary key with sort order</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal intCreditID As Integer) As clsRalbetoDsCredits

        ' An Integer second argument selects this overload instead of the ParamArray
        ' GetDataSetSort.
        Try
            ' Initialize and fill dataset.
            ' Define select command.
            Dim strSql As String = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], [CreditReasonID], " & _
            "[Comment], [Imported], [CompanyID], [CreditApproved], [ApprovedByID] FROM [Credits] WHERE [CreditID] = @CreditID ORDER BY " & OrderByTerm(strOrderBy)

            Using scn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scn.Open()

                ' Get records from database into DataTable.
                Using cmd As New SqlClient.SqlCommand(strSql, scn)
                    cmd.CommandTimeout = 15
                    cmd.Parameters.AddWithValue("@CreditID", intCreditID)
                    Using da As New SqlClient.SqlDataAdapter(cmd)
                        GetDataSetSort = New clsRalbetoDsCredits
                        da.Fill(GetDataSetSort, "Credits")
                    End Using
                End Using

                scn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbCredits.GetDataSet: Error retrieving data from table ""Credits"": " & ex.Message, ex)
        End Try


    End Function
#Region "Record Functions"
    ''' <summary>
    ''' Accesses records from the Credits table with CreditID = intCreditID and stores in a dataset.
    ''' </summary>
    ''' <param name="intCreditID">CreditID primary key value</param>
    ''' <returns>Credits with CreditID = intCreditID</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetRecord(ByVal intCreditID As Integer) As clsRalbetoDsCredits

        ' Same query and result as GetDataSet(intCreditID); only the error message prefix differs.
        Try
            ' Initialize and fill dataset.
            ' Define select command.
            Dim strSql As String = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], [CreditReasonID], " & _
            "[Comment], [Imported], [CompanyID], [CreditApproved], [ApprovedByID] FROM [Credits] WHERE [CreditID] = @CreditID"

            Using scn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scn.Open()

                ' Get records from database into DataTable.
                Using cmd As New SqlClient.SqlCommand(strSql, scn)
                    cmd.CommandTimeout = 15
                    ' Bound as int through AddWithValue.
                    cmd.Parameters.AddWithValue("@CreditID", intCreditID)
                    Using da As New SqlClient.SqlDataAdapter(cmd)
                        GetRecord = New clsRalbetoDsCredits
                        ' No match gives an empty "Credits" table, not an error.
                        da.Fill(GetRecord, "Credits")
                    End Using
                End Using

                scn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbCredits.GetRecord: Error retrieving data from table ""Credits"": " & ex.Message, ex)
        End Try


    End Function
    ''' <summary>
    ''' Accesses all records that match the given parameters from the Credits table and stores in a dataset.
    ''' </summary>
    ''' <param name="aspParams">Variable input of 0 to n SQL Parameters for filtering</param>
    ''' <returns>A dataset filtered by the given parameters</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter()) As clsRalbetoDsCredits

        ' Same exact-match filtering as GetDataSet with parameters; only the error message prefix
        ' differs.
        Try
            ' Initialize and fill dataset.
            ' Define select command.
            Dim strSql As String = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], [CreditReasonID], " & _
            "[Comment], [Imported], [CompanyID], [CreditApproved], [ApprovedByID] FROM [Credits]"

            ' Build WHERE clause.
            Dim lstrWhere As New List(Of String)
            Dim asp As SqlClient.SqlParameter
            For Each asp In aspParams
                If Not asp.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " + asp.ParameterName)
                End If
                ' The parameter name, minus its '@' characters, is used as the column name.
                lstrWhere.Add("[" & asp.ParameterName.Trim(New Char() {"@"c}) & "] = " & asp.ParameterName)
            Next
            ' Add the WHERE clause from the paramters.
            If lstrWhere.Count > 0 Then strSql &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

            Using scn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scn.Open()

                ' Get records from database into DataTable.
                Using cmd As New SqlClient.SqlCommand(strSql, scn)
                    cmd.CommandTimeout = 15
                    ' Parameter objects already owned by another command are rejected here.
                    cmd.Parameters.AddRange(aspParams)
                    Using da As New SqlClient.SqlDataAdapter(cmd)
                        GetRecord = New clsRalbetoDsCredits
                        da.Fill(GetRecord, "Credits")
                    End Using
                End Using

                scn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbCredits.GetRecord: Error retrieving data from table ""Credits"": " & ex.Message, ex)
        End Try


    End Function
#End Region

End Class
