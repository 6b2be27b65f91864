Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbSalesPayments

#Region " Fill Methods "

    ''' <summary>
    ''' The command has no transaction set, so it is rejected on a connection that has a pending
    ''' local transaction; the overload taking stTransaction serves that case. Zero parameters read
    ''' the whole table.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        ' *************************************************************************************
        ' FillLike: Retrieves data from the SalesPayments table based on criteria matching the
        '           field names and values in the given parameters.
        '
        ' In:       dsDataSet  - A DataSet object to store the retrieved data.
        '           scConnection - A SqlConnection object to use for retrieving the data.
        '           aspParams  - Zero of more SqlParameter objects to use as criteria in the
        '                        query's WHERE clause.
        '
        ' Notes:    If the SqlParameter.Value is a String type, LIKE will be used in the
        '           criteria, if it is any other type, an equals test (=) will be used.
        ' *************************************************************************************

        Try

            Dim strSql As String
            Dim spParam As SqlParameter
            Dim alCriteria As New List(Of String)

            ' Create the SELECT statement
            strSql = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments]"

            ' Add the WHERE clause
            For Each spParam In aspParams
                ' This check runs before any SQL is sent. The ApplicationException thrown here is
                ' caught by the general handler below and wrapped again, so callers find it as the
                ' InnerException.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Only String values get LIKE, so the caller writes any % or _ wildcards into the
                ' value itself; a value without them must match the whole text. Every other value,
                ' including DBNull, gets an equals test.
                If TypeOf spParam.Value Is String Then
                    ' The column name is the parameter name with '@' trimmed from both ends. For
                    ' example, "@fldPaymentID" gives "[fldPaymentID] LIKE @fldPaymentID". A name
                    ' that is not a column of SalesPayments fails at the server, not here.
                    alCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    alCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If alCriteria.Count > 0 Then ' If there were any criteria specified...
                ' The criteria are joined with AND. For example, @fldSaleID = 5 and @fldPaymentID
                ' = 2 give " WHERE [fldSaleID] = @fldSaleID AND [fldPaymentID] = @fldPaymentID".
                ' Only names go into the text; the values travel as parameters.
                strSql &= " WHERE " & Join(alCriteria.ToArray, " AND ")
            End If

            ' Prepare the SqlCommand
            Using scmCommand As New SqlCommand(strSql, scConnection)
                ' This is 30 seconds, the same as SqlCommand's default. A longer run raises a
                ' SqlException, which the handler below wraps.
                scmCommand.CommandTimeout = 30
                ' A SqlParameter can belong to only one parameter collection at a time, so the
                ' objects passed in must not already be held by another command's collection; pass
                ' new parameter objects for each call.
                scmCommand.Parameters.AddRange(aspParams)

                ' Prepare the data adapter.
                Using daAdapter As New SqlDataAdapter(scmCommand)
                    ' Rows go into the dataset's "SalesPayments" table, which is created from the
                    ' result columns if absent. Rows from earlier calls remain, so repeated fills
                    ' add more rows unless that table has a primary key. The adapter opens a
                    ' closed connection and closes it again afterwards, and leaves an open one
                    ' open.
                    daAdapter.Fill(dsDataSet, "SalesPayments")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' This rethrows the abort unchanged so it keeps its own type instead of being wrapped
            ' by the general handler below.
            Throw

        Catch ex As Exception
            ' Every other failure, including the '@' check, reaches callers as an
            ' ApplicationException with the original error as InnerException. The prefix reads
            ' "Fill" for every fill overload.
            Throw New ApplicationException("clsDbSalesPayments.Fill: Error retrieving data from table ""SalesPayments"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' This works like FillLike, with strOrderBy appended verbatim after " ORDER BY ". It must be
    ''' valid SQL for this query; an empty string leaves the rows unsorted.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        ' *************************************************************************************
        ' FillLike: Retrieves data from the SalesPayments table based on criteria matching the
        '           field names and values in the given parameters.
        '
        ' In:       dsDataSet  - A DataSet object to store the retrieved data.
        '           strOrderBy - SQL ORDER BY clause to sort data by.
        '           scConnection - A SqlConnection object to use for retrieving the data.
        '           aspParams  - Zero of more SqlParameter objects to use as criteria in the
        '                        query's WHERE clause.
        '
        ' Notes:    If the SqlParameter.Value is a String type, LIKE will be used in the
        '           criteria, if it is any other type, an equals test (=) will be used.
        ' *************************************************************************************

        Try

            Dim strSql As String
            Dim spParam As SqlParameter
            Dim alCriteria As New List(Of String)

            ' Create the SELECT statement
            strSql = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments]"

            ' Add the WHERE clause
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    alCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    alCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If alCriteria.Count > 0 Then ' If there were any criteria specified...
                strSql &= " WHERE " & Join(alCriteria.ToArray, " AND ")
            End If

            ' Add the ORDER BY clause.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Prepare the SqlCommand
            Using scmCommand As New SqlCommand(strSql, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)

                ' Prepare the data adapter.
                Using daAdapter As New SqlDataAdapter(scmCommand)
                    daAdapter.Fill(dsDataSet, "SalesPayments")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesPayments.Fill: Error retrieving data from table ""SalesPayments"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Both keys are sent as bigint parameters, since AddWithValue takes the type from Long. A key
    ''' pair that matches nothing adds no rows and raises no error.
    ''' </summary>
    Friend Shared Overloads Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal lngfldSaleID As Long, ByVal lngfldPaymentID As Long)

        ' *************************************************************************************
        ' Fill: Retrieves data from the SalesPayments table based on a primary key.
        '
        ' In:       dsDataSet    - A DataSet object to store the retrieved data.
        '           scConnection - A SqlConnection object to use for retrieving the data.
        '           lngfldSaleID - Matches to the fldSaleID field in the table.
        '           lngfldPaymentID - Matches to the fldPaymentID field in the table.
        '
        ' *************************************************************************************

        Try

            Dim strSql As String

            ' Create the SELECT statement
            strSql = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] " & _
                "FROM [SalesPayments] " & _
                "WHERE [fldSaleID] = @fldSaleID AND [fldPaymentID] = @fldPaymentID"

            ' Prepare the SqlCommand
            Using scmCommand As New SqlCommand(strSql, scConnection)
                scmCommand.CommandTimeout = 30

                ' Add and configure the parameters.
                scmCommand.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)
                scmCommand.Parameters.AddWithValue("@fldPaymentID", lngfldPaymentID)

                ' Prepare the data adapter.
                Using daAdapter As New SqlDataAdapter(scmCommand)
                    daAdapter.Fill(dsDataSet, "SalesPayments")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesPayments.Fill: Error retrieving data from table ""SalesPayments"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' strOrderBy is appended after the key criteria with one separating space and is sent as
    ''' written. An empty value leaves the rows unsorted.
    ''' </summary>
    Friend Shared Overloads Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngfldSaleID As Long, ByVal lngfldPaymentID As Long)

        ' *************************************************************************************
        ' Fill: Retrieves data from the SalesPayments table based on a primary key.
        '
        ' In:       dsDataSet    - A DataSet object to store the retrieved data.
        '           strOrderBy   - SQL ORDER BY clause to sort data by.
        '           scConnection - A SqlConnection object to use for retrieving the data.
        '           lngfldSaleID - Matches to the fldSaleID field in the table.
        '           lngfldPaymentID - Matches to the fldPaymentID field in the table.
        '
        ' *************************************************************************************

        Try

            Dim strSql As String

            ' Create the SELECT statement
            strSql = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] " & _
                "FROM [SalesPayments] " & _
                "WHERE [fldSaleID] = @fldSaleID AND [fldPaymentID] = @fldPaymentID " & _
                "ORDER BY " & OrderByTerm(strOrderBy)

            ' Prepare the SqlCommand
            Using scmCommand As New SqlCommand(strSql, scConnection)
                scmCommand.CommandTimeout = 30

                ' Add and configure the parameters.
                scmCommand.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)
                scmCommand.Parameters.AddWithValue("@fldPaymentID", lngfldPaymentID)

                ' Prepare the data adapter.
                Using daAdapter As New SqlDataAdapter(scmCommand)
                    daAdapter.Fill(dsDataSet, "SalesPayments")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesPayments.Fill: Error retrieving data from table ""SalesPayments"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Without criteria this reads every row of the table. stTransaction must belong to
    ''' scConnection, or the command fails when the adapter runs it.
    ''' </summary>
    Friend Shared Overloads Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)

        ' *************************************************************************************
        ' Fill: Retrieves data from the SalesPayments table.
        '
        ' In:       dsDataSet    - A DataSet object to store the retrieved data.
        '           scConnection - A SqlConnection object to use for retrieving the data.
        '           stTransaction - A SqlTransaction object to do this under.
        ' *************************************************************************************

        Try

            Dim strSql As String

            ' Create the SELECT statement
            strSql = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments]"

            ' Prepare the SqlCommand
            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30

                ' Prepare the data adapter.
                Using daAdapter As New SqlDataAdapter(scmCommand)
                    daAdapter.Fill(dsDataSet, "SalesPayments")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesPayments.Fill: Error retrieving data from table ""SalesPayments"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' This reads every row of the table in the order given by strOrderBy, which is appended
    ''' verbatim. An empty value leaves the rows unsorted.
    ''' </summary>
    Friend Shared Overloads Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)

        ' *************************************************************************************
        ' Fill: Retrieves data from the SalesPayments table.
        '
        ' In:       dsDataSet    - A DataSet object to store the retrieved data.
        '           strOrderBy   - SQL ORDER BY clause to sort data by.
        '           scConnection - A SqlConnection object to use for retrieving the data.
        '           stTransaction - A SqlTransaction object to do this under.
        ' *************************************************************************************

        Try

            Dim strSql As String

            ' Create the SELECT statement
            strSql = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments] ORDER BY " & OrderByTerm(strOrderBy)

            ' Prepare the SqlCommand
            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30

                ' Prepare the data adapter.
                Using daAdapter As New SqlDataAdapter(scmCommand)
                    daAdapter.Fill(dsDataSet, "SalesPayments")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesPayments.Fill: Error retrieving data from table ""SalesPayments"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Unlike FillLike, every criterion here uses '=', even for String values, so % and _ are
    ''' matched as plain characters. Zero parameters read the whole table.
    ''' </summary>
    Friend Shared Overloads Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        ' *************************************************************************************
        ' Fill: Retrieves data from the SalesPayments table based on criteria matching the
        '           field names and values in the given parameters.
        '
        ' In:       dsDataSet    - A DataSet object to store the retrieved data.
        '           scConnection - A SqlConnection object to use for retrieving the data.
        '           stTransaction - A SqlTransaction object to do this under.
        '           aspParams    - Zero or more SqlParameter objects to use as criteria in the
        '                          query's WHERE clause.
        ' *************************************************************************************

        Try

            Dim strSql As String
            Dim spParam As SqlParameter
            Dim alCriteria As New List(Of String)

            ' Create the SELECT statement
            strSql = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments]"

            ' Add the WHERE clause
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Strings are compared with '=' here, never LIKE.
                alCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If alCriteria.Count > 0 Then ' If there were any criteria specified...
                strSql &= " WHERE " & Join(alCriteria.ToArray, " AND ")
            End If

            ' Prepare the SqlCommand
            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)

                ' Prepare the data adapter.
                Using daAdapter As New SqlDataAdapter(scmCommand)
                    daAdapter.Fill(dsDataSet, "SalesPayments")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesPayments.Fill: Error retrieving data from table ""SalesPayments"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' This uses the same '=' criteria as the transactional Fill, followed by strOrderBy appended
    ''' verbatim; an empty strOrderBy leaves the rows unsorted.
    ''' </summary>
    Friend Shared Overloads Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        ' *************************************************************************************
        ' Fill: Retrieves data from the SalesPayments table based on criteria matching the
        '           field names and values in the given parameters.
        '
        ' In:       dsDataSet    - A DataSet object to store the retrieved data.
        '           strOrderBy   - SQL ORDER BY clause to sort data by.
        '           scConnection - A SqlConnection object to use for retrieving the data.
        '           stTransaction - A SqlTransaction object to do this under.
        '           aspParams    - Zero or more SqlParameter objects to use as criteria in the
        '                          query's WHERE clause.
        ' *************************************************************************************

        Try

            Dim strSql As String
            Dim spParam As SqlParameter
            Dim alCriteria As New List(Of String)

            ' Create the SELECT statement
            strSql = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments]"

            ' Add the WHERE clause
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                alCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If alCriteria.Count > 0 Then ' If there were any criteria specified...
                strSql &= " WHERE " & Join(alCriteria.ToArray, " AND ")
            End If

            ' Add the ORDER BY clause.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Prepare the SqlCommand
            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)

                ' Prepare the data adapter.
                Using daAdapter As New SqlDataAdapter(scmCommand)
                    daAdapter.Fill(dsDataSet, "SalesPayments")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesPayments.Fill: Error retrieving data from table ""SalesPayments"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' This is the transactional form of FillLike: String values get LIKE and all others get '='.
    ''' stTransaction must belong to scConnection.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        ' *************************************************************************************
        ' FillLike: Retrieves data from the SalesPayments table based on criteria matching the
        '           field names and values in the given parameters.
        '
        ' In:       dsDataSet    - A DataSet object to store the retrieved data.
        '           scConnection - A SqlConnection object to use for retrieving the data.
        '           stTransaction - A SqlTransaction object to do this under.
        '           aspParams    - Zero of more SqlParameter objects to use as criteria in the
        '                          query's WHERE clause.
        '
        ' Notes:    If the SqlParameter.Value is a String type, LIKE will be used in the
        '           criteria, if it is any other type, an equals test (=) will be used.
        ' *************************************************************************************

        Try

            Dim strSql As String
            Dim spParam As SqlParameter
            Dim alCriteria As New List(Of String)

            ' Create the SELECT statement
            strSql = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments]"

            ' Add the WHERE clause
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    alCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    alCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If alCriteria.Count > 0 Then ' If there were any criteria specified...
                strSql &= " WHERE " & Join(alCriteria.ToArray, " AND ")
            End If

            ' Prepare the SqlCommand
            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)

                ' Prepare the data adapter.
                Using daAdapter As New SqlDataAdapter(scmCommand)
                    daAdapter.Fill(dsDataSet, "SalesPayments")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesPayments.Fill: Error retrieving data from table ""SalesPayments"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' This is the transactional form of FillLikeSort; strOrderBy is appended verbatim after the
    ''' WHERE clause.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        ' *************************************************************************************
        ' FillLike: Retrieves data from the SalesPayments table based on criteria matching the
        '           field names and values in the given parameters.
        '
        ' In:       dsDataSet    - A DataSet object to store the retrieved data.
        '           strOrderBy   - SQL ORDER BY clause to sort data by.
        '           scConnection - A SqlConnection object to use for retrieving the data.
        '           stTransaction - A SqlTransaction object to do this under.
        '           aspParams    - Zero of more SqlParameter objects to use as criteria in the
        '                          query's WHERE clause.
        '
        ' Notes:    If the SqlParameter.Value is a String type, LIKE will be used in the
        '           criteria, if it is any other type, an equals test (=) will be used.
        ' *************************************************************************************

        Try

            Dim strSql As String
            Dim spParam As SqlParameter
            Dim alCriteria As New List(Of String)

            ' Create the SELECT statement
            strSql = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments]"

            ' Add the WHERE clause
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    alCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    alCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If alCriteria.Count > 0 Then ' If there were any criteria specified...
                strSql &= " WHERE " & Join(alCriteria.ToArray, " AND ")
            End If

            ' Add the ORDER BY clause.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Prepare the SqlCommand
            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)

                ' Prepare the data adapter.
                Using daAdapter As New SqlDataAdapter(scmCommand)
                    daAdapter.Fill(dsDataSet, "SalesPayments")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesPayments.Fill: Error retrieving data from table ""SalesPayments"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' This is the transactional key lookup. A key pair that matches nothing adds no rows and
    ''' raises no error.
    ''' </summary>
    Friend Shared Overloads Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldSaleID As Long, ByVal lngfldPaymentID As Long)

        ' *************************************************************************************
        ' Fill: Retrieves data from the SalesPayments table based on a primary key.
        '
        ' In:       dsDataSet    - A DataSet object to store the retrieved data.
        '           scConnection - A SqlConnection object to use for retrieving the data.
        '           stTransaction - A SqlTransaction object to do this under.
        '           lngfldSaleID - Matches to the fldSaleID field in the table.
        '           lngfldPaymentID - Matches to the fldPaymentID field in the table.
        '
        ' *************************************************************************************

        Try

            Dim strSql As String

            ' Create the SELECT statement
            strSql = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] " & _
                "FROM [SalesPayments] " & _
                "WHERE [fldSaleID] = @fldSaleID AND [fldPaymentID] = @fldPaymentID"

            ' Prepare the SqlCommand
            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30

                ' Add and configure the parameters.
                scmCommand.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)
                scmCommand.Parameters.AddWithValue("@fldPaymentID", lngfldPaymentID)

                ' Prepare the data adapter.
                Using daAdapter As New SqlDataAdapter(scmCommand)
                    daAdapter.Fill(dsDataSet, "SalesPayments")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesPayments.Fill: Error retrieving data from table ""SalesPayments"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#Region " Delete Methods "

    ''' <summary>
    ''' This opens its own connection from Connection.PcsConnectionString, so the delete commits on
    ''' its own and takes no part in any transaction the caller holds.
    ''' </summary>
    Friend Shared Sub Delete(ByVal lngfldSaleID As Long, ByVal lngfldPaymentID As Long)

        ' *************************************************************************************
        ' Delete: Deletes data to the SalesPayments table based on a primary key.
        '
        ' In:       lngfldSaleID - Matches to the fldSaleID field in the table.
        '           lngfldPaymentID - Matches to the fldPaymentID field in the table.
        '
        ' *************************************************************************************

        Try

            Dim strSql As String

            strSql = "DELETE FROM [SalesPayments] " & _
                "WHERE [fldSaleID] = @fldSaleID AND [fldPaymentID] = @fldPaymentID"

            ' Prepare the database connection
            Using cnConnection As New SqlConnection(Connection.PcsConnectionString)
                ' Open the connection (when it leaves the Using block, the Dispose
                ' method will get called which closes it).
                cnConnection.Open()

                ' Prepare the SqlCommand
                Using scmCommand As New SqlCommand(strSql, cnConnection)
                    scmCommand.CommandTimeout = 30

                    ' Add and configure the parameters.
                    scmCommand.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)
                    scmCommand.Parameters.AddWithValue("@fldPaymentID", lngfldPaymentID)
                    ' The affected-row count is discarded, so a key pair that matches nothing
                    ' raises no error.
                    scmCommand.ExecuteNonQuery()
                End Using

                ' Close the database connection so it can be re-used in the connection pool.
                cnConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesPayments.Delete: Error deleting data from table ""SalesPayments"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Criteria always use '=', never LIKE, even for String values. This runs on its own connection
    ''' and commits on its own, outside any caller transaction.
    ''' </summary>
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)

        ' *************************************************************************************
        ' Delete: Deletes data to the SalesPayments table based on criteria matching the
        '         field names and values in the given parameters.
        '
        ' In:       aspParams    - One or more SqlParameter objects to use as criteria in the
        '                          query's WHERE clause.
        '
        ' *************************************************************************************

        Try

            Dim strSql As String
            Dim spParam As SqlParameter
            Dim alCriteria As New List(Of String)

            strSql = "DELETE FROM [SalesPayments]"

            ' Prepare the database connection
            Using cnConnection As New SqlConnection(Connection.PcsConnectionString)
                ' Open the connection (when it leaves the Using block, the Dispose
                ' method will get called which closes it).
                cnConnection.Open()

                ' Add the WHERE clause
                For Each spParam In aspParams
                    ' This check runs after the connection is open. When it throws, the Using
                    ' block still disposes the connection before the handler wraps the error.
                    If Not spParam.ParameterName.StartsWith("@") Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                    End If

                    alCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                Next
                ' With zero parameters no WHERE clause is added, so the statement stays a plain
                ' DELETE FROM [SalesPayments] and removes every row in the table.
                If alCriteria.Count > 0 Then ' If there were any criteria specified...
                    strSql &= " WHERE " & Join(alCriteria.ToArray, " AND ")
                End If

                ' Prepare the SqlCommand
                Using scmCommand As New SqlCommand(strSql, cnConnection)
                    scmCommand.CommandTimeout = 30
                    ' The parameter objects passed in must not already belong to another command's
                    ' collection, or AddRange throws; that error is wrapped by the handler below
                    ' after the connection is disposed.
                    scmCommand.Parameters.AddRange(aspParams)
                    ' The affected-row count is discarded, so callers cannot tell how many rows
                    ' were removed.
                    scmCommand.ExecuteNonQuery()
                End Using

                ' Close the database connection so it can be re-used in the connection pool.
                cnConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesPayments.Delete: Error deleting data from table ""SalesPayments"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' scConnection must already be open, since ExecuteNonQuery does not open it, unlike the
    ''' adapter in the fill methods. It must also have no pending local transaction, because none is
    ''' set on the command.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal lngfldSaleID As Long, ByVal lngfldPaymentID As Long)

        ' *************************************************************************************
        ' Delete: Deletes data to the SalesPayments table based on a primary key.
        '
        ' In:       scConnection - A SqlConnection object to use for deleting the data.
        '           lngfldSaleID - Matches to the fldSaleID field in the table.
        '           lngfldPaymentID - Matches to the fldPaymentID field in the table.
        '
        ' *************************************************************************************

        Try

            Dim strSql As String

            strSql = "DELETE FROM [SalesPayments] " & _
                "WHERE [fldSaleID] = @fldSaleID AND [fldPaymentID] = @fldPaymentID"

            ' Prepare the SqlCommand
            Using scmCommand As New SqlCommand(strSql, scConnection)
                scmCommand.CommandTimeout = 30

                ' Add and configure the parameters.
                scmCommand.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)
                scmCommand.Parameters.AddWithValue("@fldPaymentID", lngfldPaymentID)
                ' The affected-row count is discarded, so a missing row raises no error.
                scmCommand.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesPayments.Delete: Error deleting data from table ""SalesPayments"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' scConnection must already be open. Criteria always use '=', even for String values.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        ' *************************************************************************************
        ' Delete: Deletes data to the SalesPayments table based on criteria matching the
        '         field names and values in the given parameters.
        '
        ' In:       scConnection - A SqlConnection object to use for deleting the data.
        '           aspParams    - One or more SqlParameter objects to use as criteria in the
        '                          query's WHERE clause.
        '
        ' *************************************************************************************

        Try

            Dim strSql As String
            Dim spParam As SqlParameter
            Dim alCriteria As New List(Of String)

            strSql = "DELETE FROM [SalesPayments]"

            ' Add the WHERE clause
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                alCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' With zero parameters no WHERE clause is added, and the DELETE removes every row of
            ' the table on the caller's connection.
            If alCriteria.Count > 0 Then ' If there were any criteria specified...
                strSql &= " WHERE " & Join(alCriteria.ToArray, " AND ")
            End If

            ' Prepare the SqlCommand
            Using scmCommand As New SqlCommand(strSql, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)
                ' The affected-row count is discarded, so callers cannot tell how many rows were
                ' removed.
                scmCommand.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesPayments.Delete: Error deleting data from table ""SalesPayments"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' stTransaction must belong to scConnection. The delete becomes permanent only when the caller
    ''' commits it.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldSaleID As Long, ByVal lngfldPaymentID As Long)

        ' *************************************************************************************
        ' Delete: Deletes data to the SalesPayments table based on a primary key.
        '
        ' In:       scConnection - A SqlConnection object to use for deleting the data.
        '           stTransaction - A SqlTransaction object to do this under.
        '           lngfldSaleID - Matches to the fldSaleID field in the table.
        '           lngfldPaymentID - Matches to the fldPaymentID field in the table.
        '
        ' *************************************************************************************

        Try

            Dim strSql As String

            strSql = "DELETE FROM [SalesPayments] " & _
                "WHERE [fldSaleID] = @fldSaleID AND [fldPaymentID] = @fldPaymentID"

            ' Prepare the SqlCommand
            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30

                ' Add and configure the parameters.
                scmCommand.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)
                scmCommand.Parameters.AddWithValue("@fldPaymentID", lngfldPaymentID)
                ' The affected-row count is discarded, so a missing row raises no error.
                scmCommand.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesPayments.Delete: Error deleting data from table ""SalesPayments"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' stTransaction must belong to scConnection. Criteria always use '=', and the caller's commit
    ''' or rollback decides the outcome.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        ' *************************************************************************************
        ' Delete: Deletes data to the SalesPayments table based on criteria matching the
        '         field names and values in the given parameters.
        '
        ' In:       scConnection - A SqlConnection object to use for deleting the data.
        '           stTransaction - A SqlTransaction object to do this under.
        '           aspParams    - One or more SqlParameter objects to use as criteria in the
        '                          query's WHERE clause.
        '
        ' *************************************************************************************

        Try

            Dim strSql As String
            Dim spParam As SqlParameter
            Dim alCriteria As New List(Of String)

            strSql = "DELETE FROM [SalesPayments]"

            ' Add the WHERE clause
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                alCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' With zero parameters no WHERE clause is added, and the DELETE removes every row of
            ' the table; because it runs inside stTransaction, a rollback of that transaction
            ' undoes it.
            If alCriteria.Count > 0 Then ' If there were any criteria specified...
                strSql &= " WHERE " & Join(alCriteria.ToArray, " AND ")
            End If

            ' Prepare the SqlCommand
            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)
                ' The affected-row count is discarded, so callers cannot tell how many rows were
                ' removed.
                scmCommand.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesPayments.Delete: Error deleting data from table ""SalesPayments"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

End Class
