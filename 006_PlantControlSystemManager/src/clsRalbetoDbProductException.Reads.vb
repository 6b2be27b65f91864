Option Strict On
Option Explicit On
Option Infer Off

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports System.Text.RegularExpressions
Partial Friend NotInheritable Class clsRalbetoDbProductException

    '''<summary>Get several records into a datatable ordered by caller-supplied ORDER BY string</summary>
    '''<param name="strOrderBy">Caller-supplied ORDER BY clause</param>
    ''' <param name="intProductID">Argument for primary Key field</param>
    ''' <param name="intCompanyID">Argument for primary Key field</param>
    '''<returns>DataTable</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal intProductID As Integer, ByVal intCompanyID As Integer) As clsRalbetoDtProductException

        Dim strSQL As String
        Dim dt As clsRalbetoDtProductException

        Try

            ' The Nothing test comes first because Regex.IsMatch throws on Nothing. The pattern
            ' allows only column names, each with an optional ASC or DESC. "[CompanyID] DESC,
            ' ProductID" passes, while quotes, semicolons, hyphens and parentheses fail.
            If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                ' This throw sits inside the Try, so the general Catch below wraps it again.
                ' Callers receive an ApplicationException whose InnerException is this one.
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            ' For strOrderBy "ExceptionStartDate DESC" the statement ends "... AND [CompanyID] =
            ' @CompanyID ORDER BY ExceptionStartDate DESC".
            strSQL = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] FROM [ProductException] WHERE [ProductID] = @ProductID AND [CompanyID] = @CompanyID ORDER BY " _
            & OrderByTerm(strOrderBy)
            Using scConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                    ' A fill running longer than 15 seconds ends in a SqlException, which the
                    ' general Catch wraps. The ADO.NET default would be 30 seconds.
                    scCommand.CommandTimeout = 15
                    ' AddWithValue infers Int from the Integer arguments, and the key values stay
                    ' out of the SQL text.
                    scCommand.Parameters.AddWithValue("@ProductID", intProductID)
                    scCommand.Parameters.AddWithValue("@CompanyID", intCompanyID)

                    Using sdpAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                        dt = New clsRalbetoDtProductException
                        sdpAdapter.Fill(dt)
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch exThreadEx As System.Threading.ThreadAbortException

            ' Response.Redirect and Server.Transfer throw a ThreadAbortException to prevent any extra code from executing.
            ' This is expected behavior. Do not do anything here but rethrow the exception.
            Throw

        Catch ex As Exception

            ' Embed sql exception into an ApplicationException that adds contextual information.
            Throw New ApplicationException("clsRalbetoDbProductException.GetDataTable: Error retrieving data from table ""ProductException"": " _
            & ex.Message, ex)

        End Try

        ' Reached only after Fill succeeds. Every failure path above throws, so dt is never
        ' returned unset.
        Return dt

    End Function

    '''<summary>Get all records into a typed dataset</summary>
    '''<returns>Typed DataSet</returns>
    Friend Shared Function GetDataSet() As clsRalbetoDsProductException

        Dim strSQL As String
        Dim ds As clsRalbetoDsProductException

        Try

            strSQL = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] FROM [ProductException]"
            Using scConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15

                    Using sdpAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                        ds = New clsRalbetoDsProductException
                        ' The table name must match the table defined in clsRalbetoDsProductException.
                        ' Fill fills a table of that name if the DataSet has one; otherwise it
                        ' adds a new untyped table and the typed one stays empty.
                        sdpAdapter.Fill(ds, "ProductException")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch exThreadEx As System.Threading.ThreadAbortException

            ' Response.Redirect and Server.Transfer throw a ThreadAbortException to prevent any extra code from executing.
            ' This is expected behavior. Do not do anything here but rethrow the exception.
            Throw

        Catch ex As Exception

            ' Embed sql exception into an ApplicationException that adds contextual information.
            Throw New ApplicationException("clsRalbetoDbProductException.GetDataSet: Error retrieving data from table ""ProductException"": " _
            & ex.Message, ex)

        End Try

        ' Holds every row of ProductException, in no guaranteed order.
        Return ds

    End Function

    '''<summary>Get all records into a typed dataset ordered by caller-supplied ORDER BY string</summary>
    '''<returns>Typed DataSet</returns>
    '''<param name="strOrderBy">Caller-supplied ORDER BY clause</param>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsRalbetoDsProductException

        Dim strSQL As String
        Dim ds As clsRalbetoDsProductException

        Try

            ' Same ORDER BY rule as GetDataTableSort: Nothing is rejected, and an empty string
            ' leaves the rows unsorted.
            If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            strSQL = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] FROM [ProductException] ORDER BY " _
            & OrderByTerm(strOrderBy)
            Using scConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15

                    Using sdpAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                        ds = New clsRalbetoDsProductException
                        ' Same table-name rule as GetDataSet: the name must match the typed table.
                        sdpAdapter.Fill(ds, "ProductException")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch exThreadEx As System.Threading.ThreadAbortException

            ' Response.Redirect and Server.Transfer throw a ThreadAbortException to prevent any extra code from executing.
            ' This is expected behavior. Do not do anything here but rethrow the exception.
            Throw

        Catch ex As Exception

            ' Embed sql exception into an ApplicationException that adds contextual information.
            Throw New ApplicationException("clsRalbetoDbProductException.GetDataSet: Error retrieving data from table ""ProductException"": " _
            & ex.Message, ex)

        End Try

        ' Reached only after Fill succeeds.
        Return ds

    End Function

    '''<summary>Get several records identified by caller-supplied WHERE clause into a typed dataset</summary>
    '''<returns>Typed DataSet</returns>
    '''<param name="aspParams">Caller-supplied array of Parameters for the WHERE clause</param>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsProductException

        Dim strSQL As String
        Dim ds As clsRalbetoDsProductException
        Dim splParam As SqlParameter
        Dim liConditions As List(Of String) = New List(Of String)

        Try

            ' build the WHERE clause from the caller-supplied parameters
            strSQL = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] FROM [ProductException]"
            ' Each element must be non-Nothing. A Nothing element fails with
            ' NullReferenceException, which the general Catch wraps.
            For Each splParam In aspParams
                ' The '@' is required because the name is written into the SQL text as the
                ' placeholder. Without it the condition would compare the column with a bare
                ' identifier.
                If Not splParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException(String.Concat("Parameter name missing leading '@'. Parameter: ", splParam.ParameterName))
                End If
                ' The parameter name serves as both column name and placeholder. "@CompanyID"
                ' becomes "[CompanyID] = @CompanyID", so every name must match a ProductException
                ' column. Trim removes '@' from both ends of the name.
                liConditions.Add(String.Concat("[", splParam.ParameterName.Trim(CType("@", Char)), "] = ", splParam.ParameterName))
            Next
            If liConditions.Count > 0 Then
                ' With no parameters, no WHERE is added and every row comes back. Conditions are
                ' joined with AND, so a row must satisfy all of them.
                strSQL = String.Concat(strSQL, " WHERE ", Join(liConditions.ToArray, " AND "))
            End If

            ' execute
            Using scConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    ' ADO.NET lets a SqlParameter belong to only one command's collection at a
                    ' time. Pass fresh SqlParameter objects on each call instead of reusing ones
                    ' handed to an earlier call. A name given twice is declared twice in the
                    ' batch, and the server rejects it.
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdpAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                        ds = New clsRalbetoDsProductException
                        ' The name "ProductException" must match the typed table, as in
                        ' GetDataSet.
                        sdpAdapter.Fill(ds, "ProductException")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch exThreadEx As System.Threading.ThreadAbortException

            ' Response.Redirect and Server.Transfer throw a ThreadAbortException to prevent any extra code from executing.
            ' This is expected behavior. Do not do anything here but rethrow the exception.
            Throw

        Catch ex As Exception

            ' Embed sql exception into an ApplicationException that adds contextual information.
            Throw New ApplicationException("clsRalbetoDbProductException.GetDataSet: Error retrieving data from table ""ProductException"": " _
            & ex.Message, ex)

        End Try

        ' An empty table here means no row met every condition.
        Return ds

    End Function

    '''<summary>Get several records identified by caller-supplied WHERE clause into a sorted typed dataset</summary>
    '''<returns>Typed DataSet</returns>
    '''<param name="aspParams">Caller-supplied array of Parameters for the WHERE clause</param>
    '''<param name="strOrderBy">Caller-supplied ORDER BY clause</param>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsProductException

        Dim strSQL As String
        Dim ds As clsRalbetoDsProductException
        Dim splParam As SqlParameter
        Dim liConditions As List(Of String) = New List(Of String)

        Try

            ' build the WHERE clause from the caller-supplied parameters
            strSQL = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] FROM [ProductException]"
            For Each splParam In aspParams
                If Not splParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException(String.Concat("Parameter name missing leading '@'. Parameter: ", splParam.ParameterName))
                End If
                liConditions.Add(String.Concat("[", splParam.ParameterName.Trim(CType("@", Char)), "] = ", splParam.ParameterName))
            Next
            If liConditions.Count > 0 Then
                strSQL = String.Concat(strSQL, " WHERE ", Join(liConditions.ToArray, " AND "))
            End If
            ' This check runs after the WHERE text is built, so a bad parameter name is reported
            ' before a bad sort clause.
            If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            ' Example: strOrderBy "CompanyID, ProductID" with one parameter "@ProductID" gives
            ' "... WHERE [ProductID] = @ProductID ORDER BY CompanyID, ProductID".
            strSQL = String.Concat(strSQL, " ORDER BY ", OrderByTerm(strOrderBy))

            ' execute
            Using scConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    ' Same single-owner rule for SqlParameter objects as in GetDataSet.
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdpAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                        ds = New clsRalbetoDsProductException
                        sdpAdapter.Fill(ds, "ProductException")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch exThreadEx As System.Threading.ThreadAbortException

            ' Response.Redirect and Server.Transfer throw a ThreadAbortException to prevent any extra code from executing.
            ' This is expected behavior. Do not do anything here but rethrow the exception.
            Throw

        Catch ex As Exception

            ' Embed sql exception into an ApplicationException that adds contextual information.
            Throw New ApplicationException("clsRalbetoDbProductException.GetDataSet: Error retrieving data from table ""ProductException"": " _
            & ex.Message, ex)

        End Try

        Return ds

    End Function

    '''<summary>Get several records identified by caller-supplied WHERE clause into a typed dataset</summary>
    '''<returns>Typed DataSet</returns>
    '''<param name="aspParams">Caller-supplied array of Parameters for the WHERE clause. Will use "LIKE" for string parameters</param>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsProductException

        Dim strSQL As String
        Dim ds As clsRalbetoDsProductException
        Dim splParam As SqlParameter
        Dim liConditions As List(Of String) = New List(Of String)

        Try

            ' build the WHERE clause from the caller-supplied parameters
            strSQL = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] FROM [ProductException]"
            ' The '@' check and the column-name rule are the same as in GetDataSet.
            For Each splParam In aspParams
                If Not splParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException(String.Concat("Parameter name missing leading '@'. Parameter: ", splParam.ParameterName))
                End If
                ' Only a System.String value gets LIKE. No wildcards are added here, so they must
                ' already be in the value: "ab" matches only "ab" under the column's collation,
                ' and "ab%" matches any value starting with "ab". Other value types, including
                ' SqlString, DBNull and Nothing, get "=". Under default ANSI_NULLS, "= NULL"
                ' matches no row.
                If TypeOf splParam.Value Is String Then
                    liConditions.Add(String.Concat("[", splParam.ParameterName.Trim(CType("@", Char)), "] LIKE ", splParam.ParameterName))
                Else
                    liConditions.Add(String.Concat("[", splParam.ParameterName.Trim(CType("@", Char)), "] = ", splParam.ParameterName))
                End If
            Next
            If liConditions.Count > 0 Then
                strSQL = String.Concat(strSQL, " WHERE ", Join(liConditions.ToArray, " AND "))
            End If

            ' execute
            Using scConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    ' Same single-owner rule for SqlParameter objects as in GetDataSet.
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdpAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                        ds = New clsRalbetoDsProductException
                        sdpAdapter.Fill(ds, "ProductException")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch exThreadEx As System.Threading.ThreadAbortException

            ' Response.Redirect and Server.Transfer throw a ThreadAbortException to prevent any extra code from executing.
            ' This is expected behavior. Do not do anything here but rethrow the exception.
            Throw

        Catch ex As Exception

            ' Embed sql exception into an ApplicationException that adds contextual information.
            Throw New ApplicationException("clsRalbetoDbProductException.GetDataSet: Error retrieving data from table ""ProductException"": " _
            & ex.Message, ex)

        End Try

        Return ds

    End Function

    '''<summary>Get several records identified by caller-supplied WHERE clause into a sorted typed dataset</summary>
    '''<returns>Typed DataSet</returns>
    '''<param name="aspParams">Caller-supplied array of Parameters for the WHERE clause. Will use "LIKE" for string parameters</param>
    '''<param name="strOrderBy">Caller-supplied ORDER BY clause</param>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsProductException

        Dim strSQL As String
        Dim ds As clsRalbetoDsProductException
        Dim splParam As SqlParameter
        Dim liConditions As List(Of String) = New List(Of String)

        Try

            ' build the WHERE clause from the caller-supplied parameters
            strSQL = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] FROM [ProductException]"
            For Each splParam In aspParams
                If Not splParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException(String.Concat("Parameter name missing leading '@'. Parameter: ", splParam.ParameterName))
                End If
                ' Same LIKE rule as GetDataSetLike: only String values use LIKE, and wildcards
                ' come from the caller.
                If TypeOf splParam.Value Is String Then
                    liConditions.Add(String.Concat("[", splParam.ParameterName.Trim(CType("@", Char)), "] LIKE ", splParam.ParameterName))
                Else
                    liConditions.Add(String.Concat("[", splParam.ParameterName.Trim(CType("@", Char)), "] = ", splParam.ParameterName))
                End If
            Next
            If liConditions.Count > 0 Then
                strSQL = String.Concat(strSQL, " WHERE ", Join(liConditions.ToArray, " AND "))
            End If
            ' Checked after the WHERE text is built, as in GetDataSetSort.
            If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            strSQL = String.Concat(strSQL, " ORDER BY ", OrderByTerm(strOrderBy))

            ' execute
            Using scConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    ' Same single-owner rule for SqlParameter objects as in GetDataSet.
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdpAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                        ds = New clsRalbetoDsProductException
                        sdpAdapter.Fill(ds, "ProductException")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch exThreadEx As System.Threading.ThreadAbortException

            ' Response.Redirect and Server.Transfer throw a ThreadAbortException to prevent any extra code from executing.
            ' This is expected behavior. Do not do anything here but rethrow the exception.
            Throw

        Catch ex As Exception

            ' Embed sql exception into an ApplicationException that adds contextual information.
            Throw New ApplicationException("clsRalbetoDbProductException.GetDataSet: Error retrieving data from table ""ProductException"": " _
            & ex.Message, ex)

        End Try

        Return ds

    End Function

    '''<summary>Get a specific record for Primary Key into a typed dataset</summary>
    '''<returns>Typed DataSet having zero or one rows</returns>
    ''' <param name="intProductID">Argument for primary Key field</param>
    ''' <param name="intCompanyID">Argument for primary Key field</param>
    Friend Shared Function GetDataSet(ByVal intProductID As Integer, ByVal intCompanyID As Integer) As clsRalbetoDsProductException

        Dim strSQL As String
        Dim ds As clsRalbetoDsProductException

        Try

            ' Returns every row with this ProductID and CompanyID pair. It holds a single row only
            ' where the pair is unique in the table.
            strSQL = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] FROM [ProductException] WHERE [ProductID] = @ProductID AND [CompanyID] = @CompanyID"
            Using scConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddWithValue("@ProductID", intProductID)
                    scCommand.Parameters.AddWithValue("@CompanyID", intCompanyID)

                    Using sdpAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                        ds = New clsRalbetoDsProductException
                        sdpAdapter.Fill(ds, "ProductException")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch exThreadEx As System.Threading.ThreadAbortException

            ' Response.Redirect and Server.Transfer throw a ThreadAbortException to prevent any extra code from executing.
            ' This is expected behavior. Do not do anything here but rethrow the exception.
            Throw

        Catch ex As Exception

            ' Embed sql exception into an ApplicationException that adds contextual information.
            Throw New ApplicationException("clsRalbetoDbProductException.GetDataSet: Error retrieving data from table ""ProductException"": " _
            & ex.Message, ex)

        End Try

        Return ds

    End Function

    '''<summary>Get a specific record for Primary Key ordered by caller-supplied ORDER BY string into a typed dataset</summary>
    '''<returns>Typed DataSet having zero or one rows</returns>
    '''<param name="strOrderBy">Caller-supplied ORDER BY clause</param>
    ''' <param name="intProductID">Argument for primary Key field</param>
    ''' <param name="intCompanyID">Argument for primary Key field</param>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal intProductID As Integer, ByVal intCompanyID As Integer) As clsRalbetoDsProductException

        Dim strSQL As String
        Dim ds As clsRalbetoDsProductException

        Try

            ' The sort is applied only to the rows matching both keys.
            If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            strSQL = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] FROM [ProductException] WHERE [ProductID] = @ProductID AND [CompanyID] = @CompanyID ORDER BY " _
            & OrderByTerm(strOrderBy)
            Using scConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddWithValue("@ProductID", intProductID)
                    scCommand.Parameters.AddWithValue("@CompanyID", intCompanyID)

                    Using sdpAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                        ds = New clsRalbetoDsProductException
                        sdpAdapter.Fill(ds, "ProductException")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch exThreadEx As System.Threading.ThreadAbortException

            ' Response.Redirect and Server.Transfer throw a ThreadAbortException to prevent any extra code from executing.
            ' This is expected behavior. Do not do anything here but rethrow the exception.
            Throw

        Catch ex As Exception

            ' Embed sql exception into an ApplicationException that adds contextual information.
            Throw New ApplicationException("clsRalbetoDbProductException.GetDataSet: Error retrieving data from table ""ProductException"": " _
            & ex.Message, ex)

        End Try

        Return ds

    End Function

    '''<summary>Get a specific record for Primary Key into a typed dataset</summary>
    '''<returns>Typed DataSet having zero or one rows</returns>
    ''' <param name="intProductID">Argument for primary Key field</param>
    ''' <param name="intCompanyID">Argument for primary Key field</param>
    Friend Shared Function GetRecord(ByVal intProductID As Integer, ByVal intCompanyID As Integer) As clsRalbetoDsProductException

        Dim strSQL As String
        Dim ds As clsRalbetoDsProductException

        Try

            ' Same query as GetDataSet(intProductID, intCompanyID). No row is found when the pair
            ' does not exist.
            strSQL = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] FROM [ProductException] WHERE [ProductID] = @ProductID AND [CompanyID] = @CompanyID"
            Using scConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddWithValue("@ProductID", intProductID)
                    scCommand.Parameters.AddWithValue("@CompanyID", intCompanyID)

                    Using sdpAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                        ds = New clsRalbetoDsProductException
                        sdpAdapter.Fill(ds, "ProductException")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch exThreadEx As System.Threading.ThreadAbortException

            ' Response.Redirect and Server.Transfer throw a ThreadAbortException to prevent any extra code from executing.
            ' This is expected behavior. Do not do anything here but rethrow the exception.
            Throw

        Catch ex As Exception

            ' Embed sql exception into an ApplicationException that adds contextual information.
            Throw New ApplicationException("clsRalbetoDbProductException.GetRecord: Error retrieving data from table ""ProductException"": " _
            & ex.Message, ex)

        End Try

        Return ds

    End Function

    '''<summary>Get a specific record identified by caller-supplied WHERE clause into a typed dataset</summary>
    '''<returns>Typed DataSet having zero or one rows</returns>
    '''<param name="aspParams">Caller-supplied array of Parameters for the WHERE clause</param>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsProductException

        Dim strSQL As String
        Dim ds As clsRalbetoDsProductException
        Dim splParam As SqlParameter
        Dim liConditions As List(Of String) = New List(Of String)

        Try

            ' build the WHERE clause from the caller-supplied parameters
            strSQL = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] FROM [ProductException]"
            For Each splParam In aspParams
                If Not splParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException(String.Concat("Parameter name missing leading '@'. Parameter: ", splParam.ParameterName))
                End If
                liConditions.Add(String.Concat("[", splParam.ParameterName.Trim(CType("@", Char)), "] = ", splParam.ParameterName))
            Next
            ' With no parameters, this returns every row rather than one.
            If liConditions.Count > 0 Then
                strSQL = String.Concat(strSQL, " WHERE ", Join(liConditions.ToArray, " AND "))
            End If

            ' execute
            Using scConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    ' Same single-owner rule for SqlParameter objects as in GetDataSet.
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdpAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                        ds = New clsRalbetoDsProductException
                        sdpAdapter.Fill(ds, "ProductException")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch exThreadEx As System.Threading.ThreadAbortException

            ' Response.Redirect and Server.Transfer throw a ThreadAbortException to prevent any extra code from executing.
            ' This is expected behavior. Do not do anything here but rethrow the exception.
            Throw

        Catch ex As Exception

            ' Embed sql exception into an ApplicationException that adds contextual information.
            Throw New ApplicationException("clsRalbetoDbProductException.GetRecord: Error retrieving data from table ""ProductException"": " _
            & ex.Message, ex)

        End Try

        Return ds

    End Function

    '''<summary>Get a specific record identified by caller-supplied WHERE clause into a typed dataset</summary>
    '''<returns>Typed DataSet having zero or one rows</returns>
    '''<param name="aspParams">Caller-supplied array of Parameters for the WHERE clause. Will use "LIKE" for string parameters</param>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsProductException

        Dim strSQL As String
        Dim ds As clsRalbetoDsProductException
        Dim splParam As SqlParameter
        Dim liConditions As List(Of String) = New List(Of String)

        Try

            ' build the WHERE clause from the caller-supplied parameters
            strSQL = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] FROM [ProductException]"
            For Each splParam In aspParams
                If Not splParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException(String.Concat("Parameter name missing leading '@'. Parameter: ", splParam.ParameterName))
                End If
                ' Same LIKE rule as GetDataSetLike. A pattern with wildcards can match several
                ' rows, and all of them are returned.
                If TypeOf splParam.Value Is String Then
                    liConditions.Add(String.Concat("[", splParam.ParameterName.Trim(CType("@", Char)), "] LIKE ", splParam.ParameterName))
                Else
                    liConditions.Add(String.Concat("[", splParam.ParameterName.Trim(CType("@", Char)), "] = ", splParam.ParameterName))
                End If
            Next
            ' With no parameters, every row is returned.
            If liConditions.Count > 0 Then
                strSQL = String.Concat(strSQL, " WHERE ", Join(liConditions.ToArray, " AND "))
            End If

            ' execute
            Using scConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    ' Same single-owner rule for SqlParameter objects as in GetDataSet.
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdpAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                        ds = New clsRalbetoDsProductException
                        sdpAdapter.Fill(ds, "ProductException")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch exThreadEx As System.Threading.ThreadAbortException

            ' Response.Redirect and Server.Transfer throw a ThreadAbortException to prevent any extra code from executing.
            ' This is expected behavior. Do not do anything here but rethrow the exception.
            Throw

        Catch ex As Exception

            ' Embed sql exception into an ApplicationException that adds contextual information.
            Throw New ApplicationException("clsRalbetoDbProductException.GetRecord: Error retrieving data from table ""ProductException"": " _
            & ex.Message, ex)

        End Try

        Return ds

    End Function

    ' ----- Data Row-Level Methods -----

    '''<summary>Get the first record of the table into a typed data row</summary>
    '''<param name="scConnection">Open SqlConnection</param>
    '''<returns>clsRalbetoDrProductException</returns>
    Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsRalbetoDbProductException.clsRalbetoDrProductException

        ' Stays Nothing when the query returns no rows.
        Dim dr As clsRalbetoDbProductException.clsRalbetoDrProductException = Nothing
        Dim strSQL As String

        Try

            ' No ORDER BY is given, so the "first" row is whichever the server returns first.
            ' Every row is read in order to take one.
            strSQL = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] FROM [ProductException]"
            ' The connection belongs to the caller and is neither opened nor closed here. If it is
            ' closed, Fill opens it for the call and closes it again. The command gets no
            ' Transaction, so a call on a connection with a pending SqlTransaction fails.
            Using cmd As SqlCommand = New SqlCommand(strSQL, scConnection)
                cmd.CommandTimeout = 15

                Using da As SqlDataAdapter = New SqlDataAdapter(cmd)
                    Using dt As clsRalbetoDtProductException = New clsRalbetoDtProductException
                        da.Fill(dt)
                        If dt.Rows.Count > 0 Then
                            ' The cast holds because rows filled into the typed table are typed
                            ' rows. Leaving the Using disposes dt but does not remove its rows, so
                            ' the returned row still belongs to that table.
                            dr = CType(dt.Rows(0), clsRalbetoDbProductException.clsRalbetoDrProductException)
                        End If
                    End Using
                End Using
            End Using

        Catch exThreadEx As System.Threading.ThreadAbortException

            ' Response.Redirect and Server.Transfer throw a ThreadAbortException to prevent any extra code from executing.
            ' This is expected behavior. Do not do anything here but rethrow the exception.
            Throw

        Catch ex As Exception

            ' Embed sql exception into an ApplicationException that adds contextual information.
            Throw New ApplicationException("clsRalbetoDbProductException.GetDataRow: Error retrieving data from table ""ProductException"": " _
            & ex.Message, ex)

        End Try

        ' Nothing means the table has no rows.
        Return dr

    End Function

    '''<summary>Get one record based on caller-supplied WHERE clause into a typed data row</summary>
    '''<param name="scConnection">Open SqlConnection</param>
    '''<param name="aspParams">Caller-supplied array of Parameters for the WHERE clause</param>
    '''<returns>clsRalbetoDrProductException</returns>
    Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) _
    As clsRalbetoDbProductException.clsRalbetoDrProductException

        ' Stays Nothing when no row meets the conditions.
        Dim dr As clsRalbetoDbProductException.clsRalbetoDrProductException = Nothing
        Dim splParam As SqlParameter
        Dim strSQL As String
        Dim liConditions As List(Of String) = New List(Of String)

        Try

            ' build the WHERE clause from the caller-supplied parameters
            strSQL = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] FROM [ProductException]"
            ' The '@' check and the column-name rule are the same as in GetDataSet.
            For Each splParam In aspParams
                If Not splParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException(String.Concat("Parameter name missing leading '@'. Parameter: ", splParam.ParameterName))
                End If
                liConditions.Add(String.Concat("[", splParam.ParameterName.Trim(CType("@", Char)), "] = ", splParam.ParameterName))
            Next
            ' With no parameters this reads the whole table and returns its first row, as
            ' GetDataRow(scConnection) does.
            If liConditions.Count > 0 Then
                strSQL = String.Concat(strSQL, " WHERE ", Join(liConditions.ToArray, " AND "))
            End If

            ' execute
            Using cmd As SqlCommand = New SqlCommand(strSQL, scConnection)
                cmd.CommandTimeout = 15
                ' Same single-owner rule for SqlParameter objects as in GetDataSet.
                cmd.Parameters.AddRange(aspParams)

                Using da As SqlDataAdapter = New SqlDataAdapter(cmd)
                    Using dt As clsRalbetoDtProductException = New clsRalbetoDtProductException
                        da.Fill(dt)
                        ' Without an ORDER BY, which row comes first among several matches is up
                        ' to the server.
                        If dt.Rows.Count > 0 Then
                            dr = CType(dt.Rows(0), clsRalbetoDbProductException.clsRalbetoDrProductException)
                        End If
                    End Using
                End Using
            End Using

        Catch exThreadEx As System.Threading.ThreadAbortException

            ' Response.Redirect and Server.Transfer throw a ThreadAbortException to prevent any extra code from executing.
            ' This is expected behavior. Do not do anything here but rethrow the exception.
            Throw

        Catch ex As Exception

            ' Embed sql exception into an ApplicationException that adds contextual information.
            Throw New ApplicationException("clsRalbetoDbProductException.GetDataRow: Error retrieving data from table ""ProductException"": " _
            & ex.Message, ex)

        End Try

        ' Nothing means no row met the conditions.
        Return dr

    End Function

    '''<summary>Get one record based on caller-supplied WHERE clause into a typed data row. Will use "LIKE" for string parameters</summary>
    '''<param name="scConnection">Open SqlConnection</param>
    '''<param name="aspParams">Caller-supplied array of Parameters for the WHERE clause. Will use "LIKE" for string parameters</param>
    '''<returns>clsRalbetoDrProductException</returns>
    Friend Overloads Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) _
    As clsRalbetoDbProductException.clsRalbetoDrProductException

        Dim dr As clsRalbetoDbProductException.clsRalbetoDrProductException = Nothing
        Dim splParam As SqlParameter
        Dim strSQL As String
        Dim liConditions As List(Of String) = New List(Of String)

        Try

            ' build the WHERE clause from the caller-supplied parameters
            strSQL = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] FROM [ProductException]"
            For Each splParam In aspParams
                If Not splParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException(String.Concat("Parameter name missing leading '@'. Parameter: ", splParam.ParameterName))
                End If
                ' Same LIKE rule as GetDataSetLike: only String values use LIKE, and wildcards
                ' come from the caller.
                If TypeOf splParam.Value Is String Then
                    liConditions.Add(String.Concat("[", splParam.ParameterName.Trim(CType("@", Char)), "] LIKE ", splParam.ParameterName))
                Else
                    liConditions.Add(String.Concat("[", splParam.ParameterName.Trim(CType("@", Char)), "] = ", splParam.ParameterName))
                End If
            Next
            If liConditions.Count > 0 Then
                strSQL = String.Concat(strSQL, " WHERE ", Join(liConditions.ToArray, " AND "))
            End If

            ' execute
            Using cmd As SqlCommand = New SqlCommand(strSQL, scConnection)
                cmd.CommandTimeout = 15
                ' Same single-owner rule for SqlParameter objects as in GetDataSet.
                cmd.Parameters.AddRange(aspParams)

                Using da As SqlDataAdapter = New SqlDataAdapter(cmd)
                    Using dt As clsRalbetoDtProductException = New clsRalbetoDtProductException
                        da.Fill(dt)
                        ' A LIKE pattern can match several rows; only the one the server returns
                        ' first is kept.
                        If dt.Rows.Count > 0 Then
                            dr = CType(dt.Rows(0), clsRalbetoDbProductException.clsRalbetoDrProductException)
                        End If
                    End Using
                End Using
            End Using

        Catch exThreadEx As System.Threading.ThreadAbortException

            ' Response.Redirect and Server.Transfer throw a ThreadAbortException to prevent any extra code from executing.
            ' This is expected behavior. Do not do anything here but rethrow the exception.
            Throw

        Catch ex As Exception

            ' Embed sql exception into an ApplicationException that adds contextual information.
            Throw New ApplicationException("clsRalbetoDbProductException.GetDataRow: Error retrieving data from table ""ProductException"": " _
            & ex.Message, ex)

        End Try

        ' Nothing means no row met the conditions.
        Return dr

    End Function

End Class
