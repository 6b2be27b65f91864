Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbProductException

#Region "Fill Methods"
    ''' <summary>Fills a DataSet with data from the "ProductException" table.</summary>
    ''' <param name="aspParams">A variable-length list of SqlParameters of the form @FieldName = Value can be 
    ''' passed in at the end of this function.  If any parameters are included, only records matching the 
    ''' parameters will be returned in the DataSet, otherwise all records will be returned.  [Optional]</param>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        ' Opens and closes its own connection. Each parameter becomes one condition, and the
        ' conditions are joined with AND. The column name is the parameter name without the '@'.
        ' With no parameters every row is returned, sorted by strOrderBy.
        Try
            Dim strSelect As String
            Dim lstWhere As New List(Of String)

            ' This SELECT statement returns all records from the "ProductException" table.  These are the columns 
            ' that will be selected; modify this statement as needed (this should be the only change required).
            strSelect = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] FROM [ProductException]"

            ' Build the WHERE list based on the parameters passed in.
            For Each sp As SqlParameter In aspParams
                ' This check runs before any connection is opened, so a bad name fails early. The
                ' text after the '@' is used as the column name and the full name as the
                ' placeholder, so both must match the column.
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)

                'If not a string then use an equals
                If TypeOf (sp.Value) Is String Then
                    ' String values are compared with LIKE, so the caller supplies any % or _
                    ' wildcards. Without wildcards, LIKE acts as an exact match.
                    lstWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    ' Any value that is not a String uses '='. Trim removes every leading and
                    ' trailing '@', so a parameter "@CompanyID" produces "[CompanyID] =
                    ' @CompanyID". Two such parameters produce "WHERE [CompanyID] = @CompanyID AND
                    ' [ProductID] = @ProductID".
                    lstWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next sp
            ' Add the WHERE clause if there are any conditions we're searching on.
            If lstWhere.Count > 0 Then strSelect += " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' Add the ORDER BY
            strSelect += " ORDER BY " & OrderByTerm(strOrderBy)

            ' The connection is disposed at End Using even when Open or Fill throws.
            Using myConnection As New SqlConnection(Connection.RalbetoConnectionString)
                myConnection.Open()
                Using myCommand As New SqlCommand(strSelect, myConnection)
                    ' This is 15 seconds, half the SqlCommand default of 30. A timeout surfaces as
                    ' the wrapped ApplicationException below.
                    myCommand.CommandTimeout = 15
                    ' The caller's SqlParameter objects are attached directly. A SqlParameter can
                    ' belong to only one parameter collection at a time, so the same instances
                    ' cannot be added to another command while this one holds them.
                    myCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(myCommand)
                        ' Adds rows to the DataSet table named "ProductException" and creates that
                        ' table if it is absent. A second call on the same DataSet appends
                        ' duplicate rows, unless that table already has a primary key; then
                        ' matching rows are refreshed instead.
                        daAdapter.Fill(dsDataSet, "ProductException")
                    End Using
                End Using
                ' This line is reached only on success. When an exception is thrown, End Using
                ' still closes the connection.
                myConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown as is so it is not wrapped. Every other exception becomes an
            ' ApplicationException that keeps the original as InnerException.
            Throw
        Catch ex As Exception
            ' The message prefix reads "Fill" in every overload, so the InnerException stack trace
            ' is what shows which overload failed.
            Throw New ApplicationException("clsRalbetoDbProductException.Fill: Error retrieving data from table ""ProductException"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>Fills a DataSet with data from the "ProductException" table.</summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal intProductID As Integer, ByVal intCompanyID As Integer)
        ' Returns only the rows for one product and company pair, using its own connection.
        Try
            Dim strSelect As String

            ' This SELECT statement returns the matching records from the "ProductException" table.  These are the columns 
            ' that will be selected; modify this statement as needed (this should be the only change required).
            strSelect = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] FROM [ProductException] WHERE [ProductID] = @ProductID AND [CompanyID] = @CompanyID"

            Using myConnection As New SqlConnection(Connection.RalbetoConnectionString)
                myConnection.Open()
                Using myCommand As New SqlCommand(strSelect, myConnection)
                    myCommand.CommandTimeout = 15
                    ' AddWithValue with an Integer sends the value as SqlDbType.Int.
                    myCommand.Parameters.AddWithValue("@ProductID", intProductID)
                    myCommand.Parameters.AddWithValue("@CompanyID", intCompanyID)
                    Using daAdapter As New SqlDataAdapter(myCommand)
                        daAdapter.Fill(dsDataSet, "ProductException")
                    End Using
                End Using
                myConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductException.Fill: Error retrieving data from table ""ProductException"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same as the product and company Fill above, with strOrderBy appended verbatim after ORDER
    ''' BY. It must be valid ORDER BY text such as "[ExceptionStartDate] DESC". An empty string leaves the rows unsorted.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal intProductID As Integer, ByVal intCompanyID As Integer)
        Try
            Dim strSelect As String

            ' This SELECT statement returns the matching records from the "ProductException" table.  These are the columns 
            ' that will be selected; modify this statement as needed (this should be the only change required).
            strSelect = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] FROM [ProductException] WHERE [ProductID] = @ProductID AND [CompanyID] = @CompanyID ORDER BY " & OrderByTerm(strOrderBy)

            Using myConnection As New SqlConnection(Connection.RalbetoConnectionString)
                myConnection.Open()
                Using myCommand As New SqlCommand(strSelect, myConnection)
                    myCommand.CommandTimeout = 15
                    myCommand.Parameters.AddWithValue("@ProductID", intProductID)
                    myCommand.Parameters.AddWithValue("@CompanyID", intCompanyID)
                    Using daAdapter As New SqlDataAdapter(myCommand)
                        daAdapter.Fill(dsDataSet, "ProductException")
                    End Using
                End Using
                ' This line is reached only on success. When an exception is thrown, End Using
                ' still closes the connection.
                myConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductException.Fill: Error retrieving data from table ""ProductException"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>Fills a DataSet with data from the "ProductException" table.</summary>
    ''' <remarks>Uses an existing SqlConnection to fill the DataSet.  The SqlConnection is not opened or closed, 
    ''' and the scope of the connection state is left up to the calling function.  This is very useful when you 
    ''' need to fill several different DataSets with data and only want to open the connection once (just be sure 
    ''' to call the Fill methods in the correct order if their is any dependency among the data).</remarks>
    ''' <param name="scConnection">A SqlConnection that has already been opened and initialized.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)
        ' Reads every row over the caller's connection and leaves its state to the caller.
        Try
            Dim strSelect As String

            ' This SELECT statement returns all records from the "ProductException" table.  These are the columns 
            ' that will be selected; modify this statement as needed (this should be the only change required).
            strSelect = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] FROM [ProductException]"

            ' SqlDataAdapter.Fill opens scConnection itself if it is closed and closes it again
            ' afterwards. An already open connection is left open.
            Using myCommand As New SqlCommand(strSelect, scConnection)
                myCommand.CommandTimeout = 15
                Using daAdapter As New SqlDataAdapter(myCommand)
                    ' Rows are appended to any rows already in the "ProductException" table unless
                    ' that table has a primary key.
                    daAdapter.Fill(dsDataSet, "ProductException")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductException.Fill: Error retrieving data from table ""ProductException"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns all rows over the caller's connection, sorted by strOrderBy, which is inserted
    ''' verbatim and must be valid ORDER BY text.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)
        Try
            Dim strSelect As String

            ' This SELECT statement returns all records from the "ProductException" table.  These are the columns 
            ' that will be selected; modify this statement as needed (this should be the only change required).
            strSelect = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] FROM [ProductException] ORDER BY " & OrderByTerm(strOrderBy)

            Using myCommand As New SqlCommand(strSelect, scConnection)
                myCommand.CommandTimeout = 15
                Using daAdapter As New SqlDataAdapter(myCommand)
                    daAdapter.Fill(dsDataSet, "ProductException")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductException.Fill: Error retrieving data from table ""ProductException"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>Fills a DataSet with data from the "ProductException" table.</summary>
    ''' <remarks>Uses an existing SqlConnection to fill the DataSet.  The SqlConnection is not opened or closed, 
    ''' and the scope of the connection state is left up to the calling function.  This is very useful when you 
    ''' need to fill several different DataSets with data and only want to open the connection once (just be sure 
    ''' to call the Fill methods in the correct order if their is any dependency among the data).</remarks>
    ''' <param name="scConnection">A SqlConnection that has already been opened and initialized.</param>
    ''' <param name="aspParams">A variable-length list of SqlParameters of the form @FieldName = Value can be 
    ''' passed in at the end of this function.  If any parameters are included, only records matching the 
    ''' parameters will be returned in the DataSet, otherwise all records will be returned.  [Optional]</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        ' Equality filter over the caller's connection. With no parameters every row is returned.
        Try
            Dim strSelect As String
            Dim lstWhere As New List(Of String)

            ' This SELECT statement returns all records from the "ProductException" table.  These are the columns 
            ' that will be selected; modify this statement as needed (this should be the only change required).
            strSelect = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] FROM [ProductException]"

            ' Build the WHERE list based on the parameters passed in.
            For Each sp As SqlParameter In aspParams
                ' Unlike the Like variants, every value here is matched with '=', so '%' and '_'
                ' in a String are compared literally.
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                lstWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next sp
            ' Add the WHERE clause if there are any conditions we're searching on.
            If lstWhere.Count > 0 Then strSelect += " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using myCommand As New SqlCommand(strSelect, scConnection)
                myCommand.CommandTimeout = 15
                ' The same SqlParameter instances used to build the WHERE text are attached here,
                ' so every placeholder has a value. A parameter already held by another command's
                ' collection causes an exception here.
                myCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(myCommand)
                    daAdapter.Fill(dsDataSet, "ProductException")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductException.Fill: Error retrieving data from table ""ProductException"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Equality filter plus sort over the caller's connection. The WHERE clause is completed before
    ''' ORDER BY is appended because SQL requires that order.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSelect As String
            Dim lstWhere As New List(Of String)

            ' This SELECT statement returns all records from the "ProductException" table.  These are the columns 
            ' that will be selected; modify this statement as needed (this should be the only change required).
            strSelect = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] FROM [ProductException]"

            ' Build the WHERE list based on the parameters passed in.
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' Every value here, including a String, is matched with '='.
                lstWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next sp
            ' Add the WHERE clause if there are any conditions we're searching on.
            If lstWhere.Count > 0 Then strSelect += " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' Add the ORDER BY
            strSelect += " ORDER BY " & OrderByTerm(strOrderBy)

            Using myCommand As New SqlCommand(strSelect, scConnection)
                myCommand.CommandTimeout = 15
                myCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(myCommand)
                    daAdapter.Fill(dsDataSet, "ProductException")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductException.Fill: Error retrieving data from table ""ProductException"": " & ex.Message, ex)
        End Try
    End Sub
#End Region

#Region "Fill Like Methods"
    ''' <summary>
    ''' Pattern-matching filter over the caller's connection. String values use LIKE and all other
    ''' values use '='. No sort is applied, so row order is whatever the server returns.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSelect As String
            Dim lstWhere As New List(Of String)

            ' This SELECT statement returns all records from the "ProductException" table.  These are the columns 
            ' that will be selected; modify this statement as needed (this should be the only change required).
            strSelect = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] FROM [ProductException]"

            ' Build the WHERE list based on the parameters passed in.
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)

                'If not a string then use an equals
                If TypeOf (sp.Value) Is String Then
                    ' The caller's String is used as the pattern, so it must already contain any %
                    ' or _ wildcards.
                    lstWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    lstWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If

            Next sp
            ' Add the WHERE clause if there are any conditions we're searching on.
            If lstWhere.Count > 0 Then strSelect += " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using myCommand As New SqlCommand(strSelect, scConnection)
                myCommand.CommandTimeout = 15
                myCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(myCommand)
                    daAdapter.Fill(dsDataSet, "ProductException")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductException.Fill: Error retrieving data from table ""ProductException"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Works like FillLike, with the result then sorted by strOrderBy.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSelect As String
            Dim lstWhere As New List(Of String)

            ' This SELECT statement returns all records from the "ProductException" table.  These are the columns 
            ' that will be selected; modify this statement as needed (this should be the only change required).
            strSelect = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] FROM [ProductException]"

            ' Build the WHERE list based on the parameters passed in.
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)

                'If not a string then use an equals
                If TypeOf (sp.Value) Is String Then
                    ' A String value makes this column a pattern match; any other type of value is
                    ' compared exactly.
                    lstWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    lstWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If

            Next sp
            ' Add the WHERE clause if there are any conditions we're searching on.
            If lstWhere.Count > 0 Then strSelect += " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' Add the ORDER BY
            strSelect += " ORDER BY " & OrderByTerm(strOrderBy)

            Using myCommand As New SqlCommand(strSelect, scConnection)
                myCommand.CommandTimeout = 15
                myCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(myCommand)
                    daAdapter.Fill(dsDataSet, "ProductException")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductException.Fill: Error retrieving data from table ""ProductException"": " & ex.Message, ex)
        End Try
    End Sub
#End Region

#Region "Fill Methods w/ Existing Connection"
    ''' <summary>Fills a DataSet with data from the "ProductException" table.</summary>
    ''' <remarks>Uses an existing SqlConnection to fill the DataSet.  The SqlConnection is not opened or closed, 
    ''' and the scope of the connection state is left up to the calling function.  This is very useful when you 
    ''' need to fill several different DataSets with data and only want to open the connection once (just be sure 
    ''' to call the Fill methods in the correct order if their is any dependency among the data).</remarks>
    ''' <param name="scConnection">A SqlConnection that has already been opened and initialized.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal intProductID As Integer, ByVal intCompanyID As Integer)
        ' Rows for one product and company pair over the caller's connection. The connection's
        ' open state is left as it was found.
        Try
            Dim strSelect As String

            ' This SELECT statement returns the matching records from the "ProductException" table.  These are the columns 
            ' that will be selected; modify this statement as needed (this should be the only change required).
            strSelect = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] FROM [ProductException] WHERE [ProductID] = @ProductID AND [CompanyID] = @CompanyID"

            Using myCommand As New SqlCommand(strSelect, scConnection)
                myCommand.CommandTimeout = 15
                myCommand.Parameters.AddWithValue("@ProductID", intProductID)
                myCommand.Parameters.AddWithValue("@CompanyID", intCompanyID)
                Using daAdapter As New SqlDataAdapter(myCommand)
                    daAdapter.Fill(dsDataSet, "ProductException")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductException.Fill: Error retrieving data from table ""ProductException"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>Fills a DataSet with data from the "ProductException" table.</summary>
    ''' <remarks>Uses an existing SqlConnection to fill the DataSet.  The SqlConnection is not opened or closed, 
    ''' and the scope of the connection state is left up to the calling function.  This is very useful when you 
    ''' need to fill several different DataSets with data and only want to open the connection once (just be sure 
    ''' to call the Fill methods in the correct order if their is any dependency among the data).</remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal intProductID As Integer, ByVal intCompanyID As Integer)
        ' Same as the product and company Fill on an existing connection, with strOrderBy appended
        ' verbatim.
        Try
            Dim strSelect As String

            ' This SELECT statement returns the matching records from the "ProductException" table.  These are the columns 
            ' that will be selected; modify this statement as needed (this should be the only change required).
            strSelect = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] FROM [ProductException] WHERE [ProductID] = @ProductID AND [CompanyID] = @CompanyID ORDER BY " & OrderByTerm(strOrderBy)

            Using myCommand As New SqlCommand(strSelect, scConnection)
                myCommand.CommandTimeout = 15
                myCommand.Parameters.AddWithValue("@ProductID", intProductID)
                myCommand.Parameters.AddWithValue("@CompanyID", intCompanyID)
                Using daAdapter As New SqlDataAdapter(myCommand)
                    daAdapter.Fill(dsDataSet, "ProductException")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductException.Fill: Error retrieving data from table ""ProductException"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "Fill Methods w/ Existing SqlTransaction"
    ''' <summary>Fills a DataSet with data from the "ProductException" table.</summary>
    ''' <remarks>Uses an existing SqlTransaction to fill the DataSet.  The SqlTransaction is not committed or 
    ''' rolled back, and the scope of the transaction is left up to the calling function.  This is very useful 
    ''' when you need to fill several different DataSets with data and want to do so as part of a larger atomic 
    ''' transaction (just be sure to call the Fill method in the correct order if their is any dependency among 
    ''' the data).</remarks>
    ''' <param name="stTransaction">The SqlTransaction in which to perform the Fill.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        ' Runs inside the caller's transaction. SqlClient refuses to execute a command on a
        ' connection with a pending local transaction unless the command carries that transaction,
        ' so stTransaction must be the one begun on scConnection.
        Try
            Dim strSelect As String

            ' This SELECT statement returns all records from the "ProductException" table.  These are the columns 
            ' that will be selected; modify this statement as needed (this should be the only change required).
            strSelect = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] FROM [ProductException]"

            ' Commit and rollback stay with the caller. Because the read runs in the same
            ' transaction, it sees that transaction's own uncommitted changes.
            Using myCommand As New SqlCommand(strSelect, scConnection, stTransaction)
                myCommand.CommandTimeout = 15
                Using daAdapter As New SqlDataAdapter(myCommand)
                    daAdapter.Fill(dsDataSet, "ProductException")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductException.Fill: Error retrieving data from table ""ProductException"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>Fills a DataSet with data from the "ProductException" table.</summary>
    ''' <remarks>Uses an existing SqlTransaction to fill the DataSet.  The SqlTransaction is not committed or 
    ''' rolled back, and the scope of the transaction is left up to the calling function.  This is very useful 
    ''' when you need to fill several different DataSets with data and want to do so as part of a larger atomic 
    ''' transaction (just be sure to call the Fill method in the correct order if their is any dependency among 
    ''' the data).</remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        ' All rows inside the caller's transaction, sorted by strOrderBy.
        Try
            Dim strSelect As String

            ' This SELECT statement returns all records from the "ProductException" table.  These are the columns 
            ' that will be selected; modify this statement as needed (this should be the only change required).
            strSelect = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] FROM [ProductException] ORDER BY " & OrderByTerm(strOrderBy)

            Using myCommand As New SqlCommand(strSelect, scConnection, stTransaction)
                myCommand.CommandTimeout = 15
                Using daAdapter As New SqlDataAdapter(myCommand)
                    daAdapter.Fill(dsDataSet, "ProductException")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductException.Fill: Error retrieving data from table ""ProductException"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>Fills a DataSet with data from the "ProductException" table.</summary>
    ''' <remarks>Uses an existing SqlTransaction to fill the DataSet.  The SqlTransaction is not committed or 
    ''' rolled back, and the scope of the transaction is left up to the calling function.  This is very useful 
    ''' when you need to fill several different DataSets with data and want to do so as part of a larger atomic 
    ''' transaction (just be sure to call the Fill method in the correct order if their is any dependency among 
    ''' the data).</remarks>
    ''' <param name="stTransaction">The SqlTransaction in which to perform the Fill.</param>
    ''' <param name="aspParams">A variable-length list of SqlParameters of the form @FieldName = Value can be 
    ''' passed in at the end of this function.  If any parameters are included, only records matching the 
    ''' parameters will be returned in the DataSet, otherwise all records will be returned.  [Optional]</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        ' Equality filter inside the caller's transaction. With no parameters every row is
        ' returned.
        Try
            Dim strSelect As String
            Dim lstWhere As New List(Of String)

            ' This SELECT statement returns all records from the "ProductException" table.  These are the columns 
            ' that will be selected; modify this statement as needed (this should be the only change required).
            strSelect = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] FROM [ProductException]"

            ' Build the WHERE list based on the parameters passed in.
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' Every value is matched with '=', so wildcard characters in a String are matched
                ' literally.
                lstWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next sp
            ' Add the WHERE clause if there are any conditions we're searching on.
            If lstWhere.Count > 0 Then strSelect += " WHERE " & Join(lstWhere.ToArray, " AND ")


            Using myCommand As New SqlCommand(strSelect, scConnection, stTransaction)
                myCommand.CommandTimeout = 15
                myCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(myCommand)
                    daAdapter.Fill(dsDataSet, "ProductException")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductException.Fill: Error retrieving data from table ""ProductException"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Equality filter and sort inside the caller's transaction. ORDER BY is appended only after
    ''' the WHERE clause is complete.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSelect As String
            Dim lstWhere As New List(Of String)

            ' This SELECT statement returns all records from the "ProductException" table.  These are the columns 
            ' that will be selected; modify this statement as needed (this should be the only change required).
            strSelect = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] FROM [ProductException]"

            ' Build the WHERE list based on the parameters passed in.
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                lstWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next sp
            ' Add the WHERE clause if there are any conditions we're searching on.
            If lstWhere.Count > 0 Then strSelect += " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' Add the ORDER BY
            strSelect += " ORDER BY " & OrderByTerm(strOrderBy)

            Using myCommand As New SqlCommand(strSelect, scConnection, stTransaction)
                myCommand.CommandTimeout = 15
                myCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(myCommand)
                    daAdapter.Fill(dsDataSet, "ProductException")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductException.Fill: Error retrieving data from table ""ProductException"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Inside the caller's transaction, String values use LIKE and all others use '='. The result
    ''' is unsorted.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSelect As String
            Dim lstWhere As New List(Of String)

            ' This SELECT statement returns all records from the "ProductException" table.  These are the columns 
            ' that will be selected; modify this statement as needed (this should be the only change required).
            strSelect = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] FROM [ProductException]"

            ' Build the WHERE list based on the parameters passed in.
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)

                'If not a string then use an equals
                If TypeOf (sp.Value) Is String Then
                    lstWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    lstWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next sp
            ' Add the WHERE clause if there are any conditions we're searching on.
            If lstWhere.Count > 0 Then strSelect += " WHERE " & Join(lstWhere.ToArray, " AND ")


            ' The command must carry stTransaction whenever scConnection has a pending local
            ' transaction.
            Using myCommand As New SqlCommand(strSelect, scConnection, stTransaction)
                myCommand.CommandTimeout = 15
                myCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(myCommand)
                    daAdapter.Fill(dsDataSet, "ProductException")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductException.Fill: Error retrieving data from table ""ProductException"": " & ex.Message, ex)
        End Try
    End Sub
#End Region

End Class
