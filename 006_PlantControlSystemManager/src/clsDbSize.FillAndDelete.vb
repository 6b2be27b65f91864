Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports PlantControlSystemManager.modGlobals

Partial Friend NotInheritable Class clsDbSize

    ''' <summary>
    '''  Fills an existing <see cref="DataSet"/> with data from the Size table.
    ''' </summary>
    ''' <param name="dsDataSet">
    '''   DataSet to fill.
    ''' </param>
    ''' <param name="strOrderBy">
    '''   String containing the order in which data should be retrieved.
    ''' </param>
    ''' <param name="lngfldSizeID">
    '''   [fldSizeID] to match when extracting data.
    ''' </param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal lngfldSizeID As Int64)
        Try
            Dim sSQL As String
            ' The sort text passes through BuildOrderBy, while the id goes in as a parameter, so
            ' no caller value is written directly into the statement.
            sSQL = "SELECT [fldSizeID], [fldSizeDescription], [fldSizeActive], " & _
                     "[fldSizeValue] " & _
                     "FROM [Size] " & _
                     "WHERE [fldSizeID] = @fldSizeID " & _
                     "ORDER BY " & BuildOrderBy(strOrderBy)
            ' This overload opens its own connection from the global connection string. The Using
            ' block disposes it even when the query or the sort order fails.
            Using cnn As New SqlConnection(Connection.PcsConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(sSQL, cnn)
                    cmd.CommandTimeout = 30 'seconds
                    ' An Int64 value makes AddWithValue send a bigint parameter.
                    cmd.Parameters.AddWithValue("@fldSizeID", lngfldSizeID)
                    Using da As New SqlDataAdapter(cmd)
                        ' Rows are added to the data set table named "Size", which is created if
                        ' it does not exist. An existing table is not cleared first, so repeated
                        ' fills into the same data set accumulate rows unless a primary key lets
                        ' them merge.
                        da.Fill(dsDataSet, "Size")
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            ' A thread abort is rethrown with its own type rather than wrapped, so callers can
            ' still recognise it.
            Throw
        Catch ex As Exception
            ' Every other failure is wrapped with the original as the inner exception. This
            ' includes the ArgumentException from BuildOrderBy for an invalid sort order, and a
            ' null sort string.
            Throw New ApplicationException("clsDbSize.Fill: Error retrieving data from table ""Size"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    '''  Fills an existing <see cref="DataSet"/> with data from the Size table.
    ''' </summary>
    ''' <param name="dsDataSet">
    '''   DataSet to fill.
    ''' </param>
    ''' <param name="scConnection">
    '''   <see cref="SqlConnection"/> to use.
    ''' </param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)
        ' This uses the caller's connection and neither closes nor disposes it. If the connection
        ' is closed, the adapter opens it for the fill and closes it again.
        Try
            Dim sSQL As String
            sSQL = "SELECT [fldSizeID], [fldSizeDescription], [fldSizeActive], " & _
                     "[fldSizeValue] " & _
                     "FROM [Size]"
            ' This command carries no transaction. If the connection has a pending local
            ' transaction, SqlClient refuses to run it, and the overloads taking a SqlTransaction
            ' must be used instead.
            Using cmd As New SqlCommand(sSQL, scConnection)
                cmd.CommandTimeout = 30 'seconds
                Using da As New SqlDataAdapter(cmd)
                    da.Fill(dsDataSet, "Size")
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSize.Fill: Error retrieving data from table ""Size"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    '''  Fills an existing <see cref="DataSet"/> with data from the Size table.
    ''' </summary>
    ''' <param name="dsDataSet">
    '''   DataSet to fill.
    ''' </param>
    ''' <param name="strOrderBy">
    '''   String containing the order in which data should be retrieved.
    ''' </param>
    ''' <param name="scConnection">
    '''   <see cref="SqlConnection"/> to use.
    ''' </param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)
        Try
            Dim sSQL As String
            sSQL = "SELECT [fldSizeID], [fldSizeDescription], [fldSizeActive], " & _
                     "[fldSizeValue] " & _
                     "FROM [Size] " & _
                     "ORDER BY " & BuildOrderBy(strOrderBy)
            ' This uses the caller's connection and carries no transaction. The sort text is
            ' checked by BuildOrderBy before the command is created.
            Using cmd As New SqlCommand(sSQL, scConnection)
                cmd.CommandTimeout = 30 'seconds
                Using da As New SqlDataAdapter(cmd)
                    da.Fill(dsDataSet, "Size")
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSize.Fill: Error retrieving data from table ""Size"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    '''  Fills an existing <see cref="DataSet"/> with data from the Size table
    '''  filtered with the specified parameters.
    ''' </summary>
    ''' <param name="dsDataSet">
    '''   DataSet to fill.
    ''' </param>
    ''' <param name="scConnection">
    '''   <see cref="SqlConnection"/> to use.
    ''' </param>
    ''' <param name="aspParams">
    '''   Parameters to filter data by or none to return all records.
    '''   Each <see cref="SqlParameter"/> object should be fully configured to
    '''   match the corresponding database type.
    ''' </param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ParamArray aspParams() As SqlParameter)
        Try
            Dim lstWhere As New List(Of String)
            Dim sSQL As String
            sSQL = "SELECT [fldSizeID], [fldSizeDescription], [fldSizeActive], " & _
                    "[fldSizeValue] " & _
                    "FROM [Size]"
            For Each spCur As SqlParameter In aspParams
                ' Names are checked before any command is built, so a parameter without the
                ' leading '@' fails before anything is sent to the server.
                If Not spCur.ParameterName.StartsWith("@") Then _
                   Throw New ApplicationException("Parameter name missing leading '@'. " & _
                         "Parameter: " & spCur.ParameterName)
                ' The column name is taken from the parameter name. "@fldSizeActive" becomes
                ' "[fldSizeActive] = @fldSizeActive", so each parameter must be named after a Size
                ' column. Trim removes '@' from both ends of the name.
                lstWhere.Add("[" & spCur.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                   spCur.ParameterName)
            Next
            ' With no parameters no WHERE clause is added and every row is returned. With several
            ' parameters all conditions must hold, for example "WHERE [fldSizeActive] =
            ' @fldSizeActive AND [fldSizeValue] = @fldSizeValue".
            If lstWhere.Count > 0 Then sSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            Using cmd As New SqlCommand(sSQL, scConnection)
                cmd.CommandTimeout = 30 'seconds
                ' The caller's own SqlParameter objects are attached to this command. A
                ' SqlParameter can belong to only one parameter collection at a time, so new
                ' objects are needed for each call.
                cmd.Parameters.AddRange(aspParams)
                Using da As New SqlDataAdapter(cmd)
                    da.Fill(dsDataSet, "Size")
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSize.Fill: Error retrieving data from table ""Size"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    '''  Fills an existing <see cref="DataSet"/> with data from the Size table
    '''  filtered and sorted with the specified parameters.
    ''' </summary>
    ''' <param name="dsDataSet">
    '''   DataSet to fill.
    ''' </param>
    ''' <param name="strOrderBy">
    '''   String containing the order in which data should be retrieved.
    ''' </param>
    ''' <param name="scConnection">
    '''   <see cref="SqlConnection"/> to use.
    ''' </param>
    ''' <param name="aspParams">
    '''   Parameters to filter data by or none to return all records.
    '''   Each <see cref="SqlParameter"/> object should be fully configured to
    '''   match the corresponding database type.
    ''' </param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ParamArray aspParams() As SqlParameter)
        Try
            Dim lstWhere As New List(Of String)
            Dim sSQL As String
            sSQL = "SELECT [fldSizeID], [fldSizeDescription], [fldSizeActive], " & _
                    "[fldSizeValue] " & _
                    "FROM [Size]"
            For Each spCur As SqlParameter In aspParams
                If Not spCur.ParameterName.StartsWith("@") Then _
                   Throw New ApplicationException("Parameter name missing leading '@'. " & _
                         "Parameter: " & spCur.ParameterName)
                lstWhere.Add("[" & spCur.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                   spCur.ParameterName)
            Next
            If lstWhere.Count > 0 Then sSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            ' ORDER BY is appended after the optional WHERE clause because SQL requires that
            ' order. BuildOrderBy runs before the command is created, so a bad sort string fails
            ' without a query being sent.
            sSQL &= " ORDER BY " & BuildOrderBy(strOrderBy)
            Using cmd As New SqlCommand(sSQL, scConnection)
                cmd.CommandTimeout = 30 'seconds
                cmd.Parameters.AddRange(aspParams)
                Using da As New SqlDataAdapter(cmd)
                    da.Fill(dsDataSet, "Size")
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSize.Fill: Error retrieving data from table ""Size"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    '''  Fills an existing <see cref="DataSet"/> with data from the Size table
    '''  filtered with the specified parameters.
    ''' </summary>
    ''' <param name="dsDataSet">
    '''   DataSet to fill.
    ''' </param>
    ''' <param name="scConnection">
    '''   <see cref="SqlConnection"/> to use.
    ''' </param>
    ''' <param name="aspParams">
    '''   Parameters to filter data by or none to return all records.
    '''   Each <see cref="SqlParameter"/> object should be fully configured to
    '''   match the corresponding database type.
    ''' </param>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ParamArray aspParams() As SqlParameter)
        Try
            Dim lstWhere As New List(Of String)
            Dim sSQL As String
            sSQL = "SELECT [fldSizeID], [fldSizeDescription], [fldSizeActive], " & _
                    "[fldSizeValue] " & _
                    "FROM [Size]"

            For Each spCur As SqlParameter In aspParams
                If Not spCur.ParameterName.StartsWith("@") Then _
                   Throw New ApplicationException("Parameter name missing leading '@'. " & _
                         "Parameter: " & spCur.ParameterName)
                ' String values are compared with LIKE, so any % or _ in the value acts as a
                ' wildcard. A string without wildcards must match the whole column value. Values
                ' of any other type, including DBNull, are compared with "=".
                If TypeOf spCur.Value Is String Then
                    lstWhere.Add("[" & spCur.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                       spCur.ParameterName)
                Else
                    lstWhere.Add("[" & spCur.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                       spCur.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then sSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            Using cmd As New SqlCommand(sSQL, scConnection)
                cmd.CommandTimeout = 30 'seconds
                cmd.Parameters.AddRange(aspParams)
                Using da As New SqlDataAdapter(cmd)
                    da.Fill(dsDataSet, "Size")
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSize.Fill: Error retrieving data from table ""Size"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    '''  Fills an existing <see cref="DataSet"/> with data from the Size table
    '''  filtered and sorted with the specified parameters.
    ''' </summary>
    ''' <param name="dsDataSet">
    '''   DataSet to fill.
    ''' </param>
    ''' <param name="strOrderBy">
    '''   String containing the order in which data should be retrieved.
    ''' </param>
    ''' <param name="scConnection">
    '''   <see cref="SqlConnection"/> to use.
    ''' </param>
    ''' <param name="aspParams">
    '''   Parameters to filter data by or none to return all records.
    '''   Each <see cref="SqlParameter"/> object should be fully configured to
    '''   match the corresponding database type.
    ''' </param>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ParamArray aspParams() As SqlParameter)
        Try
            Dim lstWhere As New List(Of String)
            Dim sSQL As String
            sSQL = "SELECT [fldSizeID], [fldSizeDescription], [fldSizeActive], " & _
                    "[fldSizeValue] " & _
                    "FROM [Size]"
            For Each spCur As SqlParameter In aspParams
                If Not spCur.ParameterName.StartsWith("@") Then _
                   Throw New ApplicationException("Parameter name missing leading '@'. " & _
                         "Parameter: " & spCur.ParameterName)
                ' As in FillLike, string values use LIKE and put their wildcards into effect,
                ' while all other values use "=".
                If TypeOf spCur.Value Is String Then
                    lstWhere.Add("[" & spCur.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                       spCur.ParameterName)
                Else
                    lstWhere.Add("[" & spCur.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                       spCur.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then sSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            sSQL &= " ORDER BY " & BuildOrderBy(strOrderBy)
            Using cmd As New SqlCommand(sSQL, scConnection)
                cmd.CommandTimeout = 30 'seconds
                cmd.Parameters.AddRange(aspParams)
                Using da As New SqlDataAdapter(cmd)
                    da.Fill(dsDataSet, "Size")
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSize.Fill: Error retrieving data from table ""Size"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    '''  Fills an existing <see cref="DataSet"/> with data from the Size table.
    ''' </summary>
    ''' <param name="dsDataSet">
    '''   DataSet to fill.
    ''' </param>
    ''' <param name="scConnection">
    '''   <see cref="SqlConnection"/> to use.
    ''' </param>
    ''' <param name="lngfldSizeID">
    '''   [fldSizeID] to match when extracting data.
    ''' </param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal lngfldSizeID As Int64)
        Try
            Dim sSQL As String
            sSQL = "SELECT [fldSizeID], [fldSizeDescription], [fldSizeActive], " & _
                     "[fldSizeValue] " & _
                     "FROM [Size] " & _
                     "WHERE [fldSizeID] = @fldSizeID"
            ' This uses the caller's connection without closing it. The adapter opens a closed
            ' connection for the fill and then restores its state.
            Using cmd As New SqlCommand(sSQL, scConnection)
                cmd.CommandTimeout = 30 'seconds
                cmd.Parameters.AddWithValue("@fldSizeID", lngfldSizeID)
                Using da As New SqlDataAdapter(cmd)
                    da.Fill(dsDataSet, "Size")
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSize.Fill: Error retrieving data from table ""Size"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    '''  Fills an existing <see cref="DataSet"/> with data from the Size table.
    ''' </summary>
    ''' <param name="dsDataSet">
    '''   DataSet to fill.
    ''' </param>
    ''' <param name="strOrderBy">
    '''   String containing the order in which data should be retrieved.
    ''' </param>
    ''' <param name="scConnection">
    '''   <see cref="SqlConnection"/> to use.
    ''' </param>
    ''' <param name="lngfldSizeID">
    '''   [fldSizeID] to match when extracting data.
    ''' </param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngfldSizeID As Int64)
        Try
            Dim sSQL As String
            sSQL = "SELECT [fldSizeID], [fldSizeDescription], [fldSizeActive], " & _
                     "[fldSizeValue] " & _
                     "FROM [Size] " & _
                     "WHERE [fldSizeID] = @fldSizeID " & _
                     "ORDER BY " & BuildOrderBy(strOrderBy)
            ' This uses the caller's connection without closing it. The command carries no
            ' transaction, so it cannot run while the connection has a pending one.
            Using cmd As New SqlCommand(sSQL, scConnection)
                cmd.CommandTimeout = 30 'seconds
                cmd.Parameters.AddWithValue("@fldSizeID", lngfldSizeID)
                Using da As New SqlDataAdapter(cmd)
                    da.Fill(dsDataSet, "Size")
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSize.Fill: Error retrieving data from table ""Size"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    '''  Fills an existing <see cref="DataSet"/> with data from the Size table.
    ''' </summary>
    ''' <param name="dsDataSet">
    '''   DataSet to fill.
    ''' </param>
    ''' <param name="scConnection">
    '''   <see cref="SqlConnection"/> to use.
    ''' </param>
    ''' <param name="stTransaction">
    '''   <see cref="SqlTransaction"/> to use.
    ''' </param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        ' The command is enlisted in the caller's transaction, so the read sees rows changed
        ' earlier in that transaction. The transaction must belong to scConnection.
        Try
            Dim sSQL As String
            sSQL = "SELECT [fldSizeID], [fldSizeDescription], [fldSizeActive], " & _
                     "[fldSizeValue] " & _
                     "FROM [Size]"
            ' SqlClient requires a command on a connection with a pending local transaction to
            ' carry that same transaction. Passing Nothing here only works when the connection has
            ' none.
            Using cmd As New SqlCommand(sSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 30 'seconds
                Using da As New SqlDataAdapter(cmd)
                    da.Fill(dsDataSet, "Size")
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSize.Fill: Error retrieving data from table ""Size"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    '''  Fills an existing <see cref="DataSet"/> with data from the Size table.
    ''' </summary>
    ''' <param name="dsDataSet">
    '''   DataSet to fill.
    ''' </param>
    ''' <param name="strOrderBy">
    '''   String containing the order in which data should be retrieved.
    ''' </param>
    ''' <param name="scConnection">
    '''   <see cref="SqlConnection"/> to use.
    ''' </param>
    ''' <param name="stTransaction">
    '''   <see cref="SqlTransaction"/> to use.
    ''' </param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        Try
            Dim sSQL As String
            sSQL = "SELECT [fldSizeID], [fldSizeDescription], [fldSizeActive], " & _
                     "[fldSizeValue] " & _
                     "FROM [Size] " & _
                     "ORDER BY " & BuildOrderBy(strOrderBy)
            ' The command is enlisted in the caller's transaction. A rejected sort order throws
            ' before the command exists.
            Using cmd As New SqlCommand(sSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 30 'seconds
                Using da As New SqlDataAdapter(cmd)
                    da.Fill(dsDataSet, "Size")
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSize.Fill: Error retrieving data from table ""Size"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    '''  Fills an existing <see cref="DataSet"/> with data from the Size table
    '''  filtered with the specified parameters.
    ''' </summary>
    ''' <param name="dsDataSet">
    '''   DataSet to fill.
    ''' </param>
    ''' <param name="scConnection">
    '''   <see cref="SqlConnection"/> to use.
    ''' </param>
    ''' <param name="stTransaction">
    '''   <see cref="SqlTransaction"/> to use.
    ''' </param>
    ''' <param name="aspParams">
    '''   Parameters to filter data by or none to return all records.
    '''   Each <see cref="SqlParameter"/> object should be fully configured to
    '''   match the corresponding database type.
    ''' </param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter)
        Try
            Dim lstWhere As New List(Of String)
            Dim sSQL As String
            sSQL = "SELECT [fldSizeID], [fldSizeDescription], [fldSizeActive], " & _
                    "[fldSizeValue] " & _
                    "FROM [Size]"
            For Each spCur As SqlParameter In aspParams
                If Not spCur.ParameterName.StartsWith("@") Then _
                   Throw New ApplicationException("Parameter name missing leading '@'. " & _
                         "Parameter: " & spCur.ParameterName)
                lstWhere.Add("[" & spCur.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                   spCur.ParameterName)
            Next
            If lstWhere.Count > 0 Then sSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            ' The command is enlisted in the caller's transaction. The same rules for parameter
            ' names and for an empty filter apply as in the overload without a transaction.
            Using cmd As New SqlCommand(sSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 30 'seconds
                cmd.Parameters.AddRange(aspParams)
                Using da As New SqlDataAdapter(cmd)
                    da.Fill(dsDataSet, "Size")
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSize.Fill: Error retrieving data from table ""Size"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    '''  Fills an existing <see cref="DataSet"/> with data from the Size table
    '''  filtered with the specified parameters.
    ''' </summary>
    ''' <param name="dsDataSet">
    '''   DataSet to fill.
    ''' </param>
    ''' <param name="strOrderBy">
    '''   String containing the order in which data should be retrieved.
    ''' </param>
    ''' <param name="scConnection">
    '''   <see cref="SqlConnection"/> to use.
    ''' </param>
    ''' <param name="stTransaction">
    '''   <see cref="SqlTransaction"/> to use.
    ''' </param>
    ''' <param name="aspParams">
    '''   Parameters to filter data by or none to return all records.
    '''   Each <see cref="SqlParameter"/> object should be fully configured to
    '''   match the corresponding database type.
    ''' </param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter)
        Try
            Dim lstWhere As New List(Of String)
            Dim sSQL As String
            sSQL = "SELECT [fldSizeID], [fldSizeDescription], [fldSizeActive], " & _
                    "[fldSizeValue] " & _
                    "FROM [Size]"
            For Each spCur As SqlParameter In aspParams
                If Not spCur.ParameterName.StartsWith("@") Then _
                   Throw New ApplicationException("Parameter name missing leading '@'. " & _
                         "Parameter: " & spCur.ParameterName)
                lstWhere.Add("[" & spCur.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                   spCur.ParameterName)
            Next
            If lstWhere.Count > 0 Then sSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            ' ORDER BY follows the optional WHERE clause. A rejected sort string throws before the
            ' command is created, so nothing runs inside the transaction.
            sSQL &= " ORDER BY " & BuildOrderBy(strOrderBy)
            Using cmd As New SqlCommand(sSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 30 'seconds
                cmd.Parameters.AddRange(aspParams)
                Using da As New SqlDataAdapter(cmd)
                    da.Fill(dsDataSet, "Size")
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSize.Fill: Error retrieving data from table ""Size"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    '''  Fills an existing <see cref="DataSet"/> with data from the Size table
    '''  filtered with the specified parameters.
    ''' </summary>
    ''' <param name="dsDataSet">
    '''   DataSet to fill.
    ''' </param>
    ''' <param name="scConnection">
    '''   <see cref="SqlConnection"/> to use.
    ''' </param>
    ''' <param name="stTransaction">
    '''   <see cref="SqlTransaction"/> to use.
    ''' </param>
    ''' <param name="aspParams">
    '''   Parameters to filter data by or none to return all records.
    '''   Each <see cref="SqlParameter"/> object should be fully configured to
    '''   match the corresponding database type.
    ''' </param>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter)
        Try
            Dim lstWhere As New List(Of String)
            Dim sSQL As String
            sSQL = "SELECT [fldSizeID], [fldSizeDescription], [fldSizeActive], " & _
                    "[fldSizeValue] " & _
                    "FROM [Size]"

            For Each spCur As SqlParameter In aspParams
                If Not spCur.ParameterName.StartsWith("@") Then _
                   Throw New ApplicationException("Parameter name missing leading '@'. " & _
                         "Parameter: " & spCur.ParameterName)
                If TypeOf spCur.Value Is String Then
                    lstWhere.Add("[" & spCur.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                       spCur.ParameterName)
                Else
                    lstWhere.Add("[" & spCur.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                       spCur.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then sSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            ' The command is enlisted in the caller's transaction. String values use LIKE, and all
            ' other values use "=".
            Using cmd As New SqlCommand(sSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 30 'seconds
                cmd.Parameters.AddRange(aspParams)
                Using da As New SqlDataAdapter(cmd)
                    da.Fill(dsDataSet, "Size")
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSize.Fill: Error retrieving data from table ""Size"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    '''  Fills an existing <see cref="DataSet"/> with data from the Size table
    '''  filtered with the specified parameters.
    ''' </summary>
    ''' <param name="dsDataSet">
    '''   DataSet to fill.
    ''' </param>
    ''' <param name="strOrderBy">
    '''   String containing the order in which data should be retrieved.
    ''' </param>
    ''' <param name="scConnection">
    '''   <see cref="SqlConnection"/> to use.
    ''' </param>
    ''' <param name="stTransaction">
    '''   <see cref="SqlTransaction"/> to use.
    ''' </param>
    ''' <param name="aspParams">
    '''   Parameters to filter data by or none to return all records.
    '''   Each <see cref="SqlParameter"/> object should be fully configured to
    '''   match the corresponding database type.
    ''' </param>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter)
        Try
            Dim lstWhere As New List(Of String)
            Dim sSQL As String
            sSQL = "SELECT [fldSizeID], [fldSizeDescription], [fldSizeActive], " & _
                    "[fldSizeValue] " & _
                    "FROM [Size]"
            For Each spCur As SqlParameter In aspParams
                If Not spCur.ParameterName.StartsWith("@") Then _
                   Throw New ApplicationException("Parameter name missing leading '@'. " & _
                         "Parameter: " & spCur.ParameterName)
                If TypeOf spCur.Value Is String Then
                    lstWhere.Add("[" & spCur.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                       spCur.ParameterName)
                Else
                    lstWhere.Add("[" & spCur.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                       spCur.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then sSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            ' ORDER BY follows the optional WHERE clause. A rejected sort string throws before
            ' anything runs in the transaction.
            sSQL &= " ORDER BY " & BuildOrderBy(strOrderBy)
            Using cmd As New SqlCommand(sSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 30 'seconds
                cmd.Parameters.AddRange(aspParams)
                Using da As New SqlDataAdapter(cmd)
                    da.Fill(dsDataSet, "Size")
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSize.Fill: Error retrieving data from table ""Size"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    '''  Fills an existing <see cref="DataSet"/> with data from the Size table.
    ''' </summary>
    ''' <param name="dsDataSet">
    '''   DataSet to fill.
    ''' </param>
    ''' <param name="scConnection">
    '''   <see cref="SqlConnection"/> to use.
    ''' </param>
    ''' <param name="stTransaction">
    '''   <see cref="SqlTransaction"/> to use.
    ''' </param>
    ''' <param name="lngfldSizeID">
    '''   [fldSizeID] to match when extracting data.
    ''' </param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldSizeID As Int64)
        Try
            Dim sSQL As String
            sSQL = "SELECT [fldSizeID], [fldSizeDescription], [fldSizeActive], " & _
                     "[fldSizeValue] " & _
                     "FROM [Size] " & _
                     "WHERE [fldSizeID] = @fldSizeID"
            ' The command is enlisted in the caller's transaction, so a record inserted or changed
            ' earlier in it is visible here.
            Using cmd As New SqlCommand(sSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 30 'seconds
                cmd.Parameters.AddWithValue("@fldSizeID", lngfldSizeID)
                Using da As New SqlDataAdapter(cmd)
                    da.Fill(dsDataSet, "Size")
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSize.Fill: Error retrieving data from table ""Size"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    '''   Deletes from the Size table.
    ''' </summary>
    ''' <param name="lngfldSizeID">
    '''   The [fldSizeID] of the record to delete.
    ''' </param>
    Friend Shared Sub Delete(ByVal lngfldSizeID As Int64)
        Try
            Dim sSQL As String
            sSQL = "DELETE FROM [Size] " & _
                     "WHERE [fldSizeID] = @fldSizeID"
            ' This overload opens and owns its connection, so the delete commits on its own and
            ' cannot join a caller's transaction.
            Using cnn As New SqlConnection(Connection.PcsConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(sSQL, cnn)
                    cmd.CommandTimeout = 30 'seconds
                    cmd.Parameters.AddWithValue("@fldSizeID", lngfldSizeID)
                    ' The count of affected rows is not checked. An id with no matching row
                    ' deletes nothing and raises no error.
                    cmd.ExecuteNonQuery()
                End Using
                cnn.Close()
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSize.Delete: Error deleting data from table ""Size"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    '''  Deletes from the Size table
    '''  filtered with the specified parameters.
    ''' </summary>
    ''' <param name="aspParams">
    '''   Parameters to filter the records to delete by or none to delete all records.
    '''   Each <see cref="SqlParameter"/> object should be fully configured to
    '''   match the corresponding database type.
    ''' </param>
    Friend Shared Sub Delete(ParamArray aspParams() As SqlParameter)
        Try
            Dim lstWhere As New List(Of String)
            Dim sSQL As String
            ' With no parameters no WHERE clause is added, and every row in Size is deleted.
            sSQL = "DELETE FROM [Size]"
            Using cnn As New SqlConnection(Connection.PcsConnectionString)
                ' The connection is opened before the parameter names are checked. A misnamed
                ' parameter throws inside the Using block, which still disposes the connection,
                ' and nothing is deleted.
                cnn.Open()
                For Each spCur As SqlParameter In aspParams
                    If Not spCur.ParameterName.StartsWith("@") Then _
                       Throw New ApplicationException("Parameter name missing leading '@'. " & _
                             "Parameter: " & spCur.ParameterName)
                    lstWhere.Add("[" & spCur.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                       spCur.ParameterName)
                Next
                If lstWhere.Count > 0 Then sSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
                Using cmd As New SqlCommand(sSQL, cnn)
                    cmd.CommandTimeout = 30 'seconds
                    cmd.Parameters.AddRange(aspParams)
                    ' The count of affected rows is not checked. A filter that matches nothing
                    ' deletes nothing and raises no error.
                    cmd.ExecuteNonQuery()
                End Using
                cnn.Close()
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSize.Delete: Error deleting data from table ""Size"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    '''   Deletes a record from the Size table by its primary key.
    ''' </summary>
    ''' <param name="scConnection">
    '''   SqlConnection to use
    ''' </param>
    ''' <param name="lngfldSizeID">
    '''   [fldSizeID] of the <b>Size</b> record.
    '''   Uniquely identifies the record to delete.
    ''' </param>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal lngfldSizeID As Int64)
        ' This overload uses the caller's connection and does not close it. ExecuteNonQuery
        ' requires that the connection is already open.
        Try
            Dim sSQL As String
            sSQL = "DELETE FROM [Size] " & _
                     "WHERE [fldSizeID] = @fldSizeID"
            Using cmd As New SqlCommand(sSQL, scConnection)
                cmd.CommandTimeout = 30 'seconds
                cmd.Parameters.AddWithValue("@fldSizeID", lngfldSizeID)
                ' If the connection has a pending local transaction, this command carries none,
                ' and SqlClient refuses to run it. Callers inside a transaction must delete
                ' another way.
                cmd.ExecuteNonQuery()
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSize.Delete: Error deleting data from table ""Size"": " & ex.Message, ex)
        End Try
    End Sub


End Class
