Option Explicit On
Option Strict On
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbSalesPayments

#Region "Methods"

    ''' <summary>
    ''' Returns data from table "SalesPayments", sorted by user supplied column or columns, optionally LIKE criteria
    ''' </summary>
    ''' <param name="strOrderBy">A string consisting of a column name, or list of column names, 
    ''' specifying one or more columns by which the result set is sorted.</param>
    ''' <param name="scConnection">The SqlConnection object through which to retrieve 
    ''' records.</param>
    ''' <param name="aspParams">An array of zero or more SqlParameter objects used to 
    ''' constrain the retrieved rows.</param>
    ''' <returns>A clsDtSalesPayments object containing the retrieved data rows.</returns>
    ''' <remarks> In T-Sql a LIKE operator can be ued in a WHERE clause.</remarks>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String,
 ByVal scConnection As SqlConnection,
 ByVal ParamArray aspParams() As SqlParameter) As clsDtSalesPayments
        ' This builds a filter from the parameter names, uses LIKE for string values and = for
        ' everything else, then sorts by strOrderBy.
        Try
            Dim strSQL As String
            Dim aryWhere As New List(Of String)
            strSQL = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments]"
            For Each spParam As SqlParameter In aspParams
                ' The parameter name without "@" is also used as the column name, so "@fldSaleID"
                ' becomes "[fldSaleID] ... @fldSaleID". A name that is not a column of
                ' SalesPayments fails on the server.
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' LIKE or = is chosen from the runtime type of Value, not from SqlDbType. Only a
                ' String value gets LIKE, so DBNull, Nothing, numbers and dates all get =, and a
                ' string without wildcards must match the whole column value.
                If TypeOf spParam.Value Is String Then
                    'a string 
                    aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    'a numeric type
                    aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' With no parameters the WHERE clause is left out and every row of the table is
            ' returned.
            If aryWhere.Count > 0 Then
                ' Joining with " AND " requires every condition to hold. For example, @fldSaleID =
                ' 7 and @fldPaymentID = 2 give "WHERE [fldSaleID] = @fldSaleID AND [fldPaymentID]
                ' = @fldPaymentID".
                strSQL &= " WHERE " & Join(aryWhere.ToArray, " AND ")
            End If
            ' strOrderBy goes in as written, after the WHERE clause, because T-SQL needs ORDER BY
            ' last. It must be a column list such as "[fldSaleID], [fldPaymentID] DESC".
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                ' Thirty seconds is the SqlCommand default; every command here sets it explicitly.
                cmdSelect.CommandTimeout = 30
                ' The caller's SqlParameter objects are attached to this command as they are. A
                ' SqlParameter already held by another command's collection is rejected with
                ' ArgumentException, so each call needs parameters not attached elsewhere. Two
                ' parameters with the same name also fail on the server.
                cmdSelect.Parameters.AddRange(aspParams)
                Using daTable As New SqlDataAdapter(cmdSelect)
                    Dim dt As New clsDtSalesPayments
                    ' Fill opens the connection if it is closed and closes it again afterwards. A
                    ' connection that is already open is left open.
                    daTable.Fill(dt)
                    Return dt
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The missing "@" check throws inside this Try, so that error is caught here too and
            ' arrives as the inner exception of this ApplicationException.
            Throw New ApplicationException("clsDbSalesPayments.GetDataTable: Error retrieving data from table ""SalesPayments"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a strongly-typed table containing the specified data rows from table "SalesPayments"
    ''' </summary>
    ''' <param name="scConnection">The SqlConneciton object through which to retrieve 
    ''' records.</param>
    ''' <param name="lngfldSaleID">Value for column fldSaleID.</param>
    ''' <param name="lngfldPaymentID">Value for column fldPaymentID.</param>
    ''' <returns>A clsDtSalesPayments object containing the retrieved data rows.</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal lngfldSaleID As Long, ByVal lngfldPaymentID As Long) As clsDtSalesPayments
        ' Both key columns must match. No match gives an empty table, not an error.
        Try
            Dim strSQL As String
            strSQL = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments] WHERE [fldSaleID] = @fldSaleID AND [fldPaymentID] = @fldPaymentID"
            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30
                ' Long values make these parameters BigInt, compared against the key columns.
                cmdSelect.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)
                cmdSelect.Parameters.AddWithValue("@fldPaymentID", lngfldPaymentID)
                Using daTable As New SqlDataAdapter(cmdSelect)
                    Dim dt As New clsDtSalesPayments
                    daTable.Fill(dt)
                    Return dt
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesPayments.GetDataTable: Error retrieving data from table ""SalesPayments"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns data from table "SalesPayments", sorted by user supplied column or columns
    ''' </summary>
    ''' <param name="strOrderBy">A string consisting of a column name, or list of column names, 
    ''' specifying one or more columns by which the result set is sorted.</param>
    ''' <param name="scConnection">The SqlConnection object through which to retrieve 
    ''' records.</param>
    ''' <param name="lngfldSaleID">Value for column fldSaleID.</param>
    ''' <param name="lngfldPaymentID">Value for column fldPaymentID.</param>
    ''' <returns>A clsDtSalesPayments object containing the retrieved data rows.</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngfldSaleID As Long, ByVal lngfldPaymentID As Long) As clsDtSalesPayments
        ' This has the same key filter as GetDataTable, with the sort appended after the WHERE
        ' clause.
        Try
            Dim strSQL As String
            strSQL = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments] WHERE [fldSaleID] = @fldSaleID AND [fldPaymentID] = @fldPaymentID ORDER BY " & OrderByTerm(strOrderBy)
            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)
                cmdSelect.Parameters.AddWithValue("@fldPaymentID", lngfldPaymentID)
                Using daTable As New SqlDataAdapter(cmdSelect)
                    Dim dt As New clsDtSalesPayments
                    daTable.Fill(dt)
                    Return dt
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesPayments.GetDataTable: Error retrieving data from table ""SalesPayments"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns data from table "SalesPayments" in a strongly-typed clsDsSalesPayments
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection object through which to retrieve 
    ''' records.</param>
    ''' <returns>A clsDsSalesPayments containing the retrieved data rows.</returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsSalesPayments
        ' There is no filter, so the whole table is loaded into memory.
        Try
            Dim strSQL As String
            strSQL = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments]"
            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30
                Using daTable As New SqlDataAdapter(cmdSelect)
                    Dim ds As New clsDsSalesPayments
                    ' The source table name "SalesPayments" must match the typed data set's table
                    ' so the rows land there. Fill adds a separate table for a name it does not
                    ' find.
                    daTable.Fill(ds, "SalesPayments")
                    Return ds
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesPayments.GetDataSet: Error retrieving data from table ""SalesPayments"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns data from table "SalesPayments", sorted by user supplied column or columns, in a strongly-typed clsDsSalesPayments
    ''' </summary>
    ''' <param name="strOrderBy">A string consisting of a column name, or list of column names, 
    ''' specifying one or more columns by which the result set is sorted.</param>
    ''' <param name="scConnection">The SqlConnection object through which to retrieve 
    ''' records.</param>
    ''' <returns>A clsDsSalesPayments containing the retrieved data rows.</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDsSalesPayments
        ' This loads the whole table, sorted by strOrderBy.
        Try
            Dim strSQL As String
            strSQL = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments] ORDER BY " & OrderByTerm(strOrderBy)
            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30
                Using daTable As New SqlDataAdapter(cmdSelect)
                    Dim ds As New clsDsSalesPayments
                    daTable.Fill(ds, "SalesPayments")
                    Return ds
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesPayments.GetDataSet: Error retrieving data from table ""SalesPayments"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns data from table "SalesPayments" in a strongly-typed clsDsSalesPayments
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection object through which to retrieve 
    ''' records.</param>
    ''' <param name="aspParams">An array of zero or more SqlParameter objects used to 
    ''' constrain the retrieved rows.</param>
    ''' <returns>A clsDsSalesPayments containing the retrieved data rows.</returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsSalesPayments
        ' Every parameter is compared with =, whatever the type of its value; string values are
        ' not treated as LIKE patterns here.
        Try
            Dim strSQL As String
            Dim aryWhere As New List(Of String)
            strSQL = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
            Next
            If aryWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(aryWhere.ToArray, " AND ")
            End If
            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using daTable As New SqlDataAdapter(cmdSelect)
                    Dim ds As New clsDsSalesPayments
                    daTable.Fill(ds, "SalesPayments")
                    Return ds
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesPayments.GetDataSet: Error retrieving data from table ""SalesPayments"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns data from table "SalesPayments", sorted by user supplied column or columns, in a strongly-typed clsDsSalesPayments
    ''' </summary>
    ''' <param name="strOrderBy">A string consisting of a column name, or list of column names, 
    ''' specifying one or more columns by which the result set is sorted.</param>
    ''' <param name="scConnection">The SqlConnection object through which to retrieve 
    ''' records.</param>
    ''' <param name="aspParams">An array of zero or more SqlParameter objects used to 
    ''' constrain the retrieved rows.</param>
    ''' <returns>A clsDsSalesPayments containing the retrieved data rows.</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String,
 ByVal scConnection As SqlConnection,
 ByVal ParamArray aspParams() As SqlParameter) As clsDsSalesPayments
        ' This has the same exact-match filter as the parameter overload of GetDataSet, followed
        ' by the sort.
        Try
            Dim strSQL As String
            Dim aryWhere As New List(Of String)
            strSQL = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
            Next
            If aryWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(aryWhere.ToArray, " AND ")
            End If
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using daTable As New SqlDataAdapter(cmdSelect)
                    Dim ds As New clsDsSalesPayments
                    daTable.Fill(ds, "SalesPayments")
                    Return ds
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesPayments.GetDataSet: Error retrieving data from table ""SalesPayments"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns data from table "SalesPayments" in a strongly-typed clsDsSalesPayments with LIKE criteria
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection object through which to retrieve 
    ''' records.</param>
    ''' <param name="aspParams">An array of zero or more SqlParameter objects used to 
    ''' constrain the retrieved rows.</param>
    ''' <returns>A clsDsSalesPayments containing the retrieved data rows.</returns>
    ''' <remarks> In T-Sql a LIKE operator can be ued in a WHERE clause.</remarks>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection,
 ByVal ParamArray aspParams() As SqlParameter) As clsDsSalesPayments
        ' This follows the same LIKE/= rules as GetDataTableLikeSort but returns a data set and
        ' applies no sort.
        Try
            Dim strSQL As String
            Dim aryWhere As New List(Of String)
            strSQL = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    'a string 
                    aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    'a numeric type
                    aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next
            If aryWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(aryWhere.ToArray, " AND ")
            End If
            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using daTable As New SqlDataAdapter(cmdSelect)
                    Dim ds As New clsDsSalesPayments
                    daTable.Fill(ds, "SalesPayments")
                    Return ds
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesPayments.GetDataSet: Error retrieving data from table ""SalesPayments"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns data from table "SalesPayments" in a strongly-typed clsDsSalesPayments with LIKE criteria
    ''' </summary>
    ''' <param name="strOrderBy">A string consisting of a column name, or list of column names, 
    ''' specifying one or more columns by which the result set is sorted.</param>
    ''' <param name="scConnection">The SqlConnection object through which to retrieve 
    ''' records.</param>
    ''' <param name="aspParams">An array of zero or more SqlParameter objects used to 
    ''' constrain the retrieved rows.</param>
    ''' <returns>A clsDsSalesPayments containing the retrieved data rows.</returns>
    ''' <remarks> In T-Sql a LIKE operator can be ued in a WHERE clause.</remarks>
    Friend Shared Overloads Function GetDataSetLikeSort(ByVal strOrderBy As String,
 ByVal scConnection As SqlConnection,
 ByVal ParamArray aspParams() As SqlParameter) As clsDsSalesPayments
        ' This follows the same LIKE/= rules as GetDataSetLike, followed by the sort.
        Try
            Dim strSQL As String
            Dim aryWhere As New List(Of String)
            strSQL = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    'a string 
                    aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    'a numeric type
                    aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next
            If aryWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(aryWhere.ToArray, " AND ")
            End If
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using daTable As New SqlDataAdapter(cmdSelect)
                    Dim ds As New clsDsSalesPayments
                    daTable.Fill(ds, "SalesPayments")
                    Return ds
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesPayments.GetDataSet: Error retrieving data from table ""SalesPayments"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a strongly-typed data set containing the specified data rows from table "SalesPayments"
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection object through which to retrieve 
    ''' records.</param>
    ''' <param name="lngfldSaleID">Value for column fldSaleID.</param>
    ''' <param name="lngfldPaymentID">Value for column fldPaymentID.</param>
    ''' <returns>A clsDsSalesPayments object containing the retrieved data rows.</returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal lngfldSaleID As Long, ByVal lngfldPaymentID As Long) As clsDsSalesPayments
        ' This runs the key lookup into a data set. No match leaves the SalesPayments table empty.
        Try
            Dim strSQL As String
            strSQL = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments] WHERE [fldSaleID] = @fldSaleID AND [fldPaymentID] = @fldPaymentID"
            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)
                cmdSelect.Parameters.AddWithValue("@fldPaymentID", lngfldPaymentID)
                Using daTable As New SqlDataAdapter(cmdSelect)
                    Dim ds As New clsDsSalesPayments
                    daTable.Fill(ds, "SalesPayments")
                    Return ds
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesPayments.GetDataSet: Error retrieving data from table ""SalesPayments"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a strongly-typed data set containing the specified data rows from table "SalesPayments"
    ''' </summary>
    ''' <param name="strOrderBy">A string consisting of a column name, or list of column names, 
    ''' specifying one or more columns by which the result set is sorted.</param>
    ''' <param name="scConnection">The SqlConnection object through which to retrieve 
    ''' records.</param>
    ''' <param name="lngfldSaleID">Value for column fldSaleID.</param>
    ''' <param name="lngfldPaymentID">Value for column fldPaymentID.</param>
    ''' <returns>A clsDsSalesPayments object containing the retrieved data rows.</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngfldSaleID As Long, ByVal lngfldPaymentID As Long) As clsDsSalesPayments
        ' This runs the key lookup with a sort appended after the WHERE clause.
        Try
            Dim strSQL As String
            strSQL = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments] WHERE [fldSaleID] = @fldSaleID AND [fldPaymentID] = @fldPaymentID ORDER BY " & OrderByTerm(strOrderBy)
            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)
                cmdSelect.Parameters.AddWithValue("@fldPaymentID", lngfldPaymentID)
                Using daTable As New SqlDataAdapter(cmdSelect)
                    Dim ds As New clsDsSalesPayments
                    daTable.Fill(ds, "SalesPayments")
                    Return ds
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesPayments.GetDataSet: Error retrieving data from table ""SalesPayments"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns data from table "SalesPayments" using specific key values
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection object through which to retrieve 
    ''' records.</param>
    ''' <param name="lngfldSaleID">Value for column fldSaleID.</param>
    ''' <param name="lngfldPaymentID">Value for column fldPaymentID.</param>
    ''' <returns>A clsDsSalesPayments object containing the retrieved data rows.</returns>
    Friend Shared Overloads Function GetRecord(ByVal scConnection As SqlConnection, ByVal lngfldSaleID As Long, ByVal lngfldPaymentID As Long) As clsDsSalesPayments
        ' This uses the same query and result type as the key overload of GetDataSet; only the
        ' error text differs.
        Try
            Dim strSQL As String
            strSQL = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments] WHERE [fldSaleID] = @fldSaleID AND [fldPaymentID] = @fldPaymentID"
            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)
                cmdSelect.Parameters.AddWithValue("@fldPaymentID", lngfldPaymentID)
                Using daTable As New SqlDataAdapter(cmdSelect)
                    Dim ds As New clsDsSalesPayments
                    daTable.Fill(ds, "SalesPayments")
                    Return ds
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesPayments.GetRecord: Error retrieving data from table ""SalesPayments"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns data from table "SalesPayments"
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection object through which to retrieve 
    ''' records.</param>
    ''' <param name="aspParams">An array of zero or more SqlParameter objects used to 
    ''' constrain the retrieved rows.</param>
    ''' <returns>A clsDsSalesPayments object containing the retrieved data rows.</returns>
    Friend Shared Overloads Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsSalesPayments
        ' Every parameter is compared with =. With no parameters the whole table is returned, not
        ' a single record.
        Try
            Dim strSQL As String
            Dim aryWhere As New List(Of String)
            strSQL = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
            Next
            If aryWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(aryWhere.ToArray, " AND ")
            End If
            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using daTable As New SqlDataAdapter(cmdSelect)
                    Dim ds As New clsDsSalesPayments
                    daTable.Fill(ds, "SalesPayments")
                    Return ds
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesPayments.GetRecord: Error retrieving data from table ""SalesPayments"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns data from table "SalesPayments" with LIKE criteria
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection object through which to retrieve 
    ''' records.</param>
    ''' <param name="aspParams">An array of zero or more SqlParameter objects used to 
    ''' constrain the retrieved rows.</param>
    ''' <returns>A clsDsSalesPayments object containing the retrieved data rows.</returns>
    ''' <remarks> In T-Sql a LIKE operator can be ued in a WHERE clause.</remarks>
    Friend Shared Overloads Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsSalesPayments
        ' String values become LIKE patterns and other values use =. The result can hold any
        ' number of rows.
        Try
            Dim strSQL As String
            Dim aryWhere As New List(Of String)
            strSQL = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    'a string 
                    aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    'a numeric type
                    aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next
            If aryWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(aryWhere.ToArray, " AND ")
            End If
            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using daTable As New SqlDataAdapter(cmdSelect)
                    Dim ds As New clsDsSalesPayments
                    daTable.Fill(ds, "SalesPayments")
                    Return ds
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesPayments.GetRecord: Error retrieving data from table ""SalesPayments"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns the first DataRow of table "SalesPayments" using a supplied SqlTransaction object
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection object through which to retrieve 
    ''' records.</param>
    ''' <param name="stTransaction">The SqlTransaction object under which to retrieve 
    ''' records.</param>
    ''' <returns>the first DataRow of table "SalesPayments", or Nothing if no rows are found.</returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection,
 ByVal stTransaction As SqlTransaction) As clsDrSalesPayments
        ' This sets the result for the path where no row is found, because the function then ends
        ' without reaching a Return.
        GetDataRow = Nothing
        Try
            Dim strSQL As String
            strSQL = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments]"
            ' The transaction is passed to the command because SqlClient refuses to run a command
            ' on a connection with a pending local transaction unless that transaction is set on
            ' the command.
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                Using daTable As New SqlDataAdapter(cmdSelect)
                    Using dt As New clsDtSalesPayments
                        daTable.Fill(dt)
                        ' There is no ORDER BY here, so "first" is whichever row the server sends
                        ' first, and that order is not fixed. Callers who need a particular row
                        ' must narrow the query with parameters.
                        If dt.Rows.Count > 0 Then
                            ' The cast holds only when clsDtSalesPayments creates its rows as
                            ' clsDrSalesPayments. Any other row type raises InvalidCastException,
                            ' which is wrapped below.
                            Return CType(dt.Rows(0), clsDrSalesPayments)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesPayments.GetDataRow: Error retrieving data from table ""SalesPayments"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns the first DataRow of table "SalesPayments" using a supplied SqlTransaction object
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection object through which to retrieve 
    ''' records.</param>
    ''' <param name="stTransaction">The SqlTransaction object under which to retrieve 
    ''' records.</param>
    ''' <param name="aspParams">An array of zero or more SqlParameter objects used to 
    ''' constrain the retrieved rows.</param>
    ''' <returns>the first DataRow of table "SalesPayments", or Nothing if no rows are found.</returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection,
 ByVal stTransaction As SqlTransaction,
 ByVal ParamArray aspParams() As SqlParameter) As clsDrSalesPayments
        ' This sets the result for the path where no row matches the parameters.
        GetDataRow = Nothing
        Try
            Dim strSQL As String
            Dim aryWhere As New List(Of String)
            strSQL = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments]"
            ' This has the same name rules as the other parameter overloads; every condition uses
            ' =, even for string values.
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
            Next
            If aryWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(aryWhere.ToArray, " AND ")
            End If
            ' The command runs under stTransaction, so it sees that transaction's uncommitted
            ' changes.
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using daTable As New SqlDataAdapter(cmdSelect)
                    Using dt As New clsDtSalesPayments
                        daTable.Fill(dt)
                        ' Without ORDER BY, the row returned when several match is whichever the
                        ' server sends first.
                        If dt.Rows.Count > 0 Then
                            Return CType(dt.Rows(0), clsDrSalesPayments)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesPayments.GetDataRow: Error retrieving data from table ""SalesPayments"": " & ex.Message, ex)
        End Try
    End Function

#End Region

End Class
