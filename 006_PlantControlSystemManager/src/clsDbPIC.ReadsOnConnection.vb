Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbPIC

#Region "GetDataSet"

    ''' <summary>
    ''' Gets a PIC DataSet containing the row matching the specified parameter(s)
    ''' </summary>
    ''' <param name="strOrderBy">Column to ORDER BY (inject)</param>
    ''' <param name="scConnection">Open SqlConnection object</param>
    ''' <param name="aspParams">One or more SqlParameter objects defining the WHERE clause</param>
    ''' <returns>Populated clsDsPIC DataSet</returns>
    Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsPIC

        Try
            Dim aryWhere As New List(Of String)
            Dim strSQL As String = "SELECT " & _
                "[fldPICCode], [fldPICName]" & _
                " FROM [PIC]"

            For Each Param As SqlParameter In aspParams
                ' The name is used twice, once bare as the column and once whole as the
                ' placeholder. Without the leading '@', the trimmed column and the placeholder
                ' would be the same text and the clause would not bind to the parameter.
                If Not Param.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
                ' The column name comes from the parameter name with the '@' trimmed, so each
                ' parameter must be named after its column. For example, "@fldPICName" becomes
                ' "[fldPICName] = @fldPICName". Trim removes '@' from both ends, so "@fldPICName@"
                ' still maps to the same column.
                aryWhere.Add("[" & Param.ParameterName.Trim("@"c) & "] = " & Param.ParameterName)
            Next
            ' With no parameters, no WHERE clause is added and every row in [PIC] is returned.
            ' Several parameters are combined with AND, in the order given.
            If aryWhere.Count > 0 Then strSQL &= " WHERE " & Join(aryWhere.ToArray, " AND ")
            ' ORDER BY has to come after the WHERE clause. The sort text is validated here, just
            ' before it is appended.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using cmdDb As New SqlCommand(strSQL, scConnection)
                ' Thirty seconds, counted per command execution.
                cmdDb.CommandTimeout = 30
                ' These are the caller's own SqlParameter objects. A SqlParameter can belong to
                ' only one parameter collection, so each call needs its own parameter instances.
                cmdDb.Parameters.AddRange(aspParams)
                Using daDb As New SqlDataAdapter(cmdDb)
                    GetDataSetSort = New clsDsPIC
                    ' Fill maps the result onto the DataSet table named "PIC". The same name must
                    ' be used so that rows land in the typed table instead of a newly created one.
                    daDb.Fill(GetDataSetSort, "PIC")
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            ' Thread aborts are rethrown unchanged so that the wrapping below never turns them
            ' into ApplicationException.
            Throw
        Catch ex As Exception
            ' All failures are wrapped with the original kept as the inner exception. Every
            ' GetDataSet variant reports under the same "GetDataSet" label.
            Throw New ApplicationException("clsDbPIC.GetDataSet: Error retrieving data from table ""PIC"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Gets a PIC DataSet containing the rows matching the specified LIKE parameter(s). Strings are tested with LIKE, other values use =
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection object</param>
    ''' <param name="aspParams">One or more SqlParameter objects defining the WHERE clause</param>
    ''' <returns>Populated clsDsPIC DataSet</returns>
    Friend Shared Overloads Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsPIC

        Try
            Dim aryWhere As New List(Of String)
            Dim strSQL As String = "SELECT " & _
                "[fldPICCode], [fldPICName]" & _
                " FROM [PIC]"

            For Each Param As SqlParameter In aspParams
                ' The leading '@' is required because the trimmed name becomes the column.
                If Not Param.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
                ' Only String values get LIKE, so the caller supplies any % or _ wildcards inside
                ' the value. A string with no wildcards matches whole values only. Numbers, DBNull
                ' and other non-string values fall through to "=".
                If TypeOf Param.Value Is String Then
                    aryWhere.Add("[" & Param.ParameterName.Trim("@"c) & "] LIKE " & Param.ParameterName)
                Else
                    aryWhere.Add("[" & Param.ParameterName.Trim("@"c) & "] = " & Param.ParameterName)
                End If
            Next
            ' With no parameters, no WHERE clause is added and all rows come back.
            If aryWhere.Count > 0 Then strSQL &= " WHERE " & Join(aryWhere.ToArray, " AND ")

            Using cmdDb As New SqlCommand(strSQL, scConnection)
                cmdDb.CommandTimeout = 30
                cmdDb.Parameters.AddRange(aspParams)
                Using daDb As New SqlDataAdapter(cmdDb)
                    GetDataSetLike = New clsDsPIC
                    daDb.Fill(GetDataSetLike, "PIC")
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPIC.GetDataSet: Error retrieving data from table ""PIC"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Gets a PIC DataSet containing the rows matching the specified LIKE parameter(s). Strings are tested with LIKE, other values use =
    ''' </summary>
    ''' <param name="strOrderBy">Column to ORDER BY (inject)</param>
    ''' <param name="scConnection">Open SqlConnection object</param>
    ''' <param name="aspParams">One or more SqlParameter objects defining the WHERE clause</param>
    ''' <returns>Populated clsDsPIC DataSet</returns>
    Friend Shared Overloads Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsPIC

        Try
            Dim aryWhere As New List(Of String)
            Dim strSQL As String = "SELECT " & _
                "[fldPICCode], [fldPICName]" & _
                " FROM [PIC]"

            For Each Param As SqlParameter In aspParams
                ' The leading '@' is required because the trimmed name becomes the column.
                If Not Param.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
                ' The same rule as GetDataSetLike applies: String values use LIKE, other values
                ' use "=".
                If TypeOf Param.Value Is String Then
                    aryWhere.Add("[" & Param.ParameterName.Trim("@"c) & "] LIKE " & Param.ParameterName)
                Else
                    aryWhere.Add("[" & Param.ParameterName.Trim("@"c) & "] = " & Param.ParameterName)
                End If
            Next
            If aryWhere.Count > 0 Then strSQL &= " WHERE " & Join(aryWhere.ToArray, " AND ")
            ' ORDER BY follows the LIKE/= WHERE clause, in the same order as the exact-match
            ' variant.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using cmdDb As New SqlCommand(strSQL, scConnection)
                cmdDb.CommandTimeout = 30
                cmdDb.Parameters.AddRange(aspParams)
                Using daDb As New SqlDataAdapter(cmdDb)
                    GetDataSetLikeSort = New clsDsPIC
                    daDb.Fill(GetDataSetLikeSort, "PIC")
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPIC.GetDataSet: Error retrieving data from table ""PIC"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Gets a PIC DataSet containing the row matching the specified parameter(s)
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection object</param>
    ''' <param name="strfldPICCode">Value for the [fldPICCode] field.</param>
    ''' <returns>Populated clsDsPIC DataSet</returns>
    Friend Shared Overloads Function GetDataSet(ByVal scConnection As SqlConnection, ByVal strfldPICCode As String) As clsDsPIC

        Try
            Dim strSQL As String = "SELECT " & _
                "[fldPICCode], [fldPICName]" & _
                " FROM [PIC]" & _
                " WHERE [fldPICCode] = @fldPICCode"
            Using cmdDb As New SqlCommand(strSQL, scConnection)
                cmdDb.CommandTimeout = 30
                ' The parameter type is inferred from the .NET String value, which maps to
                ' nvarchar.
                cmdDb.Parameters.AddWithValue("@fldPICCode", strfldPICCode)
                Using daDb As New SqlDataAdapter(cmdDb)
                    GetDataSet = New clsDsPIC
                    ' The table name must match the typed DataSet's "PIC" table.
                    daDb.Fill(GetDataSet, "PIC")
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPIC.GetDataSet: Error retrieving data from table ""PIC"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Gets a PIC DataSet containing the row matching the specified parameter(s)
    ''' </summary>
    ''' <param name="strOrderBy">Column to ORDER BY (inject)</param>
    ''' <param name="scConnection">Open SqlConnection object</param>
    ''' <param name="strfldPICCode">Value for the [fldPICCode] field.</param>
    ''' <returns>Populated clsDsPIC DataSet</returns>
    Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal strfldPICCode As String) As clsDsPIC

        Try
            Dim strSQL As String = "SELECT " & _
                "[fldPICCode], [fldPICName]" & _
                " FROM [PIC]" & _
                " WHERE [fldPICCode] = @fldPICCode" & _
                " ORDER BY " & CheckOrderBy(strOrderBy)
            Using cmdDb As New SqlCommand(strSQL, scConnection)
                cmdDb.CommandTimeout = 30
                cmdDb.Parameters.AddWithValue("@fldPICCode", strfldPICCode)
                Using daDb As New SqlDataAdapter(cmdDb)
                    GetDataSetSort = New clsDsPIC
                    daDb.Fill(GetDataSetSort, "PIC")
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPIC.GetDataSet: Error retrieving data from table ""PIC"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region "GetRecord"

    ''' <summary>
    ''' Gets a PIC DataSet containing the row matching the specified parameter(s)
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection object</param>
    ''' <param name="strfldPICCode">Value for the [fldPICCode] field.</param>
    ''' <returns>Populated clsDsPIC DataSet</returns>
    Friend Shared Overloads Function GetRecord(ByVal scConnection As SqlConnection, ByVal strfldPICCode As String) As clsDsPIC

        Try
            Dim strSQL As String = "SELECT " & _
                "[fldPICCode], [fldPICName]" & _
                " FROM [PIC]" & _
                " WHERE [fldPICCode] = @fldPICCode"
            Using cmdDb As New SqlCommand(strSQL, scConnection)
                cmdDb.CommandTimeout = 30
                cmdDb.Parameters.AddWithValue("@fldPICCode", strfldPICCode)
                Using daDb As New SqlDataAdapter(cmdDb)
                    GetRecord = New clsDsPIC
                    ' The table name must match the typed DataSet's "PIC" table.
                    daDb.Fill(GetRecord, "PIC")
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' This is the same query as GetDataSet, but failures are labelled "GetRecord".
            Throw New ApplicationException("clsDbPIC.GetRecord: Error retrieving data from table ""PIC"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Gets a PIC DataSet containing the row(s) matching the specified parameter(s)
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection object</param>
    ''' <param name="aspParams">One or more SqlParameter objects defining the WHERE clause</param>
    ''' <returns>Populated clsDsPIC DataSet</returns>
    Friend Shared Overloads Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsPIC

        Try
            Dim aryWhere As New List(Of String)
            Dim strSQL As String = "SELECT " & _
                "[fldPICCode], [fldPICName]" & _
                " FROM [PIC]"

            For Each Param As SqlParameter In aspParams
                ' The leading '@' is required because the name also supplies the column.
                If Not Param.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
                aryWhere.Add("[" & Param.ParameterName.Trim("@"c) & "] = " & Param.ParameterName)
            Next
            ' With no parameters, no WHERE clause is added and all rows come back.
            If aryWhere.Count > 0 Then strSQL &= " WHERE " & Join(aryWhere.ToArray, " AND ")

            Using cmdDb As New SqlCommand(strSQL, scConnection)
                cmdDb.CommandTimeout = 30
                cmdDb.Parameters.AddRange(aspParams)
                Using daDb As New SqlDataAdapter(cmdDb)
                    GetRecord = New clsDsPIC
                    daDb.Fill(GetRecord, "PIC")
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPIC.GetRecord: Error retrieving data from table ""PIC"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Gets a PIC DataSet containing the row(s) matching the specified parameter(s). Strings are tested with LIKE, other values use =
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection object</param>
    ''' <param name="aspParams">One or more SqlParameter objects defining the WHERE clause</param>
    ''' <returns>Populated clsDsPIC DataSet</returns>
    Friend Shared Overloads Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsPIC

        Try
            Dim aryWhere As New List(Of String)
            Dim strSQL As String = "SELECT " & _
                "[fldPICCode], [fldPICName]" & _
                " FROM [PIC]"

            For Each Param As SqlParameter In aspParams
                ' The leading '@' is required because the trimmed name becomes the column.
                If Not Param.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
                ' String values use LIKE with caller-supplied wildcards, and other values use "=".
                If TypeOf Param.Value Is String Then
                    aryWhere.Add("[" & Param.ParameterName.Trim("@"c) & "] LIKE " & Param.ParameterName)
                Else
                    aryWhere.Add("[" & Param.ParameterName.Trim("@"c) & "] = " & Param.ParameterName)
                End If
            Next
            ' With no parameters, no WHERE clause is added and all rows come back.
            If aryWhere.Count > 0 Then strSQL &= " WHERE " & Join(aryWhere.ToArray, " AND ")

            Using cmdDb As New SqlCommand(strSQL, scConnection)
                cmdDb.CommandTimeout = 30
                cmdDb.Parameters.AddRange(aspParams)
                Using daDb As New SqlDataAdapter(cmdDb)
                    GetRecordLike = New clsDsPIC
                    daDb.Fill(GetRecordLike, "PIC")
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The LIKE variant reports under the "GetRecord" label as well.
            Throw New ApplicationException("clsDbPIC.GetRecord: Error retrieving data from table ""PIC"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region "GetDataRow"

    ''' <summary>
    ''' Gets a clsDrPIC object containing the first row found or null if no rows found
    ''' </summary>
    ''' <param name="scConnection">Open SQLConnection object</param>
    ''' <param name="stTransaction">Current Transaction or Nothing if no transaction</param>
    ''' <returns>clsDrPIC or null if no rows found</returns>
    Friend Shared Overloads Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDbPIC.clsDrPIC

        ' Starts as Nothing so that an empty result returns Nothing rather than a row.
        GetDataRow = Nothing
        Try
            Dim strSQL As String = "SELECT " & _
                "[fldPICCode], [fldPICName]" & _
                " FROM [PIC]"
            ' A command on a connection with a pending transaction must carry that transaction or
            ' SqlClient refuses to run it. Pass Nothing only when no transaction is open.
            Using cmdDb As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdDb.CommandTimeout = 30
                Using daDb As New SqlDataAdapter(cmdDb)
                    Using dt As New clsDbPIC.clsDtPIC
                        ' The typed table supplies the columns, and the result's fldPICCode and
                        ' fldPICName fill them by name.
                        daDb.Fill(dt)
                        ' There is no ORDER BY here, so "first row" means whichever row the server
                        ' returns first. Nothing is returned when no row is found, because of the
                        ' initial assignment.
                        If dt.Rows.Count > 0 Then GetDataRow = DirectCast(dt.Rows(0), clsDrPIC)
                    End Using
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPIC.GetDataRow: Error retrieving data from table ""PIC"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns clsDrPIC object containing the first row that matches the specified parameter(s)
    ''' </summary>
    ''' <param name="scConnection">Open SQLConnection object</param>
    ''' <param name="stTransaction">Current Transaction or Nothing if no transaction</param>
    ''' <param name="aspParams">One or more SqlParameter objects defining the WHERE clause</param>
    ''' <returns>clsDrPIC or null if no rows found</returns>
    Friend Shared Overloads Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDbPIC.clsDrPIC

        ' Stays Nothing when no row matches.
        GetDataRow = Nothing
        Try
            Dim aryWhere As New List(Of String)
            Dim strSQL As String = "SELECT " & _
                "[fldPICCode], [fldPICName]" & _
                " FROM [PIC]"

            For Each Param As SqlParameter In aspParams
                ' The leading '@' is required because the name also supplies the column.
                If Not Param.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
                aryWhere.Add("[" & Param.ParameterName.Trim("@"c) & "] = " & Param.ParameterName)
            Next
            ' With no parameters, every row is read and only the first is kept.
            If aryWhere.Count > 0 Then strSQL &= " WHERE " & Join(aryWhere.ToArray, " AND ")

            ' The command must carry the transaction when the connection has one pending.
            Using cmdDb As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdDb.CommandTimeout = 30
                cmdDb.Parameters.AddRange(aspParams)
                Using daDb As New SqlDataAdapter(cmdDb)
                    Using dt As New clsDbPIC.clsDtPIC
                        daDb.Fill(dt)
                        ' "First" follows the server's row order, because the filtered query has
                        ' no ORDER BY. Nothing is returned when no row matches.
                        If dt.Rows.Count > 0 Then GetDataRow = DirectCast(dt.Rows(0), clsDrPIC)
                    End Using
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPIC.GetDataRow: Error retrieving data from table ""PIC"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns clsDrPIC object containing the first row that matches the specified parameter(s). Strings are tested with LIKE, other values use =
    ''' </summary>
    ''' <param name="scConnection">Open SQLConnection object</param>
    ''' <param name="stTransaction">Current Transaction or Nothing if no transaction</param>
    ''' <param name="aspParams">One or more SqlParameter objects defining the WHERE clause</param>
    ''' <returns>clsDrPIC or null if no rows found</returns>
    Friend Shared Overloads Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDbPIC.clsDrPIC

        ' Stays Nothing when no row matches.
        GetDataRowLike = Nothing
        Try
            Dim aryWhere As New List(Of String)
            Dim strSQL As String = "SELECT " & _
                "[fldPICCode], [fldPICName]" & _
                " FROM [PIC]"

            For Each Param As SqlParameter In aspParams
                ' The leading '@' is required because the trimmed name becomes the column.
                If Not Param.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
                ' String values use LIKE with caller-supplied wildcards, and other values use "=".
                If TypeOf Param.Value Is String Then
                    aryWhere.Add("[" & Param.ParameterName.Trim("@"c) & "] LIKE " & Param.ParameterName)
                Else
                    aryWhere.Add("[" & Param.ParameterName.Trim("@"c) & "] = " & Param.ParameterName)
                End If
            Next
            ' With no parameters, every row is read and only the first is kept.
            If aryWhere.Count > 0 Then strSQL &= " WHERE " & Join(aryWhere.ToArray, " AND ")

            ' The command must carry the transaction when the connection has one pending.
            Using cmdDb As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdDb.CommandTimeout = 30
                cmdDb.Parameters.AddRange(aspParams)
                Using daDb As New SqlDataAdapter(cmdDb)
                    Using dt As New clsDbPIC.clsDtPIC
                        daDb.Fill(dt)
                        ' Matches on LIKE can return many rows, and only the first one the server
                        ' returns is kept.
                        If dt.Rows.Count > 0 Then GetDataRowLike = DirectCast(dt.Rows(0), clsDrPIC)
                    End Using
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPIC.GetDataRow: Error retrieving data from table ""PIC"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Gets a clsDrPIC object containing the first row found or null if no rows found
    ''' </summary>
    ''' <param name="scConnection">Open SQLConnection object</param>
    ''' <param name="stTransaction">Current Transaction or Nothing if no transaction</param>
    ''' <param name="strfldPICCode">Value for the [fldPICCode] field.</param>
    ''' <returns>clsDrPIC or null if no rows found</returns>
    Friend Shared Overloads Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldPICCode As String) As clsDbPIC.clsDrPIC

        ' Stays Nothing when no code matches.
        GetDataRow = Nothing
        Try
            Dim strSQL As String = "SELECT " & _
                "[fldPICCode], [fldPICName]" & _
                " FROM [PIC]" & _
                " WHERE [fldPICCode] = @fldPICCode"
            ' The command must carry the transaction when the connection has one pending.
            Using cmdDb As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdDb.CommandTimeout = 30
                ' The type is inferred from the String value, as nvarchar.
                cmdDb.Parameters.AddWithValue("@fldPICCode", strfldPICCode)
                Using daDb As New SqlDataAdapter(cmdDb)
                    Using dt As New clsDbPIC.clsDtPIC
                        daDb.Fill(dt)
                        ' More than one row can share a code only if the table allows it. In that
                        ' case, the first row returned is kept.
                        If dt.Rows.Count > 0 Then GetDataRow = DirectCast(dt.Rows(0), clsDrPIC)
                    End Using
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPIC.GetDataRow: Error retrieving data from table ""PIC"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region "GetDataTable"

    ''' <summary>
    ''' Return a clsDtPIC object containing the row(s) found in table PIC
    ''' </summary>
    ''' <param name="scConnection">Open SQLConnection object</param>
    ''' <param name="stTransaction">Current Transaction or Nothing if no transaction</param>
    ''' <returns>Populated clsDtPIC object</returns>
    Friend Shared Overloads Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDbPIC.clsDtPIC

        Try
            Dim strSQL As String = "SELECT " & _
                "[fldPICCode], [fldPICName]" & _
                " FROM [PIC]"
            ' With no WHERE clause, every row in [PIC] is read.
            Using cmdDb As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdDb.CommandTimeout = 30
                Using daDb As New SqlDataAdapter(cmdDb)
                    GetDataTable = New clsDbPIC.clsDtPIC
                    daDb.Fill(GetDataTable)
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPIC.GetDataTable: Error retrieving data from table ""PIC"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Return a clsDtPIC object containing the row(s) found in table PIC
    ''' </summary>
    ''' <param name="strOrderBy">Column to ORDER BY (inject)</param>
    ''' <param name="scConnection">Open SQLConnection object</param>
    ''' <param name="stTransaction">Current Transaction or Nothing if no transaction</param>
    ''' <returns>Populated clsDtPIC object</returns>
    Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDbPIC.clsDtPIC

        Try
            Dim strSQL As String = "SELECT " & _
                "[fldPICCode], [fldPICName]" & _
                " FROM [PIC]" & _
                " ORDER BY " & CheckOrderBy(strOrderBy)
            Using cmdDb As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdDb.CommandTimeout = 30
                Using daDb As New SqlDataAdapter(cmdDb)
                    GetDataTableSort = New clsDbPIC.clsDtPIC
                    daDb.Fill(GetDataTableSort)
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPIC.GetDataTable: Error retrieving data from table ""PIC"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Return a populated clsDtPIC object containing the row(s) that matches the specified parameter(s)
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection object</param>
    ''' <param name="stTransaction">Current Transaction or Nothing if no transaction</param>
    ''' <param name="aspParams">One or more SqlParameter objects defining the WHERE clause</param>
    ''' <returns>Populated clsDtPIC object</returns>
    Friend Shared Overloads Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDbPIC.clsDtPIC

        Try
            Dim aryWhere As New List(Of String)
            Dim strSQL As String = "SELECT " & _
                "[fldPICCode], [fldPICName]" & _
                " FROM [PIC]"

            For Each Param As SqlParameter In aspParams
                ' The leading '@' is required because the name also supplies the column.
                If Not Param.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
                aryWhere.Add("[" & Param.ParameterName.Trim("@"c) & "] = " & Param.ParameterName)
            Next
            ' With no parameters, the whole table is returned.
            If aryWhere.Count > 0 Then strSQL &= " WHERE " & Join(aryWhere.ToArray, " AND ")

            Using cmdDb As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdDb.CommandTimeout = 30
                cmdDb.Parameters.AddRange(aspParams)
                Using daDb As New SqlDataAdapter(cmdDb)
                    ' A fresh typed table is created on each call, so callers never share rows.
                    GetDataTable = New clsDbPIC.clsDtPIC
                    daDb.Fill(GetDataTable)
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPIC.GetDataTable: Error retrieving data from table ""PIC"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Return a populated clsDtPIC object containing the row(s) that matches the specified parameter(s)
    ''' </summary>
    ''' <param name="strOrderBy">Column to ORDER BY (inject)</param>
    ''' <param name="scConnection">Open SqlConnection object</param>
    ''' <param name="stTransaction">Current Transaction or Nothing if no transaction</param>
    ''' <param name="aspParams">One or more SqlParameter objects defining the WHERE clause</param>
    ''' <returns>Populated clsDtPIC object</returns>
    Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDbPIC.clsDtPIC

        Try
            Dim aryWhere As New List(Of String)
            Dim strSQL As String = "SELECT " & _
                "[fldPICCode], [fldPICName]" & _
                " FROM [PIC]"

            For Each Param As SqlParameter In aspParams
                ' The leading '@' is required because the name also supplies the column.
                If Not Param.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
                aryWhere.Add("[" & Param.ParameterName.Trim("@"c) & "] = " & Param.ParameterName)
            Next
            ' With no parameters, only ORDER BY follows the FROM clause.
            If aryWhere.Count > 0 Then strSQL &= " WHERE " & Join(aryWhere.ToArray, " AND ")

            ' ORDER BY is appended only after the WHERE clause is complete, because SQL requires
            ' that order.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)
            Using cmdDb As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdDb.CommandTimeout = 30
                cmdDb.Parameters.AddRange(aspParams)
                Using daDb As New SqlDataAdapter(cmdDb)
                    ' A fresh typed table is created on each call, so callers never share rows.
                    GetDataTableSort = New clsDbPIC.clsDtPIC
                    daDb.Fill(GetDataTableSort)
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPIC.GetDataTable: Error retrieving data from table ""PIC"": " & ex.Message, ex)
        End Try

    End Function

#End Region

End Class
