Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPosPriceBreakQuantity

    ''' <summary>
    ''' Get a DataRow for the specified PosPriceBreakQuantity.
    ''' </summary>
    ''' <param name="scConnection">An open database connection.</param>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal guidPriceBreakQuantityID As Guid) As clsDrPosPriceBreakQuantity
        ' This stays Nothing when no row has the given ID, and callers receive Nothing in that
        ' case.
        Dim drFound As clsDrPosPriceBreakQuantity = Nothing

        Try
            'Create command
            Dim strSql As String = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active] " & _
               "FROM [PosPriceBreakQuantity] " & _
               "WHERE [PriceBreakQuantityID] = @PriceBreakQuantityID"

            'Allocate command object
            Using scCmd As New SqlCommand(strSql, scConnection)
                ' CommandTimeout is in seconds, and 30 matches the SqlCommand default. A value
                ' of 0 would remove the limit.
                scCmd.CommandTimeout = 30

                'Define parameters
                scCmd.Parameters.AddWithValue("@PriceBreakQuantityID", guidPriceBreakQuantityID)

                'Create the DataAdapter & DataTable
                Using sdaAdapater As New SqlDataAdapter(scCmd)
                    Using dt As New clsDtPosPriceBreakQuantity
                        ' Fill matches result columns to the typed table by name, so the
                        ' SELECT list must keep the column names of
                        ' clsDtPosPriceBreakQuantity. If the connection is closed, Fill opens
                        ' it and closes it again afterwards.
                        sdaAdapater.Fill(dt)

                        'Get the specified object from the PosPriceBreakQuantity datatable if it exists.
                        If dt.Rows.Count > 0 Then
                            'Get the first row from the DataTable
                            drFound = DirectCast(dt.Rows(0), clsDrPosPriceBreakQuantity)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' A ThreadAbortException is rethrown unchanged so that an abort is not turned into
            ' an ApplicationException. This Catch must stay ahead of the general one, or the
            ' general one would take it.
            Throw
        Catch ex As Exception
            ' Every other failure is wrapped with the method and table name, and the original
            ' exception is kept as InnerException.
            Throw New ApplicationException("clsDbPosPriceBreakQuantity.GetDataRow: Error retrieving data from table ""PosPriceBreakQuantity"": " & ex.Message, ex)
        End Try

        Return drFound

    End Function

    ''' <summary>
    ''' Get a DataTable for all PosPriceBreakQuantity.
    ''' </summary>
    ''' <param name="scConnection">An open database connection.</param>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDtPosPriceBreakQuantity

        ' This is the same SELECT as GetDataRow without a WHERE clause. Without an ORDER BY,
        ' SQL Server gives no guaranteed row order.
        Try
            'Create command
            Dim strSql As String = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active] FROM [PosPriceBreakQuantity]"

            'Allocate command object
            Using scCmd As New SqlCommand(strSql, scConnection)
                scCmd.CommandTimeout = 30

                'Create the DataAdapter & DataTable
                Using sdaAdapater As New SqlDataAdapter(scCmd)
                    Dim dt As New clsDtPosPriceBreakQuantity
                    sdaAdapater.Fill(dt)
                    ' The table goes back to the caller, who owns it. Returning inside the
                    ' Using blocks still disposes the adapter and the command.
                    Return dt
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosPriceBreakQuantity.GetDataTable: Error retrieving data from table ""PosPriceBreakQuantity"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Get a DataTable for the specified sort string.
    ''' </summary>
    ''' <param name="strOrderBy">A comma delimited set of column names to sort by. sample " Code, [Description] DESC".</param>
    ''' <param name="scConnection">An open database connection.</param>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDtPosPriceBreakQuantity

        ' strOrderBy is placed into the SQL text exactly as given, so it must be a valid ORDER
        ' BY list, for example "[BreakQuantity], [PriceEachIncGst] DESC".
        Try
            'Create command
            Dim strSql As String = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active] FROM [PosPriceBreakQuantity] " & _
                   "ORDER BY " & OrderByTerm(strOrderBy)

            'Allocate command object
            Using scCmd As New SqlCommand(strSql, scConnection)
                scCmd.CommandTimeout = 30

                'Create the DataAdapter & DataTable
                Using sdaAdapater As New SqlDataAdapter(scCmd)
                    Dim dt As New clsDtPosPriceBreakQuantity
                    sdaAdapater.Fill(dt)
                    Return dt
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosPriceBreakQuantity.GetDataTable: Error retrieving data from table ""PosPriceBreakQuantity"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Get a DataTable for the specified PosPriceBreakQuantity on the specified criteria.
    ''' </summary>
    ''' <param name="scConnection">An open database connection.</param>
    ''' <param name="aspParams">An array of SqlParameters against which to search.</param>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtPosPriceBreakQuantity

        ' The SQL text is built from the parameter names before the command exists, so the
        ' names decide both the columns and the placeholders.
        Try
            'Prepare the manual SQL text.
            Dim lst As New List(Of String)

            'Create command
            Dim strSql As String = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active] FROM [PosPriceBreakQuantity]"
            For Each parameter In aspParams
                ' A name without a leading '@' throws here before any SQL runs. The outer
                ' Catch then wraps this ApplicationException in another one carrying the
                ' method and table name.
                If (parameter.ParameterName.StartsWith("@") = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
                End If
                ' The column name is the parameter name with '@' trimmed, so each parameter
                ' must be named after a column. For example, "@PriceBreakID" becomes
                ' "[PriceBreakID] = @PriceBreakID", and the same name is both the column and
                ' the placeholder.
                lst.Add("[" & parameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & parameter.ParameterName)
            Next
            ' With no parameters the WHERE clause is left out and every row is returned. With
            ' several parameters the conditions are joined with AND, so a row must match all
            ' of them.
            If (lst.Count > 0) Then
                strSql &= " WHERE " & Join(lst.ToArray, " AND ")
            End If

            'Allocate command object
            Using scCmd As New SqlCommand(strSql, scConnection)
                scCmd.CommandTimeout = 30

                'Assign the parameters
                scCmd.Parameters.AddRange(aspParams)

                'Create the DataAdapter & DataTable
                Using sdaAdapater As New SqlDataAdapter(scCmd)
                    Dim dt As New clsDtPosPriceBreakQuantity
                    sdaAdapater.Fill(dt)
                    Return dt
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosPriceBreakQuantity.GetDataTable: Error retrieving data from table ""PosPriceBreakQuantity"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Get a DataTable for the specified PosPriceBreakQuantity on the specified criteria.
    ''' </summary>
    ''' <param name="strOrderBy">A comma delimited set of column names to sort by. sample " Code, [Description] DESC".</param>
    ''' <param name="scConnection">An open database connection.</param>
    ''' <param name="aspParams">An array of SqlParameters against which to search.</param>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtPosPriceBreakQuantity

        Try
            'Prepare the manual SQL text.
            Dim lst As New List(Of String)

            'Create command
            Dim strSql As String = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active] FROM [PosPriceBreakQuantity]"
            ' The same name rules apply as in GetDataTable: each name needs a leading '@', and
            ' the text after it must be a column.
            For Each parameter In aspParams
                If (parameter.ParameterName.StartsWith("@") = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
                End If
                ' For example, "@Active" becomes "[Active] = @Active", and all conditions are
                ' joined with AND.
                lst.Add("[" & parameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & parameter.ParameterName)
            Next
            ' With no parameters, the query returns every row in the requested order.
            If (lst.Count > 0) Then
                strSql &= " WHERE " & Join(lst.ToArray, " AND ")
            End If
            ' ORDER BY has to follow WHERE, so it is appended only after the filter text is
            ' complete.
            strSql += " ORDER BY " & OrderByTerm(strOrderBy)

            'Allocate command object
            Using scCmd As New SqlCommand(strSql, scConnection)
                scCmd.CommandTimeout = 30

                'Assign the parameters
                scCmd.Parameters.AddRange(aspParams)

                'Create the DataAdapter & DataTable
                Using sdaAdapater As New SqlDataAdapter(scCmd)
                    Dim dt As New clsDtPosPriceBreakQuantity
                    sdaAdapater.Fill(dt)
                    Return dt
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosPriceBreakQuantity.GetDataTable: Error retrieving data from table ""PosPriceBreakQuantity"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Get a DataTable for the specified PosPriceBreakQuantity on the specified criteria.
    ''' </summary>
    ''' <param name="scConnection">An open database connection.</param>
    ''' <param name="aspParams">An array of SqlParameters against which to search.</param>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtPosPriceBreakQuantity

        Try
            'Prepare the manual SQL text.
            Dim lst As New List(Of String)

            'Create command
            Dim strSql As String = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active] FROM [PosPriceBreakQuantity]"
            ' Each parameter is checked for a leading '@' before its condition is built.
            For Each parameter In aspParams
                If (parameter.ParameterName.StartsWith("@") = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
                End If
                ' Only String values are compared with LIKE, so the caller puts any wildcards
                ' such as '%' or '_' into the value itself. Guid, numeric, Boolean and DBNull
                ' values fall through to "=". With the default ANSI_NULLS setting, "=" never
                ' matches a NULL column.
                If TypeOf parameter.Value Is String Then
                    ' A String value such as "%5%" makes this a pattern match. A String
                    ' without wildcard characters matches only that text.
                    lst.Add("[" & parameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & parameter.ParameterName)
                Else
                    lst.Add("[" & parameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & parameter.ParameterName)
                End If
            Next
            ' With an empty aspParams, this returns every row, just as GetDataTable does.
            If (lst.Count > 0) Then
                strSql &= " WHERE " & Join(lst.ToArray, " AND ")
            End If

            'Allocate command object
            Using scCmd As New SqlCommand(strSql, scConnection)
                scCmd.CommandTimeout = 30

                'Assign the parameters
                scCmd.Parameters.AddRange(aspParams)

                'Create the DataAdapter & DataTable
                Using sdaAdapater As New SqlDataAdapter(scCmd)
                    Dim dt As New clsDtPosPriceBreakQuantity
                    sdaAdapater.Fill(dt)
                    Return dt
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosPriceBreakQuantity.GetDataTable: Error retrieving data from table ""PosPriceBreakQuantity"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Get a DataTable for the specified PosPriceBreakQuantity on the specified criteria.
    ''' </summary>
    ''' <param name="strOrderBy">A comma delimited set of column names to sort by. sample " Code, [Description] DESC".</param>
    ''' <param name="scConnection">An open database connection.</param>
    ''' <param name="aspParams">An array of SqlParameters against which to search.</param>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtPosPriceBreakQuantity

        Try
            'Prepare the manual SQL text.
            Dim lst As New List(Of String)

            'Create command
            Dim strSql As String = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active] FROM [PosPriceBreakQuantity]"
            ' The name checks and the LIKE or "=" choice are the same as in GetDataTableLike.
            For Each parameter In aspParams
                If (parameter.ParameterName.StartsWith("@") = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
                End If
                ' The choice depends on the .NET type of Value, not on SqlDbType. A string in
                ' Value gets LIKE even when SqlDbType says otherwise.
                If TypeOf parameter.Value Is String Then
                    lst.Add("[" & parameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & parameter.ParameterName)
                Else
                    lst.Add("[" & parameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & parameter.ParameterName)
                End If
            Next
            If (lst.Count > 0) Then
                strSql &= " WHERE " & Join(lst.ToArray, " AND ")
            End If
            ' The sort is appended after the WHERE clause and is placed into the SQL text
            ' exactly as given.
            strSql += " ORDER BY " & OrderByTerm(strOrderBy)

            'Allocate command object
            Using scCmd As New SqlCommand(strSql, scConnection)
                scCmd.CommandTimeout = 30

                'Assign the parameters
                scCmd.Parameters.AddRange(aspParams)

                'Create the DataAdapter & DataTable
                Using sdaAdapater As New SqlDataAdapter(scCmd)
                    Dim dt As New clsDtPosPriceBreakQuantity
                    sdaAdapater.Fill(dt)
                    Return dt
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosPriceBreakQuantity.GetDataTable: Error retrieving data from table ""PosPriceBreakQuantity"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Get a DataTable for the specified PosPriceBreakQuantity.
    ''' </summary>
    ''' <param name="scConnection">An open database connection.</param>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal guidPriceBreakQuantityID As Guid) As clsDtPosPriceBreakQuantity

        ' This returns the same lookup as GetDataRow, but as a whole table, so a caller can
        ' see zero or more rows.
        Try
            'Create command
            Dim strSql As String = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active] " & _
                "FROM [PosPriceBreakQuantity] " & _
                "WHERE [PriceBreakQuantityID] = @PriceBreakQuantityID"

            'Allocate command object
            Using scCmd As New SqlCommand(strSql, scConnection)
                scCmd.CommandTimeout = 30

                'Define parameters
                scCmd.Parameters.AddWithValue("@PriceBreakQuantityID", guidPriceBreakQuantityID)

                'Create the DataAdapter & DataTable
                Using sdaAdapater As New SqlDataAdapter(scCmd)
                    Dim dt As New clsDtPosPriceBreakQuantity
                    sdaAdapater.Fill(dt)
                    Return dt
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosPriceBreakQuantity.GetDataTable: Error retrieving data from table ""PosPriceBreakQuantity"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Get a DataTable for the specified PosPriceBreakQuantity.
    ''' </summary>
    ''' <param name="strOrderBy">"Code, [Description] DESC"</param>
    ''' <param name="scConnection">An open database connection.</param>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal guidPriceBreakQuantityID As Guid) As clsDtPosPriceBreakQuantity

        ' Sorting here applies only among the rows that share the given ID.
        Try
            'Create command
            Dim strSql As String = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active] " & _
                   "FROM [PosPriceBreakQuantity] " & _
                   "WHERE [PriceBreakQuantityID] = @PriceBreakQuantityID " & _
                   "ORDER BY " & OrderByTerm(strOrderBy)

            'Allocate command object
            Using scCmd As New SqlCommand(strSql, scConnection)
                ' CommandTimeout is 30 seconds, the same as in every other method.
                scCmd.CommandTimeout = 30

                'Define parameters
                scCmd.Parameters.AddWithValue("@PriceBreakQuantityID", guidPriceBreakQuantityID)

                'Create the DataAdapter & DataTable
                Using sdaAdapater As New SqlDataAdapter(scCmd)
                    Dim dt As New clsDtPosPriceBreakQuantity
                    sdaAdapater.Fill(dt)
                    Return dt
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosPriceBreakQuantity.GetDataTable: Error retrieving data from table ""PosPriceBreakQuantity"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Get a DataSet for all PosPriceBreakQuantity.
    ''' </summary>
    ''' <param name="scConnection">An open database connection.</param>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsPosPriceBreakQuantity

        ' This returns a data set holding every row, filled into its PosPriceBreakQuantity
        ' table.
        Try
            'Create command
            Dim strSql As String = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active] FROM [PosPriceBreakQuantity]"

            'Allocate command object
            Using scCmd As New SqlCommand(strSql, scConnection)
                scCmd.CommandTimeout = 30

                'Use the command in a DataAdapter to fill the DataSet
                Using sdaAdapter As New SqlDataAdapter(scCmd)
                    Dim ds As New clsDsPosPriceBreakQuantity
                    ' Passing the name "PosPriceBreakQuantity" makes Fill load rows into the
                    ' data set table with that name. Any other name would make Fill add a new
                    ' untyped table and leave the typed table empty.
                    sdaAdapter.Fill(ds, "PosPriceBreakQuantity")
                    Return ds
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosPriceBreakQuantity.GetDataSet: Error retrieving data from table ""PosPriceBreakQuantity"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Get a DataSet for the specified Sort.
    ''' </summary>
    ''' <param name="strOrderBy">"Code, [Description] DESC"</param>
    ''' <param name="scConnection">An open database connection.</param>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDsPosPriceBreakQuantity

        ' strOrderBy is placed into the SQL text as given, so it must be a valid ORDER BY
        ' list.
        Try
            'Create command
            Dim strSql As String = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active] FROM [PosPriceBreakQuantity] ORDER BY " & OrderByTerm(strOrderBy)

            'Allocate command object
            Using scCmd As New SqlCommand(strSql, scConnection)
                scCmd.CommandTimeout = 30

                'Use the command in a DataAdapter to fill the DataSet
                Using sdaAdapter As New SqlDataAdapter(scCmd)
                    Dim ds As New clsDsPosPriceBreakQuantity
                    ' The table name must match the typed data set's table name, or the rows
                    ' land in a new untyped table.
                    sdaAdapter.Fill(ds, "PosPriceBreakQuantity")
                    Return ds
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosPriceBreakQuantity.GetDataSet: Error retrieving data from table ""PosPriceBreakQuantity"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Get a DataSet for the specified PosPriceBreakQuantity on the specified criteria.
    ''' </summary>
    ''' <param name="scConnection">An open database connection.</param>
    ''' <param name="aspParams">An array of SqlParameters against which to search.</param>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsPosPriceBreakQuantity

        ' This builds the filter in the same way as GetDataTable, with "=" only, and joins the
        ' conditions with AND.
        Try
            'Prepare the manual SQL text.
            Dim lst As New List(Of String)

            'Create command
            Dim strSql As String = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active] FROM [PosPriceBreakQuantity]"
            ' A parameter name without a leading '@' stops the call before the command is
            ' created.
            For Each parameter In aspParams
                If (parameter.ParameterName.StartsWith("@") = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
                End If
                lst.Add("[" & parameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & parameter.ParameterName)
            Next
            If (lst.Count > 0) Then
                strSql &= " WHERE " & Join(lst.ToArray, " AND ")
            End If

            'Allocate command object
            Using scCmd As New SqlCommand(strSql, scConnection)
                scCmd.CommandTimeout = 30

                'Assign the parameters
                scCmd.Parameters.AddRange(aspParams)

                'Use the command in a DataAdapter to fill the DataSet
                Using sdaAdapter As New SqlDataAdapter(scCmd)
                    Dim ds As New clsDsPosPriceBreakQuantity
                    sdaAdapter.Fill(ds, "PosPriceBreakQuantity")
                    Return ds
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosPriceBreakQuantity.GetDataSet: Error retrieving data from table ""PosPriceBreakQuantity"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Get a DataSet for the specified PosPriceBreakQuantity on the specified criteria.
    ''' </summary>
    ''' <param name="strOrderBy">"Code, [Description] DESC"</param>
    ''' <param name="scConnection">An open database connection.</param>
    ''' <param name="aspParams">An array of SqlParameters against which to search.</param>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsPosPriceBreakQuantity

        ' The filter comes first and the sort is appended after it, in the same way as
        ' GetDataTableSort.
        Try
            'Prepare the manual SQL text.
            Dim lst As New List(Of String)

            'Create command
            Dim strSql As String = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active] FROM [PosPriceBreakQuantity]"
            For Each parameter In aspParams
                If (parameter.ParameterName.StartsWith("@") = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
                End If
                lst.Add("[" & parameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & parameter.ParameterName)
            Next
            If (lst.Count > 0) Then
                strSql &= " WHERE " & Join(lst.ToArray, " AND ")
            End If
            strSql += " ORDER BY " & OrderByTerm(strOrderBy)

            'Allocate command object
            Using scCmd As New SqlCommand(strSql, scConnection)
                scCmd.CommandTimeout = 30

                'Assign the parameters
                scCmd.Parameters.AddRange(aspParams)

                'Use the command in a DataAdapter to fill the DataSet
                Using sdaAdapter As New SqlDataAdapter(scCmd)
                    Dim ds As New clsDsPosPriceBreakQuantity
                    sdaAdapter.Fill(ds, "PosPriceBreakQuantity")
                    Return ds
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosPriceBreakQuantity.GetDataSet: Error retrieving data from table ""PosPriceBreakQuantity"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Get a DataSet for the specified PosPriceBreakQuantity on the specified criteria.
    ''' </summary>
    ''' <param name="scConnection">An open database connection.</param>
    ''' <param name="aspParams">An array of SqlParameters against which to search.</param>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsPosPriceBreakQuantity

        ' The LIKE or "=" choice follows the value type, as in GetDataTableLike.
        Try
            'Prepare the manual SQL text.
            Dim lst As New List(Of String)

            'Create command
            Dim strSql As String = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active] FROM [PosPriceBreakQuantity]"
            For Each parameter In aspParams
                If (parameter.ParameterName.StartsWith("@") = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
                End If
                ' Only String values are compared with LIKE. Guid and numeric values fall
                ' through to "=".
                If TypeOf parameter.Value Is String Then
                    lst.Add("[" & parameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & parameter.ParameterName)
                Else
                    lst.Add("[" & parameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & parameter.ParameterName)
                End If
            Next
            If (lst.Count > 0) Then
                strSql &= " WHERE " & Join(lst.ToArray, " AND ")
            End If

            'Allocate command object
            Using scCmd As New SqlCommand(strSql, scConnection)
                scCmd.CommandTimeout = 30

                'Assign the parameters
                scCmd.Parameters.AddRange(aspParams)

                'Use the command in a DataAdapter to fill the DataSet
                Using sdaAdapter As New SqlDataAdapter(scCmd)
                    Dim ds As New clsDsPosPriceBreakQuantity
                    sdaAdapter.Fill(ds, "PosPriceBreakQuantity")
                    Return ds
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosPriceBreakQuantity.GetDataSet: Error retrieving data from table ""PosPriceBreakQuantity"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Get a DataSet for the specified PosPriceBreakQuantity on the specified criteria.
    ''' </summary>
    ''' <param name="strOrderBy">"Code, [Description] DESC"</param>
    ''' <param name="scConnection">An open database connection.</param>
    ''' <param name="aspParams">An array of SqlParameters against which to search.</param>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsPosPriceBreakQuantity

        ' The filter uses LIKE for strings, is joined with AND, and is followed by the given
        ' sort.
        Try
            'Prepare the manual SQL text.
            Dim lst As New List(Of String)

            'Create command
            Dim strSql As String = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active] FROM [PosPriceBreakQuantity]"
            For Each parameter In aspParams
                If (parameter.ParameterName.StartsWith("@") = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
                End If
                If TypeOf parameter.Value Is String Then
                    lst.Add("[" & parameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & parameter.ParameterName)
                Else
                    lst.Add("[" & parameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & parameter.ParameterName)
                End If
            Next
            If (lst.Count > 0) Then
                strSql &= " WHERE " & Join(lst.ToArray, " AND ")
            End If
            ' The sort must follow the WHERE clause, so it is appended only after the filter
            ' is complete.
            strSql += " ORDER BY " & OrderByTerm(strOrderBy)

            'Allocate command object
            Using scCmd As New SqlCommand(strSql, scConnection)
                scCmd.CommandTimeout = 30

                'Assign the parameters
                scCmd.Parameters.AddRange(aspParams)

                'Use the command in a DataAdapter to fill the DataSet
                Using sdaAdapter As New SqlDataAdapter(scCmd)
                    Dim ds As New clsDsPosPriceBreakQuantity
                    ' The name "PosPriceBreakQuantity" sends the rows into the typed table of
                    ' the data set.
                    sdaAdapter.Fill(ds, "PosPriceBreakQuantity")
                    Return ds
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosPriceBreakQuantity.GetDataSet: Error retrieving data from table ""PosPriceBreakQuantity"": " & ex.Message, ex)
        End Try

    End Function

End Class
