Option Strict On
Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbGoodsReceivedDetails

#Region "Select by Primary key and other static functions"

    ''' <summary>
    ''' Returns the rows for one delivery and product code pair in the typed table, sorted by
    ''' strOrderBy. strOrderBy is appended to the SQL text as is, not passed as a parameter, so it
    ''' must be a valid ORDER BY list such as "[fldGoodsReceivedBatchNo] DESC". An empty string
    ''' leaves the rows unsorted.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                                ByVal lngfldGoodsReceivedID As Long, _
                                                ByVal strfldProductCode As String) As clsDbGoodsReceivedDetails.clsDtGoodsReceivedDetails
        ' Assigned only inside the Try, and any failure there throws, so the Return below never
        ' sees it unset.
        Dim dtGoodsReceivedDetails As clsDbGoodsReceivedDetails.clsDtGoodsReceivedDetails

        Try

            'Store the SQL statement to gather the data
            Dim strSQL As String = "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], [fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], [fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] FROM [GoodsReceivedDetails] WHERE [fldGoodsReceivedID] = @fldGoodsReceivedID AND [fldProductCode] = @fldProductCode ORDER BY " & OrderByTerm(strOrderBy)


            'Make the control to database connection, NOTE: table object
            Using conGoodsReceivedDetails As New SqlConnection(Connection.PcsConnectionString)
                ' Opened here, so Fill finds it open and leaves it open. A failure to connect is
                ' wrapped below like any query error.
                conGoodsReceivedDetails.Open()

                'Make the data adapater to gather data and perhaps to update table.
                Using cmdGoodsReceivedDetails As New SqlCommand(strSQL, conGoodsReceivedDetails)
                    ' 30 seconds. A query that runs longer throws and is reported through the
                    ' ApplicationException below.
                    cmdGoodsReceivedDetails.CommandTimeout = 30

                    ' AddWithValue infers bigint from the Long and nvarchar from the String.
                    cmdGoodsReceivedDetails.Parameters.AddWithValue("@fldGoodsReceivedID", lngfldGoodsReceivedID)
                    ' A Nothing product code leaves the parameter without a value, so SQL Server
                    ' rejects the command and the error surfaces as the ApplicationException
                    ' below.
                    cmdGoodsReceivedDetails.Parameters.AddWithValue("@fldProductCode", strfldProductCode)

                    'Make the data adapter
                    Using daGoodsReceivedDetails As New SqlDataAdapter(cmdGoodsReceivedDetails)

                        'Make the data table
                        dtGoodsReceivedDetails = New clsDbGoodsReceivedDetails.clsDtGoodsReceivedDetails

                        'Fill the data table
                        daGoodsReceivedDetails.Fill(dtGoodsReceivedDetails)

                    End Using
                End Using
                ' Returns the connection to the pool as soon as the read finishes. If an exception
                ' leaves the block early, the Using block's Dispose closes it instead.
                conGoodsReceivedDetails.Close()
            End Using


        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort passes through unchanged, so callers see the abort itself rather than
            ' a wrapped data error.
            Throw
        Catch ex As Exception
            ' Every other failure, from connecting to filling, is wrapped with the table name, and
            ' the original stays as InnerException.
            Throw New ApplicationException("clsDbGoodsReceivedDetails.GetDataTable: Error retrieving data from table ""GoodsReceivedDetails"": " & ex.Message, ex)
        End Try

        'Return the data set
        Return dtGoodsReceivedDetails

    End Function


    ''' <summary>
    ''' Loads every row of the table, unfiltered and in no fixed order, since the query has neither
    ''' WHERE nor ORDER BY.
    ''' </summary>
    Friend Overloads Shared Function GetDataSet() As clsDsGoodsReceivedDetails
        ' Filled into the table named GoodsReceivedDetails. Fill creates a table by that name in
        ' the set if none exists.
        Dim dsGoodsReceivedDetails As clsDsGoodsReceivedDetails

        Try

            'Store the SQL statement to gather the data
            Dim strSQL As String = "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], [fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], [fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] FROM [GoodsReceivedDetails]"


            'Make the control to database connection, NOTE: table object
            Using conGoodsReceivedDetails As New SqlConnection(Connection.PcsConnectionString)
                conGoodsReceivedDetails.Open()

                'Make the data adapater to gather data and perhaps to update table.
                Using cmdGoodsReceivedDetails As New SqlCommand(strSQL, conGoodsReceivedDetails)
                    cmdGoodsReceivedDetails.CommandTimeout = 30


                    'Make the data adapter
                    Using daGoodsReceivedDetails As New SqlDataAdapter(cmdGoodsReceivedDetails)

                        'Make the data set
                        dsGoodsReceivedDetails = New clsDsGoodsReceivedDetails

                        'Fill the data set
                        daGoodsReceivedDetails.Fill(dsGoodsReceivedDetails, "GoodsReceivedDetails")

                    End Using
                End Using
                conGoodsReceivedDetails.Close()
            End Using


        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsReceivedDetails.GetDataSet: Error retrieving data from table ""GoodsReceivedDetails"": " & ex.Message, ex)
        End Try

        'Return the data set
        Return dsGoodsReceivedDetails

    End Function


    ''' <summary>
    ''' Same as the GetDataSet with no arguments, but sorted. strOrderBy is concatenated into the
    ''' SQL text, so it must hold column names; an empty one leaves the rows unsorted.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsGoodsReceivedDetails
        Dim dsGoodsReceivedDetails As clsDsGoodsReceivedDetails

        Try

            'Store the SQL statement to gather the data
            Dim strSQL As String = "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], [fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], [fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] FROM [GoodsReceivedDetails] ORDER BY " & OrderByTerm(strOrderBy)


            'Make the control to database connection, NOTE: table object
            Using conGoodsReceivedDetails As New SqlConnection(Connection.PcsConnectionString)
                conGoodsReceivedDetails.Open()

                'Make the data adapater to gather data and perhaps to update table.
                Using cmdGoodsReceivedDetails As New SqlCommand(strSQL, conGoodsReceivedDetails)
                    cmdGoodsReceivedDetails.CommandTimeout = 30


                    'Make the data adapter
                    Using daGoodsReceivedDetails As New SqlDataAdapter(cmdGoodsReceivedDetails)

                        'Make the data set
                        dsGoodsReceivedDetails = New clsDsGoodsReceivedDetails

                        'Fill the data set
                        daGoodsReceivedDetails.Fill(dsGoodsReceivedDetails, "GoodsReceivedDetails")

                    End Using
                End Using
                conGoodsReceivedDetails.Close()
            End Using


        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsReceivedDetails.GetDataSet: Error retrieving data from table ""GoodsReceivedDetails"": " & ex.Message, ex)
        End Try

        'Return the data set
        Return dsGoodsReceivedDetails

    End Function


    Friend Overloads Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsGoodsReceivedDetails
        Dim dsGoodsReceivedDetails As clsDsGoodsReceivedDetails

        Try


            'Requires: Import System.Data.SqlClient
            'Requires: Import System.Collections.Generic

            'Declare data access object required for storing data
            Dim lstWhere As List(Of String) = New List(Of String)
            ' Names without a leading "@" are rejected before any connection is made. Trim strips
            ' "@" from both ends of the name, so the text left must be a real column name, or SQL
            ' Server rejects the query.
            Dim strSQL As String
            ' A parameter whose Value is DBNull still gives "= @name". Under SQL Server's default
            ' ANSI_NULLS setting, that test matches no rows.
            Dim spParam As SqlParameter

            'Store the SQL statement to gather the data
            strSQL = "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], [fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], [fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] FROM [GoodsReceivedDetails]"

            'Check if the parameter array was supplied
            For Each spParam In aspParams
                'Check if the parameter array is MISSING any values
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                'Add the parameter equality to the WHERE clause criteria
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
            Next

            'Check if the parameter array WAS supplied
            If lstWhere.Count > 0 Then
                'Add the WHERE clause on to the SQL
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If


            'Make the control to database connection, NOTE: table object
            Using conGoodsReceivedDetails As New SqlConnection(Connection.PcsConnectionString)
                conGoodsReceivedDetails.Open()

                'Make the data adapater to gather data and perhaps to update table.
                Using cmdGoodsReceivedDetails As New SqlCommand(strSQL, conGoodsReceivedDetails)
                    cmdGoodsReceivedDetails.CommandTimeout = 30

                    ' The caller's SqlParameter objects join this command's collection. A
                    ' SqlParameter may belong to only one collection, so each call needs new
                    ' parameter objects.
                    cmdGoodsReceivedDetails.Parameters.AddRange(aspParams)

                    'Make the data adapter
                    Using daGoodsReceivedDetails As New SqlDataAdapter(cmdGoodsReceivedDetails)

                        'Make the data set
                        dsGoodsReceivedDetails = New clsDsGoodsReceivedDetails

                        'Fill the data set
                        daGoodsReceivedDetails.Fill(dsGoodsReceivedDetails, "GoodsReceivedDetails")

                    End Using
                End Using
                conGoodsReceivedDetails.Close()
            End Using


        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsReceivedDetails.GetDataSet: Error retrieving data from table ""GoodsReceivedDetails"": " & ex.Message, ex)
        End Try

        'Return the data set
        Return dsGoodsReceivedDetails

    End Function


    ''' <summary>
    ''' Filters like the GetDataSet that takes parameters, then sorts. strOrderBy goes in as raw SQL
    ''' text; an empty one leaves the rows unsorted.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDsGoodsReceivedDetails
        Dim dsGoodsReceivedDetails As clsDsGoodsReceivedDetails

        Try


            'Requires: Import System.Data.SqlClient
            'Requires: Import System.Collections.Generic

            'Declare data access object required for storing data
            Dim lstWhere As List(Of String) = New List(Of String)
            Dim strSQL As String
            Dim spParam As SqlParameter

            'Store the SQL statement to gather the data
            strSQL = "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], [fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], [fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] FROM [GoodsReceivedDetails]"

            'Check if the parameter array was supplied
            For Each spParam In aspParams
                'Check if the parameter array is MISSING any values
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                'Add the parameter equality to the WHERE clause criteria
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
            Next

            'Check if the parameter array WAS supplied
            If lstWhere.Count > 0 Then
                'Add the WHERE clause on to the SQL
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' Must follow the WHERE clause, since SQL Server requires ORDER BY to come last.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Make the control to database connection, NOTE: table object
            Using conGoodsReceivedDetails As New SqlConnection(Connection.PcsConnectionString)
                conGoodsReceivedDetails.Open()

                'Make the data adapater to gather data and perhaps to update table.
                Using cmdGoodsReceivedDetails As New SqlCommand(strSQL, conGoodsReceivedDetails)
                    cmdGoodsReceivedDetails.CommandTimeout = 30

                    cmdGoodsReceivedDetails.Parameters.AddRange(aspParams)

                    'Make the data adapter
                    Using daGoodsReceivedDetails As New SqlDataAdapter(cmdGoodsReceivedDetails)

                        'Make the data set
                        dsGoodsReceivedDetails = New clsDsGoodsReceivedDetails

                        'Fill the data set
                        daGoodsReceivedDetails.Fill(dsGoodsReceivedDetails, "GoodsReceivedDetails")

                    End Using
                End Using
                conGoodsReceivedDetails.Close()
            End Using


        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsReceivedDetails.GetDataSet: Error retrieving data from table ""GoodsReceivedDetails"": " & ex.Message, ex)
        End Try

        'Return the data set
        Return dsGoodsReceivedDetails

    End Function


    'Wildcard version
    Friend Overloads Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsGoodsReceivedDetails
        ' Wildcard version. A String value is matched with LIKE, so the caller puts the % or _
        ' wildcards in the value itself; for example, "AB%" matches every product code starting
        ' with AB. Without wildcards, LIKE acts as an exact match. Any other value type, including
        ' DBNull, is compared with =.
        Dim dsGoodsReceivedDetails As clsDsGoodsReceivedDetails

        Try


            'Requires: Import System.Data.SqlClient
            'Requires: Import System.Collections.Generic

            'Declare data access object required for storing data
            Dim lstWhere As List(Of String) = New List(Of String)
            Dim strSQL As String
            Dim spParam As SqlParameter

            'Store the SQL statement to gather the data
            strSQL = "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], [fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], [fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] FROM [GoodsReceivedDetails]"

            'Check if the parameter array was supplied
            For Each spParam In aspParams
                'Check if the parameter array is MISSING any values
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                'Check if this is a string parameter that requries wildcard
                If TypeOf (spParam.Value) Is String Then
                    'Add the parameter equality to the WHERE clause criteria
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    'Add the parameter equality to the WHERE clause criteria
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next

            'Check if the parameter array WAS supplied
            If lstWhere.Count > 0 Then
                'Add the WHERE clause on to the SQL
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If


            'Make the control to database connection, NOTE: table object
            Using conGoodsReceivedDetails As New SqlConnection(Connection.PcsConnectionString)
                conGoodsReceivedDetails.Open()

                'Make the data adapater to gather data and perhaps to update table.
                Using cmdGoodsReceivedDetails As New SqlCommand(strSQL, conGoodsReceivedDetails)
                    cmdGoodsReceivedDetails.CommandTimeout = 30

                    cmdGoodsReceivedDetails.Parameters.AddRange(aspParams)

                    'Make the data adapter
                    Using daGoodsReceivedDetails As New SqlDataAdapter(cmdGoodsReceivedDetails)

                        'Make the data set
                        dsGoodsReceivedDetails = New clsDsGoodsReceivedDetails

                        'Fill the data set
                        daGoodsReceivedDetails.Fill(dsGoodsReceivedDetails, "GoodsReceivedDetails")

                    End Using
                End Using
                conGoodsReceivedDetails.Close()
            End Using


        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsReceivedDetails.GetDataSet: Error retrieving data from table ""GoodsReceivedDetails"": " & ex.Message, ex)
        End Try

        'Return the data set
        Return dsGoodsReceivedDetails

    End Function


    'Wildcard version
    Friend Overloads Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDsGoodsReceivedDetails
        ' Same filter as GetDataSetLike, followed by the raw strOrderBy sort.
        Dim dsGoodsReceivedDetails As clsDsGoodsReceivedDetails

        Try


            'Requires: Import System.Data.SqlClient
            'Requires: Import System.Collections.Generic

            'Declare data access object required for storing data
            Dim lstWhere As List(Of String) = New List(Of String)
            Dim strSQL As String
            Dim spParam As SqlParameter

            'Store the SQL statement to gather the data
            strSQL = "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], [fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], [fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] FROM [GoodsReceivedDetails]"

            'Check if the parameter array was supplied
            For Each spParam In aspParams
                'Check if the parameter array is MISSING any values
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                'Check if this is a string parameter that requries wildcard
                If TypeOf (spParam.Value) Is String Then
                    'Add the parameter equality to the WHERE clause criteria
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    'Add the parameter equality to the WHERE clause criteria
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next

            'Check if the parameter array WAS supplied
            If lstWhere.Count > 0 Then
                'Add the WHERE clause on to the SQL
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Make the control to database connection, NOTE: table object
            Using conGoodsReceivedDetails As New SqlConnection(Connection.PcsConnectionString)
                conGoodsReceivedDetails.Open()

                'Make the data adapater to gather data and perhaps to update table.
                Using cmdGoodsReceivedDetails As New SqlCommand(strSQL, conGoodsReceivedDetails)
                    cmdGoodsReceivedDetails.CommandTimeout = 30

                    cmdGoodsReceivedDetails.Parameters.AddRange(aspParams)

                    'Make the data adapter
                    Using daGoodsReceivedDetails As New SqlDataAdapter(cmdGoodsReceivedDetails)

                        'Make the data set
                        dsGoodsReceivedDetails = New clsDsGoodsReceivedDetails

                        'Fill the data set
                        daGoodsReceivedDetails.Fill(dsGoodsReceivedDetails, "GoodsReceivedDetails")

                    End Using
                End Using
                conGoodsReceivedDetails.Close()
            End Using


        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsReceivedDetails.GetDataSet: Error retrieving data from table ""GoodsReceivedDetails"": " & ex.Message, ex)
        End Try

        'Return the data set
        Return dsGoodsReceivedDetails

    End Function

#Region "Select First Record only"

    ''' <summary>
    ''' Fills every row matching both keys into the data set's GoodsReceivedDetails table, since no
    ''' TOP clause limits the count. A pair with no match gives an empty table, not Nothing.
    ''' </summary>
    Friend Overloads Shared Function GetDataSet(ByVal lngfldGoodsReceivedID As Long, _
                                ByVal strfldProductCode As String) As clsDsGoodsReceivedDetails
        Dim dsGoodsReceivedDetails As clsDsGoodsReceivedDetails

        Try

            'Store the SQL statement to gather the data
            Dim strSQL As String = "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], [fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], [fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] FROM [GoodsReceivedDetails] WHERE [fldGoodsReceivedID] = @fldGoodsReceivedID AND [fldProductCode] = @fldProductCode"


            'Make the control to database connection, NOTE: table object
            Using conGoodsReceivedDetails As New SqlConnection(Connection.PcsConnectionString)
                conGoodsReceivedDetails.Open()

                'Make the data adapater to gather data and perhaps to update table.
                Using cmdGoodsReceivedDetails As New SqlCommand(strSQL, conGoodsReceivedDetails)
                    cmdGoodsReceivedDetails.CommandTimeout = 30

                    cmdGoodsReceivedDetails.Parameters.AddWithValue("@fldGoodsReceivedID", lngfldGoodsReceivedID)
                    cmdGoodsReceivedDetails.Parameters.AddWithValue("@fldProductCode", strfldProductCode)

                    'Make the data adapter
                    Using daGoodsReceivedDetails As New SqlDataAdapter(cmdGoodsReceivedDetails)

                        'Make the data set
                        dsGoodsReceivedDetails = New clsDsGoodsReceivedDetails

                        'Fill the data set
                        daGoodsReceivedDetails.Fill(dsGoodsReceivedDetails, "GoodsReceivedDetails")

                    End Using
                End Using
                conGoodsReceivedDetails.Close()
            End Using


        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsReceivedDetails.GetDataSet: Error retrieving data from table ""GoodsReceivedDetails"": " & ex.Message, ex)
        End Try

        'Return the data set
        Return dsGoodsReceivedDetails

    End Function


    ''' <summary>
    ''' Same as the two-key GetDataSet, sorted by the raw strOrderBy text.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                                ByVal lngfldGoodsReceivedID As Long, _
                                                ByVal strfldProductCode As String) As clsDsGoodsReceivedDetails
        Dim dsGoodsReceivedDetails As clsDsGoodsReceivedDetails

        Try

            'Store the SQL statement to gather the data
            Dim strSQL As String = "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], [fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], [fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] FROM [GoodsReceivedDetails] WHERE [fldGoodsReceivedID] = @fldGoodsReceivedID AND [fldProductCode] = @fldProductCode ORDER BY " & OrderByTerm(strOrderBy)


            'Make the control to database connection, NOTE: table object
            Using conGoodsReceivedDetails As New SqlConnection(Connection.PcsConnectionString)
                conGoodsReceivedDetails.Open()

                'Make the data adapater to gather data and perhaps to update table.
                Using cmdGoodsReceivedDetails As New SqlCommand(strSQL, conGoodsReceivedDetails)
                    cmdGoodsReceivedDetails.CommandTimeout = 30

                    cmdGoodsReceivedDetails.Parameters.AddWithValue("@fldGoodsReceivedID", lngfldGoodsReceivedID)
                    cmdGoodsReceivedDetails.Parameters.AddWithValue("@fldProductCode", strfldProductCode)

                    'Make the data adapter
                    Using daGoodsReceivedDetails As New SqlDataAdapter(cmdGoodsReceivedDetails)

                        'Make the data set
                        dsGoodsReceivedDetails = New clsDsGoodsReceivedDetails

                        'Fill the data set
                        daGoodsReceivedDetails.Fill(dsGoodsReceivedDetails, "GoodsReceivedDetails")

                    End Using
                End Using
                conGoodsReceivedDetails.Close()
            End Using


        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsReceivedDetails.GetDataSet: Error retrieving data from table ""GoodsReceivedDetails"": " & ex.Message, ex)
        End Try

        'Return the data set
        Return dsGoodsReceivedDetails

    End Function

    ''' <summary>
    ''' Same query as the two-key GetDataSet. Only the method name in its error message differs.
    ''' </summary>
    Friend Overloads Shared Function GetRecord(ByVal lngfldGoodsReceivedID As Long, _
                                ByVal strfldProductCode As String) As clsDsGoodsReceivedDetails
        Dim dsGoodsReceivedDetails As clsDsGoodsReceivedDetails

        Try

            'Store the SQL statement to gather the data
            Dim strSQL As String = "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], [fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], [fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] FROM [GoodsReceivedDetails] WHERE [fldGoodsReceivedID] = @fldGoodsReceivedID AND [fldProductCode] = @fldProductCode"


            'Make the control to database connection, NOTE: table object
            Using conGoodsReceivedDetails As New SqlConnection(Connection.PcsConnectionString)
                conGoodsReceivedDetails.Open()

                'Make the data adapater to gather data and perhaps to update table.
                Using cmdGoodsReceivedDetails As New SqlCommand(strSQL, conGoodsReceivedDetails)
                    cmdGoodsReceivedDetails.CommandTimeout = 30

                    cmdGoodsReceivedDetails.Parameters.AddWithValue("@fldGoodsReceivedID", lngfldGoodsReceivedID)
                    cmdGoodsReceivedDetails.Parameters.AddWithValue("@fldProductCode", strfldProductCode)

                    'Make the data adapter
                    Using daGoodsReceivedDetails As New SqlDataAdapter(cmdGoodsReceivedDetails)

                        'Make the data set
                        dsGoodsReceivedDetails = New clsDsGoodsReceivedDetails

                        'Fill the data set
                        daGoodsReceivedDetails.Fill(dsGoodsReceivedDetails, "GoodsReceivedDetails")

                    End Using
                End Using
                conGoodsReceivedDetails.Close()
            End Using


        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsReceivedDetails.GetRecord: Error retrieving data from table ""GoodsReceivedDetails"": " & ex.Message, ex)
        End Try

        'Return the data set
        Return dsGoodsReceivedDetails

    End Function

    ''' <summary>
    ''' Same equality filter as the GetDataSet that takes parameters. With no parameters it returns
    ''' the whole table.
    ''' </summary>
    Friend Overloads Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsGoodsReceivedDetails
        Dim dsGoodsReceivedDetails As clsDsGoodsReceivedDetails

        Try


            'Requires: Import System.Data.SqlClient
            'Requires: Import System.Collections.Generic

            'Declare data access object required for storing data
            Dim lstWhere As List(Of String) = New List(Of String)
            Dim strSQL As String
            Dim spParam As SqlParameter

            'Store the SQL statement to gather the data
            strSQL = "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], [fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], [fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] FROM [GoodsReceivedDetails]"

            'Check if the parameter array was supplied
            For Each spParam In aspParams
                'Check if the parameter array is MISSING any values
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                'Add the parameter equality to the WHERE clause criteria
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
            Next

            'Check if the parameter array WAS supplied
            If lstWhere.Count > 0 Then
                'Add the WHERE clause on to the SQL
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If


            'Make the control to database connection, NOTE: table object
            Using conGoodsReceivedDetails As New SqlConnection(Connection.PcsConnectionString)
                conGoodsReceivedDetails.Open()

                'Make the data adapater to gather data and perhaps to update table.
                Using cmdGoodsReceivedDetails As New SqlCommand(strSQL, conGoodsReceivedDetails)
                    cmdGoodsReceivedDetails.CommandTimeout = 30

                    cmdGoodsReceivedDetails.Parameters.AddRange(aspParams)

                    'Make the data adapter
                    Using daGoodsReceivedDetails As New SqlDataAdapter(cmdGoodsReceivedDetails)

                        'Make the data set
                        dsGoodsReceivedDetails = New clsDsGoodsReceivedDetails

                        'Fill the data set
                        daGoodsReceivedDetails.Fill(dsGoodsReceivedDetails, "GoodsReceivedDetails")

                    End Using
                End Using
                conGoodsReceivedDetails.Close()
            End Using


        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsReceivedDetails.GetRecord: Error retrieving data from table ""GoodsReceivedDetails"": " & ex.Message, ex)
        End Try

        'Return the data set
        Return dsGoodsReceivedDetails

    End Function

    'Wildcard version
    Friend Overloads Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsGoodsReceivedDetails
        ' Same filter as GetDataSetLike: strings use LIKE and must carry their own wildcards, and
        ' other values use =.
        Dim dsGoodsReceivedDetails As clsDsGoodsReceivedDetails

        Try


            'Requires: Import System.Data.SqlClient
            'Requires: Import System.Collections.Generic

            'Declare data access object required for storing data
            Dim lstWhere As List(Of String) = New List(Of String)
            Dim strSQL As String
            Dim spParam As SqlParameter

            'Store the SQL statement to gather the data
            strSQL = "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], [fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], [fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] FROM [GoodsReceivedDetails]"

            'Check if the parameter array was supplied
            For Each spParam In aspParams
                'Check if the parameter array is MISSING any values
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                'Check if this is a string parameter that requries wildcard
                If TypeOf (spParam.Value) Is String Then
                    'Add the parameter equality to the WHERE clause criteria
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    'Add the parameter equality to the WHERE clause criteria
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next

            'Check if the parameter array WAS supplied
            If lstWhere.Count > 0 Then
                'Add the WHERE clause on to the SQL
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If


            'Make the control to database connection, NOTE: table object
            Using conGoodsReceivedDetails As New SqlConnection(Connection.PcsConnectionString)
                conGoodsReceivedDetails.Open()

                'Make the data adapater to gather data and perhaps to update table.
                Using cmdGoodsReceivedDetails As New SqlCommand(strSQL, conGoodsReceivedDetails)
                    cmdGoodsReceivedDetails.CommandTimeout = 30

                    cmdGoodsReceivedDetails.Parameters.AddRange(aspParams)

                    'Make the data adapter
                    Using daGoodsReceivedDetails As New SqlDataAdapter(cmdGoodsReceivedDetails)

                        'Make the data set
                        dsGoodsReceivedDetails = New clsDsGoodsReceivedDetails

                        'Fill the data set
                        daGoodsReceivedDetails.Fill(dsGoodsReceivedDetails, "GoodsReceivedDetails")

                    End Using
                End Using
                conGoodsReceivedDetails.Close()
            End Using


        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsReceivedDetails.GetRecord: Error retrieving data from table ""GoodsReceivedDetails"": " & ex.Message, ex)
        End Try

        'Return the data set
        Return dsGoodsReceivedDetails

    End Function
#End Region

    ''' <summary>
    ''' Reads the first row of the whole table over the caller's connection. The query has no ORDER
    ''' BY, so which row comes first is not fixed. Returns Nothing when the table is empty.
    ''' </summary>
    Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDbGoodsReceivedDetails.clsDrGoodsReceivedDetails
        Dim drGoodsReceivedDetails As clsDbGoodsReceivedDetails.clsDrGoodsReceivedDetails = Nothing

        Try

            'Store the SQL statement to gather the data
            Dim strSQL As String = "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], [fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], [fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] FROM [GoodsReceivedDetails]"


            'Make the data adapater to gather data and perhaps to update table.
            Using cmdGoodsReceivedDetails As New SqlCommand(strSQL, scConnection)
                ' Nothing opens the connection here. Fill opens a closed connection and closes it
                ' again afterwards, and it leaves an open one open, so the caller keeps ownership
                ' of it.
                cmdGoodsReceivedDetails.CommandTimeout = 30

                'Make the data adapter
                Using daGoodsReceivedDetails As New SqlDataAdapter(cmdGoodsReceivedDetails)
                    'Make the data table
                    Using dtGoodsReceivedDetails As New clsDbGoodsReceivedDetails.clsDtGoodsReceivedDetails

                        'Fill the data table
                        daGoodsReceivedDetails.Fill(dtGoodsReceivedDetails)


                        ' Checked so an empty table gives Nothing rather than an index error.
                        If dtGoodsReceivedDetails.Rows.Count > 0 Then
                            'Retrieve the row of data from the table
                            drGoodsReceivedDetails = CType(dtGoodsReceivedDetails.Rows(0), clsDbGoodsReceivedDetails.clsDrGoodsReceivedDetails)
                        End If

                    End Using
                End Using
            End Using


        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsReceivedDetails.GetDataRow: Error retrieving data from table ""GoodsReceivedDetails"": " & ex.Message, ex)
        End Try

        'Return the data row
        Return drGoodsReceivedDetails

    End Function

#End Region

End Class
