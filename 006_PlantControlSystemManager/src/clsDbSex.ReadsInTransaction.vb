Option Strict On
Option Explicit On

Imports System.Data
Imports System.Data.SqlClient
Imports System.Collections.Generic

Partial Friend NotInheritable Class clsDbSex

#Region "Dataset Get"

    ''' <summary>Get all records in the Sex table and return the data as a DataTable.</summary>
    ''' <param name="scConnection">SQL connection object.</param>
    ''' <param name="stTransaction">SQL Transaction object.</param>
    ''' <returns><b>clsDtSex</b> object containing all records.</returns>
    ''' <remarks>The <b>stTransaction</b> parameter may be null.
    ''' It user should not call <b>Fill</b> or <b>Update</b> on this object.
    ''' This is all handled in the TDS-generated class.</remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction _
            , ByVal ParamArray aspParams() As SqlParameter) As clsDtSex
        Dim dtResults As clsDtSex

        Try
            Dim strSql As String
            Dim lstQuery As New List(Of String)
            strSql = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] FROM [Sex]"

            ' Each parameter is both a value and a filter. Its name with the '@' trimmed becomes
            ' the column, so "@fldSexCode" filters [fldSexCode]. The name must be a column of Sex,
            ' or SQL Server rejects the query and the error arrives wrapped below.
            For Each spParam As SqlParameter In aspParams
                ' Without the leading '@' the column reference and the variable reference would
                ' not line up, so the name is refused before any SQL is built.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'." _
                            & " Parameter: " & spParam.ParameterName)
                End If

                ' Parameter name should match field name.
                lstQuery.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' Conditions are joined with AND, so a row must match every parameter. With no
            ' parameters there is no WHERE and every row is returned. Example: @fldSexCode and
            ' @fldSexActive give "WHERE [fldSexCode] = @fldSexCode AND [fldSexActive] =
            ' @fldSexActive".
            If lstQuery.Count > 0 Then
                strSql &= " WHERE " & Join(lstQuery.ToArray, " AND ")
            End If


            ' stTransaction may be Nothing. When it is set, it must belong to scConnection, and
            ' SqlClient requires it whenever that connection has a transaction pending.
            Using cmSelect As New SqlCommand(strSql, scConnection, stTransaction)
                ' The limit is 30 seconds. A slower query raises a SqlException, which is wrapped
                ' below.
                cmSelect.CommandTimeout = 30
                ' A SqlParameter can belong to only one SqlParameterCollection, and disposing the
                ' command does not release these objects. Callers must build new SqlParameter
                ' objects for every call, or a second call throws.
                cmSelect.Parameters.AddRange(aspParams)
                ' Fill opens scConnection if it is closed and closes it again afterwards. A
                ' connection that was already open is left open.
                Using daAdapter As New SqlDataAdapter(cmSelect)
                    ' This is the only assignment. Both Catch blocks rethrow, so the Return is
                    ' reached only after a successful Fill and never returns Nothing. No matching
                    ' rows gives an empty table.
                    dtResults = New clsDtSex
                    'Fill the DataTable
                    daAdapter.Fill(dtResults)
                End Using
            End Using


        Catch exc As System.Threading.ThreadAbortException
            ' The abort is rethrown unchanged so the handler below does not turn it into an
            ' ApplicationException.
            Throw
        Catch exc As Exception
            ' Every other failure reaches callers as an ApplicationException with the original as
            ' InnerException. This includes the '@' check above, so that ApplicationException is
            ' wrapped a second time.
            Throw New ApplicationException("clsDbSex.GetDataTable:" _
                    & " Error retrieving data from table ""Sex"": " & exc.Message, exc)
        End Try

        Return dtResults

    End Function


    ''' <summary>Get all records in the Sex table in a particular sort order, 
    ''' and return the data as a DataTable.</summary>
    ''' <param name="strOrderBy">The ORDER BY clause for the SQL Select statement.</param>
    ''' <param name="scConnection">SQL connection object.</param>
    ''' <param name="stTransaction">SQL Transaction object.</param>
    ''' <returns><b>clsDtSex</b> object containing all records.</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String _
                , ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction _
                , ByVal ParamArray aspParams() As SqlParameter) As clsDtSex
        ' Same filter rules as GetDataTable, plus a checked sort list. Parameters must be new
        ' objects for each call.
        Dim dtResults As clsDtSex
        Try
            Dim strSql As String
            Dim lstQuery As New List(Of String)
            strSql = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] FROM [Sex]"

            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'." _
                            & " Parameter: " & spParam.ParameterName)
                End If

                ' Parameter name should match field name.
                lstQuery.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters the WHERE is omitted and the sort applies to the whole table.
            If lstQuery.Count > 0 Then
                strSql &= " WHERE " & Join(lstQuery.ToArray, " AND ")
            End If

            ' ORDER BY has to follow WHERE. The sort text is checked against the column list, and
            ' an invalid term throws before any query runs.
            strSql &= " ORDER BY " & GetOrderByClause(strOrderBy)


            Using cmSelect As New SqlCommand(strSql, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                cmSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmSelect)
                    dtResults = New clsDtSex
                    'Fill the DataTable
                    daAdapter.Fill(dtResults)
                End Using
            End Using

        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            ' Invalid sort terms thrown by GetOrderByClause are wrapped here like database errors.
            Throw New ApplicationException("clsDbSex.GetDataTable:" _
                    & " Error retrieving data from table ""Sex"": " & exc.Message, exc)
        End Try

        Return dtResults

    End Function


    ''' <summary>Get all records in the Sex table using the LIKE comparison, 
    ''' and return the data as a DataTable.</summary>
    ''' <param name="scConnection">SQL connection object.</param>
    ''' <param name="stTransaction">SQL Transaction object.</param>
    ''' <param name="aspParams">Values to compare to.</param>
    ''' <returns><b>clsDtSex</b> object containing all records.</returns>
    ''' <remarks>The <b>stTransaction</b> parameter may be null.
    ''' It user should not call <b>Fill</b> or <b>Update</b> on this object.
    ''' This is all handled in the TDS-generated class.</remarks>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction _
            , ByVal ParamArray aspParams() As SqlParameter) As clsDtSex
        Dim dtResults As clsDtSex

        Try
            Dim strSql As String
            Dim lstQuery As New List(Of String)
            strSql = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] FROM [Sex]"

            ' String values become LIKE patterns, and the caller supplies any wildcards. Value
            ' "M%" gives "[fldSexCode] LIKE @fldSexCode" and matches codes starting with M. A
            ' string without % or _ must match the whole value. Other types, such as the active
            ' flag, keep "=".
            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'." _
                            & " Parameter: " & spParam.ParameterName)
                End If

                ' Parameter name should match field name.
                ' Use LIKE comparison for strings.
                If TypeOf spParam.Value Is String Then
                    lstQuery.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstQuery.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstQuery.Count > 0 Then
                strSql &= " WHERE " & Join(lstQuery.ToArray, " AND ")
            End If


            Using cmSelect As New SqlCommand(strSql, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                cmSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmSelect)
                    dtResults = New clsDtSex
                    'Fill the DataTable
                    daAdapter.Fill(dtResults)
                End Using
            End Using


        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbSex.GetDataTable:" _
                    & " Error retrieving data from table ""Sex"": " & exc.Message, exc)
        End Try

        Return dtResults

    End Function


    ''' <summary>Get all records in the Sex table in a particular sort order using the LIKE comparison, 
    ''' and return the data as a DataTable.</summary>
    ''' <param name="strOrderBy">The ORDER BY clause for the SQL Select statement.</param>
    ''' <param name="scConnection">SQL connection object.</param>
    ''' <param name="stTransaction">SQL Transaction object.</param>
    ''' <param name="aspParams">Values to compare to.</param>
    ''' <returns><b>clsDtSex</b> object containing all records.</returns>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String _
                , ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction _
                , ByVal ParamArray aspParams() As SqlParameter) As clsDtSex
        Dim dtResults As clsDtSex
        ' Pattern filter plus checked sort. Both the '@' check and the sort check throw before the
        ' query runs.
        Try
            Dim strSql As String
            Dim lstQuery As New List(Of String)
            strSql = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] FROM [Sex]"

            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'." _
                            & " Parameter: " & spParam.ParameterName)
                End If

                ' Parameter name should match field name.
                ' Use LIKE comparison for strings.
                If TypeOf spParam.Value Is String Then
                    lstQuery.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstQuery.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' With no parameters only the ORDER BY is added.
            If lstQuery.Count > 0 Then
                strSql &= " WHERE " & Join(lstQuery.ToArray, " AND ")
            End If

            ' Checked sort terms only; raw SQL in strOrderBy is rejected.
            strSql &= " ORDER BY " & GetOrderByClause(strOrderBy)


            Using cmSelect As New SqlCommand(strSql, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                cmSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmSelect)
                    dtResults = New clsDtSex
                    'Fill the DataTable
                    daAdapter.Fill(dtResults)
                End Using
            End Using

        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbSex.GetDataTable:" _
                    & " Error retrieving data from table ""Sex"": " & exc.Message, exc)
        End Try

        Return dtResults

    End Function


    ''' <summary>Get an record from the table based on its primary key and
    ''' return the data as a DataTable.</summary>
    ''' <param name="scConnection">SQL connection object.</param>
    ''' <param name="stTransaction">SQL Transaction object.</param>
    ''' <returns><b>clsDtSex</b> object containing the record.</returns>
    ''' <remarks>The <b>stTransaction</b> parameter may be null.
    ''' It user should not call <b>Fill</b> or <b>Update</b> on this object.
    ''' This is all handled in the TDS-generated class.</remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction _
            , ByVal strfldSexCode As String) As clsDtSex
        Dim dtResults As clsDtSex

        Try
            Dim strSql As String
            strSql = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] FROM [Sex]" _
                    & " WHERE [fldSexCode] = @fldSexCode"


            Using cmSelect As New SqlCommand(strSql, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                ' AddWithValue types the parameter from the String argument.
                cmSelect.Parameters.AddWithValue("@fldSexCode", strfldSexCode)
                Using daAdapter As New SqlDataAdapter(cmSelect)
                    dtResults = New clsDtSex
                    'Fill the DataTable
                    daAdapter.Fill(dtResults)
                End Using
            End Using


        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbSex.GetDataTable:" _
                    & " Error retrieving data from table ""Sex"": " & exc.Message, exc)
        End Try

        Return dtResults

    End Function


    ''' <summary>Get an record from the table based on its primary key
    ''' in a particular sort order, and return the data as a DataTable.</summary>
    ''' <param name="strOrderBy">The ORDER BY clause for the SQL Select statement.</param>
    ''' <param name="scConnection">SQL connection object.</param>
    ''' <param name="stTransaction">SQL Transaction object.</param>
    ''' <returns><b>clsDtSex</b> object containing the record.</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String _
                , ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction _
            , ByVal strfldSexCode As String) As clsDtSex
        Dim dtResults As clsDtSex
        ' The key filter comes first and the checked ORDER BY is appended after it.
        Try
            Dim strSql As String
            strSql = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] FROM [Sex]" _
                    & " WHERE [fldSexCode] = @fldSexCode" _
                    & " ORDER BY " & GetOrderByClause(strOrderBy)


            Using cmSelect As New SqlCommand(strSql, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                ' AddWithValue types the parameter from the String argument.
                cmSelect.Parameters.AddWithValue("@fldSexCode", strfldSexCode)
                Using daAdapter As New SqlDataAdapter(cmSelect)
                    dtResults = New clsDtSex
                    'Fill the DataTable
                    daAdapter.Fill(dtResults)
                End Using
            End Using

        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbSex.GetDataTable:" _
                    & " Error retrieving data from table ""Sex"": " & exc.Message, exc)
        End Try

        Return dtResults

    End Function


    ''' <summary>Get all records in the Sex table and 
    ''' return the contents as a DataSet.</summary>
    ''' <param name="scConnection">SQL connection object.</param>
    ''' <param name="stTransaction">SQL Transaction object.</param>
    ''' <returns><b>clsDsSex</b> object containing the data.</returns>
    ''' <remarks>The <b>stTransaction</b> parameter may be null.</remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection _
                , ByVal stTransaction As SqlTransaction) As clsDsSex
        Dim dsResults As clsDsSex

        Try

            Dim strSql As String
            strSql = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] FROM [Sex]"

            Using cmSelect As New SqlCommand(strSql, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(cmSelect)
                    ' Fill loads rows into the DataSet table named "Sex". If that typed table is
                    ' renamed, Fill adds a new untyped table and the typed one stays empty.
                    dsResults = New clsDsSex
                    'Fill the DataSet
                    daAdapter.Fill(dsResults, "Sex")
                End Using
            End Using

        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbSex.GetDataSet:" _
                    & " Error retrieving data from table ""Sex"": " & exc.Message, exc)
        End Try

        Return dsResults

    End Function


    ''' <summary>Get all records in the Sex table in a particular sort order and
    ''' return the contents as a DataSet.</summary>
    ''' <param name="strOrderBy">The ORDER BY clause for the SQL Select statement.</param>
    ''' <param name="scConnection">SQL connection object.</param>
    ''' <param name="stTransaction">SQL Transaction object.</param>
    ''' <returns><b>clsDsSex</b> object containing the data.</returns>
    ''' <remarks>The <b>stTransaction</b> parameter may be null.</remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String _
                , ByVal scConnection As SqlConnection _
                , ByVal stTransaction As SqlTransaction) As clsDsSex
        Dim dsResults As clsDsSex

        Try
            Dim strSql As String
            strSql = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] FROM [Sex]" _
                         & " ORDER BY " & GetOrderByClause(strOrderBy)

            Using cmSelect As New SqlCommand(strSql, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(cmSelect)
                    dsResults = New clsDsSex
                    'Fill the DataSet
                    daAdapter.Fill(dsResults, "Sex")
                End Using
            End Using

        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbSex.GetDataSet:" _
                    & " Error retrieving data from table ""Sex"": " & exc.Message, exc)
        End Try

        Return dsResults

    End Function


    ''' <summary>Get all records in the Sex table for given parameters and
    ''' return the contents as a DataSet.</summary>
    ''' <param name="scConnection">SQL connection object.</param>
    ''' <param name="stTransaction">SQL Transaction object.</param>
    ''' <returns><b>clsDsSex</b> object containing the data.</returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection _
                , ByVal stTransaction As SqlTransaction _
                , ByVal ParamArray aspParams() As SqlParameter) As clsDsSex
        Dim dsResults As clsDsSex

        Try
            Dim strSql As String
            Dim lstQuery As New List(Of String)
            strSql = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] FROM [Sex]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'." _
                            & " Parameter: " & spParam.ParameterName)
                End If

                ' Parameter name should match field name.
                lstQuery.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If lstQuery.Count > 0 Then
                strSql &= " WHERE " & Join(lstQuery.ToArray, " AND ")
            End If

            Using cmSelect As New SqlCommand(strSql, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                cmSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmSelect)
                    dsResults = New clsDsSex
                    'Fill the DataSet
                    daAdapter.Fill(dsResults, "Sex")
                End Using
            End Using

        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbSex.GetDataSet:" _
                    & " Error retrieving data from table ""Sex"": " & exc.Message, exc)
        End Try

        Return dsResults

    End Function


    ''' <summary>Get all records in the Sex table in a particular sort order
    ''' for given parameters and return the contents as a DataSet.</summary>
    ''' <param name="strOrderBy">The ORDER BY clause for the SQL Select statement.</param>
    ''' <param name="scConnection">SQL connection object.</param>
    ''' <param name="stTransaction">SQL Transaction object.</param>
    ''' <returns><b>clsDsSex</b> object containing the data.</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String _
                , ByVal scConnection As SqlConnection _
                , ByVal stTransaction As SqlTransaction _
                , ByVal ParamArray aspParams() As SqlParameter) As clsDsSex
        Dim dsResults As clsDsSex

        Try
            Dim strSql As String
            Dim lstQuery As New List(Of String)
            strSql = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] FROM [Sex]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'." _
                            & " Parameter: " & spParam.ParameterName)
                End If

                ' Parameter name should match field name.
                lstQuery.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If lstQuery.Count > 0 Then
                strSql &= " WHERE " & Join(lstQuery.ToArray, " AND ")
            End If
            ' GetOrderByClause runs inside this Try, so its errors are wrapped like query errors.
            strSql &= " ORDER BY " & GetOrderByClause(strOrderBy)

            Using cmSelect As New SqlCommand(strSql, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                cmSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmSelect)
                    dsResults = New clsDsSex
                    'Fill the DataSet
                    daAdapter.Fill(dsResults, "Sex")
                End Using
            End Using

        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbSex.GetDataSet:" _
                    & " Error retrieving data from table ""Sex"": " & exc.Message, exc)
        End Try

        Return dsResults

    End Function


    ''' <summary>Get all records in the Sex table 
    ''' for given parameters using the LIKE comparison and
    ''' return the contents as a DataSet.</summary>
    ''' <param name="scConnection">SQL connection object.</param>
    ''' <param name="stTransaction">SQL Transaction object.</param>
    ''' <param name="aspParams">Values to compare to.</param>
    ''' <returns><b>clsDsSex</b> object containing the data.</returns>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection _
                , ByVal stTransaction As SqlTransaction _
                , ByVal ParamArray aspParams() As SqlParameter) As clsDsSex
        Dim dsResults As clsDsSex

        Try
            Dim strSql As String
            Dim lstQuery As New List(Of String)
            strSql = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] FROM [Sex]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'." _
                            & " Parameter: " & spParam.ParameterName)
                End If

                ' Parameter name should match field name.
                ' Use LIKE comparison for strings.
                If TypeOf spParam.Value Is String Then
                    lstQuery.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstQuery.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstQuery.Count > 0 Then
                strSql &= " WHERE " & Join(lstQuery.ToArray, " AND ")
            End If

            Using cmSelect As New SqlCommand(strSql, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                cmSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmSelect)
                    dsResults = New clsDsSex
                    'Fill the DataSet
                    daAdapter.Fill(dsResults, "Sex")
                End Using
            End Using

        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbSex.GetDataSet:" _
                    & " Error retrieving data from table ""Sex"": " & exc.Message, exc)
        End Try

        Return dsResults

    End Function

    ''' <summary>Get all records in the Sex table for given parameters in a particular sort order
    ''' for given parameters using the LIKE comparison and
    ''' return the contents as a DataSet.</summary>
    ''' <param name="strOrderBy">The ORDER BY clause for the SQL Select statement.</param>
    ''' <param name="scConnection">SQL connection object.</param>
    ''' <param name="stTransaction">SQL Transaction object.</param>
    ''' <param name="aspParams">Values to compare to.</param>
    ''' <returns><b>clsDsSex</b> object containing the data.</returns>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String _
                , ByVal scConnection As SqlConnection _
                , ByVal stTransaction As SqlTransaction _
                , ByVal ParamArray aspParams() As SqlParameter) As clsDsSex
        Dim dsResults As clsDsSex

        Try
            Dim strSql As String
            Dim lstQuery As New List(Of String)
            strSql = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] FROM [Sex]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'." _
                            & " Parameter: " & spParam.ParameterName)
                End If

                ' Parameter name should match field name.
                ' Use LIKE comparison for strings.
                If TypeOf spParam.Value Is String Then
                    lstQuery.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstQuery.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' With no parameters only the ORDER BY is added.
            If lstQuery.Count > 0 Then
                strSql &= " WHERE " & Join(lstQuery.ToArray, " AND ")
            End If
            ' GetOrderByClause runs inside this Try, so its errors are wrapped like query errors.
            strSql &= " ORDER BY " & GetOrderByClause(strOrderBy)

            Using cmSelect As New SqlCommand(strSql, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                cmSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmSelect)
                    dsResults = New clsDsSex
                    'Fill the DataSet
                    daAdapter.Fill(dsResults, "Sex")
                End Using
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbSex.GetDataSet:" _
                    & " Error retrieving data from table ""Sex"": " & exc.Message, exc)
        End Try

        Return dsResults

    End Function

    ''' <summary>Get a record in the Sex table based on the primary key and
    ''' return the contents as a DataSet.</summary>
    ''' <param name="scConnection">SQL connection object.</param>
    ''' <param name="stTransaction">SQL Transaction object.</param>
    ''' <returns><b>clsDsSex</b> object containing the data.</returns>
    ''' <remarks>The <b>stTransaction</b> parameter may be null.</remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection _
                , ByVal stTransaction As SqlTransaction _
                , ByVal strfldSexCode As String) As clsDsSex
        Dim dsResults As clsDsSex

        Try

            Dim strSql As String
            strSql = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] FROM [Sex]" _
                    & " WHERE [fldSexCode] = @fldSexCode"

            Using cmSelect As New SqlCommand(strSql, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                ' AddWithValue types the parameter from the String argument.
                cmSelect.Parameters.AddWithValue("@fldSexCode", strfldSexCode)
                Using daAdapter As New SqlDataAdapter(cmSelect)
                    dsResults = New clsDsSex
                    'Fill the DataSet
                    daAdapter.Fill(dsResults, "Sex")
                End Using
            End Using

        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbSex.GetDataSet:" _
                    & " Error retrieving data from table ""Sex"": " & exc.Message, exc)
        End Try

        Return dsResults

    End Function


    ''' <summary>Get a record from the Sex table based on the primary key and
    ''' return the data as a DataSet.</summary>
    ''' <param name="scConnection">SQL connection object.</param>
    ''' <param name="stTransaction">SQL Transaction object.</param>
    ''' <returns><b>clsDsSex</b> object containing the record.</returns>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction _
            , ByVal strfldSexCode As String) As clsDsSex
        Dim dsResults As clsDsSex

        Try
            Dim strSql As String
            strSql = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] FROM [Sex]" _
                    & " WHERE [fldSexCode] = @fldSexCode"

            Using cmSelect As New SqlCommand(strSql, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                ' AddWithValue types the parameter from the String argument.
                cmSelect.Parameters.AddWithValue("@fldSexCode", strfldSexCode)
                Using daAdapter As New SqlDataAdapter(cmSelect)
                    dsResults = New clsDsSex
                    'Fill the DataSet
                    daAdapter.Fill(dsResults, "Sex")
                End Using
            End Using


        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbSex.GetRecord:" _
                    & " Error retrieving data from table ""Sex"": " & exc.Message, exc)
        End Try

        Return dsResults

    End Function


    ''' <summary>Get a record in the Sex table for given parameters and
    ''' return the contents as a DataSet.</summary>
    ''' <param name="scConnection">SQL connection object.</param>
    ''' <param name="stTransaction">SQL Transaction object.</param>
    ''' <returns><b>clsDsSex</b> object containing the record.</returns>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction _
            , ByVal ParamArray aspParams() As SqlParameter) As clsDsSex
        Dim dsResults As clsDsSex

        Try
            Dim strSql As String
            Dim lstQuery As New List(Of String)
            strSql = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] FROM [Sex]"

            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'." _
                            & " Parameter: " & spParam.ParameterName)
                End If

                ' Parameter name should match field name.
                lstQuery.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If lstQuery.Count > 0 Then
                strSql &= " WHERE " & Join(lstQuery.ToArray, " AND ")
            End If

            Using cmSelect As New SqlCommand(strSql, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                ' Parameters are attached only after the SQL text is built, so the names used in
                ' the text and in the collection are identical.
                cmSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmSelect)
                    dsResults = New clsDsSex
                    'Fill the DataSet
                    daAdapter.Fill(dsResults, "Sex")
                End Using
            End Using


        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbSex.GetRecord:" _
                    & " Error retrieving data from table ""Sex"": " & exc.Message, exc)
        End Try

        Return dsResults

    End Function

    ''' <summary>Get a record in the Sex table for given parameters and
    ''' return the contents as a DataSet.  Uses comparison type "LIKE".</summary>
    ''' <param name="scConnection">SQL connection object.</param>
    ''' <param name="stTransaction">SQL Transaction object.</param>
    ''' <returns><b>clsDsSex</b> object containing the record.</returns>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction _
            , ByVal ParamArray aspParams() As SqlParameter) As clsDsSex
        Dim dsResults As clsDsSex

        Try
            Dim strSql As String
            Dim lstQuery As New List(Of String)
            strSql = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] FROM [Sex]"

            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'." _
                            & " Parameter: " & spParam.ParameterName)
                End If

                ' Parameter name should match field name.
                ' Use LIKE comparison for strings.
                If TypeOf spParam.Value Is String Then
                    lstQuery.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstQuery.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstQuery.Count > 0 Then
                strSql &= " WHERE " & Join(lstQuery.ToArray, " AND ")
            End If

            Using cmSelect As New SqlCommand(strSql, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                ' Parameters are attached only after the SQL text is built, so the names used in
                ' the text and in the collection are identical.
                cmSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmSelect)
                    dsResults = New clsDsSex
                    'Fill the DataSet
                    daAdapter.Fill(dsResults, "Sex")
                End Using
            End Using


        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbSex.GetRecord:" _
                    & " Error retrieving data from table ""Sex"": " & exc.Message, exc)
        End Try

        Return dsResults

    End Function

    ''' <summary>Build an ORDER BY clause from a list of Sex table columns,
    ''' each optionally followed by ASC or DESC.</summary>
    Private Shared Function GetOrderByClause(ByVal strOrderBy As String) As String
        ' Only these three names may appear in a sort term. The clause is built from the matched
        ' entry here, never from the caller's text, so "fldsexcode desc" becomes "[fldSexCode]
        ' DESC".
        Dim astrColumns() As String = {"fldSexCode", "fldSexDescription", "fldSexActive"}
        Dim lstTerms As New List(Of String)

        ' strOrderBy is a comma-separated list of columns without the ORDER BY keyword. "ORDER BY
        ' fldSexCode" splits into three words and is rejected. A Nothing argument fails here with
        ' a NullReferenceException, which the calling method wraps.
        For Each strTerm As String In strOrderBy.Split(","c)
            Dim astrParts() As String = strTerm.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf} _
                    , StringSplitOptions.RemoveEmptyEntries)
            ' Each term must hold a column and at most one direction. An empty string, or a
            ' trailing comma such as "fldSexCode,", leaves an empty term and throws instead of
            ' producing an empty ORDER BY.
            If astrParts.Length < 1 OrElse astrParts.Length > 2 Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If

            Dim strColumn As String = astrParts(0)
            ' One pair of square brackets around the name is accepted and removed, so
            ' "[fldSexDescription]" matches. The Length check keeps the Substring length from
            ' going negative.
            If strColumn.Length > 1 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then
                strColumn = strColumn.Substring(1, strColumn.Length - 2)
            End If
            Dim strMatch As String = Array.Find(astrColumns _
                    , Function(s As String) String.Equals(s, strColumn, StringComparison.OrdinalIgnoreCase))
            If strMatch Is Nothing Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If

            ' A term without ASC or DESC gets no direction, so SQL Server sorts it ascending.
            Dim strDirection As String = String.Empty
            If astrParts.Length = 2 Then
                If String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) Then
                    strDirection = " ASC"
                ElseIf String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
                    strDirection = " DESC"
                Else
                    Throw New ApplicationException("Invalid sort order: " & strOrderBy)
                End If
            End If

            lstTerms.Add("[" & strMatch & "]" & strDirection)
        Next

        ' Example: " [fldSexDescription] desc ,fldSexCode" returns "[fldSexDescription] DESC,
        ' [fldSexCode]".
        Return Join(lstTerms.ToArray, ", ")
    End Function

#End Region

End Class
