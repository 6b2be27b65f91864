' Reads rows of the OrderTemplates table into DataTable and DataSet objects, with every method
' issuing one SELECT of the same four columns. All methods except Fill and FillSort run on a
' connection and transaction that the caller supplies. Fill and FillSort open a short-lived
' connection of their own. Filtered variants build a WHERE clause from the names of the
' SqlParameter objects passed in, with one test per parameter joined by AND; the Like variants use
' LIKE for string values and = otherwise. Sort variants append ORDER BY with the text returned by
' OrderByTerm, after any WHERE. Every failure except a thread abort is rethrown as an
' ApplicationException that keeps the original as its inner exception.
Imports System.Data.SqlClient
Partial Friend NotInheritable Class clsRalbetoDbOrderTemplates

#Region "Shared Methods"

#Region "GetDataTableLike"

    ''' <summary>
    ''' Returns a DsDataTable object for the specified search parameters.
    ''' </summary>
    ''' <param name="scConnection">Active SqlConnection object.</param>
    ''' <param name="aspParams">Filtering parameters passed to the WHERE clause.  Must be in the form "@ColumnName".</param>
    ''' <returns>DsDataTable</returns>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDtOrderTemplates

        ' Everything up to the Fill runs inside this Try, so the ApplicationException thrown by
        ' the '@' check below is also caught by the general handler and wrapped a second time,
        ' with its message carried into the outer one.
        Try

            ' Collects one condition per parameter. They are joined with AND, so a row is returned
            ' only if it passes every test.
            Dim aWhereParams As New List(Of String)
            ' Holds the four columns every method in this class selects; the WHERE text, if any,
            ' is appended to it.
            Dim cmdSelect As String = "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] FROM [OrderTemplates]"

            ' With no parameters this loop adds nothing, no WHERE is appended, and the whole table
            ' is read.
            For Each aspParam As SqlParameter In aspParams
                ' The column name comes from the parameter name, so a parameter named "CompanyID"
                ' without the '@' is rejected here, before any SQL is sent.
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                ' String values get LIKE, so the caller puts any wildcards into the value itself,
                ' e.g. "Pump%". A non-string value, DBNull included, takes the = branch.
                If TypeOf aspParam.Value Is String Then
                    ' Trim strips '@' from both ends of the name, so "@CompanyID" becomes
                    ' "[CompanyID] LIKE @CompanyID".
                    aWhereParams.Add(String.Concat("[", aspParam.ParameterName.Trim("@"c), "] LIKE ", aspParam.ParameterName))
                Else
                    ' Integers, booleans and other non-string values are compared exactly, e.g.
                    ' "[CompanyID] = @CompanyID".
                    aWhereParams.Add(String.Concat("[", aspParam.ParameterName.Trim("@"c), "] = ", aspParam.ParameterName))
                End If
            Next
            ' For @CompanyID = 7 followed by @OrderTemplateDescription = "A%", this appends "
            ' WHERE [CompanyID] = @CompanyID AND [OrderTemplateDescription] LIKE
            ' @OrderTemplateDescription"; the conditions keep the order of the arguments.
            If aWhereParams.Count > 0 Then cmdSelect = String.Concat(cmdSelect, " WHERE ", Join(aWhereParams.ToArray, " AND "))

            ' If scConnection has an open transaction, stTransaction must be that transaction,
            ' because ADO.NET refuses to run a command on a connection with a pending local
            ' transaction unless the command carries it. Nothing is accepted when no transaction
            ' is open.
            Using cmdExecute As New SqlCommand(cmdSelect, scConnection, stTransaction)
                ' CommandTimeout is in seconds. A query running longer than 15 raises a
                ' SqlException, which the general handler below wraps.
                cmdExecute.CommandTimeout = 15
                ' The caller's SqlParameter objects are attached as they are, so each placeholder
                ' in the WHERE text is bound to the parameter of the same name.
                cmdExecute.Parameters.AddRange(aspParams)

                Using adOrderTemplates As New SqlDataAdapter(cmdExecute)
                    ' The result is created before Fill runs, so a query that matches nothing
                    ' returns an empty table rather than Nothing.
                    GetDataTableLike = New clsRalbetoDtOrderTemplates
                    ' Fill opens scConnection itself if it is closed and closes it again
                    ' afterwards. A connection that was already open stays open.
                    adOrderTemplates.Fill(GetDataTableLike)
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            ' Rethrown unchanged so a thread abort is not turned into an ApplicationException.
            ' Catches are tried in order, so this one must stay ahead of the general handler,
            ' which would otherwise match it.
            Throw
        Catch Ex As System.Exception
                ' Prefixes the message and keeps Ex as InnerException, so callers see one
                ' exception type for SQL, timeout and parameter-name errors alike.
                Throw New ApplicationException("clsRalbetoDbOrderTemplates.GetDataTable: Error retrieving data from table ""OrderTemplates"": " & Ex.Message, Ex)
        End Try

    End Function

#End Region

#Region "GetDataTableLikeSort"

    ''' <summary>
    ''' Returns a DsDataTable object for the specified search parameters.
    ''' </summary>
    ''' <param name="scConnection">Active SqlConnection object.</param>
    ''' <param name="aspParams">Filtering parameters passed to the WHERE clause.  Must be in the form "@ColumnName".</param>
    ''' <returns>DsDataTable</returns>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDtOrderTemplates

        Try

            Dim aWhereParams As New List(Of String)
            Dim cmdSelect As String = "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] FROM [OrderTemplates]"

            For Each aspParam As SqlParameter In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                ' Uses the same LIKE or = choice as GetDataTableLike, so the sorted and unsorted
                ' variants filter the same rows and differ only in order.
                If TypeOf aspParam.Value Is String Then
                    aWhereParams.Add(String.Concat("[", aspParam.ParameterName.Trim("@"c), "] LIKE ", aspParam.ParameterName))
                Else
                    aWhereParams.Add(String.Concat("[", aspParam.ParameterName.Trim("@"c), "] = ", aspParam.ParameterName))
                End If
            Next
            ' With no parameters the text still ends at "FROM [OrderTemplates]", and the ORDER BY
            ' below is appended directly to it.
            If aWhereParams.Count > 0 Then cmdSelect = String.Concat(cmdSelect, " WHERE ", Join(aWhereParams.ToArray, " AND "))
            ' ORDER BY must come after WHERE, so this step stays last. strOrderBy goes into the
            ' SQL text as written and must be a valid ORDER BY list, such as
            ' "[OrderTemplateDescription] ASC".
            cmdSelect &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdExecute As New SqlCommand(cmdSelect, scConnection, stTransaction)
                cmdExecute.CommandTimeout = 15
                ' The parameters are bound only to the WHERE placeholders; the ORDER BY text needs
                ' none.
                cmdExecute.Parameters.AddRange(aspParams)

                Using adOrderTemplates As New SqlDataAdapter(cmdExecute)
                    GetDataTableLikeSort = New clsRalbetoDtOrderTemplates
                    ' Fill adds rows to the table in the order the server returns them, which
                    ' follows the ORDER BY.
                    adOrderTemplates.Fill(GetDataTableLikeSort)
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As System.Exception
                Throw New ApplicationException("clsRalbetoDbOrderTemplates.GetDataTable: Error retrieving data from table ""OrderTemplates"": " & Ex.Message, Ex)
        End Try

    End Function

#End Region

#Region "GetDataTable"

    ''' <summary>
    ''' Returns a DsDataTable object for the specified primary key.
    ''' </summary>
    ''' <param name="scConnection">Active SqlConnection object.</param>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intOrderTemplateID As Integer) As clsRalbetoDtOrderTemplates

        Try

            ' The key arrives through the @OrderTemplateID placeholder, so the id value never
            ' becomes part of the SQL text.
            Dim cmdSelect As String = "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] FROM [OrderTemplates] WHERE [OrderTemplateID] = @OrderTemplateID"

            Using cmdExecute As New SqlCommand(cmdSelect, scConnection, stTransaction)
                cmdExecute.CommandTimeout = 15
                ' AddWithValue infers an int parameter from the Integer argument. An id such as 0
                ' that has no row is still sent and simply matches nothing.
                cmdExecute.Parameters.AddWithValue("@OrderTemplateID", intOrderTemplateID)

                Using adOrderTemplates As New SqlDataAdapter(cmdExecute)
                    GetDataTable = New clsRalbetoDtOrderTemplates
                    ' An id with no row yields an empty table, not Nothing, so callers test the
                    ' row count before reading.
                    adOrderTemplates.Fill(GetDataTable)
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As System.Exception
                Throw New ApplicationException("clsRalbetoDbOrderTemplates.GetDataTable: Error retrieving data from table ""OrderTemplates"": " & Ex.Message, Ex)
        End Try

    End Function

#End Region

#Region "GetDataTableSort"

    ''' <summary>
    ''' Returns a DsDataTable object for the specified primary key.
    ''' </summary>
    ''' <param name="scConnection">Active SqlConnection object.</param>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intOrderTemplateID As Integer) As clsRalbetoDtOrderTemplates

        Try

            ' The ORDER BY comes after the key filter, so it only orders the rows that carry that
            ' id.
            Dim cmdSelect As String = "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] FROM [OrderTemplates] WHERE [OrderTemplateID] = @OrderTemplateID ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdExecute As New SqlCommand(cmdSelect, scConnection, stTransaction)
                cmdExecute.CommandTimeout = 15
                cmdExecute.Parameters.AddWithValue("@OrderTemplateID", intOrderTemplateID)

                Using adOrderTemplates As New SqlDataAdapter(cmdExecute)
                    GetDataTableSort = New clsRalbetoDtOrderTemplates
                    ' As in GetDataTable, no match returns an empty table.
                    adOrderTemplates.Fill(GetDataTableSort)
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As System.Exception
                Throw New ApplicationException("clsRalbetoDbOrderTemplates.GetDataTable: Error retrieving data from table ""OrderTemplates"": " & Ex.Message, Ex)
        End Try

    End Function

#End Region

#Region "GetDataSet"

    ''' <summary>
    ''' Returns a dataset that contains every record in the table.
    ''' </summary>
    ''' <param name="scConnection">Active SqlConnection object.</param>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDsOrderTemplates

        Try

            ' There is no WHERE clause, so every row of OrderTemplates is read.
            Dim cmdSelect As String = "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] FROM [OrderTemplates]"

            ' No parameters are added because this query has no placeholders.
            Using cmdExecute As New SqlCommand(cmdSelect, scConnection, stTransaction)
                cmdExecute.CommandTimeout = 15

                Using adOrderTemplates As New SqlDataAdapter(cmdExecute)
                    GetDataSet = New clsRalbetoDsOrderTemplates
                    ' Rows go into the table named "OrderTemplates" inside the new dataset. Fill
                    ' creates that table if the dataset has none of that name and otherwise adds
                    ' to the existing one.
                    adOrderTemplates.Fill(GetDataSet, "OrderTemplates")
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As System.Exception
                Throw New ApplicationException("clsRalbetoDbOrderTemplates.GetDataSet: Error retrieving data from table ""OrderTemplates"": " & Ex.Message, Ex)
        End Try

    End Function

#End Region

#Region "GetDataSetSort"

    ''' <summary>
    ''' Returns a dataset that contains every record in the table.
    ''' </summary>
    ''' <param name="scConnection">Active SqlConnection object.</param>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDsOrderTemplates

        Try

            ' Reads the whole table, ordered by the OrderByTerm result. With no WHERE clause,
            ' ORDER BY follows FROM directly.
            Dim cmdSelect As String = "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] FROM [OrderTemplates] ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdExecute As New SqlCommand(cmdSelect, scConnection, stTransaction)
                cmdExecute.CommandTimeout = 15

                Using adOrderTemplates As New SqlDataAdapter(cmdExecute)
                    GetDataSetSort = New clsRalbetoDsOrderTemplates
                    ' Uses the same table name as GetDataSet, so callers read the sorted rows from
                    ' dataset table "OrderTemplates".
                    adOrderTemplates.Fill(GetDataSetSort, "OrderTemplates")
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As System.Exception
                Throw New ApplicationException("clsRalbetoDbOrderTemplates.GetDataSet: Error retrieving data from table ""OrderTemplates"": " & Ex.Message, Ex)
        End Try

    End Function

#End Region

#Region "GetDataSet"

    ''' <summary>
    ''' Returns a dataset for the specified search parameters.
    ''' </summary>
    ''' <param name="scConnection">Active SqlConnection object.</param>
    ''' <param name="aspParams">Filtering parameters passed to the WHERE clause.  Must be in the form "@ColumnName".</param>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDsOrderTemplates

        ' Called with no SqlParameter arguments, VB overload resolution prefers the two-argument
        ' GetDataSet, which runs the same unfiltered SELECT.
        Try

            Dim aWhereParams As New List(Of String)
            Dim cmdSelect As String = "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] FROM [OrderTemplates]"

            For Each aspParam As SqlParameter In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                ' Unlike the Like variants, every parameter here becomes an equality test, strings
                ' included. A value of "Pump%" therefore matches only that literal text, with %
                ' treated as an ordinary character.
                aWhereParams.Add(String.Concat("[", aspParam.ParameterName.Trim("@"c), "] = ", aspParam.ParameterName))
            Next
            ' Two parameters give "[A] = @A AND [B] = @B", in the order they were passed.
            If aWhereParams.Count > 0 Then cmdSelect = String.Concat(cmdSelect, " WHERE ", Join(aWhereParams.ToArray, " AND "))

            Using cmdExecute As New SqlCommand(cmdSelect, scConnection, stTransaction)
                cmdExecute.CommandTimeout = 15
                cmdExecute.Parameters.AddRange(aspParams)

                Using adOrderTemplates As New SqlDataAdapter(cmdExecute)
                    GetDataSet = New clsRalbetoDsOrderTemplates
                    ' Only exact matches reach the dataset, in its "OrderTemplates" table.
                    adOrderTemplates.Fill(GetDataSet, "OrderTemplates")
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As System.Exception
                Throw New ApplicationException("clsRalbetoDbOrderTemplates.GetDataSet: Error retrieving data from table ""OrderTemplates"": " & Ex.Message, Ex)
        End Try

    End Function

#End Region

#Region "GetDataSetSort"

    ''' <summary>
    ''' Returns a dataset for the specified search parameters.
    ''' </summary>
    ''' <param name="scConnection">Active SqlConnection object.</param>
    ''' <param name="aspParams">Filtering parameters passed to the WHERE clause.  Must be in the form "@ColumnName".</param>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDsOrderTemplates

        Try

            Dim aWhereParams As New List(Of String)
            Dim cmdSelect As String = "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] FROM [OrderTemplates]"

            For Each aspParam As SqlParameter In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                ' Equality only, as in the unsorted GetDataSet with parameters; the ORDER BY is
                ' the only difference from that method.
                aWhereParams.Add(String.Concat("[", aspParam.ParameterName.Trim("@"c), "] = ", aspParam.ParameterName))
            Next
            If aWhereParams.Count > 0 Then cmdSelect = String.Concat(cmdSelect, " WHERE ", Join(aWhereParams.ToArray, " AND "))
            ' The sort term is added after any WHERE text, so the filter and the ordering apply
            ' together.
            cmdSelect &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdExecute As New SqlCommand(cmdSelect, scConnection, stTransaction)
                cmdExecute.CommandTimeout = 15
                cmdExecute.Parameters.AddRange(aspParams)

                Using adOrderTemplates As New SqlDataAdapter(cmdExecute)
                    GetDataSetSort = New clsRalbetoDsOrderTemplates
                    adOrderTemplates.Fill(GetDataSetSort, "OrderTemplates")
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As System.Exception
                Throw New ApplicationException("clsRalbetoDbOrderTemplates.GetDataSet: Error retrieving data from table ""OrderTemplates"": " & Ex.Message, Ex)
        End Try

    End Function

#End Region

#Region "GetDataSetLike"

    ''' <summary>
    ''' Returns a dataset for the specified search parameters.
    ''' </summary>
    ''' <param name="scConnection">Active SqlConnection object.</param>
    ''' <param name="aspParams">Filtering parameters passed to the WHERE clause.  Must be in the form "@ColumnName".</param>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDsOrderTemplates

        Try

            Dim aWhereParams As New List(Of String)
            Dim cmdSelect As String = "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] FROM [OrderTemplates]"

            For Each aspParam As SqlParameter In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                ' A string value becomes LIKE, so "%valve%" for @OrderTemplateDescription matches
                ' any description containing "valve".
                If TypeOf aspParam.Value Is String Then
                    aWhereParams.Add(String.Concat("[", aspParam.ParameterName.Trim("@"c), "] LIKE ", aspParam.ParameterName))
                Else
                    aWhereParams.Add(String.Concat("[", aspParam.ParameterName.Trim("@"c), "] = ", aspParam.ParameterName))
                End If
            Next
            ' Joined exactly as in GetDataTableLike, so the two methods return the same rows in
            ' different containers.
            If aWhereParams.Count > 0 Then cmdSelect = String.Concat(cmdSelect, " WHERE ", Join(aWhereParams.ToArray, " AND "))

            Using cmdExecute As New SqlCommand(cmdSelect, scConnection, stTransaction)
                cmdExecute.CommandTimeout = 15
                cmdExecute.Parameters.AddRange(aspParams)

                Using adOrderTemplates As New SqlDataAdapter(cmdExecute)
                    GetDataSetLike = New clsRalbetoDsOrderTemplates
                    ' Results go into the dataset's "OrderTemplates" table rather than a
                    ' standalone DataTable.
                    adOrderTemplates.Fill(GetDataSetLike, "OrderTemplates")
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As System.Exception
                Throw New ApplicationException("clsRalbetoDbOrderTemplates.GetDataSet: Error retrieving data from table ""OrderTemplates"": " & Ex.Message, Ex)
        End Try

    End Function

#End Region

#Region "GetDataSetLikeSort"

    ''' <summary>
    ''' Returns a dataset for the specified search parameters.
    ''' </summary>
    ''' <param name="scConnection">Active SqlConnection object.</param>
    ''' <param name="aspParams">Filtering parameters passed to the WHERE clause.  Must be in the form "@ColumnName".</param>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDsOrderTemplates

        Try

            Dim aWhereParams As New List(Of String)
            Dim cmdSelect As String = "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] FROM [OrderTemplates]"

            For Each aspParam As SqlParameter In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                ' Same LIKE or = split as GetDataSetLike; a non-string value such as an Integer
                ' CompanyID is matched exactly.
                If TypeOf aspParam.Value Is String Then
                    aWhereParams.Add(String.Concat("[", aspParam.ParameterName.Trim("@"c), "] LIKE ", aspParam.ParameterName))
                Else
                    aWhereParams.Add(String.Concat("[", aspParam.ParameterName.Trim("@"c), "] = ", aspParam.ParameterName))
                End If
            Next
            If aWhereParams.Count > 0 Then cmdSelect = String.Concat(cmdSelect, " WHERE ", Join(aWhereParams.ToArray, " AND "))
            ' Applies ordering only after the WHERE conditions have been assembled.
            cmdSelect &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdExecute As New SqlCommand(cmdSelect, scConnection, stTransaction)
                cmdExecute.CommandTimeout = 15
                cmdExecute.Parameters.AddRange(aspParams)

                Using adOrderTemplates As New SqlDataAdapter(cmdExecute)
                    GetDataSetLikeSort = New clsRalbetoDsOrderTemplates
                    ' Rows enter the "OrderTemplates" table in the ORDER BY order.
                    adOrderTemplates.Fill(GetDataSetLikeSort, "OrderTemplates")
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As System.Exception
                Throw New ApplicationException("clsRalbetoDbOrderTemplates.GetDataSet: Error retrieving data from table ""OrderTemplates"": " & Ex.Message, Ex)
        End Try

    End Function

#End Region

#Region "GetDataSet"

    ''' <summary>
    ''' Returns a dataset for the specified primary keys.
    ''' </summary>
    ''' <param name="scConnection">Active SqlConnection object.</param>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intOrderTemplateID As Integer) As clsRalbetoDsOrderTemplates

        Try

            ' Runs the same key query as GetDataTable but returns a dataset.
            Dim cmdSelect As String = "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] FROM [OrderTemplates] WHERE [OrderTemplateID] = @OrderTemplateID"

            Using cmdExecute As New SqlCommand(cmdSelect, scConnection, stTransaction)
                cmdExecute.CommandTimeout = 15
                ' Binds the id as an int parameter, as in the other key lookups.
                cmdExecute.Parameters.AddWithValue("@OrderTemplateID", intOrderTemplateID)

                Using adOrderTemplates As New SqlDataAdapter(cmdExecute)
                    GetDataSet = New clsRalbetoDsOrderTemplates
                    ' If the id matches nothing, no rows are added and the dataset is still
                    ' returned.
                    adOrderTemplates.Fill(GetDataSet, "OrderTemplates")
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As System.Exception
                Throw New ApplicationException("clsRalbetoDbOrderTemplates.GetDataSet: Error retrieving data from table ""OrderTemplates"": " & Ex.Message, Ex)
        End Try

    End Function

#End Region

#Region "GetRecord"

    ''' <summary>
    ''' Returns a dataset for the specified primary key.
    ''' </summary>
    ''' <param name="scConnection">Active SqlConnection object.</param>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intOrderTemplateID As Integer) As clsRalbetoDsOrderTemplates

        Try

            ' Runs the same SELECT with the same parameter as GetDataSet with an id; the two
            ' differ only in the method name inside the error message.
            Dim cmdSelect As String = "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] FROM [OrderTemplates] WHERE [OrderTemplateID] = @OrderTemplateID"

            Using cmdExecute As New SqlCommand(cmdSelect, scConnection, stTransaction)
                cmdExecute.CommandTimeout = 15
                cmdExecute.Parameters.AddWithValue("@OrderTemplateID", intOrderTemplateID)

                Using adOrderTemplates As New SqlDataAdapter(cmdExecute)
                    GetRecord = New clsRalbetoDsOrderTemplates
                    ' If the id matches nothing, no rows are added, so callers check the
                    ' "OrderTemplates" row count before reading a record.
                    adOrderTemplates.Fill(GetRecord, "OrderTemplates")
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As System.Exception
                Throw New ApplicationException("clsRalbetoDbOrderTemplates.GetRecord: Error retrieving data from table ""OrderTemplates"": " & Ex.Message, Ex)
        End Try

    End Function

#End Region

#Region "GetRecord"

    ''' <summary>
    ''' Returns a dataset for the specified search parameters.
    ''' </summary>
    ''' <param name="scConnection">Active SqlConnection object.</param>
    ''' <param name="aspParams">Filtering parameters passed to the WHERE clause.  Must be in the form "@ColumnName".</param>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDsOrderTemplates

        Try

            Dim aWhereParams As New List(Of String)
            Dim cmdSelect As String = "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] FROM [OrderTemplates]"

            For Each aspParam As SqlParameter In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                ' Every parameter becomes an exact match here; GetRecordLike is the variant that
                ' uses LIKE for strings.
                aWhereParams.Add(String.Concat("[", aspParam.ParameterName.Trim("@"c), "] = ", aspParam.ParameterName))
            Next
            ' No parameters leave the query unfiltered, so the whole table comes back despite the
            ' method's name.
            If aWhereParams.Count > 0 Then cmdSelect = String.Concat(cmdSelect, " WHERE ", Join(aWhereParams.ToArray, " AND "))

            Using cmdExecute As New SqlCommand(cmdSelect, scConnection, stTransaction)
                cmdExecute.CommandTimeout = 15
                cmdExecute.Parameters.AddRange(aspParams)

                Using adOrderTemplates As New SqlDataAdapter(cmdExecute)
                    GetRecord = New clsRalbetoDsOrderTemplates
                    adOrderTemplates.Fill(GetRecord, "OrderTemplates")
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As System.Exception
                Throw New ApplicationException("clsRalbetoDbOrderTemplates.GetRecord: Error retrieving data from table ""OrderTemplates"": " & Ex.Message, Ex)
        End Try

    End Function

#End Region

#Region "GetRecordLike"

    ''' <summary>
    ''' Returns a dataset for the specified search parameters.
    ''' </summary>
    ''' <param name="scConnection">Active SqlConnection object.</param>
    ''' <param name="aspParams">Filtering parameters passed to the WHERE clause.  Must be in the form "@ColumnName".</param>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDsOrderTemplates

        Try

            Dim aWhereParams As New List(Of String)
            Dim cmdSelect As String = "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] FROM [OrderTemplates]"

            For Each aspParam As SqlParameter In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                ' A string parameter switches to LIKE, so a value without %, _ or [ characters
                ' behaves as a plain text match.
                If TypeOf aspParam.Value Is String Then
                    aWhereParams.Add(String.Concat("[", aspParam.ParameterName.Trim("@"c), "] LIKE ", aspParam.ParameterName))
                Else
                    aWhereParams.Add(String.Concat("[", aspParam.ParameterName.Trim("@"c), "] = ", aspParam.ParameterName))
                End If
            Next
            ' Builds the same WHERE as GetDataSetLike, so the two methods differ only in their
            ' error message text.
            If aWhereParams.Count > 0 Then cmdSelect = String.Concat(cmdSelect, " WHERE ", Join(aWhereParams.ToArray, " AND "))

            Using cmdExecute As New SqlCommand(cmdSelect, scConnection, stTransaction)
                cmdExecute.CommandTimeout = 15
                cmdExecute.Parameters.AddRange(aspParams)

                Using adOrderTemplates As New SqlDataAdapter(cmdExecute)
                    GetRecordLike = New clsRalbetoDsOrderTemplates
                    ' All matches are returned, not just one; the caller picks the row it needs.
                    adOrderTemplates.Fill(GetRecordLike, "OrderTemplates")
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As System.Exception
                Throw New ApplicationException("clsRalbetoDbOrderTemplates.GetRecord: Error retrieving data from table ""OrderTemplates"": " & Ex.Message, Ex)
        End Try

    End Function

#End Region

#Region "Fill"

    ''' <summary>
    ''' Populates the specified dataset for every record in the table.
    ''' </summary>
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet)

        ' This opens its own connection from modGlobals.Connection.RalbetoConnectionString, so it runs
        ' outside any transaction the caller holds.
        Try

            ' Reads the whole table with no WHERE and no parameters.
            Dim cmdSelect As String = "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] FROM [OrderTemplates]"

            ' The connection string comes from modGlobals.Connection, so no connection or
            ' transaction is taken from the caller.
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                ' Open fails on a bad connection string or an unreachable server; that error lands
                ' in the general handler and is wrapped.
                scConnection.Open()
                Using cmdExecute As New SqlCommand(cmdSelect, scConnection)
                    cmdExecute.CommandTimeout = 15

                    Using adOrderTemplates As New SqlDataAdapter(cmdExecute)
                        ' Rows go into the caller's dataset. If it already has an "OrderTemplates"
                        ' table, calling Fill twice adds the rows again, unless that table has a
                        ' primary key, in which case matching rows are refreshed.
                        adOrderTemplates.Fill(dsDataSet, "OrderTemplates")
                    End Using
                End Using
                ' Closes before disposal. If anything above throws, this line is skipped, but the
                ' Using block still disposes and closes the connection.
                scConnection.Close()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As System.Exception
                ' The caller's dataset may already hold rows from before the failure, because it
                ' is not cleared here.
                Throw New ApplicationException("clsRalbetoDbOrderTemplates.Fill: Error retrieving data from table ""OrderTemplates"": " & Ex.Message, Ex)
        End Try

    End Sub

#End Region

#Region "FillSort"

    ''' <summary>
    ''' Populates the specified dataset for every record in the table.
    ''' </summary>
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)

        Try

            ' The ORDER BY term is built before the connection opens, so an exception from
            ' OrderByTerm is wrapped before any connection exists.
            Dim cmdSelect As String = "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] FROM [OrderTemplates] ORDER BY " & OrderByTerm(strOrderBy)

            ' Like Fill, this uses its own connection from modGlobals, so it sees only committed
            ' data that the server lets it read outside the caller's transaction.
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmdExecute As New SqlCommand(cmdSelect, scConnection)
                    cmdExecute.CommandTimeout = 15

                    Using adOrderTemplates As New SqlDataAdapter(cmdExecute)
                        ' Appends to the caller's dataset under the same rules as Fill, so sorted
                        ' rows go after any rows already in the table.
                        adOrderTemplates.Fill(dsDataSet, "OrderTemplates")
                    End Using
                End Using
                ' Same close-then-dispose sequence as Fill; disposal still runs if the Fill above
                ' throws.
                scConnection.Close()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As System.Exception
                ' Uses the "Fill" prefix as Fill does, so the message does not distinguish the two
                ' methods; the inner exception carries the detail.
                Throw New ApplicationException("clsRalbetoDbOrderTemplates.Fill: Error retrieving data from table ""OrderTemplates"": " & Ex.Message, Ex)
        End Try

    End Sub

#End Region

#End Region

End Class
