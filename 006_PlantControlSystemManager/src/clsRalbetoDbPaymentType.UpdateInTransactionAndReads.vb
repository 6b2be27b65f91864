' Reads and updates rows of the PaymentType table in SQL Server through shared helper methods that
' each build one SQL statement, run it and hand back the result. Update runs on a connection and
' transaction the caller supplies. Every read opens its own connection from
' Connection.RalbetoConnectionString, fills a typed row, table or data set with PaymentTypeID and
' PaymentName, and closes it again. Filters arrive as SqlParameter objects: each name, without its
' '@', becomes a bracketed column name, and each value stays a bound parameter. Each method lets
' ThreadAbortException pass unchanged and wraps any other failure in an ApplicationException that
' names the method and table and keeps the original as InnerException.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbPaymentType

#Region " Data Access Methods "

    ''' <summary>
    ''' Update Command.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intPaymentTypeID As Integer, ByVal ParamArray aspParams() As SqlParameter)

        Dim strSql As String
        Dim lstParts As New List(Of String)

        Try

            ' Each caller parameter becomes one SET assignment. The name is checked before it is
            ' used because the column name is taken from it.
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' TrimStart removes only leading '@' characters, so "@PaymentName" becomes
                ' "[PaymentName] = @PaymentName".
                lstParts.Add("[" & (sp.ParameterName.TrimStart("@"c)) & "] = " & sp.ParameterName)
            Next

            ' With a single parameter named "@PaymentName", the statement is "UPDATE [PaymentType]
            ' SET [PaymentName] = @PaymentName WHERE [PaymentTypeID] = @PaymentTypeID". Several
            ' parameters are joined with ", " into one SET list.
            strSql = "UPDATE [PaymentType]" & _
                " SET " & String.Join(", ", lstParts.ToArray()) & _
                " WHERE [PaymentTypeID] = @PaymentTypeID"

            ' The command joins the caller's transaction and uses the caller's connection, which
            ' must already be open. Nothing here opens, closes, commits or rolls back, so
            ' committing the change is the caller's job.
            Using sqlCmd As New SqlCommand(strSql, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 15
                ' The key is bound separately from the caller's parameters, so the WHERE clause
                ' always matches on the integer passed in rather than on any caller value.
                sqlCmd.Parameters.Add("@PaymentTypeID", SqlDbType.Int).Value = intPaymentTypeID
                ' The caller's SqlParameter objects are added to this command themselves. A
                ' parameter that is already in one command's collection cannot be added to
                ' another, so each call needs new parameter objects.
                sqlCmd.Parameters.AddRange(aspParams)
                ' The affected-row count is discarded, so an ID that matches no row finishes
                ' without any error.
                sqlCmd.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException
            ' A thread abort is rethrown as it is, so it is never turned into the
            ' ApplicationException below.
            Throw
        Catch ex As Exception
            ' Every other failure is wrapped, including the missing-'@' ApplicationException
            ' thrown inside this Try. That exception's message therefore appears after this
            ' method's own prefix.
            Throw New ApplicationException("clsRalbetoDbPaymentType.Update: Error updating record in table ""PaymentType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Select Command, return data row.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsRalbetoDrPaymentType

        ' Stays Nothing when the query returns no rows, so callers must test for Nothing rather
        ' than expect an exception.
        Dim drReturn As clsRalbetoDrPaymentType = Nothing
        Dim strSql As String

        Try
            ' There is no WHERE and no ORDER BY, so the row returned is simply whichever row the
            ' server sends first.
            strSql = "SELECT [PaymentTypeID], [PaymentName] FROM [PaymentType]"
            Using sqlConn As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConn.Open()
                Using sqlCmd As New SqlCommand(strSql, sqlConn)
                    sqlCmd.CommandTimeout = 15
                    Using sda As New SqlDataAdapter(sqlCmd)
                        Using dtExisting As New clsRalbetoDtPaymentType()
                            ' The adapter uses the connection opened above and leaves it open
                            ' after the fill.
                            sda.Fill(dtExisting)

                            ' Only the first row is kept. Any further rows are read into the table
                            ' and then ignored.
                            If dtExisting.Rows.Count > 0 Then
                                drReturn = dtExisting.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                ' If an exception is thrown, this Close is skipped, but leaving the Using block
                ' still disposes the connection.
                sqlConn.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPaymentType.GetDataRow: Error retrieving data from table ""PaymentType"": " & ex.Message, ex)
        End Try

        Return (drReturn)
    End Function

    ''' <summary>
    ''' Select Command, return data row.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrPaymentType

        Dim drReturn As clsRalbetoDrPaymentType = Nothing
        Dim strSql As String

        Try
            Dim lstFields As New List(Of String)

            strSql = "SELECT [PaymentTypeID], [PaymentName] FROM [PaymentType]"

            ' Each parameter adds one equality test, and the tests are joined with AND, so a row
            ' must match every value given.
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' Trim also strips trailing '@' characters. "@PaymentName" gives "[PaymentName] =
                ' @PaymentName".
                lstFields.Add("[" & (sp.ParameterName.Trim("@"c)) & "] = " & sp.ParameterName)
            Next

            ' With no parameters there is no WHERE clause, and the method behaves like the
            ' parameterless GetDataRow.
            If lstFields.Count > 0 Then strSql &= " WHERE " & String.Join(" AND ", lstFields.ToArray)
            Using sqlConn As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConn.Open()
                Using sqlCmd As New SqlCommand(strSql, sqlConn)
                    sqlCmd.CommandTimeout = 15
                    ' The bound values come from the same parameter objects whose names built the
                    ' WHERE text, so the names and the placeholders always agree.
                    sqlCmd.Parameters.AddRange(aspParams)
                    Using sda As New SqlDataAdapter(sqlCmd)
                        Using dtExisting As New clsRalbetoDtPaymentType()
                            sda.Fill(dtExisting)

                            If dtExisting.Rows.Count > 0 Then
                                drReturn = dtExisting.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                sqlConn.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPaymentType.GetDataRow: Error retrieving data from table ""PaymentType"": " & ex.Message, ex)
        End Try

        Return (drReturn)
    End Function

    ''' <summary>
    ''' Select Command, return data row.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrPaymentType

        Dim drReturn As clsRalbetoDrPaymentType = Nothing
        Dim strSql As String

        Try
            Dim lstFields As New List(Of String)

            strSql = "SELECT [PaymentTypeID], [PaymentName] FROM [PaymentType]"

            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' The choice is made on the runtime type of the value. A String value such as "C%"
                ' gives "[PaymentName] LIKE @PaymentName", so any wildcards must already be in the
                ' value. An Integer, Nothing or DBNull value gives an equality test instead.
                If TypeOf sp.Value Is String Then
                    lstFields.Add("[" & (sp.ParameterName.Trim("@"c)) & "] LIKE " & sp.ParameterName)
                Else
                    lstFields.Add("[" & (sp.ParameterName.Trim("@"c)) & "] = " & sp.ParameterName)
                End If
            Next

            ' Mixed tests are still joined with AND. A "@PaymentName" of "C%" together with a
            ' "@PaymentTypeID" of 3 requires both to hold.
            If lstFields.Count > 0 Then strSql &= " WHERE " & String.Join(" AND ", lstFields.ToArray)
            Using sqlConn As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConn.Open()
                Using sqlCmd As New SqlCommand(strSql, sqlConn)
                    sqlCmd.CommandTimeout = 15
                    sqlCmd.Parameters.AddRange(aspParams)
                    Using sda As New SqlDataAdapter(sqlCmd)
                        Using dtExisting As New clsRalbetoDtPaymentType()
                            sda.Fill(dtExisting)

                            If dtExisting.Rows.Count > 0 Then
                                drReturn = dtExisting.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                sqlConn.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPaymentType.GetDataRow: Error retrieving data from table ""PaymentType"": " & ex.Message, ex)
        End Try

        Return (drReturn)
    End Function

    ''' <summary>
    ''' Select Command, return data row.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal intPaymentTypeID As Integer) As clsRalbetoDrPaymentType

        Dim drReturn As clsRalbetoDrPaymentType = Nothing
        Dim strSql As String

        Try
            ' The ID is the only filter, and the value is bound as a parameter rather than written
            ' into the SQL text.
            strSql = "SELECT [PaymentTypeID], [PaymentName]" & _
                " FROM [PaymentType]" & _
                " WHERE [PaymentTypeID] = @PaymentTypeID"
            Using sqlConn As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConn.Open()
                Using sqlCmd As New SqlCommand(strSql, sqlConn)
                    sqlCmd.CommandTimeout = 15
                    ' AddWithValue takes the parameter type from the Integer argument.
                    sqlCmd.Parameters.AddWithValue("@PaymentTypeID", intPaymentTypeID)
                    Using sda As New SqlDataAdapter(sqlCmd)
                        Using dtExisting As New clsRalbetoDtPaymentType()
                            sda.Fill(dtExisting)

                            If dtExisting.Rows.Count > 0 Then
                                ' An ID that matches nothing leaves the result as Nothing. If
                                ' several rows match, only the first one is returned.
                                drReturn = dtExisting.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                sqlConn.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPaymentType.GetDataRow: Error retrieving data from table ""PaymentType"": " & ex.Message, ex)
        End Try

        Return (drReturn)
    End Function

    ''' <summary>
    ''' Select Command, return DataTable.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsRalbetoDtPaymentType

        ' Unlike the row methods, the table methods return a filled table even when nothing
        ' matches, so on success the result is an empty table rather than Nothing.
        Dim dtReturn As clsRalbetoDtPaymentType
        Dim strSql As String

        Try
            strSql = "SELECT [PaymentTypeID], [PaymentName]" & _
                " FROM [PaymentType]"
            Using sqlConn As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConn.Open()
                Using sqlCmd As New SqlCommand(strSql, sqlConn)
                    sqlCmd.CommandTimeout = 15
                    Using sda As New SqlDataAdapter(sqlCmd)
                        ' The table is created inside the Using block but is not disposed by it,
                        ' because it is the value handed back to the caller.
                        dtReturn = New clsRalbetoDtPaymentType()
                        sda.Fill(dtReturn)
                    End Using
                End Using
                sqlConn.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPaymentType.GetDataTable: Error retrieving data from table ""PaymentType"": " & ex.Message, ex)
        End Try

        Return (dtReturn)
    End Function

    ''' <summary>
    ''' Select Command, return DataTable.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsRalbetoDtPaymentType

        Dim dtReturn As clsRalbetoDtPaymentType
        Dim strSql As String

        Try
            strSql = "SELECT [PaymentTypeID], [PaymentName]" & _
                " FROM [PaymentType]" & _
                " ORDER BY " & ValidatedPaymentTypeOrderBy(strOrderBy)
            Using sqlConn As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConn.Open()
                Using sqlCmd As New SqlCommand(strSql, sqlConn)
                    sqlCmd.CommandTimeout = 15
                    Using sda As New SqlDataAdapter(sqlCmd)
                        dtReturn = New clsRalbetoDtPaymentType()
                        sda.Fill(dtReturn)
                    End Using
                End Using
                sqlConn.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPaymentType.GetDataTable: Error retrieving data from table ""PaymentType"": " & ex.Message, ex)
        End Try

        Return (dtReturn)
    End Function

    ''' <summary>
    ''' Select Command, return DataTable.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtPaymentType

        ' A call with no arguments resolves to the parameterless GetDataTable, which VB prefers
        ' over this ParamArray form with an empty array. An Integer argument resolves to the
        ' GetDataTable(Integer) overload.
        Dim dtReturn As clsRalbetoDtPaymentType
        Dim strSql As String

        Try
            Dim lstFields As New List(Of String)

            strSql = "SELECT [PaymentTypeID], [PaymentName]" & _
                " FROM [PaymentType]"

            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' Each parameter gives one equality test on the column named by the parameter, for
                ' example "[PaymentName] = @PaymentName".
                lstFields.Add("[" & (sp.ParameterName.Trim("@"c)) & "] = " & sp.ParameterName)
            Next

            ' When no parameters are passed, the query returns every row in the table.
            If lstFields.Count > 0 Then strSql &= " WHERE " & String.Join(" AND ", lstFields.ToArray)
            Using sqlConn As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConn.Open()
                Using sqlCmd As New SqlCommand(strSql, sqlConn)
                    sqlCmd.CommandTimeout = 15
                    sqlCmd.Parameters.AddRange(aspParams)
                    Using sda As New SqlDataAdapter(sqlCmd)
                        dtReturn = New clsRalbetoDtPaymentType()
                        sda.Fill(dtReturn)
                    End Using
                End Using
                sqlConn.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPaymentType.GetDataTable: Error retrieving data from table ""PaymentType"": " & ex.Message, ex)
        End Try

        Return (dtReturn)
    End Function

    ''' <summary>
    ''' Select Command, return DataTable.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtPaymentType

        Dim dtReturn As clsRalbetoDtPaymentType
        Dim strSql As String

        Try
            Dim lstFields As New List(Of String)

            strSql = "SELECT [PaymentTypeID], [PaymentName]" & _
                " FROM [PaymentType]"

            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                lstFields.Add("[" & (sp.ParameterName.Trim("@"c)) & "] = " & sp.ParameterName)
            Next

            If lstFields.Count > 0 Then strSql &= " WHERE " & String.Join(" AND ", lstFields.ToArray)
            ' ORDER BY is appended only after the optional WHERE clause because SQL requires that
            ' order. Appending it earlier would produce invalid SQL.
            strSql &= " ORDER BY " & ValidatedPaymentTypeOrderBy(strOrderBy)
            Using sqlConn As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConn.Open()
                Using sqlCmd As New SqlCommand(strSql, sqlConn)
                    sqlCmd.CommandTimeout = 15
                    ' The parameter values bind to the placeholders built in the WHERE loop. The
                    ' ORDER BY text carries no parameters.
                    sqlCmd.Parameters.AddRange(aspParams)
                    Using sda As New SqlDataAdapter(sqlCmd)
                        dtReturn = New clsRalbetoDtPaymentType()
                        sda.Fill(dtReturn)
                    End Using
                End Using
                sqlConn.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPaymentType.GetDataTable: Error retrieving data from table ""PaymentType"": " & ex.Message, ex)
        End Try

        Return (dtReturn)
    End Function

    ''' <summary>
    ''' Select Command, return DataTable.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtPaymentType

        Dim dtReturn As clsRalbetoDtPaymentType
        Dim strSql As String

        Try
            Dim lstFields As New List(Of String)

            strSql = "SELECT [PaymentTypeID], [PaymentName]" & _
                " FROM [PaymentType]"

            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' As in GetDataRowLike, String values are compared with LIKE and all other values
                ' with equality, so only string values can use wildcards.
                If TypeOf sp.Value Is String Then
                    lstFields.Add("[" & (sp.ParameterName.Trim("@"c)) & "] LIKE " & sp.ParameterName)
                Else
                    lstFields.Add("[" & (sp.ParameterName.Trim("@"c)) & "] = " & sp.ParameterName)
                End If
            Next

            ' All the tests are joined with AND, so every LIKE and equality condition must hold
            ' for a row to be returned.
            If lstFields.Count > 0 Then strSql &= " WHERE " & String.Join(" AND ", lstFields.ToArray)
            Using sqlConn As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConn.Open()
                Using sqlCmd As New SqlCommand(strSql, sqlConn)
                    sqlCmd.CommandTimeout = 15
                    sqlCmd.Parameters.AddRange(aspParams)
                    Using sda As New SqlDataAdapter(sqlCmd)
                        dtReturn = New clsRalbetoDtPaymentType()
                        sda.Fill(dtReturn)
                    End Using
                End Using
                sqlConn.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPaymentType.GetDataTable: Error retrieving data from table ""PaymentType"": " & ex.Message, ex)
        End Try

        Return (dtReturn)
    End Function

    ''' <summary>
    ''' Select Command, return DataTable.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtPaymentType

        Dim dtReturn As clsRalbetoDtPaymentType
        Dim strSql As String

        Try
            Dim lstFields As New List(Of String)

            strSql = "SELECT [PaymentTypeID], [PaymentName]" & _
                " FROM [PaymentType]"

            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                If TypeOf sp.Value Is String Then
                    lstFields.Add("[" & (sp.ParameterName.Trim("@"c)) & "] LIKE " & sp.ParameterName)
                Else
                    lstFields.Add("[" & (sp.ParameterName.Trim("@"c)) & "] = " & sp.ParameterName)
                End If
            Next

            If lstFields.Count > 0 Then strSql &= " WHERE " & String.Join(" AND ", lstFields.ToArray)
            ' The checked sort text follows the LIKE filter. For example, "PaymentName DESC" sorts
            ' the matching rows by name in descending order.
            strSql &= " ORDER BY " & ValidatedPaymentTypeOrderBy(strOrderBy)
            Using sqlConn As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConn.Open()
                Using sqlCmd As New SqlCommand(strSql, sqlConn)
                    sqlCmd.CommandTimeout = 15
                    sqlCmd.Parameters.AddRange(aspParams)
                    Using sda As New SqlDataAdapter(sqlCmd)
                        dtReturn = New clsRalbetoDtPaymentType()
                        sda.Fill(dtReturn)
                    End Using
                End Using
                sqlConn.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPaymentType.GetDataTable: Error retrieving data from table ""PaymentType"": " & ex.Message, ex)
        End Try

        Return (dtReturn)
    End Function

    ''' <summary>
    ''' Select Command, return DataTable.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal intPaymentTypeID As Integer) As clsRalbetoDtPaymentType

        Dim dtReturn As clsRalbetoDtPaymentType
        Dim strSql As String

        Try
            strSql = "SELECT [PaymentTypeID], [PaymentName]" & _
                " FROM [PaymentType]" & _
                " WHERE [PaymentTypeID] = @PaymentTypeID"
            Using sqlConn As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConn.Open()
                Using sqlCmd As New SqlCommand(strSql, sqlConn)
                    sqlCmd.CommandTimeout = 15
                    ' The filter is the ID alone. If nothing matches, the returned table is empty
                    ' rather than Nothing.
                    sqlCmd.Parameters.AddWithValue("@PaymentTypeID", intPaymentTypeID)
                    Using sda As New SqlDataAdapter(sqlCmd)
                        dtReturn = New clsRalbetoDtPaymentType()
                        sda.Fill(dtReturn)
                    End Using
                End Using
                sqlConn.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPaymentType.GetDataTable: Error retrieving data from table ""PaymentType"": " & ex.Message, ex)
        End Try

        Return (dtReturn)
    End Function

    ''' <summary>
    ''' Select Command, return DataTable.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal intPaymentTypeID As Integer) As clsRalbetoDtPaymentType

        Dim dtReturn As clsRalbetoDtPaymentType
        Dim strSql As String

        Try
            strSql = "SELECT [PaymentTypeID], [PaymentName]" & _
                " FROM [PaymentType]" & _
                " WHERE [PaymentTypeID] = @PaymentTypeID" & _
                " ORDER BY " & ValidatedPaymentTypeOrderBy(strOrderBy)
            Using sqlConn As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConn.Open()
                Using sqlCmd As New SqlCommand(strSql, sqlConn)
                    sqlCmd.CommandTimeout = 15
                    sqlCmd.Parameters.AddWithValue("@PaymentTypeID", intPaymentTypeID)
                    Using sda As New SqlDataAdapter(sqlCmd)
                        dtReturn = New clsRalbetoDtPaymentType()
                        sda.Fill(dtReturn)
                    End Using
                End Using
                sqlConn.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPaymentType.GetDataTable: Error retrieving data from table ""PaymentType"": " & ex.Message, ex)
        End Try

        Return (dtReturn)
    End Function

    ''' <summary>
    ''' Select Command, return DataSet.
    ''' </summary>
    Friend Shared Function GetDataSet() As clsRalbetoDsPaymentType

        Dim dsReturn As clsRalbetoDsPaymentType
        Dim strSql As String

        Try
            strSql = "SELECT [PaymentTypeID], [PaymentName]" & _
                " FROM [PaymentType]"
            Using sqlConn As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConn.Open()
                Using sqlCmd As New SqlCommand(strSql, sqlConn)
                    sqlCmd.CommandTimeout = 15
                    Using sda As New SqlDataAdapter(sqlCmd)
                        ' The typed data set is created only after the command and adapter exist.
                        ' If an earlier step fails, nothing is returned and the wrapped exception
                        ' propagates.
                        dsReturn = New clsRalbetoDsPaymentType()
                        ' The rows go into the data set's table named "PaymentType". The adapter
                        ' creates that table if the data set does not already hold one by that
                        ' name.
                        sda.Fill(dsReturn, "PaymentType")
                    End Using
                End Using
                sqlConn.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPaymentType.GetDataSet: Error retrieving data from table ""PaymentType"": " & ex.Message, ex)
        End Try

        Return (dsReturn)
    End Function

    ''' <summary>
    ''' Select Command, return DataSet.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsRalbetoDsPaymentType

        Dim dsReturn As clsRalbetoDsPaymentType
        Dim strSql As String

        Try
            strSql = "SELECT [PaymentTypeID], [PaymentName]" & _
                " FROM [PaymentType]" & _
                " ORDER BY " & ValidatedPaymentTypeOrderBy(strOrderBy)
            Using sqlConn As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConn.Open()
                Using sqlCmd As New SqlCommand(strSql, sqlConn)
                    sqlCmd.CommandTimeout = 15
                    Using sda As New SqlDataAdapter(sqlCmd)
                        dsReturn = New clsRalbetoDsPaymentType()
                        sda.Fill(dsReturn, "PaymentType")
                    End Using
                End Using
                sqlConn.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPaymentType.GetDataSet: Error retrieving data from table ""PaymentType"": " & ex.Message, ex)
        End Try

        Return (dsReturn)
    End Function

    ''' <summary>
    ''' Accepts an ORDER BY clause only if it holds column names, commas and sort directions.
    ''' </summary>
    Private Shared Function ValidatedPaymentTypeOrderBy(ByVal strOrderBy As String) As String
        ' Nothing leaves the rows unsorted rather than being tested, because Regex.IsMatch throws on a
        ' null input.
        If strOrderBy Is Nothing Then Return "(SELECT NULL)"
        ' Only column names, each with an optional ASC or DESC, pass, so "PaymentName DESC,
        ' [PaymentTypeID]" is accepted and returned as is, while text holding a semicolon, quote,
        ' dash or parenthesis throws before any query is built. An empty string also matches.
        If Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
        ' Callers put the returned text directly after " ORDER BY " in the SQL, unbound, so
        ' whatever this returns becomes part of the statement.
        Return OrderByTerm(strOrderBy)
    End Function

#End Region

End Class
