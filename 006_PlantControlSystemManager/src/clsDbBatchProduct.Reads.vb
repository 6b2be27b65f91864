' Reads rows of the BatchProduct table into typed ADO.NET containers: one row, a table, or a
' dataset. Each method selects the same seven columns. Some add a WHERE clause built from
' caller-supplied SqlParameters, matching by equality or, in the Like variants, by LIKE for string
' values. Sort variants append an ORDER BY clause from OrderByTerm. Every call opens its own
' connection from Connection.PcsConnectionString, fills the result through a SqlDataAdapter and
' closes it, so no state is shared between calls. Any failure other than a thread abort reaches
' the caller as an ApplicationException that wraps the original error.
Imports System.Data.SqlClient
Imports PlantControlSystemManager.clsDbBatchProduct

Partial Friend NotInheritable Class clsDbBatchProduct

#Region " Select Methods "

    ' Select a row of the BatchProduct table for the provided SQL SELECT clause and parameters.
    ' The first row from the result set is returned.
    '
    ' Args:
    '   aspParams: A variable length set of SQLParameter values used to build the WHERE clause
    ' Return: 
    '    An instance of the clsDrBatchProduct class containing data from the selected row.
    '    Nothing if the SELECT statement produced no results.
    ' Exceptions:
    '    Any exceptions are rethrown as an ApplicationException.
    Friend Overloads Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDrBatchProduct

        ' This stays Nothing unless the fill returns at least one row, so callers must test the
        ' result before using it.
        Dim qdrBatchProduct As clsDrBatchProduct = Nothing

        Try

            Dim strQuery As String
            Dim oParam As SqlParameter
            Dim colsParams As New List(Of String)

            ' The same seven-column list is repeated in every query in this file, so a column
            ' change has to be made in each method separately.
            strQuery = "SELECT " & _
                "[fldBatchProductID], " & _
                "[fldBatchID], " & _
                "[fldProductCode], " & _
                "[fldBatchProductQuantity], " & _
                "[fldBatchProductWeight], " & _
                "[fldBatchProductBatchNo], " & _
                "[fldBatchProductUsedBy] " & _
                "FROM [BatchProduct]"
            ' Each parameter adds one condition to the WHERE clause. The parameter name does
            ' double duty: it is the column name and also the placeholder in the query text.
            For Each oParam In aspParams
                ' A name without '@' cannot serve as an SQL Server placeholder, so it is rejected
                ' before any connection is opened.
                If Not oParam.ParameterName.StartsWith("@") Then
                    ' This throw is inside the Try, so the generic Catch below catches it again.
                    ' The caller therefore receives an ApplicationException whose message starts
                    ' with the method prefix and ends with this text.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & oParam.ParameterName)
                End If
                ' Trim removes '@' from both ends of the name to form the column name. For
                ' example, "@fldBatchID" produces "[fldBatchID] = @fldBatchID".
                colsParams.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & oParam.ParameterName)
            Next
            ' With an empty ParamArray no WHERE clause is added, so the whole table is read. In
            ' GetDataRow this means the first row of the unfiltered table is returned.
            If colsParams.Count > 0 Then
                ' Conditions are combined only with AND. For example, parameters "@fldBatchID" and
                ' "@fldProductCode" give " WHERE [fldBatchID] = @fldBatchID AND [fldProductCode] =
                ' @fldProductCode".
                strQuery &= " WHERE " & Join(colsParams.ToArray, " AND ")
            End If

            ' A new connection is made for each call. If anything throws, the Using block still
            ' disposes it and so closes it.
            Using conSql As New SqlConnection(Connection.PcsConnectionString)

                conSql.Open()

                Using cmdSql As New SqlCommand(strQuery, conSql)

                    ' The query may run for at most 30 seconds before SqlClient raises a timeout,
                    ' which the Catch below wraps.
                    cmdSql.CommandTimeout = 30
                    ' The caller's own SqlParameter objects are attached here, and their names
                    ' must match the placeholders written into the query above. SqlClient refuses
                    ' to add a parameter that already belongs to another command's collection, so
                    ' callers should build new parameters for each call.
                    cmdSql.Parameters.AddRange(aspParams)

                    Using adpSql As New SqlDataAdapter(cmdSql)

                        Using dtBatchProduct As New clsDtBatchProduct

                            ' Fill loads every matching row into the typed table, even though only
                            ' the first row is kept.
                            adpSql.Fill(dtBatchProduct)
                            ' Zero rows leaves the result as Nothing. When several rows match,
                            ' only the first is returned, and since there is no ORDER BY, which
                            ' row comes first depends on the server.
                            If dtBatchProduct.Rows.Count > 0 Then
                                ' The cast works because the typed table creates its rows as
                                ' clsDrBatchProduct. The row is returned after the Using block
                                ' disposes its table, and it still refers to that table.
                                qdrBatchProduct = DirectCast(dtBatchProduct.Rows(0), clsDrBatchProduct)
                            End If

                        End Using

                    End Using

                End Using

                ' This runs only on the success path. On an exception, disposal at End Using
                ' closes the connection instead.
                conSql.Close()

            End Using

        Catch exThread As System.Threading.ThreadAbortException

            ' A thread abort is rethrown unchanged so that it is not disguised as an
            ' ApplicationException.
            Throw

        Catch ex As Exception

            ' The original exception is kept as InnerException, and its message is appended to the
            ' fixed prefix.
            Throw New ApplicationException("clsDbBatchProduct.GetDataRow: Error retrieving data from table ""BatchProduct"": " & ex.Message, ex)

        End Try

        ' This is either the first matching row or Nothing. A failed query never reaches this
        ' line.
        Return qdrBatchProduct

    End Function

    ''' <summary>
    ''' Works like GetDataRow with parameters, except that string-valued parameters are matched with
    ''' LIKE instead of equality. It returns the first matching row, or Nothing when no row matches.
    ''' </summary>
    Friend Overloads Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDrBatchProduct

        Dim qdrBatchProduct As clsDrBatchProduct = Nothing

        Try

            Dim strQuery As String
            Dim oParam As SqlParameter
            Dim colsParams As New List(Of String)

            strQuery = "SELECT " & _
                "[fldBatchProductID], " & _
                "[fldBatchID], " & _
                "[fldProductCode], " & _
                "[fldBatchProductQuantity], " & _
                "[fldBatchProductWeight], " & _
                "[fldBatchProductBatchNo], " & _
                "[fldBatchProductUsedBy] " & _
                "FROM [BatchProduct]"
            For Each oParam In aspParams
                If Not oParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & oParam.ParameterName)
                End If
                ' The operator depends on the runtime type of each value. For example,
                ' @fldProductCode with value "AB%" becomes "[fldProductCode] LIKE @fldProductCode"
                ' and matches codes starting with AB. A string without wildcards behaves like
                ' equality. Long, DBNull and Nothing values are not String, so they use "=".
                If TypeOf oParam.Value Is String Then
                    colsParams.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & oParam.ParameterName)
                Else
                    colsParams.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & oParam.ParameterName)
                End If
            Next
            ' As in GetDataRow, an empty ParamArray adds no filter, so the first row of the whole
            ' table is returned.
            If colsParams.Count > 0 Then
                strQuery &= " WHERE " & Join(colsParams.ToArray, " AND ")
            End If

            Using conSql As New SqlConnection(Connection.PcsConnectionString)

                conSql.Open()

                Using cmdSql As New SqlCommand(strQuery, conSql)

                    cmdSql.CommandTimeout = 30
                    cmdSql.Parameters.AddRange(aspParams)

                    Using adpSql As New SqlDataAdapter(cmdSql)

                        Using dtBatchProduct As New clsDtBatchProduct

                            adpSql.Fill(dtBatchProduct)
                            If dtBatchProduct.Rows.Count > 0 Then
                                ' Only the first of possibly many LIKE matches is kept, in
                                ' whatever order the server returns them.
                                qdrBatchProduct = DirectCast(dtBatchProduct.Rows(0), clsDrBatchProduct)
                            End If

                        End Using

                    End Using

                End Using

                conSql.Close()

            End Using

        Catch exThread As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbBatchProduct.GetDataRow: Error retrieving data from table ""BatchProduct"": " & ex.Message, ex)

        End Try

        Return qdrBatchProduct

    End Function

    ''' <summary>
    ''' Looks up one row by fldBatchProductID using a fixed query with a single placeholder, so no
    ''' parameter-name checks are needed.
    ''' </summary>
    Friend Overloads Shared Function GetDataRow(ByVal lngfldBatchProductID As Long) As clsDrBatchProduct

        Dim qdrBatchProduct As clsDrBatchProduct = Nothing

        Try

            Dim strQuery As String

            strQuery = "SELECT " & _
                "[fldBatchProductID], " & _
                "[fldBatchID], " & _
                "[fldProductCode], " & _
                "[fldBatchProductQuantity], " & _
                "[fldBatchProductWeight], " & _
                "[fldBatchProductBatchNo], " & _
                "[fldBatchProductUsedBy] " & _
                "FROM [BatchProduct] " & _
                "WHERE [fldBatchProductID] = @fldBatchProductID"

            Using conSql As New SqlConnection(Connection.PcsConnectionString)

                conSql.Open()

                Using cmdSql As New SqlCommand(strQuery, conSql)

                    cmdSql.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the Long argument, which gives a
                    ' bigint parameter.
                    cmdSql.Parameters.AddWithValue("@fldBatchProductID", lngfldBatchProductID)

                    Using adpSql As New SqlDataAdapter(cmdSql)

                        Using dtBatchProduct As New clsDtBatchProduct

                            adpSql.Fill(dtBatchProduct)
                            If dtBatchProduct.Rows.Count > 0 Then
                                ' If no row has this ID, the result stays Nothing.
                                qdrBatchProduct = DirectCast(dtBatchProduct.Rows(0), clsDrBatchProduct)
                            End If

                        End Using

                    End Using

                End Using

                conSql.Close()

            End Using

        Catch exThread As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbBatchProduct.GetDataRow: Error retrieving data from table ""BatchProduct"": " & ex.Message, ex)

        End Try

        Return qdrBatchProduct

    End Function

    ' Selects all rows from the BatchProduct table.
    '
    ' Returns: An instance of the clsDtBatchProduct class containing zero or more selected rows.
    ' Exceptions:
    '    Any exceptions are rethrown as an ApplicationException.
    Friend Overloads Shared Function GetDataTable() As clsDtBatchProduct

        ' This remains Nothing only if an exception is thrown, and in that case the method throws
        ' instead of returning. A successful call always returns a table, possibly with zero rows.
        Dim dtBatchProduct As clsDtBatchProduct = Nothing

        Try

            Dim strQuery As String

            strQuery = "SELECT " & _
                "[fldBatchProductID], " & _
                "[fldBatchID], " & _
                "[fldProductCode], " & _
                "[fldBatchProductQuantity], " & _
                "[fldBatchProductWeight], " & _
                "[fldBatchProductBatchNo], " & _
                "[fldBatchProductUsedBy] " & _
                "FROM [BatchProduct]"

            Using conSql As New SqlConnection(Connection.PcsConnectionString)

                conSql.Open()

                Using cmdSql As New SqlCommand(strQuery, conSql)

                    cmdSql.CommandTimeout = 30

                    Using adpSql As New SqlDataAdapter(cmdSql)

                        ' The table is created outside any Using block because ownership passes to
                        ' the caller, who is responsible for disposing it.
                        dtBatchProduct = New clsDtBatchProduct

                        adpSql.Fill(dtBatchProduct)

                    End Using

                End Using

                conSql.Close()

            End Using

        Catch exThread As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbBatchProduct.GetDataTable: Error retrieving data from table ""BatchProduct"": " & ex.Message, ex)

        End Try

        Return dtBatchProduct

    End Function

    ''' <summary>
    ''' Same as GetDataTable() but sorted. strOrderBy goes through OrderByTerm, and the result is
    ''' placed straight into the query text.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtBatchProduct

        Dim dtBatchProduct As clsDtBatchProduct = Nothing

        Try

            Dim strQuery As String

            ' The ORDER BY term is put into the query text rather than passed as a parameter,
            ' because SQL Server parameters can carry values but not column names.
            strQuery = "SELECT " & _
                "[fldBatchProductID], " & _
                "[fldBatchID], " & _
                "[fldProductCode], " & _
                "[fldBatchProductQuantity], " & _
                "[fldBatchProductWeight], " & _
                "[fldBatchProductBatchNo], " & _
                "[fldBatchProductUsedBy] " & _
                "FROM [BatchProduct] ORDER BY " & OrderByTerm(strOrderBy)

            Using conSql As New SqlConnection(Connection.PcsConnectionString)

                conSql.Open()

                Using cmdSql As New SqlCommand(strQuery, conSql)

                    cmdSql.CommandTimeout = 30

                    Using adpSql As New SqlDataAdapter(cmdSql)

                        dtBatchProduct = New clsDtBatchProduct

                        adpSql.Fill(dtBatchProduct)

                    End Using

                End Using

                conSql.Close()

            End Using

        Catch exThread As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbBatchProduct.GetDataTable: Error retrieving data from table ""BatchProduct"": " & ex.Message, ex)

        End Try

        Return dtBatchProduct

    End Function

    ''' <summary>
    ''' Returns all rows matching every parameter by equality. A call with no arguments resolves to
    ''' the parameterless GetDataTable overload, which reads the same unfiltered rows.
    ''' </summary>
    Friend Overloads Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDtBatchProduct

        Dim dtBatchProduct As clsDtBatchProduct = Nothing

        Try

            Dim strQuery As String
            Dim oParam As SqlParameter
            Dim colsParams As New List(Of String)

            strQuery = "SELECT " & _
                "[fldBatchProductID], " & _
                "[fldBatchID], " & _
                "[fldProductCode], " & _
                "[fldBatchProductQuantity], " & _
                "[fldBatchProductWeight], " & _
                "[fldBatchProductBatchNo], " & _
                "[fldBatchProductUsedBy] " & _
                "FROM [BatchProduct]"
            For Each oParam In aspParams
                If Not oParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & oParam.ParameterName)
                End If
                colsParams.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & oParam.ParameterName)
            Next
            If colsParams.Count > 0 Then
                strQuery &= " WHERE " & Join(colsParams.ToArray, " AND ")
            End If

            Using conSql As New SqlConnection(Connection.PcsConnectionString)

                conSql.Open()

                Using cmdSql As New SqlCommand(strQuery, conSql)

                    cmdSql.CommandTimeout = 30
                    cmdSql.Parameters.AddRange(aspParams)

                    Using adpSql As New SqlDataAdapter(cmdSql)

                        ' This table is returned even if empty; a filter that matches nothing
                        ' gives zero rows, not Nothing.
                        dtBatchProduct = New clsDtBatchProduct

                        adpSql.Fill(dtBatchProduct)

                    End Using

                End Using

                conSql.Close()

            End Using

        Catch exThread As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbBatchProduct.GetDataTable: Error retrieving data from table ""BatchProduct"": " & ex.Message, ex)

        End Try

        Return dtBatchProduct

    End Function

    ''' <summary>
    ''' Combines the equality filter of GetDataTable(ParamArray) with sorting. The order-by argument
    ''' comes first because a ParamArray must be the last parameter.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtBatchProduct

        Dim dtBatchProduct As clsDtBatchProduct = Nothing

        Try

            Dim strQuery As String
            Dim oParam As SqlParameter
            Dim colsParams As New List(Of String)

            strQuery = "SELECT " & _
                "[fldBatchProductID], " & _
                "[fldBatchID], " & _
                "[fldProductCode], " & _
                "[fldBatchProductQuantity], " & _
                "[fldBatchProductWeight], " & _
                "[fldBatchProductBatchNo], " & _
                "[fldBatchProductUsedBy] " & _
                "FROM [BatchProduct]"
            For Each oParam In aspParams
                If Not oParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & oParam.ParameterName)
                End If
                colsParams.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & oParam.ParameterName)
            Next
            If colsParams.Count > 0 Then
                strQuery &= " WHERE " & Join(colsParams.ToArray, " AND ")
            End If
            ' ORDER BY is appended only after the WHERE clause is complete, because SQL requires
            ' it to follow WHERE. For example: "... FROM [BatchProduct] WHERE [fldBatchID] =
            ' @fldBatchID ORDER BY " followed by the OrderByTerm result.
            strQuery &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using conSql As New SqlConnection(Connection.PcsConnectionString)

                conSql.Open()

                Using cmdSql As New SqlCommand(strQuery, conSql)

                    cmdSql.CommandTimeout = 30
                    cmdSql.Parameters.AddRange(aspParams)

                    Using adpSql As New SqlDataAdapter(cmdSql)

                        dtBatchProduct = New clsDtBatchProduct

                        adpSql.Fill(dtBatchProduct)

                    End Using

                End Using

                conSql.Close()

            End Using

        Catch exThread As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbBatchProduct.GetDataTable: Error retrieving data from table ""BatchProduct"": " & ex.Message, ex)

        End Try

        Return dtBatchProduct

    End Function

    ''' <summary>
    ''' Returns all rows matching the parameters, using LIKE for string values and equality for
    ''' everything else, without sorting.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDtBatchProduct

        Dim dtBatchProduct As clsDtBatchProduct = Nothing

        Try

            Dim strQuery As String
            Dim oParam As SqlParameter
            Dim colsParams As New List(Of String)

            strQuery = "SELECT " & _
                "[fldBatchProductID], " & _
                "[fldBatchID], " & _
                "[fldProductCode], " & _
                "[fldBatchProductQuantity], " & _
                "[fldBatchProductWeight], " & _
                "[fldBatchProductBatchNo], " & _
                "[fldBatchProductUsedBy] " & _
                "FROM [BatchProduct]"
            For Each oParam In aspParams
                If Not oParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & oParam.ParameterName)
                End If
                ' Wildcards must be part of the parameter value itself. The query text only
                ' switches the operator from "=" to LIKE.
                If TypeOf oParam.Value Is String Then
                    colsParams.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & oParam.ParameterName)
                Else
                    colsParams.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & oParam.ParameterName)
                End If
            Next
            If colsParams.Count > 0 Then
                strQuery &= " WHERE " & Join(colsParams.ToArray, " AND ")
            End If

            Using conSql As New SqlConnection(Connection.PcsConnectionString)

                conSql.Open()

                Using cmdSql As New SqlCommand(strQuery, conSql)

                    cmdSql.CommandTimeout = 30
                    cmdSql.Parameters.AddRange(aspParams)

                    Using adpSql As New SqlDataAdapter(cmdSql)

                        dtBatchProduct = New clsDtBatchProduct

                        adpSql.Fill(dtBatchProduct)

                    End Using

                End Using

                conSql.Close()

            End Using

        Catch exThread As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbBatchProduct.GetDataTable: Error retrieving data from table ""BatchProduct"": " & ex.Message, ex)

        End Try

        Return dtBatchProduct

    End Function

    ''' <summary>
    ''' The LIKE filter of GetDataTableLike followed by an ORDER BY clause. The order-by argument
    ''' must come before the ParamArray.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtBatchProduct

        Dim dtBatchProduct As clsDtBatchProduct = Nothing

        Try

            Dim strQuery As String
            Dim oParam As SqlParameter
            Dim colsParams As New List(Of String)

            strQuery = "SELECT " & _
                "[fldBatchProductID], " & _
                "[fldBatchID], " & _
                "[fldProductCode], " & _
                "[fldBatchProductQuantity], " & _
                "[fldBatchProductWeight], " & _
                "[fldBatchProductBatchNo], " & _
                "[fldBatchProductUsedBy] " & _
                "FROM [BatchProduct]"
            For Each oParam In aspParams
                If Not oParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & oParam.ParameterName)
                End If
                If TypeOf oParam.Value Is String Then
                    colsParams.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & oParam.ParameterName)
                Else
                    colsParams.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & oParam.ParameterName)
                End If
            Next
            If colsParams.Count > 0 Then
                strQuery &= " WHERE " & Join(colsParams.ToArray, " AND ")
            End If
            ' The sort is appended after the LIKE/equality WHERE clause, or directly after FROM
            ' when no parameters are given.
            strQuery &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using conSql As New SqlConnection(Connection.PcsConnectionString)

                conSql.Open()

                Using cmdSql As New SqlCommand(strQuery, conSql)

                    cmdSql.CommandTimeout = 30
                    cmdSql.Parameters.AddRange(aspParams)

                    Using adpSql As New SqlDataAdapter(cmdSql)

                        dtBatchProduct = New clsDtBatchProduct

                        adpSql.Fill(dtBatchProduct)

                    End Using

                End Using

                conSql.Close()

            End Using

        Catch exThread As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbBatchProduct.GetDataTable: Error retrieving data from table ""BatchProduct"": " & ex.Message, ex)

        End Try

        Return dtBatchProduct

    End Function

    ''' <summary>
    ''' Same ID lookup as GetDataRow(Long), but it returns a table with every matching row instead
    ''' of just the first, and an empty table when the ID is absent.
    ''' </summary>
    Friend Overloads Shared Function GetDataTable(ByVal lngfldBatchProductID As Long) As clsDtBatchProduct

        Dim dtBatchProduct As clsDtBatchProduct = Nothing

        Try

            Dim strQuery As String

            strQuery = "SELECT " & _
                "[fldBatchProductID], " & _
                "[fldBatchID], " & _
                "[fldProductCode], " & _
                "[fldBatchProductQuantity], " & _
                "[fldBatchProductWeight], " & _
                "[fldBatchProductBatchNo], " & _
                "[fldBatchProductUsedBy] " & _
                "FROM [BatchProduct] " & _
                "WHERE [fldBatchProductID] = @fldBatchProductID"

            Using conSql As New SqlConnection(Connection.PcsConnectionString)

                conSql.Open()

                Using cmdSql As New SqlCommand(strQuery, conSql)

                    cmdSql.CommandTimeout = 30
                    ' The placeholder name here must match "@fldBatchProductID" in the query text
                    ' above.
                    cmdSql.Parameters.AddWithValue("@fldBatchProductID", lngfldBatchProductID)

                    Using adpSql As New SqlDataAdapter(cmdSql)

                        dtBatchProduct = New clsDtBatchProduct

                        adpSql.Fill(dtBatchProduct)

                    End Using

                End Using

                conSql.Close()

            End Using

        Catch exThread As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbBatchProduct.GetDataTable: Error retrieving data from table ""BatchProduct"": " & ex.Message, ex)

        End Try

        Return dtBatchProduct

    End Function

    ''' <summary>
    ''' A Long second argument selects this overload over the ParamArray one, so a fixed ID filter
    ''' is applied before the ORDER BY.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal lngfldBatchProductID As Long) As clsDtBatchProduct

        Dim dtBatchProduct As clsDtBatchProduct = Nothing

        Try

            Dim strQuery As String

            ' The WHERE clause and the ORDER BY term are joined in one literal, with ORDER BY
            ' following the ID condition.
            strQuery = "SELECT " & _
                "[fldBatchProductID], " & _
                "[fldBatchID], " & _
                "[fldProductCode], " & _
                "[fldBatchProductQuantity], " & _
                "[fldBatchProductWeight], " & _
                "[fldBatchProductBatchNo], " & _
                "[fldBatchProductUsedBy] " & _
                "FROM [BatchProduct] " & _
                "WHERE [fldBatchProductID] = @fldBatchProductID ORDER BY " & OrderByTerm(strOrderBy)

            Using conSql As New SqlConnection(Connection.PcsConnectionString)

                conSql.Open()

                Using cmdSql As New SqlCommand(strQuery, conSql)

                    cmdSql.CommandTimeout = 30
                    cmdSql.Parameters.AddWithValue("@fldBatchProductID", lngfldBatchProductID)

                    Using adpSql As New SqlDataAdapter(cmdSql)

                        dtBatchProduct = New clsDtBatchProduct

                        adpSql.Fill(dtBatchProduct)

                    End Using

                End Using

                conSql.Close()

            End Using

        Catch exThread As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbBatchProduct.GetDataTable: Error retrieving data from table ""BatchProduct"": " & ex.Message, ex)

        End Try

        Return dtBatchProduct

    End Function

    ''' <summary>
    ''' Reads the whole table into a typed dataset rather than a standalone typed table.
    ''' </summary>
    Friend Overloads Shared Function GetDataSet() As clsDsBatchProduct

        Dim dsBatchProduct As clsDsBatchProduct = Nothing

        Try

            Dim strQuery As String

            strQuery = "SELECT " & _
                "[fldBatchProductID], " & _
                "[fldBatchID], " & _
                "[fldProductCode], " & _
                "[fldBatchProductQuantity], " & _
                "[fldBatchProductWeight], " & _
                "[fldBatchProductBatchNo], " & _
                "[fldBatchProductUsedBy] " & _
                "FROM [BatchProduct]"

            Using conSql As New SqlConnection(Connection.PcsConnectionString)

                conSql.Open()

                Using cmdSql As New SqlCommand(strQuery, conSql)

                    cmdSql.CommandTimeout = 30

                    Using adpSql As New SqlDataAdapter(cmdSql)

                        ' As with the tables, the dataset is not disposed here; the caller owns
                        ' it.
                        dsBatchProduct = New clsDsBatchProduct

                        ' The table name argument makes Fill load the rows into the dataset table
                        ' called "BatchProduct".
                        adpSql.Fill(dsBatchProduct, "BatchProduct")

                    End Using

                End Using

                conSql.Close()

            End Using

        Catch exThread As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbBatchProduct.GetDataSet: Error retrieving data from table ""BatchProduct"": " & ex.Message, ex)

        End Try

        Return dsBatchProduct

    End Function

    ''' <summary>
    ''' The dataset form of GetDataTableSort: all rows, ordered by the OrderByTerm result, loaded
    ''' into the dataset's "BatchProduct" table.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsBatchProduct

        Dim dsBatchProduct As clsDsBatchProduct = Nothing

        Try

            Dim strQuery As String

            strQuery = "SELECT " & _
                "[fldBatchProductID], " & _
                "[fldBatchID], " & _
                "[fldProductCode], " & _
                "[fldBatchProductQuantity], " & _
                "[fldBatchProductWeight], " & _
                "[fldBatchProductBatchNo], " & _
                "[fldBatchProductUsedBy] " & _
                "FROM [BatchProduct] ORDER BY " & OrderByTerm(strOrderBy)

            Using conSql As New SqlConnection(Connection.PcsConnectionString)

                conSql.Open()

                Using cmdSql As New SqlCommand(strQuery, conSql)

                    cmdSql.CommandTimeout = 30

                    Using adpSql As New SqlDataAdapter(cmdSql)

                        dsBatchProduct = New clsDsBatchProduct

                        ' The rows arrive already in the order set by the ORDER BY clause, so the
                        ' dataset table holds them in that order.
                        adpSql.Fill(dsBatchProduct, "BatchProduct")

                    End Using

                End Using

                conSql.Close()

            End Using

        Catch exThread As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbBatchProduct.GetDataSet: Error retrieving data from table ""BatchProduct"": " & ex.Message, ex)

        End Try

        Return dsBatchProduct

    End Function

    ''' <summary>
    ''' The dataset form of GetDataTable(ParamArray): the parameters are checked and joined with AND
    ''' into equality conditions, and an empty ParamArray reads every row.
    ''' </summary>
    Friend Overloads Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsBatchProduct

        Dim dsBatchProduct As clsDsBatchProduct = Nothing

        Try

            Dim strQuery As String
            Dim oParam As SqlParameter
            Dim colsParams As New List(Of String)

            strQuery = "SELECT " & _
                "[fldBatchProductID], " & _
                "[fldBatchID], " & _
                "[fldProductCode], " & _
                "[fldBatchProductQuantity], " & _
                "[fldBatchProductWeight], " & _
                "[fldBatchProductBatchNo], " & _
                "[fldBatchProductUsedBy] " & _
                "FROM [BatchProduct]"
            For Each oParam In aspParams
                If Not oParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & oParam.ParameterName)
                End If
                colsParams.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & oParam.ParameterName)
            Next
            If colsParams.Count > 0 Then
                strQuery &= " WHERE " & Join(colsParams.ToArray, " AND ")
            End If

            Using conSql As New SqlConnection(Connection.PcsConnectionString)

                conSql.Open()

                Using cmdSql As New SqlCommand(strQuery, conSql)

                    cmdSql.CommandTimeout = 30
                    cmdSql.Parameters.AddRange(aspParams)

                    Using adpSql As New SqlDataAdapter(cmdSql)

                        dsBatchProduct = New clsDsBatchProduct

                        ' Matching rows go into the "BatchProduct" table of the new dataset, and
                        ' zero matches leave that table empty.
                        adpSql.Fill(dsBatchProduct, "BatchProduct")

                    End Using

                End Using

                conSql.Close()

            End Using

        Catch exThread As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbBatchProduct.GetDataSet: Error retrieving data from table ""BatchProduct"": " & ex.Message, ex)

        End Try

        ' On success this is always a new dataset; errors have already been rethrown as
        ' ApplicationException.
        Return dsBatchProduct

    End Function

#End Region

End Class
