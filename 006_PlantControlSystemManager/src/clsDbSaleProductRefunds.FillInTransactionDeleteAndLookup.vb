' Reads, deletes and filters rows of the SaleProductRefunds table through shared helpers in a
' partial class. The Fill methods build a SELECT from caller-supplied SqlParameter objects, whose
' names (minus '@') double as column names. They load the result into a DataSet table named
' SaleProductRefunds, using the caller's connection and transaction. The Delete overloads build a
' DELETE the same way and run it either on a new connection from
' modGlobals.Connection.PcsConnectionString or on one the caller supplies. The Param functions
' create parameters with matching names and types, and the Lookup functions turn the same
' parameters into DataTable.Select filters over an in-memory clsDtSaleProductRefunds.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient
Imports System.Runtime.Serialization

Partial Friend NotInheritable Class clsDbSaleProductRefunds

#Region " Fill Method(s) "

    '''<summary>
    '''<para>Fills a DataSet with rows from the table "SaleProductRefunds".</para>
    '''</summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter())
        '  Create a SQL Command object with which data can be retrieved.

        Try

            Dim strSQL As String
            Dim spParams As SqlParameter
            ' Each parameter adds one equality condition, and the conditions are joined with AND,
            ' so a row is returned only when every condition holds.
            Dim strWhere As New List(Of String)

            strSQL = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] FROM [SaleProductRefunds]"

            For Each spParams In aspParams

                ' The column name comes from the parameter name, so a name without '@' is rejected
                ' before any SQL is built; the Catch below wraps this exception like any other.
                If Not spParams.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParams.ParameterName)
                End If

                ' Trim strips '@' from both ends of the name, so ParamSaleID(5) yields "[SaleID] =
                ' @SaleID". The value 5 travels as the parameter's value, not inside the SQL text.
                strWhere.Add("[" & spParams.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParams.ParameterName)

            Next

            ' With no parameters the WHERE clause is left out and every row of the table is
            ' selected.
            If strWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If


            ' strOrderBy goes into the SQL unchanged, e.g. "[SaleID] DESC".
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)


            ' The command joins stTransaction. When a transaction is given it must belong to
            ' scConnection, which must then already be open.
            Using cmSelect As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                '  Fetch the data.

                cmSelect.CommandTimeout = 30

                ' The caller's SqlParameter objects themselves are attached here. A SqlParameter
                ' can belong to only one command's collection, so the same objects cannot be
                ' passed to a second call.
                cmSelect.Parameters.AddRange(aspParams)


                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmSelect)

                    ' Rows are added to the DataSet table named SaleProductRefunds, which the
                    ' adapter creates if it is missing. Rows already in that table stay, unless a
                    ' primary key matches, in which case they are refreshed.
                    daAdapter.Fill(dsDataSet, "SaleProductRefunds")

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException

            ' ThreadAbortException is rethrown as is, so it is not wrapped like the other errors
            ' below.
            Throw

        Catch ex As Exception

            ' Any other failure, including the missing-'@' check, is wrapped with the table name
            ' and kept as InnerException; the message prefix reads Fill for every fill overload.
            Throw New ApplicationException("clsDbSaleProductRefunds.Fill: Error retrieving data from table ""SaleProductRefunds"": " & ex.Message, ex)

        End Try

    End Sub

    '''<summary>
    '''<para>Fills a DataSet with rows from the table "SaleProductRefunds".</para>
    '''</summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter())
        '  Create a SQL Command object with which data can be retrieved.

        Try

            Dim strSQL As String
            Dim spParams As SqlParameter
            ' Unlike FillSort, no ORDER BY is added, so row order is whatever the server returns.
            Dim strWhere As New List(Of String)

            strSQL = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] FROM [SaleProductRefunds]"

            For Each spParams In aspParams

                If Not spParams.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParams.ParameterName)
                End If

                ' String values are compared with LIKE and all other values with '='.
                ' LikeParamRefundReason supplies a %-wrapped value for substring matching. A plain
                ' ParamRefundReason value is also a String, so it too goes through LIKE.
                If TypeOf spParams.Value Is String Then
                    strWhere.Add("[" & spParams.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParams.ParameterName)
                Else
                    ' A DBNull or Nothing value is not a String, so it falls to '=' here.
                    strWhere.Add("[" & spParams.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParams.ParameterName)
                End If

            Next

            ' No parameters means no WHERE clause, and the whole table is read.
            If strWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If


            Using cmSelect As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                '  Fetch the data.

                cmSelect.CommandTimeout = 30

                cmSelect.Parameters.AddRange(aspParams)


                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmSelect)

                    ' Rows go into the SaleProductRefunds table of the DataSet, as in FillSort.
                    daAdapter.Fill(dsDataSet, "SaleProductRefunds")

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' Errors are wrapped exactly as in FillSort, with the same Fill prefix.
            Throw New ApplicationException("clsDbSaleProductRefunds.Fill: Error retrieving data from table ""SaleProductRefunds"": " & ex.Message, ex)

        End Try

    End Sub

    '''<summary>
    '''<para>Fills a DataSet with rows from the table "SaleProductRefunds".</para>
    '''</summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter())
        '  Create a SQL Command object with which data can be retrieved.

        Try

            Dim strSQL As String
            Dim spParams As SqlParameter
            ' Combines FillLike's LIKE-or-equals conditions with FillSort's ORDER BY clause, so
            ' filtering and sorting happen in one query.
            Dim strWhere As New List(Of String)

            strSQL = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] FROM [SaleProductRefunds]"

            For Each spParams In aspParams

                If Not spParams.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParams.ParameterName)
                End If

                ' Same rule as FillLike: String values use LIKE, and everything else, including
                ' DBNull, uses '='.
                If TypeOf spParams.Value Is String Then
                    strWhere.Add("[" & spParams.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParams.ParameterName)
                Else
                    strWhere.Add("[" & spParams.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParams.ParameterName)
                End If

            Next

            ' An empty parameter list drops the WHERE clause, but the ORDER BY clause is still
            ' appended.
            If strWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            ' Inserted verbatim; an empty strOrderBy leaves the rows unsorted.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            ' Command setup, parameter attachment and error wrapping match FillSort; only the SQL
            ' text differs.
            Using cmSelect As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                '  Fetch the data.

                cmSelect.CommandTimeout = 30

                cmSelect.Parameters.AddRange(aspParams)


                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmSelect)

                    daAdapter.Fill(dsDataSet, "SaleProductRefunds")

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbSaleProductRefunds.Fill: Error retrieving data from table ""SaleProductRefunds"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Reads the rows whose SaleProductRefundID equals the given value into the DataSet's
    ''' SaleProductRefunds table. The SQL is fixed, and only the parameter value varies.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intSaleProductRefundID As Integer)
        '  Create a SQL Command object with which data can be retrieved.

        Try

            Dim strSQL As String

            strSQL = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] FROM [SaleProductRefunds] WHERE [SaleProductRefundID] = @SaleProductRefundID"

            Using cmSelect As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                '  Fetch the data.

                cmSelect.CommandTimeout = 30

                ' AddWithValue infers an int parameter from the Integer argument, matching what
                ' ParamSaleProductRefundID builds.
                cmSelect.Parameters.AddWithValue("@SaleProductRefundID", intSaleProductRefundID)

                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmSelect)

                    daAdapter.Fill(dsDataSet, "SaleProductRefunds")

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbSaleProductRefunds.Fill: Error retrieving data from table ""SaleProductRefunds"": " & ex.Message, ex)

        End Try

    End Sub
#End Region

#Region " Delete Method(s) "
    ''' <summary>
    ''' Opens its own connection from modGlobals.Connection.PcsConnectionString, so the delete runs
    ''' outside any caller transaction.
    ''' </summary>
    Friend Shared Sub Delete(ByVal intSaleProductRefundID As Integer)
        '  Create a SQL Command object with which data can be deleted.

        Try
            Dim strSQL As String

            strSQL = "DELETE FROM [SaleProductRefunds] WHERE [SaleProductRefundID] = @SaleProductRefundID"
            Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using cmDelete As SqlCommand = New SqlCommand(strSQL, scConnection)
                    '  Delete it.
                    cmDelete.CommandTimeout = 30

                    cmDelete.Parameters.AddWithValue("@SaleProductRefundID", intSaleProductRefundID)

                    ' An id with no matching row is not an error; the statement affects zero rows,
                    ' and the count is discarded.
                    cmDelete.ExecuteNonQuery()

                End Using
                ' The Using block would close the connection anyway, including when
                ' ExecuteNonQuery throws.
                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbSaleProductRefunds.Delete: Error deleting data from table ""SaleProductRefunds"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Deletes every row matching all the given column = value pairs, on a private connection. With
    ''' no parameters, WHERE is omitted and every row in the table is deleted.
    ''' </summary>
    Friend Shared Sub Delete(ByVal ParamArray aspParams As SqlParameter())
        '  Create a SQL Command object with which data can be deleted.

        Try

            Dim strSQL As String
            Dim spParams As SqlParameter
            Dim strWhere As New List(Of String)

            strSQL = "DELETE FROM [SaleProductRefunds]"
            Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                For Each spParams In aspParams

                    If Not spParams.ParameterName.StartsWith("@") Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParams.ParameterName)
                    End If

                    ' Same name-to-column mapping as FillSort: "@SaleID" becomes "[SaleID] =
                    ' @SaleID", and all conditions are joined with AND.
                    strWhere.Add("[" & spParams.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParams.ParameterName)

                Next

                If strWhere.Count > 0 Then
                    strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
                End If


                Using cmDelete As SqlCommand = New SqlCommand(strSQL, scConnection)
                    '  Delete it.
                    cmDelete.CommandTimeout = 30
                    ' The caller's parameter objects are attached here, so they cannot be reused
                    ' in another command.
                    cmDelete.Parameters.AddRange(aspParams)

                    cmDelete.ExecuteNonQuery()

                End Using
                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbSaleProductRefunds.Delete: Error deleting data from table ""SaleProductRefunds"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Runs on a connection the caller owns and must already have opened. The connection is neither
    ''' opened nor closed here, and no transaction is set on the command.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal intSaleProductRefundID As Integer)
        '  Create a SQL Command object with which data can be deleted.

        Try
            Dim strSQL As String

            strSQL = "DELETE FROM [SaleProductRefunds] WHERE [SaleProductRefundID] = @SaleProductRefundID"
            Using cmDelete As SqlCommand = New SqlCommand(strSQL, scConnection)
                '  Delete it.
                cmDelete.CommandTimeout = 30

                cmDelete.Parameters.AddWithValue("@SaleProductRefundID", intSaleProductRefundID)

                ' If scConnection has an active transaction, SqlCommand refuses to run without it;
                ' use the overload that takes stTransaction.
                cmDelete.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbSaleProductRefunds.Delete: Error deleting data from table ""SaleProductRefunds"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Parameter-based delete on a caller-owned, already open connection. As with the other
    ''' parameter overloads, an empty list deletes all rows.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter())
        '  Create a SQL Command object with which data can be deleted.

        Try

            Dim strSQL As String
            Dim spParams As SqlParameter
            Dim strWhere As New List(Of String)

            strSQL = "DELETE FROM [SaleProductRefunds]"

            For Each spParams In aspParams

                If Not spParams.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParams.ParameterName)
                End If

                strWhere.Add("[" & spParams.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParams.ParameterName)

            Next

            If strWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            Using cmDelete As SqlCommand = New SqlCommand(strSQL, scConnection)
                '  Delete it.
                cmDelete.CommandTimeout = 30
                ' The caller's parameters become part of this command's collection.
                cmDelete.Parameters.AddRange(aspParams)

                cmDelete.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbSaleProductRefunds.Delete: Error deleting data from table ""SaleProductRefunds"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Deletes by id inside the caller's transaction, so the delete is undone if that transaction
    ''' rolls back. scConnection must be the transaction's connection.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intSaleProductRefundID As Integer)
        '  Create a SQL Command object with which data can be deleted.

        Try
            Dim strSQL As String

            strSQL = "DELETE FROM [SaleProductRefunds] WHERE [SaleProductRefundID] = @SaleProductRefundID"
            Using cmDelete As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                '  Delete it.
                cmDelete.CommandTimeout = 30

                cmDelete.Parameters.AddWithValue("@SaleProductRefundID", intSaleProductRefundID)

                cmDelete.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbSaleProductRefunds.Delete: Error deleting data from table ""SaleProductRefunds"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Parameter-based delete inside the caller's transaction; an empty parameter list removes
    ''' every row, subject to that transaction's commit or rollback.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter())
        '  Create a SQL Command object with which data can be deleted.

        Try

            Dim strSQL As String
            Dim spParams As SqlParameter
            Dim strWhere As New List(Of String)

            strSQL = "DELETE FROM [SaleProductRefunds]"

            For Each spParams In aspParams

                If Not spParams.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParams.ParameterName)
                End If

                strWhere.Add("[" & spParams.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParams.ParameterName)

            Next

            If strWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            Using cmDelete As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                '  Delete it.
                cmDelete.CommandTimeout = 30
                ' Values are sent as parameters, and only the column names come from parameter
                ' names.
                cmDelete.Parameters.AddRange(aspParams)

                cmDelete.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbSaleProductRefunds.Delete: Error deleting data from table ""SaleProductRefunds"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#Region " LookupDataRowFromTable/LookupDataTableFromTable Method(s) "

    ''' <summary>
    ''' Filters rows already loaded in dtTable without touching the database, and returns the first
    ''' match or Nothing.
    ''' </summary>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtSaleProductRefunds, ByVal ParamArray aspParams As SqlParameter()) As clsDrSaleProductRefunds
        Dim astrWhere As New List(Of String)

        Try

            For Each spParams As SqlParameter In aspParams

                If Not spParams.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParams.ParameterName)
                End If

                ' DataTable.Select takes no parameters, so values are written as literals. String
                ' is tested before IsNumeric because IsNumeric accepts text such as "42", which
                ' would otherwise be written unquoted.
                If TypeOf spParams.Value Is String Then
                    ' Single quotes are doubled so the literal stays closed: a reason of "it's"
                    ' gives RefundReason = 'it''s'. The column name is the parameter name minus
                    ' its first character, without brackets.
                    astrWhere.Add(spParams.ParameterName.Substring(1) & " = '" & CType(spParams.Value, String).Replace("'", "''") & "'")
                ElseIf TypeOf spParams.Value Is Boolean Then
                    astrWhere.Add(spParams.ParameterName.Substring(1) & " = " & CType(spParams.Value, Boolean).ToString())
                ElseIf TypeOf spParams.Value Is DateTime Then
                    ' Dates are written as #MM/dd/yyyy HH:mm:ss.fffffff# with invariant
                    ' formatting, so the expression does not depend on the current culture.
                    astrWhere.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParams.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParams.Value))
                ElseIf IsNumeric(spParams.Value) Then
                    ' Invariant number formatting keeps '.' as the decimal separator;
                    ' ParamSaleID(7) yields SaleID = 7.
                    astrWhere.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, spParams.ParameterName.Substring(1) & " = {0}", spParams.Value))
                ElseIf TypeOf spParams.Value Is Guid Then
                    astrWhere.Add(spParams.ParameterName.Substring(1) & " = '" & spParams.Value.ToString() & "'")
                Else
                    ' Any other type, such as DBNull, stops the lookup. A Nothing value fails on
                    ' GetType here, and the Catch wraps that error as well.
                    Throw New ApplicationException("Cannot select by data type '" & spParams.Value.GetType().ToString() & "' on field [" & spParams.ParameterName.Substring(1) & "]")
                End If

            Next

            ' Conditions are joined with AND. An empty parameter list gives an empty filter, which
            ' Select treats as no filter, so every row matches.
            Dim adrResults() As clsDrSaleProductRefunds = CType(dtTable.Select(String.Join(" AND ", astrWhere.ToArray)), clsDrSaleProductRefunds())

            ' No match returns Nothing rather than throwing, so callers must test the result.
            If adrResults Is Nothing OrElse adrResults.Length = 0 Then
                Return Nothing
            End If

            ' When several rows match, only the first one Select returns is given back.
            Return adrResults(0)

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbSaleProductRefunds.LookupDataRowFromTable: Error filtering data in table ""SaleProductRefunds"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Builds the same filter as LookupDataRowFromTable but returns all matches in a new table.
    ''' With no match, the new table is empty rather than Nothing.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtSaleProductRefunds, ByVal ParamArray aspParams As SqlParameter()) As clsDtSaleProductRefunds
        Dim astrWhere As New List(Of String)

        Try

            ' The parameterless constructor names the result table SaleProductRefunds and runs
            ' InitClass.
            Dim dtNewTable As New clsDtSaleProductRefunds

            For Each spParams As SqlParameter In aspParams

                If Not spParams.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParams.ParameterName)
                End If

                If TypeOf spParams.Value Is String Then
                    astrWhere.Add(spParams.ParameterName.Substring(1) & " = '" & CType(spParams.Value, String).Replace("'", "''") & "'")
                ElseIf TypeOf spParams.Value Is Boolean Then
                    astrWhere.Add(spParams.ParameterName.Substring(1) & " = " & CType(spParams.Value, Boolean).ToString())
                ElseIf TypeOf spParams.Value Is DateTime Then
                    astrWhere.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParams.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParams.Value))
                ElseIf IsNumeric(spParams.Value) Then
                    astrWhere.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, spParams.ParameterName.Substring(1) & " = {0}", spParams.Value))
                ElseIf TypeOf spParams.Value Is Guid Then
                    astrWhere.Add(spParams.ParameterName.Substring(1) & " = '" & spParams.Value.ToString() & "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" & spParams.Value.GetType().ToString() & "' on field [" & spParams.ParameterName.Substring(1) & "]")
                End If

            Next

            ' An empty parameter list matches every row, so the whole of dtTable is copied.
            Dim adrResults() As clsDrSaleProductRefunds = CType(dtTable.Select(String.Join(" AND ", astrWhere.ToArray)), clsDrSaleProductRefunds())

            If adrResults IsNot Nothing Then
                For Each drResult As clsDrSaleProductRefunds In adrResults
                    ' ImportRow copies each row's values and row state, so edits to the returned
                    ' table leave dtTable's rows unchanged.
                    dtNewTable.ImportRow(drResult)
                Next
            End If

            Return dtNewTable

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbSaleProductRefunds.LookupDataTableFromTable: Error filtering data in table ""SaleProductRefunds"": " & ex.Message, ex)

        End Try

    End Function

#End Region

#Region " Param Method(s) "

    ''' <summary>
    ''' Each Param function names its parameter after the column, with the '@' the builders require,
    ''' and sets an explicit SqlDbType. The results can go straight into the Fill, Delete and Lookup
    ''' methods.
    ''' </summary>
    Friend Shared Function ParamSaleProductRefundID(ByVal intSaleProductRefundID As Integer) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@SaleProductRefundID", .SqlDbType = SqlDbType.Int, .Value = intSaleProductRefundID}
    End Function
    Friend Shared Function ParamSaleID(ByVal intSaleID As Integer) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@SaleID", .SqlDbType = SqlDbType.Int, .Value = intSaleID}
    End Function
    Friend Shared Function ParamSaleProductID(ByVal intSaleProductID As Integer) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@SaleProductID", .SqlDbType = SqlDbType.Int, .Value = intSaleProductID}
    End Function
    Friend Shared Function ParamRefundReason(ByVal strRefundReason As String) As SqlParameter
        ' Used with FillLike or FillLikeSort, this String value is compared with LIKE; with Fill,
        ' Delete or Lookup it is an exact match.
        Return New SqlParameter() With {.ParameterName = "@RefundReason", .SqlDbType = SqlDbType.NVarChar, .Value = strRefundReason}
    End Function
    Friend Shared Function LikeParamRefundReason(ByVal strRefundReason As String) As SqlParameter
        ' The reason passes through EscapeLikeWildcards and is wrapped in '%' on both sides, so
        ' FillLike matches any RefundReason containing it. The Lookup methods compare with '=', so
        ' there the '%' characters are literal.
        Return New SqlParameter() With {.ParameterName = "@RefundReason", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strRefundReason) & "%"}
    End Function

#End Region

#Region " Typed DataSet Definition "

    Partial Friend Class clsDtSaleProductRefunds
        Inherits TypedTableBase(Of clsDrSaleProductRefunds)


        ''' <summary>
        ''' Column references are returned by the Column properties below.
        ''' </summary>
        Private m_dcSaleProductRefundID As DataColumn
        Private m_dcSaleID As DataColumn
        Private m_dcSaleProductID As DataColumn
        Private m_dcRefundReason As DataColumn

        ''' <summary>
        ''' Builds an empty table named SaleProductRefunds; InitClass runs between BeginInit and
        ''' EndInit.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.TableName = "SaleProductRefunds"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub


        ''' <summary>
        ''' Copies only table-level settings from an existing table. CaseSensitive, Locale and
        ''' Namespace are taken only where they differ from the owning DataSet, so table.DataSet
        ''' must not be Nothing.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New()
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub


        ''' <summary>
        ''' Serialization constructor: the base restores the table from info, and then InitVars
        ''' runs.
        ''' </summary>
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        Public ReadOnly Property SaleProductRefundIDColumn() As DataColumn
            Get
                Return Me.m_dcSaleProductRefundID
            End Get
        End Property


        Public ReadOnly Property SaleIDColumn() As DataColumn
            Get
                Return Me.m_dcSaleID
            End Get
        End Property


        Public ReadOnly Property SaleProductIDColumn() As DataColumn
            Get
                Return Me.m_dcSaleProductID
            End Get
        End Property


        Public ReadOnly Property RefundReasonColumn() As DataColumn
            Get
                Return Me.m_dcRefundReason
            End Get
        End Property


        ''' <summary>
        ''' Counts every row in Rows, including rows marked Deleted, which stay there until
        ''' AcceptChanges.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property


        ''' <summary>
        ''' Casts the row at a zero-based index to the typed row; an index outside 0 to Count - 1
        ''' makes Rows throw.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrSaleProductRefunds
            Get
                Return CType(Me.Rows(index), clsDrSaleProductRefunds)
            End Get
        End Property


        Public Event SaleProductRefundsRowChanging As SaleProductRefundsRowChangeEventHandler

        Public Event SaleProductRefundsRowChanged As SaleProductRefundsRowChangeEventHandler

        Public Event SaleProductRefundsRowDeleting As SaleProductRefundsRowChangeEventHandler

        Public Event SaleProductRefundsRowDeleted As SaleProductRefundsRowChangeEventHandler

    End Class

#End Region

End Class
