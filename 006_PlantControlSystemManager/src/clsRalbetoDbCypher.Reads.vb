Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbCypher

#Region "		GetDataTable"

    ''' <summary>
    ''' Returns the Cypher rows that match every given parameter. Each parameter's name, without its
    ''' '@', is used as a column name. With no parameters the WHERE clause is left off and the whole
    ''' table comes back. A filter that matches nothing gives an empty table, never Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDtCypher

        '** Create a new DataTable to hold the requested data.
        Dim dt As clsRalbetoDtCypher
        Try
            Dim strSql As String
            Dim aspWhere As New List(Of String)
            strSql = "SELECT [CyhperType] FROM [Cypher]"
            '** Combine the column names and parameter names into the statement.
            For Each sp As SqlParameter In aspParams
                ' This check runs before the connection opens, so a bad name fails without a round
                ' trip. The ApplicationException thrown here is caught below and wrapped again, so
                ' callers find it as the InnerException.
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' For example, a parameter named "@CyhperType" becomes "[CyhperType] =
                ' @CyhperType". The text after '@' must be a real column of Cypher, or the server
                ' rejects the statement.
                aspWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next
            ' Two parameters give "WHERE [A] = @A AND [B] = @B". Conditions are only ever joined
            ' with AND, so each added parameter narrows the result.
            If aspWhere.Count > 0 Then strSql &= " WHERE " & Join(aspWhere.ToArray, " AND ")

            Using conn As New SqlConnection(Connection.RalbetoConnectionString)
                conn.Open()

                Using cmd As New SqlCommand(strSql, conn)
                    ' This is half the 30-second SqlCommand default. A slower query ends in a
                    ' timeout error, which is wrapped like any other failure.
                    cmd.CommandTimeout = 15 'seconds
                    ' These parameter objects now belong to this command's collection. Adding one
                    ' to another command while it is still held there throws ArgumentException, so
                    ' pass new parameter objects on each call.
                    cmd.Parameters.AddRange(aspParams)

                    Using dad As New SqlDataAdapter(cmd)
                        '** Fill the dataset, and specify the table to fill from the returned data.
                        dt = New clsRalbetoDtCypher : dad.Fill(dt)
                    End Using
                End Using

                conn.Close()
            End Using

        Catch err_thr As Threading.ThreadAbortException
            ' This handler must stay ahead of the general one so that a thread abort is not
            ' wrapped in ApplicationException. The runtime would re-raise it at the end of the
            ' catch in any case.
            Throw 'pass this internal thread control-flow exception through
        Catch err_any As Exception
            ' Every other failure is wrapped with the table name, including the parameter and
            ' ORDER BY checks above. The original exception is kept as InnerException.
            Throw New ApplicationException("clsRalbetoDbCypher.GetDataTable: Error retrieving data from table ""Cypher"": " & err_any.Message, err_any)
        End Try
        '** Return the populated table.
        Return dt
    End Function

    ''' <summary>
    ''' Uses the same equality filter as GetDataTable, then sorts by the caller's ORDER BY text.
    ''' </summary>
    Friend Shared Function GetDataTableSort(strOrderBy As String, ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDtCypher

        '** Create a new DataTable to hold the requested data.
        Dim dt As clsRalbetoDtCypher
        Try
            Dim strSql As String
            Dim aspWhere As New List(Of String)
            strSql = "SELECT [CyhperType] FROM [Cypher]"
            '** Combine the column names and parameter names into the statement.
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                aspWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next
            If aspWhere.Count > 0 Then strSql &= " WHERE " & Join(aspWhere.ToArray, " AND ")
            ' The pattern allows only column names, each with an optional ASC or DESC. Text
            ' such as "[CyhperType] DESC" or "Cypher.CyhperType ASC" passes, while
            ' parentheses, quotes, semicolons and dashes are refused. A Nothing value makes
            ' IsMatch throw, and that error is wrapped below.
            If Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            ' ORDER BY must come after the WHERE clause, so the sort text is appended only after
            ' the filter has been built.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using conn As New SqlConnection(Connection.RalbetoConnectionString)
                conn.Open()

                Using cmd As New SqlCommand(strSql, conn)
                    cmd.CommandTimeout = 15 'seconds
                    cmd.Parameters.AddRange(aspParams)

                    Using dad As New SqlDataAdapter(cmd)
                        '** Fill the dataset, and specify the table to fill from the returned data.
                        dt = New clsRalbetoDtCypher : dad.Fill(dt)
                    End Using
                End Using

                conn.Close()
            End Using

        Catch err_thr As Threading.ThreadAbortException
            Throw 'pass this internal thread control-flow exception through
        Catch err_any As Exception
            Throw New ApplicationException("clsRalbetoDbCypher.GetDataTable: Error retrieving data from table ""Cypher"": " & err_any.Message, err_any)
        End Try
        '** Return the populated table.
        Return dt
    End Function

    ''' <summary>
    ''' String values are compared with LIKE, so the caller supplies any wildcards. For example,
    ''' "AB%" matches every CyhperType that starts with "AB". Values of any other type still use
    ''' exact equality.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDtCypher

        '** Create a new DataTable to hold the requested data.
        Dim dt As clsRalbetoDtCypher
        Try
            Dim strSql As String
            Dim aspWhere As New List(Of String)
            strSql = "SELECT [CyhperType] FROM [Cypher]"
            '** Combine the column names and parameter names into the statement.
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' The choice depends only on the runtime type of Value, not on SqlDbType. DBNull,
                ' numbers and dates all take the '=' branch.
                If TypeOf sp.Value Is String Then
                    aspWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    aspWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next
            If aspWhere.Count > 0 Then strSql &= " WHERE " & Join(aspWhere.ToArray, " AND ")

            Using conn As New SqlConnection(Connection.RalbetoConnectionString)
                conn.Open()

                Using cmd As New SqlCommand(strSql, conn)
                    cmd.CommandTimeout = 15 'seconds
                    cmd.Parameters.AddRange(aspParams)

                    Using dad As New SqlDataAdapter(cmd)
                        '** Fill the dataset, and specify the table to fill from the returned data.
                        dt = New clsRalbetoDtCypher : dad.Fill(dt)
                    End Using
                End Using

                conn.Close()
            End Using

        Catch err_thr As Threading.ThreadAbortException
            Throw 'pass this internal thread control-flow exception through
        Catch err_any As Exception
            Throw New ApplicationException("clsRalbetoDbCypher.GetDataTable: Error retrieving data from table ""Cypher"": " & err_any.Message, err_any)
        End Try
        '** Return the populated table.
        Return dt
    End Function

    ''' <summary>
    ''' Combines the LIKE matching of GetDataTableLike with a caller-supplied sort order.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(strOrderBy As String, ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDtCypher

        '** Create a new DataTable to hold the requested data.
        Dim dt As clsRalbetoDtCypher
        Try
            Dim strSql As String
            Dim aspWhere As New List(Of String)
            strSql = "SELECT [CyhperType] FROM [Cypher]"
            '** Combine the column names and parameter names into the statement.
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                If TypeOf sp.Value Is String Then
                    aspWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    aspWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next
            If aspWhere.Count > 0 Then strSql &= " WHERE " & Join(aspWhere.ToArray, " AND ")
            ' The same sort-text check as GetDataTableSort applies here, and it runs before the
            ' text is joined to the statement.
            If Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using conn As New SqlConnection(Connection.RalbetoConnectionString)
                conn.Open()

                Using cmd As New SqlCommand(strSql, conn)
                    cmd.CommandTimeout = 15 'seconds
                    cmd.Parameters.AddRange(aspParams)

                    Using dad As New SqlDataAdapter(cmd)
                        '** Fill the dataset, and specify the table to fill from the returned data.
                        dt = New clsRalbetoDtCypher : dad.Fill(dt)
                    End Using
                End Using

                conn.Close()
            End Using

        Catch err_thr As Threading.ThreadAbortException
            Throw 'pass this internal thread control-flow exception through
        Catch err_any As Exception
            Throw New ApplicationException("clsRalbetoDbCypher.GetDataTable: Error retrieving data from table ""Cypher"": " & err_any.Message, err_any)
        End Try
        '** Return the populated table.
        Return dt
    End Function

#End Region

#Region "		GetDataTable: Primary Key Fields."

    ''' <summary>
    ''' Looks up a single CyhperType by exact match, so the returned table holds that row or is
    ''' empty.
    ''' </summary>
    Friend Shared Function GetDataTable(strCyhperType As String) As clsRalbetoDtCypher

        '** Create a new DataTable to hold the requested data.
        Dim dt As clsRalbetoDtCypher
        Try
            Dim strSql As String
            strSql = "SELECT [CyhperType] FROM [Cypher] WHERE [CyhperType] = @CyhperType"

            Using conn As New SqlConnection(Connection.RalbetoConnectionString)
                conn.Open()

                Using cmd As New SqlCommand(strSql, conn)
                    cmd.CommandTimeout = 15 'seconds
                    ' AddWithValue infers the type from the String argument, which gives NVarChar.
                    ' A Nothing argument leaves the value unset rather than DBNull, and SqlClient
                    ' then fails the command for a missing parameter value.
                    cmd.Parameters.AddWithValue("@CyhperType", strCyhperType)

                    Using dad As New SqlDataAdapter(cmd)
                        '** Fill the dataset, and specify the table to fill from the returned data.
                        dt = New clsRalbetoDtCypher : dad.Fill(dt)
                    End Using
                End Using

                conn.Close()
            End Using

        Catch err_thr As Threading.ThreadAbortException
            Throw 'pass this internal thread control-flow exception through
        Catch err_any As Exception
            Throw New ApplicationException("clsRalbetoDbCypher.GetDataTable: Error retrieving data from table ""Cypher"": " & err_any.Message, err_any)
        End Try
        '** Return the populated table.
        Return dt
    End Function

    ''' <summary>
    ''' Key lookup with a caller-supplied sort order.
    ''' </summary>
    Friend Shared Function GetDataTableSort(strOrderBy As String, strCyhperType As String) As clsRalbetoDtCypher

        '** Create a new DataTable to hold the requested data.
        Dim dt As clsRalbetoDtCypher
        Try
            Dim strSql As String
            ' The sort text is checked before it becomes part of the statement. A failed check
            ' throws before any connection is opened.
            If Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            strSql = "SELECT [CyhperType] FROM [Cypher] WHERE [CyhperType] = @CyhperType ORDER BY " & OrderByTerm(strOrderBy)

            Using conn As New SqlConnection(Connection.RalbetoConnectionString)
                conn.Open()

                Using cmd As New SqlCommand(strSql, conn)
                    cmd.CommandTimeout = 15 'seconds
                    cmd.Parameters.AddWithValue("@CyhperType", strCyhperType)

                    Using dad As New SqlDataAdapter(cmd)
                        '** Fill the dataset, and specify the table to fill from the returned data.
                        dt = New clsRalbetoDtCypher : dad.Fill(dt)
                    End Using
                End Using

                conn.Close()
            End Using

        Catch err_thr As Threading.ThreadAbortException
            Throw 'pass this internal thread control-flow exception through
        Catch err_any As Exception
            Throw New ApplicationException("clsRalbetoDbCypher.GetDataTable: Error retrieving data from table ""Cypher"": " & err_any.Message, err_any)
        End Try
        '** Return the populated table.
        Return dt
    End Function

#End Region

#Region "		GetDataSet"

    ''' <summary>
    ''' Returns the whole Cypher table inside the typed dataset.
    ''' </summary>
    Friend Shared Function GetDataSet() As clsRalbetoDsCypher

        '** Create a new DataSet to hold the requested record.
        Dim ds As clsRalbetoDsCypher
        Try
            Dim strSql As String
            strSql = "SELECT [CyhperType] FROM [Cypher]"

            Using conn As New SqlConnection(Connection.RalbetoConnectionString)
                conn.Open()

                Using cmd As New SqlCommand(strSql, conn)
                    cmd.CommandTimeout = 15 'seconds

                    ' The name "Cypher" must match the typed dataset's table. With any other name,
                    ' Fill would add a new untyped table and leave the typed one empty.
                    Using dad As New SqlDataAdapter(cmd)
                        '** Fill the dataset, and specify the table to fill from the returned data.
                        ds = New clsRalbetoDsCypher : dad.Fill(ds, "Cypher")
                    End Using
                End Using

                conn.Close()
            End Using

        Catch err_thr As Threading.ThreadAbortException
            Throw 'pass this internal thread control-flow exception through
        Catch err_any As Exception
            Throw New ApplicationException("clsRalbetoDbCypher.GetDataSet: Error retrieving data from table ""Cypher"": " & err_any.Message, err_any)
        End Try
        '** Return the populated dataset (which contains one datatable, named "Cypher").
        Return ds
    End Function

    ''' <summary>
    ''' Returns the whole Cypher table, sorted by the caller's ORDER BY text, inside the typed
    ''' dataset.
    ''' </summary>
    Friend Shared Function GetDataSetSort(strOrderBy As String) As clsRalbetoDsCypher

        '** Create a new DataSet to hold the requested record.
        Dim ds As clsRalbetoDsCypher
        Try
            Dim strSql As String
            ' No WHERE clause is built here, so the checked sort text follows the FROM clause
            ' directly.
            If Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            strSql = "SELECT [CyhperType] FROM [Cypher] ORDER BY " & OrderByTerm(strOrderBy)

            Using conn As New SqlConnection(Connection.RalbetoConnectionString)
                conn.Open()

                Using cmd As New SqlCommand(strSql, conn)
                    cmd.CommandTimeout = 15 'seconds

                    Using dad As New SqlDataAdapter(cmd)
                        '** Fill the dataset, and specify the table to fill from the returned data.
                        ds = New clsRalbetoDsCypher : dad.Fill(ds, "Cypher")
                    End Using
                End Using

                conn.Close()
            End Using

        Catch err_thr As Threading.ThreadAbortException
            Throw 'pass this internal thread control-flow exception through
        Catch err_any As Exception
            Throw New ApplicationException("clsRalbetoDbCypher.GetDataSet: Error retrieving data from table ""Cypher"": " & err_any.Message, err_any)
        End Try
        '** Return the populated dataset (which contains one datatable, named "Cypher").
        Return ds
    End Function

#End Region

#Region "		GetDataSet: Alternate Keys"

    ''' <summary>
    ''' The dataset form of GetDataTable(ParamArray). The parameters are still ANDed equality tests,
    ''' and passing none returns every row.
    ''' </summary>
    Friend Shared Function GetDataSet(ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDsCypher

        '** Create a new DataSet to hold the requested record.
        Dim ds As clsRalbetoDsCypher
        Try
            Dim strSql As String
            Dim aspWhere As New List(Of String)
            strSql = "SELECT [CyhperType] FROM [Cypher]"
            '** Combine the column names and parameter names into the statement.
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                aspWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next
            If aspWhere.Count > 0 Then strSql &= " WHERE " & Join(aspWhere.ToArray, " AND ")

            Using conn As New SqlConnection(Connection.RalbetoConnectionString)
                conn.Open()

                Using cmd As New SqlCommand(strSql, conn)
                    cmd.CommandTimeout = 15 'seconds
                    cmd.Parameters.AddRange(aspParams)

                    Using dad As New SqlDataAdapter(cmd)
                        '** Fill the dataset, and specify the table to fill from the returned data.
                        ds = New clsRalbetoDsCypher : dad.Fill(ds, "Cypher")
                    End Using
                End Using

                conn.Close()
            End Using

        Catch err_thr As Threading.ThreadAbortException
            Throw 'pass this internal thread control-flow exception through
        Catch err_any As Exception
            Throw New ApplicationException("clsRalbetoDbCypher.GetDataSet: Error retrieving data from table ""Cypher"": " & err_any.Message, err_any)
        End Try
        '** Return the populated dataset (which contains one datatable, named "Cypher").
        Return ds
    End Function

    ''' <summary>
    ''' The dataset form of GetDataTableSort(ParamArray), with the filter first and the sort last.
    ''' </summary>
    Friend Shared Function GetDataSetSort(strOrderBy As String, ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDsCypher

        '** Create a new DataSet to hold the requested record.
        Dim ds As clsRalbetoDsCypher
        Try
            Dim strSql As String
            Dim aspWhere As New List(Of String)
            strSql = "SELECT [CyhperType] FROM [Cypher]"
            '** Combine the column names and parameter names into the statement.
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                aspWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next
            If aspWhere.Count > 0 Then strSql &= " WHERE " & Join(aspWhere.ToArray, " AND ")
            If Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using conn As New SqlConnection(Connection.RalbetoConnectionString)
                conn.Open()

                Using cmd As New SqlCommand(strSql, conn)
                    cmd.CommandTimeout = 15 'seconds
                    cmd.Parameters.AddRange(aspParams)

                    Using dad As New SqlDataAdapter(cmd)
                        '** Fill the dataset, and specify the table to fill from the returned data.
                        ds = New clsRalbetoDsCypher : dad.Fill(ds, "Cypher")
                    End Using
                End Using

                conn.Close()
            End Using

        Catch err_thr As Threading.ThreadAbortException
            Throw 'pass this internal thread control-flow exception through
        Catch err_any As Exception
            Throw New ApplicationException("clsRalbetoDbCypher.GetDataSet: Error retrieving data from table ""Cypher"": " & err_any.Message, err_any)
        End Try
        '** Return the populated dataset (which contains one datatable, named "Cypher").
        Return ds
    End Function

    ''' <summary>
    ''' The dataset form of GetDataTableLike. String parameters use LIKE and all other values use
    ''' '='.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDsCypher

        '** Create a new DataSet to hold the requested record.
        Dim ds As clsRalbetoDsCypher
        Try
            Dim strSql As String
            Dim aspWhere As New List(Of String)
            strSql = "SELECT [CyhperType] FROM [Cypher]"
            '** Combine the column names and parameter names into the statement.
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                If TypeOf sp.Value Is String Then
                    aspWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    aspWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next
            If aspWhere.Count > 0 Then strSql &= " WHERE " & Join(aspWhere.ToArray, " AND ")

            Using conn As New SqlConnection(Connection.RalbetoConnectionString)
                conn.Open()

                Using cmd As New SqlCommand(strSql, conn)
                    cmd.CommandTimeout = 15 'seconds
                    cmd.Parameters.AddRange(aspParams)

                    Using dad As New SqlDataAdapter(cmd)
                        '** Fill the dataset, and specify the table to fill from the returned data.
                        ds = New clsRalbetoDsCypher : dad.Fill(ds, "Cypher")
                    End Using
                End Using

                conn.Close()
            End Using

        Catch err_thr As Threading.ThreadAbortException
            Throw 'pass this internal thread control-flow exception through
        Catch err_any As Exception
            Throw New ApplicationException("clsRalbetoDbCypher.GetDataSet: Error retrieving data from table ""Cypher"": " & err_any.Message, err_any)
        End Try
        '** Return the populated dataset (which contains one datatable, named "Cypher").
        Return ds
    End Function

    ''' <summary>
    ''' The dataset form of GetDataTableLikeSort.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(strOrderBy As String, ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDsCypher

        '** Create a new DataSet to hold the requested record.
        Dim ds As clsRalbetoDsCypher
        Try
            Dim strSql As String
            Dim aspWhere As New List(Of String)
            strSql = "SELECT [CyhperType] FROM [Cypher]"
            '** Combine the column names and parameter names into the statement.
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                If TypeOf sp.Value Is String Then
                    aspWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    aspWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next
            If aspWhere.Count > 0 Then strSql &= " WHERE " & Join(aspWhere.ToArray, " AND ")
            If Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using conn As New SqlConnection(Connection.RalbetoConnectionString)
                conn.Open()

                Using cmd As New SqlCommand(strSql, conn)
                    cmd.CommandTimeout = 15 'seconds
                    cmd.Parameters.AddRange(aspParams)

                    Using dad As New SqlDataAdapter(cmd)
                        '** Fill the dataset, and specify the table to fill from the returned data.
                        ds = New clsRalbetoDsCypher : dad.Fill(ds, "Cypher")
                    End Using
                End Using

                conn.Close()
            End Using

        Catch err_thr As Threading.ThreadAbortException
            Throw 'pass this internal thread control-flow exception through
        Catch err_any As Exception
            Throw New ApplicationException("clsRalbetoDbCypher.GetDataSet: Error retrieving data from table ""Cypher"": " & err_any.Message, err_any)
        End Try
        '** Return the populated dataset (which contains one datatable, named "Cypher").
        Return ds
    End Function

#End Region

#Region "		GetDataSet: Primary Key Fields"

    ''' <summary>
    ''' Key lookup that returns the typed dataset, whose "Cypher" table holds the matching row or is
    ''' empty.
    ''' </summary>
    Friend Shared Function GetDataSet(strCyhperType As String) As clsRalbetoDsCypher

        '** Create a new DataSet to hold the requested record.
        Dim ds As clsRalbetoDsCypher
        Try
            Dim strSql As String
            strSql = "SELECT [CyhperType] FROM [Cypher] WHERE [CyhperType] = @CyhperType"

            Using conn As New SqlConnection(Connection.RalbetoConnectionString)
                conn.Open()

                Using cmd As New SqlCommand(strSql, conn)
                    cmd.CommandTimeout = 15 'seconds
                    cmd.Parameters.AddWithValue("@CyhperType", strCyhperType)

                    Using dad As New SqlDataAdapter(cmd)
                        '** Fill the dataset, and specify the table to fill from the returned data.
                        ds = New clsRalbetoDsCypher : dad.Fill(ds, "Cypher")
                    End Using
                End Using

                conn.Close()
            End Using

        Catch err_thr As Threading.ThreadAbortException
            Throw 'pass this internal thread control-flow exception through
        Catch err_any As Exception
            Throw New ApplicationException("clsRalbetoDbCypher.GetDataSet: Error retrieving data from table ""Cypher"": " & err_any.Message, err_any)
        End Try
        '** Return the populated dataset (which contains one datatable, named "Cypher").
        Return ds
    End Function

    ''' <summary>
    ''' Key lookup in dataset form with a caller-supplied sort order.
    ''' </summary>
    Friend Shared Function GetDataSetSort(strOrderBy As String, strCyhperType As String) As clsRalbetoDsCypher

        '** Create a new DataSet to hold the requested record.
        Dim ds As clsRalbetoDsCypher
        Try
            Dim strSql As String
            ' The sort text must pass the same pattern as the other Sort methods before it is
            ' concatenated.
            If Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            strSql = "SELECT [CyhperType] FROM [Cypher] WHERE [CyhperType] = @CyhperType ORDER BY " & OrderByTerm(strOrderBy)

            Using conn As New SqlConnection(Connection.RalbetoConnectionString)
                conn.Open()

                Using cmd As New SqlCommand(strSql, conn)
                    cmd.CommandTimeout = 15 'seconds
                    cmd.Parameters.AddWithValue("@CyhperType", strCyhperType)

                    Using dad As New SqlDataAdapter(cmd)
                        '** Fill the dataset, and specify the table to fill from the returned data.
                        ds = New clsRalbetoDsCypher : dad.Fill(ds, "Cypher")
                    End Using
                End Using

                conn.Close()
            End Using

        Catch err_thr As Threading.ThreadAbortException
            Throw 'pass this internal thread control-flow exception through
        Catch err_any As Exception
            Throw New ApplicationException("clsRalbetoDbCypher.GetDataSet: Error retrieving data from table ""Cypher"": " & err_any.Message, err_any)
        End Try
        '** Return the populated dataset (which contains one datatable, named "Cypher").
        Return ds
    End Function

    ''' <summary>
    ''' Runs the same query and gives the same result as GetDataSet(strCyhperType). Only the method
    ''' name in the error text differs.
    ''' </summary>
    Friend Shared Function GetRecord(strCyhperType As String) As clsRalbetoDsCypher

        '** Create a new DataSet to hold the requested record.
        Dim ds As clsRalbetoDsCypher
        Try
            Dim strSql As String
            strSql = "SELECT [CyhperType] FROM [Cypher] WHERE [CyhperType] = @CyhperType"

            Using conn As New SqlConnection(Connection.RalbetoConnectionString)
                conn.Open()

                Using cmd As New SqlCommand(strSql, conn)
                    cmd.CommandTimeout = 15 'seconds
                    cmd.Parameters.AddWithValue("@CyhperType", strCyhperType)

                    Using dad As New SqlDataAdapter(cmd)
                        '** Fill the dataset, and specify the table to fill from the returned data.
                        ds = New clsRalbetoDsCypher : dad.Fill(ds, "Cypher")
                    End Using
                End Using

                conn.Close()
            End Using

        Catch err_thr As Threading.ThreadAbortException
            Throw 'pass this internal thread control-flow exception through
        Catch err_any As Exception
            Throw New ApplicationException("clsRalbetoDbCypher.GetRecord: Error retrieving data from table ""Cypher"": " & err_any.Message, err_any)
        End Try
        '** Return the populated dataset (which contains one datatable, named "Cypher").
        Return ds
    End Function

    ''' <summary>
    ''' This method returns every matching row, and every row in the table when no parameters are
    ''' passed. Callers that expect a single record must check the row count themselves.
    ''' </summary>
    Friend Shared Function GetRecord(ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDsCypher

        '** Create a new DataSet to hold the requested record.
        Dim ds As clsRalbetoDsCypher
        Try
            Dim strSql As String
            Dim aspWhere As New List(Of String)
            strSql = "SELECT [CyhperType] FROM [Cypher]"
            '** Combine the column names and parameter names into the statement.
            For Each sp As SqlParameter In aspParams
                ' A name without a leading '@' is refused here, so no statement is sent with a
                ' bare column name in place of a parameter.
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                aspWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next
            If aspWhere.Count > 0 Then strSql &= " WHERE " & Join(aspWhere.ToArray, " AND ")

            Using conn As New SqlConnection(Connection.RalbetoConnectionString)
                conn.Open()

                Using cmd As New SqlCommand(strSql, conn)
                    cmd.CommandTimeout = 15 'seconds
                    cmd.Parameters.AddRange(aspParams)

                    Using dad As New SqlDataAdapter(cmd)
                        '** Fill the dataset, and specify the table to fill from the returned data.
                        ds = New clsRalbetoDsCypher : dad.Fill(ds, "Cypher")
                    End Using
                End Using

                conn.Close()
            End Using

        Catch err_thr As Threading.ThreadAbortException
            Throw 'pass this internal thread control-flow exception through
        Catch err_any As Exception
            Throw New ApplicationException("clsRalbetoDbCypher.GetRecord: Error retrieving data from table ""Cypher"": " & err_any.Message, err_any)
        End Try
        '** Return the populated dataset (which contains one datatable, named "Cypher").
        Return ds
    End Function

#End Region

End Class
