' Reads and writes rows of the ProductRetail table through SqlClient commands, as one part of the
' clsDbProductRetail class. The two Update methods run on a connection and transaction that the
' caller supplies, so the caller's commit or rollback decides their effect. Every GetData method
' instead opens, uses and closes its own connection from
' modGlobals.Connection.PcsConnectionString. The parameter-array methods turn each SqlParameter
' name into a column condition, so "@fldProductRetailLevel" becomes "[fldProductRetailLevel] =
' @fldProductRetailLevel", or uses LIKE for string values in the Like variants. The sorted
' variants pass their ORDER BY text through CheckOrderBy first, and the Update and GetData methods
' rethrow ThreadAbortException unchanged but wrap any other failure in an ApplicationException.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbProductRetail

#Region " Field names "

#End Region

#Region " Update "

    ''' <summary>
    ''' Update a record using the contents of a data row.
    ''' </summary>
    ''' <param name="drRow">The data row containing the values to be updated.</param>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
                                    ByVal stTransaction As SqlClient.SqlTransaction, _
                                    ByVal drRow As clsDrProductRetail)
        ' The Try covers reading values from drRow as well as running the command, so a missing
        ' column or a bad value also reaches the caller as the ApplicationException below.
        Try
            ' Sets the three non-key columns and finds the record by fldProductRetailCompanyID, so
            ' the key itself is never changed by this method.
            Dim strSQL As String = "UPDATE [ProductRetail] SET " & _
                        "[fldProductRetailLevel] = @fldProductRetailLevel, " & _
                        "[ProductRetailMargin] = @ProductRetailMargin, " & _
                        "[ProductRetailGroup] = @ProductRetailGroup " & _
                        "WHERE [fldProductRetailCompanyID] = @fldProductRetailCompanyID"
            ' Binding the command to the caller's connection and transaction means this method
            ' neither opens nor closes the connection. The caller must pass an already open
            ' connection and later commit or roll back. SqlCommand refuses to execute if the
            ' transaction belongs to a different connection.
            Using cmdUpdate As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' The timeout is in seconds.
                cmdUpdate.CommandTimeout = 30
                ' Each parameter gets an explicit SQL type: BigInt for the key, Int for the level,
                ' Decimal for the margin and UniqueIdentifier for the group. The values are read
                ' from the row by the FieldName column names, and a DBNull in the row is sent as
                ' SQL NULL.
                cmdUpdate.Parameters.Add("@fldProductRetailCompanyID", SqlDbType.BigInt).Value = drRow(FieldNamefldProductRetailCompanyID)
                cmdUpdate.Parameters.Add("@fldProductRetailLevel", SqlDbType.Int).Value = drRow(FieldNamefldProductRetailLevel)
                cmdUpdate.Parameters.Add("@ProductRetailMargin", SqlDbType.Decimal).Value = drRow(FieldNameProductRetailMargin)
                cmdUpdate.Parameters.Add("@ProductRetailGroup", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameProductRetailGroup)
                ' The count of affected rows is discarded, so a key that matches no record
                ' completes without any error.
                cmdUpdate.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            ' A thread abort is passed on as it is instead of being wrapped, so the code that
            ' aborted the thread still sees the exception type it expects.
            Throw
        Catch ex As Exception
            ' All other failures are wrapped with the method and table named in the message and
            ' the original exception kept as InnerException, so callers can catch one exception
            ' type.
            Throw New ApplicationException("clsDbProductRetail.Update: Error updating record in table ""ProductRetail"": " & _
                ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Update a record using the specified values.
    ''' </summary>
    ''' <param name="lngfldProductRetailCompanyID">The original fldProductRetailCompanyID.</param>
    ''' <param name="aspParams">The parameters to be updated.</param>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
                                    ByVal stTransaction As SqlClient.SqlTransaction, _
                                    ByVal lngfldProductRetailCompanyID As Long, _
                                    ByVal ParamArray aspParams() As SqlParameter)

        ' The SQL text is built at run time because the set of updated columns depends on which
        ' parameters the caller passes.
        Dim strSQL As String
        ' Collects one "[column] = @column" fragment per parameter for the SET clause.
        Dim alFieldUpdates As New List(Of String)
        Try
            ' Example: parameters @fldProductRetailLevel = 2 and @ProductRetailMargin = 1.5 with
            ' key 7 give "UPDATE [ProductRetail] SET [fldProductRetailLevel] =
            ' @fldProductRetailLevel, [ProductRetailMargin] = @ProductRetailMargin WHERE
            ' [fldProductRetailCompanyID] = @fldProductRetailCompanyID".
            For Each sp As SqlParameter In aspParams

                ' The name check runs before anything is sent to the server. Because it sits
                ' inside the Try, the caller receives it wrapped in the ApplicationException
                ' below.
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' The column name is the parameter name with its leading "@" characters removed,
                ' and it is written straight into the SQL text. Each parameter must therefore be
                ' named exactly after a ProductRetail column. TrimStart removes every leading "@",
                ' so "@@X" also becomes "[X]".
                alFieldUpdates.Add("[" & sp.ParameterName.TrimStart(New Char() {CType("@", Char)}) & "] = " & sp.ParameterName)
            Next
            ' The WHERE clause uses the separate key argument, so the record is found by
            ' lngfldProductRetailCompanyID and not by anything in aspParams.
            strSQL = "UPDATE [ProductRetail] SET " & _
                                String.Join(", ", alFieldUpdates.ToArray()) & _
                                " WHERE [fldProductRetailCompanyID] = @fldProductRetailCompanyID"
            Using cmdUpdate As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdUpdate.CommandTimeout = 30
                ' The key parameter is added first, with an explicit BigInt type.
                cmdUpdate.Parameters.Add("@fldProductRetailCompanyID", SqlDbType.BigInt).Value = lngfldProductRetailCompanyID
                ' AddRange attaches the caller's own SqlParameter instances, with whatever types
                ' and values they already carry.
                cmdUpdate.Parameters.AddRange(aspParams)
                cmdUpdate.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductRetail.Update: Error updating record in table ""ProductRetail"": " & _
                ex.Message, ex)
        End Try

    End Sub

#End Region

#Region " GetDataRow "

    ''' <summary>
    ''' Get the first data row of the table.
    ''' Returns Nothing if the table is empty.
    ''' </summary>
    Friend Shared Overloads Function GetDataRow() As clsDrProductRetail
        ' The result starts as Nothing, so an empty table returns Nothing rather than a row.
        Dim drRow As clsDrProductRetail
        drRow = Nothing
        Try

            ' There is no WHERE and no ORDER BY. When the table holds several records, this query
            ' does not fix which one comes back first.
            Dim strSQL As String = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel], [ProductRetailMargin], [ProductRetailGroup] " & _
                "FROM [ProductRetail]"

            ' Each read uses a fresh connection of its own and takes no transaction. It therefore
            ' runs apart from any transaction a caller holds open around Update.
            Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmSelect As SqlCommand = New SqlCommand(strSQL, cnConnection)
                    ' The timeout is in seconds, the same as in the Update methods.
                    cmSelect.CommandTimeout = 30
                    ' SqlDataAdapter.Fill loads the result into the typed clsDtProductRetail. The
                    ' adapter uses the connection that is already open and leaves it open.
                    Using daAdapter As New SqlDataAdapter(cmSelect)
                        Using dtTable As New clsDtProductRetail
                            daAdapter.Fill(dtTable)
                            ' Only row 0 is kept, cast to the typed row. The reference is taken
                            ' before the table's Using block ends and is returned after it.
                            If dtTable.Rows.Count > 0 Then _
                                drRow = CType(dtTable.Rows(0), clsDrProductRetail)
                        End Using
                    End Using
                End Using
                ' Closes the connection explicitly. The enclosing Using still closes it if an
                ' exception skips this line.
                cnConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Read failures are wrapped the same way as update failures, with the original
            ' exception as InnerException.
            Throw New ApplicationException("clsDbProductRetail.GetDataRow: Error retrieving data from table ""ProductRetail"": " & _
                ex.Message, ex)
        End Try

        Return drRow

    End Function

    ''' <summary>
    ''' Get a single data row based upon the passed in parameters.
    ''' Returns Nothing if the record does not exist.
    ''' </summary>
    Friend Shared Overloads Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDrProductRetail
        ' Returns Nothing when no record matches the filter.
        Dim drRow As clsDrProductRetail
        drRow = Nothing
        Try
            Dim strSQL As String
            Dim alFieldUpdates As New List(Of String)

            strSQL = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel], [ProductRetailMargin], [ProductRetailGroup] " & _
                    "FROM [ProductRetail]"

            ' Example: @ProductRetailGroup holding a Guid and @fldProductRetailLevel holding 3
            ' give "WHERE [ProductRetailGroup] = @ProductRetailGroup AND [fldProductRetailLevel] =
            ' @fldProductRetailLevel". A record is returned only if every condition holds.
            For Each sp As SqlParameter In aspParams

                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' Trim, unlike the TrimStart in Update, strips "@" from both ends of the name.
                ' "@X@" becomes "[X] = @X@".
                alFieldUpdates.Add("[" & sp.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & sp.ParameterName)
            Next
            ' With no parameters no WHERE is added. The call then behaves like the parameterless
            ' GetDataRow and returns some row of the whole table, or Nothing if the table is
            ' empty.
            If alFieldUpdates.Count > 0 Then _
                strSQL &= " WHERE " & Join(alFieldUpdates.ToArray, " AND ")

            Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmSelect As SqlCommand = New SqlCommand(strSQL, cnConnection)
                    cmSelect.CommandTimeout = 30
                    ' The parameters are added under the same names that appear in the SQL text,
                    ' so every placeholder finds its value.
                    cmSelect.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(cmSelect)
                        Using dtTable As New clsDtProductRetail
                            daAdapter.Fill(dtTable)
                            ' If the filter matches several records, only one of them is returned,
                            ' and the query gives no defined order for choosing it.
                            If dtTable.Rows.Count > 0 Then _
                                drRow = CType(dtTable.Rows(0), clsDrProductRetail)
                        End Using
                    End Using
                End Using
                cnConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductRetail.GetDataRow: Error retrieving data from table ""ProductRetail"": " & _
                ex.Message, ex)
        End Try

        Return drRow

    End Function

    ''' <summary>
    ''' Get a single data row based upon the passed in parameters.
    ''' The string parameters will use a "LIKE" comparison.
    ''' Returns Nothing if the record does not exist.
    ''' </summary>
    Friend Shared Overloads Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDrProductRetail
        ' Works like the parameter-array GetDataRow, except that string values are compared with
        ' LIKE.
        Dim drRow As clsDrProductRetail
        drRow = Nothing
        Try
            Dim strSQL As String
            Dim alFieldUpdates As New List(Of String)

            strSQL = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel], [ProductRetailMargin], [ProductRetailGroup] " & _
                    "FROM [ProductRetail]"

            For Each sp As SqlParameter In aspParams

                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' The test is on the runtime type of the value, not on the parameter's SqlDbType,
                ' so the caller supplies any wildcards inside the value. For example, @X with
                ' value "A%" gives "[X] LIKE @X", which matches text starting with "A". Numbers,
                ' Guids and DBNull fall through to "=".
                If TypeOf sp.Value Is String Then
                    alFieldUpdates.Add("[" & sp.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & sp.ParameterName)
                Else
                    alFieldUpdates.Add("[" & sp.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & sp.ParameterName)
                End If
            Next
            ' An empty parameter list again means no filter, so the first row of the whole table
            ' is returned.
            If alFieldUpdates.Count > 0 Then _
                strSQL &= " WHERE " & Join(alFieldUpdates.ToArray, " AND ")
            Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmSelect As SqlCommand = New SqlCommand(strSQL, cnConnection)
                    cmSelect.CommandTimeout = 30
                    cmSelect.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(cmSelect)
                        Using dtTable As New clsDtProductRetail
                            daAdapter.Fill(dtTable)
                            ' When the LIKE pattern matches several records, only one row comes
                            ' back.
                            If dtTable.Rows.Count > 0 Then _
                                drRow = CType(dtTable.Rows(0), clsDrProductRetail)
                        End Using
                    End Using
                End Using
                cnConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The message names GetDataRow, so failures from this method read the same as those
            ' from the other row lookups.
            Throw New ApplicationException("clsDbProductRetail.GetDataRow: Error retrieving data from table ""ProductRetail"": " & _
                ex.Message, ex)
        End Try

        Return drRow

    End Function

    ''' <summary>
    ''' Get a single data row based upon the primary key(s).
    ''' Returns Nothing if the record does not exist.
    ''' </summary>
    Friend Shared Overloads Function GetDataRow(ByVal lngfldProductRetailCompanyID As Long) As clsDrProductRetail
        ' Returns Nothing when no record has this key value.
        Dim drRow As clsDrProductRetail
        drRow = Nothing
        Try

            Dim strSQL As String = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel], [ProductRetailMargin], [ProductRetailGroup] " & _
                "FROM [ProductRetail] " & _
                "WHERE [fldProductRetailCompanyID] = @fldProductRetailCompanyID"

            Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmSelect As SqlCommand = New SqlCommand(strSQL, cnConnection)
                    cmSelect.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the Long argument, which maps to
                    ' BigInt. This is the same type that Update declares explicitly for the key.
                    cmSelect.Parameters.AddWithValue("@fldProductRetailCompanyID", lngfldProductRetailCompanyID)
                    Using daAdapter As New SqlDataAdapter(cmSelect)
                        Using dtTable As New clsDtProductRetail
                            daAdapter.Fill(dtTable)
                            ' The first row found is returned; an absent key leaves the result as
                            ' Nothing.
                            If dtTable.Rows.Count > 0 Then _
                                drRow = CType(dtTable.Rows(0), clsDrProductRetail)
                        End Using
                    End Using
                End Using
                cnConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductRetail.GetDataRow: Error retrieving data from table ""ProductRetail"": " & _
                ex.Message, ex)
        End Try

        Return drRow

    End Function

#End Region

#Region " GetDataTable "

    ''' <summary>
    ''' Accepts only a comma separated list of this table's columns, each optionally followed by ASC or DESC.
    ''' </summary>
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        ' Accepts one of the four selected column names, optionally in square brackets and
        ' optionally followed by whitespace and ASC or DESC, in any letter case. The ^ and $
        ' anchors force the whole trimmed part to match.
        Dim reColumn As New Regex("^\[?(fldProductRetailCompanyID|fldProductRetailLevel|ProductRetailMargin|ProductRetailGroup)\]?(\s+(ASC|DESC))?$", RegexOptions.IgnoreCase)
        ' Each comma-separated part is checked on its own after trimming. "ProductRetailMargin
        ' DESC, [fldProductRetailLevel]" passes, while "Other ASC" or "ProductRetailMargin
        ' DESCENDING" throws. An empty string splits into one empty part, which fails, so an empty
        ' sort expression is also rejected.
        For Each strPart As String In strOrderBy.Split(","c)
            If Not reColumn.IsMatch(strPart.Trim()) Then
                Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
            End If
        Next
        ' Returns the original text unchanged, not the trimmed parts, and callers append it
        ' directly after ORDER BY.
        Return strOrderBy
    End Function

    ''' <summary>
    ''' Get all data as a datatable.
    ''' </summary>
    Friend Shared Overloads Function GetDataTable() As clsDtProductRetail
        ' Unlike GetDataRow, this returns a table, which is empty rather than Nothing when there
        ' are no records.
        Dim dtTable As clsDtProductRetail
        Try

            Dim strSQL As String = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel], [ProductRetailMargin], [ProductRetailGroup] " & _
                "FROM [ProductRetail]"

            Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmSelect As SqlCommand = New SqlCommand(strSQL, cnConnection)
                    cmSelect.CommandTimeout = 30
                    Using daAdapter As New SqlDataAdapter(cmSelect)
                        ' The table is created only after the connection has opened. If opening
                        ' fails, the exception path runs and no table is returned.
                        dtTable = New clsDtProductRetail
                        daAdapter.Fill(dtTable)
                    End Using
                End Using
                cnConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductRetail.GetDataTable: Error retrieving data from table ""ProductRetail"": " & _
                ex.Message, ex)
        End Try

        ' Every record of ProductRetail is in the returned table, in whatever order the server
        ' produced.
        Return dtTable

    End Function

    ''' <summary>
    ''' Get all data as a datatable in a specific order.
    ''' </summary>
    Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String) As clsDtProductRetail
        Dim dtTable As clsDtProductRetail
        Try

            ' CheckOrderBy runs while the string is built, inside the Try and before any
            ' connection opens. A rejected sort expression therefore reaches the caller as an
            ' ApplicationException with the ArgumentException as its inner exception.
            Dim strSQL As String = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel], [ProductRetailMargin], [ProductRetailGroup] " & _
                "FROM [ProductRetail] " & _
                "ORDER BY " & CheckOrderBy(strOrderBy)

            Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmSelect As SqlCommand = New SqlCommand(strSQL, cnConnection)
                    cmSelect.CommandTimeout = 30
                    Using daAdapter As New SqlDataAdapter(cmSelect)
                        dtTable = New clsDtProductRetail
                        daAdapter.Fill(dtTable)
                    End Using
                End Using
                cnConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductRetail.GetDataTable: Error retrieving data from table ""ProductRetail"": " & _
                ex.Message, ex)
        End Try

        Return dtTable

    End Function

    ''' <summary>
    ''' Get selected data as a datatable.
    ''' </summary>
    Friend Shared Overloads Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDtProductRetail
        ' Returns every matching record rather than only the first.
        Dim dtTable As clsDtProductRetail
        Try
            Dim strSQL As String
            Dim alFieldUpdates As New List(Of String)

            strSQL = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel], [ProductRetailMargin], [ProductRetailGroup] " & _
                "FROM [ProductRetail]"

            For Each sp As SqlParameter In aspParams

                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' Each parameter becomes an equality condition under the same naming rule as
                ' GetDataRow. A name that is not a column makes the server reject the query, and
                ' that error is wrapped below.
                alFieldUpdates.Add("[" & sp.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & sp.ParameterName)
            Next
            ' With no parameters the whole table is returned.
            If alFieldUpdates.Count > 0 Then strSQL &= " WHERE " & Join(alFieldUpdates.ToArray, " AND ")
            Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmSelect As SqlCommand = New SqlCommand(strSQL, cnConnection)
                    cmSelect.CommandTimeout = 30
                    ' The caller's parameters supply the values for the placeholders that were
                    ' just written into the WHERE text.
                    cmSelect.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(cmSelect)
                        dtTable = New clsDtProductRetail
                        daAdapter.Fill(dtTable)
                    End Using
                End Using
                cnConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductRetail.GetDataTable: Error retrieving data from table ""ProductRetail"": " & _
                ex.Message, ex)
        End Try

        Return dtTable

    End Function

    ''' <summary>
    ''' Get selected data as a datatable.
    ''' </summary>
    Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtProductRetail
        ' Combines the equality filter of GetDataTable with a sort checked by CheckOrderBy.
        Dim dtTable As clsDtProductRetail
        Try
            Dim strSQL As String
            Dim alFieldUpdates As New List(Of String)

            strSQL = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel], [ProductRetailMargin], [ProductRetailGroup] " & _
                "FROM [ProductRetail]"

            For Each sp As SqlParameter In aspParams

                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                alFieldUpdates.Add("[" & sp.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & sp.ParameterName)
            Next
            ' The optional WHERE is appended before ORDER BY, as SQL requires.
            If alFieldUpdates.Count > 0 Then strSQL &= " WHERE " & Join(alFieldUpdates.ToArray, " AND ")
            ' The sort is validated only after the filter loop, so a bad parameter name is
            ' reported before a bad sort expression.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)
            Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmSelect As SqlCommand = New SqlCommand(strSQL, cnConnection)
                    cmSelect.CommandTimeout = 30
                    cmSelect.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(cmSelect)
                        dtTable = New clsDtProductRetail
                        daAdapter.Fill(dtTable)
                    End Using
                End Using
                cnConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductRetail.GetDataTable: Error retrieving data from table ""ProductRetail"": " & _
                ex.Message, ex)
        End Try

        Return dtTable

    End Function

    ''' <summary>
    ''' Get selected data as a datatable.
    ''' The string parameters will use a "LIKE" comparison.
    ''' </summary>
    Friend Shared Overloads Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDtProductRetail
        ' Returns every matching record, using LIKE for string values and "=" for all others.
        Dim dtTable As clsDtProductRetail
        Try
            Dim strSQL As String
            Dim alFieldUpdates As New List(Of String)

            strSQL = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel], [ProductRetailMargin], [ProductRetailGroup] " & _
                "FROM [ProductRetail]"

            For Each sp As SqlParameter In aspParams

                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' Wildcards come from the string value itself. A value such as "%5%" matches any
                ' text containing "5" in that column.
                If TypeOf sp.Value Is String Then
                    alFieldUpdates.Add("[" & sp.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & sp.ParameterName)
                Else
                    alFieldUpdates.Add("[" & sp.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & sp.ParameterName)
                End If
            Next
            ' An empty parameter list returns the whole table.
            If alFieldUpdates.Count > 0 Then strSQL &= " WHERE " & Join(alFieldUpdates.ToArray, " AND ")
            Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmSelect As SqlCommand = New SqlCommand(strSQL, cnConnection)
                    cmSelect.CommandTimeout = 30
                    cmSelect.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(cmSelect)
                        dtTable = New clsDtProductRetail
                        daAdapter.Fill(dtTable)
                    End Using
                End Using
                cnConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductRetail.GetDataTable: Error retrieving data from table ""ProductRetail"": " & _
                ex.Message, ex)
        End Try

        Return dtTable

    End Function

    ''' <summary>
    ''' Get selected data as a datatable.
    ''' The string parameters will use a "LIKE" comparison.
    ''' </summary>
    Friend Shared Overloads Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtProductRetail
        ' Like GetDataTableLike, but the result is sorted by the checked ORDER BY text.
        Dim dtTable As clsDtProductRetail
        Try
            Dim strSQL As String
            Dim alFieldUpdates As New List(Of String)

            strSQL = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel], [ProductRetailMargin], [ProductRetailGroup] " & _
                "FROM [ProductRetail]"

            For Each sp As SqlParameter In aspParams

                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' The choice between LIKE and "=" is made per parameter, so string and non-string
                ' conditions can be mixed in one call.
                If TypeOf sp.Value Is String Then
                    alFieldUpdates.Add("[" & sp.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & sp.ParameterName)
                Else
                    alFieldUpdates.Add("[" & sp.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & sp.ParameterName)
                End If
            Next
            If alFieldUpdates.Count > 0 Then strSQL &= " WHERE " & Join(alFieldUpdates.ToArray, " AND ")
            ' ORDER BY is appended after the optional WHERE, and the sort text is checked before
            ' the connection is opened.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)
            Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmSelect As SqlCommand = New SqlCommand(strSQL, cnConnection)
                    cmSelect.CommandTimeout = 30
                    cmSelect.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(cmSelect)
                        dtTable = New clsDtProductRetail
                        daAdapter.Fill(dtTable)
                    End Using
                End Using
                cnConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductRetail.GetDataTable: Error retrieving data from table ""ProductRetail"": " & _
                ex.Message, ex)
        End Try

        Return dtTable

    End Function

    ''' <summary>
    ''' Get data as a datatable based upon the primary key(s).
    ''' </summary>
    Friend Shared Overloads Function GetDataTable(ByVal lngfldProductRetailCompanyID As Long) As clsDtProductRetail
        ' Returns a table instead of a single row, so a key with no record gives an empty table
        ' rather than Nothing.
        Dim dtTable As clsDtProductRetail
        Try

            Dim strSQL As String = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel], [ProductRetailMargin], [ProductRetailGroup] " & _
                "FROM [ProductRetail] " & _
                "WHERE [fldProductRetailCompanyID] = @fldProductRetailCompanyID"

            Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmSelect As SqlCommand = New SqlCommand(strSQL, cnConnection)
                    cmSelect.CommandTimeout = 30
                    ' The Long argument is sent as BigInt through AddWithValue, the same as in the
                    ' key-based GetDataRow.
                    cmSelect.Parameters.AddWithValue("@fldProductRetailCompanyID", lngfldProductRetailCompanyID)
                    Using daAdapter As New SqlDataAdapter(cmSelect)
                        dtTable = New clsDtProductRetail
                        daAdapter.Fill(dtTable)
                    End Using
                End Using
                cnConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductRetail.GetDataTable: Error retrieving data from table ""ProductRetail"": " & _
                ex.Message, ex)
        End Try

        Return dtTable

    End Function

    ''' <summary>
    ''' Get data as a datatable based upon the primary key(s).
    ''' </summary>
    Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String, ByVal lngfldProductRetailCompanyID As Long) As clsDtProductRetail
        Dim dtTable As clsDtProductRetail
        Try

            ' The key filter and the checked sort are both fixed in one string. Any CheckOrderBy
            ' error is raised here, inside the Try.
            Dim strSQL As String = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel], [ProductRetailMargin], [ProductRetailGroup] " & _
                "FROM [ProductRetail] " & _
                "WHERE [fldProductRetailCompanyID] = @fldProductRetailCompanyID " & _
                "ORDER BY " & CheckOrderBy(strOrderBy)

            Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmSelect As SqlCommand = New SqlCommand(strSQL, cnConnection)
                    cmSelect.CommandTimeout = 30
                    ' The key is passed as a parameter, not joined into the text. Only the
                    ' validated sort expression becomes part of the SQL.
                    cmSelect.Parameters.AddWithValue("@fldProductRetailCompanyID", lngfldProductRetailCompanyID)
                    Using daAdapter As New SqlDataAdapter(cmSelect)
                        dtTable = New clsDtProductRetail
                        daAdapter.Fill(dtTable)
                    End Using
                End Using
                cnConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductRetail.GetDataTable: Error retrieving data from table ""ProductRetail"": " & _
                ex.Message, ex)
        End Try

        Return dtTable

    End Function

#End Region

#Region " GetDataSet "

    ''' <summary>
    ''' Get all data as a dataset.
    ''' </summary>
    Friend Shared Overloads Function GetDataSet() As clsDsProductRetail
        ' Returns the records inside a typed dataset rather than a bare table.
        Dim dsDataSet As clsDsProductRetail
        Try

            Dim strSQL As String = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel], [ProductRetailMargin], [ProductRetailGroup] " & _
                "FROM [ProductRetail]"

            Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmSelect As SqlCommand = New SqlCommand(strSQL, cnConnection)
                    cmSelect.CommandTimeout = 30
                    Using daAdapter As New SqlDataAdapter(cmSelect)
                        dsDataSet = New clsDsProductRetail
                        ' Fill with the source table name "ProductRetail" loads the rows into the
                        ' dataset table of that name. If the dataset has no table with that name,
                        ' the adapter creates one.
                        daAdapter.Fill(dsDataSet, "ProductRetail")
                    End Using
                End Using
                cnConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductRetail.GetDataSet: Error retrieving data from table ""ProductRetail"": " & _
                ex.Message, ex)
        End Try

        ' The dataset is returned even when the table is empty. Only a failure ends the method
        ' through the exception path instead.
        Return dsDataSet

    End Function

#End Region

End Class
