' Reads rows of the NLISExceptions table into the typed containers clsDsNLISExceptions,
' clsDtNLISExceptions and clsDrNLISExceptions, and every query selects the same seven columns. The
' filtered overloads build a WHERE clause from the caller's SqlParameter objects: each parameter
' name without its '@' becomes a column name, and the tests are joined with AND. The Like variants
' switch string-valued parameters to LIKE. The Sort variants append an ORDER BY clause, but only
' after CheckOrderBy accepts it against the column names in astr_SortColumns. Every query method
' wraps its failures in an ApplicationException that keeps the original error as InnerException,
' except thread aborts, which pass through unchanged.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbNLISExceptions

    ''' <summary>
    ''' Column list that CheckOrderBy matches against, the same seven columns every SELECT here
    ''' returns. A column must be listed here before a caller can sort on it, so a column added to
    ''' the queries but not to this list makes any sort on it throw.
    ''' </summary>
    Private Shared ReadOnly astr_SortColumns() As String = {"fldNLISExceptionID", "fldNLISExceptionType", "fldNLISExceptionNLISID", "fldNLISExceptionRFID", "fldNLISExceptionStatusCode", "fldNLISExceptionProgramCode", "fldNLISExceptionDate"}

    ''' <summary>
    ''' Checks that an order by clause names only columns of the table, each optionally followed by ASC or DESC
    ''' </summary>
    ''' <param name="strOrderBy">Order by clause without the ORDER BY keywords</param>
    ''' <returns>The checked order by clause</returns>
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        ' Each comma-separated item is checked on its own. An empty item has no words and is
        ' rejected, so an empty strOrderBy or a trailing comma such as 'fldNLISExceptionID,'
        ' throws.
        For Each str_Part As String In strOrderBy.Split(","c)
            ' Splitting on spaces and tabs with empty entries removed tolerates extra whitespace.
            ' For example, '  fldNLISExceptionDate   DESC ' still gives exactly two words.
            Dim astr_Words() As String = str_Part.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            ' An item is well-formed when it is a single word, or exactly two words whose second
            ' is ASC or DESC in any letter case. Three or more words, such as
            ' 'fldNLISExceptionDate DESC X', fail at this step.
            Dim bln_Valid As Boolean = astr_Words.Length = 1 OrElse _
                (astr_Words.Length = 2 AndAlso (String.Equals(astr_Words(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(astr_Words(1), "DESC", StringComparison.OrdinalIgnoreCase)))
            If bln_Valid Then
                ' Brackets are stripped only for the lookup, so '[fldNLISExceptionID]' matches
                ' fldNLISExceptionID. TrimStart and TrimEnd remove every leading '[' and every
                ' trailing ']', not just one of each.
                Dim str_Column As String = astr_Words(0).TrimStart("["c).TrimEnd("]"c)
                ' The lookup ignores case, so 'FLDNLISEXCEPTIONDATE' is accepted and then sent to
                ' SQL Server exactly as the caller wrote it.
                bln_Valid = Array.Exists(astr_SortColumns, Function(str_Name) String.Equals(str_Name, str_Column, StringComparison.OrdinalIgnoreCase))
            End If
            ' The first bad item stops the check, and the message quotes the whole clause. Callers
            ' run this inside their own Try blocks, so the exception reaches their callers wrapped
            ' again in an ApplicationException that has this one as InnerException.
            If Not bln_Valid Then
                Throw New ApplicationException("Invalid order by clause: " & strOrderBy)
            End If
        Next
        ' Trace: 'fldNLISExceptionDate DESC, [fldNLISExceptionID]' splits into two items. The
        ' first has two words ending in DESC, and the second has one bracketed word; both name
        ' listed columns. The input is then returned unchanged, spacing and brackets included, to
        ' follow ORDER BY.
        Return strOrderBy
    End Function

    ''' <summary>
    ''' Gets a strongly typed dataset containing one record using the supplied SqlConnection 
    ''' </summary>
    ''' <param name="scConnection">Connection to SQL Server</param>
    ''' <param name="lngfldNLISExceptionID">Primary key for table </param>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
    ByVal lngfldNLISExceptionID As Long) As clsDsNLISExceptions

        ' The Try covers both building the command and the database round trip. Any failure, such
        ' as an unreachable server or a timeout, therefore leaves the method as one
        ' ApplicationException.
        Try
            ' The key travels as a parameter rather than being concatenated into the text. Because
            ' it is the primary key, the filled table holds one row or none.
            Dim str_Query As String = _
                "SELECT [fldNLISExceptionID], [fldNLISExceptionType], [fldNLISExceptionNLISID], [fldNLISExceptionRFID], [fldNLISExceptionStatusCode], [fldNLISExceptionProgramCode], [fldNLISExceptionDate] " & _
                "FROM [NLISExceptions] " & _
                "WHERE [fldNLISExceptionID] = @fldNLISExceptionID"

            ' The command and the adapter are disposed when the method returns. The connection
            ' belongs to the caller and is not closed or disposed here.
            Using scmdCommand As New SqlCommand(str_Query, scConnection)
                ' Thirty seconds. A query that runs longer raises a SqlException, which the Catch
                ' below wraps.
                scmdCommand.CommandTimeout = 30

                ' AddWithValue infers the SQL type from the Long value, so the key is sent as a
                ' bigint.
                scmdCommand.Parameters.AddWithValue("@fldNLISExceptionID", lngfldNLISExceptionID)

                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    Dim dsData As clsDsNLISExceptions
                    dsData = New clsDsNLISExceptions
                    ' Fill opens the connection itself when it is closed and closes it again
                    ' afterwards, while an open connection stays open. Rows go into the dataset
                    ' table named NLISExceptions. If clsDsNLISExceptions has no table by that
                    ' name, Fill creates a new untyped one instead.
                    sdaAdapter.Fill(dsData, "NLISExceptions")

                    ' An ID with no matching row still returns a dataset, with its NLISExceptions
                    ' table empty rather than Nothing.
                    Return dsData
                End Using
            End Using
        Catch tex As Threading.ThreadAbortException
            ' A thread abort is rethrown as it is, so it is never hidden inside an
            ' ApplicationException.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException, so SQL error numbers and the stack
            ' trace stay available to whoever catches this. The message adds the method and table
            ' names in front of the original text.
            Throw New ApplicationException("clsDbNLISExceptions.GetRecord: Error retrieving data from table ""NLISExceptions"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Gets a strongly typed dataset containing one or more records using the supplied SqlConnection and filtered using the provided parameters
    ''' </summary>
    ''' <param name="scConnection">SqlConnection</param>
    ''' <param name="aspParams">SqlParameter array with 1 or more parameters for filtering</param>
    ''' <returns>clsDsNLISExceptions</returns>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDsNLISExceptions

        Try
            Dim str_FieldList As String
            Dim str_Query As String
            Dim spParam As SqlParameter
            Dim lst_WhereParts As New List(Of String)

            str_Query = _
                "SELECT [fldNLISExceptionID], [fldNLISExceptionType], [fldNLISExceptionNLISID], [fldNLISExceptionRFID], [fldNLISExceptionStatusCode], [fldNLISExceptionProgramCode], [fldNLISExceptionDate] " & _
                "FROM [NLISExceptions]"

            ' Each parameter becomes one test in the WHERE clause. Its name serves twice: without
            ' the '@' it is the column name, and in full it is the placeholder.
            For Each spParam In aspParams
                ' This check runs before any SQL is sent, so a badly named parameter throws
                ' without touching the database.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim removes '@' from both ends, so '@fldNLISExceptionType' yields
                ' '[fldNLISExceptionType] = @fldNLISExceptionType'. The parameter name must
                ' therefore match a column of NLISExceptions, or SQL Server rejects the query. A
                ' value of DBNull.Value matches no rows under the default ANSI_NULLS setting,
                ' because '=' against NULL is never true.
                lst_WhereParts.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters the WHERE clause is left off, and every row of the table is
            ' returned.
            If lst_WhereParts.Count > 0 Then
                ' Example with two parameters: ' WHERE [fldNLISExceptionType] =
                ' @fldNLISExceptionType AND [fldNLISExceptionStatusCode] =
                ' @fldNLISExceptionStatusCode'. Only rows that pass every test are returned.
                str_Query &= " WHERE " & Join(lst_WhereParts.ToArray, " AND ")
            End If


            Using scmdCommand As New SqlCommand(str_Query, scConnection)
                scmdCommand.CommandTimeout = 30
                ' The caller's SqlParameter objects themselves are added, not copies. SqlClient
                ' refuses to add a parameter that already belongs to another command's collection,
                ' so each call needs fresh parameter objects.
                scmdCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    Dim dsData As clsDsNLISExceptions
                    dsData = New clsDsNLISExceptions
                    ' Any rows that match go into the dataset's NLISExceptions table, and a filter
                    ' that matches nothing leaves that table empty.
                    sdaAdapter.Fill(dsData, "NLISExceptions")

                    Return dsData
                End Using
            End Using
        Catch tex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.GetRecord: Error retrieving data from table ""NLISExceptions"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Gets a strongly typed dataset containing one or more records using the supplied SqlConnection and filtered using the provided parameters. Performs a LIKE on string parameters
    ''' </summary>
    ''' <param name="scConnection">SqlConnection</param>
    ''' <param name="aspParams">SqlParameter array with 1 or more parameters for filtering</param>
    ''' <returns>clsDsNLISExceptions</returns>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDsNLISExceptions

        Try
            Dim str_FieldList As String
            Dim str_Query As String
            Dim spParam As SqlParameter
            Dim lst_WhereParts As New List(Of String)

            str_Query = _
                "SELECT [fldNLISExceptionID], [fldNLISExceptionType], [fldNLISExceptionNLISID], [fldNLISExceptionRFID], [fldNLISExceptionStatusCode], [fldNLISExceptionProgramCode], [fldNLISExceptionDate] " & _
                "FROM [NLISExceptions]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only parameters whose Value is a String switch to LIKE; numbers, dates,
                ' DBNull.Value and Nothing keep '='. The caller supplies any wildcards inside the
                ' value. For example, 'ABC%' matches every value beginning with ABC, while a value
                ' with no pattern characters matches just that text.
                If TypeOf (spParam.Value) Is String Then
                    ' The LIKE test is placed on the column named by the parameter without its
                    ' '@', the same naming rule as the equality form.
                    lst_WhereParts.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lst_WhereParts.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lst_WhereParts.Count > 0 Then
                ' Tests are still joined with AND, so a pattern and an exact value can be mixed.
                ' For example: '[fldNLISExceptionNLISID] LIKE @fldNLISExceptionNLISID AND
                ' [fldNLISExceptionStatusCode] = @fldNLISExceptionStatusCode'.
                str_Query &= " WHERE " & Join(lst_WhereParts.ToArray, " AND ")
            End If


            Using scmdCommand As New SqlCommand(str_Query, scConnection)
                scmdCommand.CommandTimeout = 30
                ' The same objects that chose each operator are added here. Each Value therefore
                ' decides both whether its test uses LIKE and what is compared.
                scmdCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    Dim dsData As clsDsNLISExceptions
                    dsData = New clsDsNLISExceptions
                    sdaAdapter.Fill(dsData, "NLISExceptions")

                    ' A pattern can match many rows, and all of them are returned in the dataset.
                    Return dsData
                End Using
            End Using
        Catch tex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.GetRecord: Error retrieving data from table ""NLISExceptions"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Gets a sinle record in a strongly typed data row using the supplied SqlConnection and SqlTransaction
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to database</param>
    ''' <param name="stTransaction">SqlTransaction to database</param>
    ''' <returns>A strongly typed datarow. Returns Nothing if row is not found.</returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction) As clsDrNLISExceptions

        Try
            ' There is no WHERE and no ORDER BY, so the whole table is read. The row returned is
            ' whichever one SQL Server delivers first, and SQL ties that to no particular order.
            Dim str_Query As String = _
                "SELECT [fldNLISExceptionID], [fldNLISExceptionType], [fldNLISExceptionNLISID], [fldNLISExceptionRFID], [fldNLISExceptionStatusCode], [fldNLISExceptionProgramCode], [fldNLISExceptionDate] " & _
                "FROM [NLISExceptions]"
            ' This stays Nothing unless a row is read, and Nothing is what the caller receives for
            ' an empty table.
            Dim drData As clsDrNLISExceptions = Nothing
            ' Passing the transaction lets the read run inside the caller's transaction;
            ' stTransaction may be Nothing when none is in progress. SqlClient requires the
            ' transaction whenever the connection has one pending.
            Using scmdCommand As New SqlCommand(str_Query, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    Using dtData As New clsDtNLISExceptions
                        ' Fill reads every row into memory, even though only one is kept.
                        sdaAdapter.Fill(dtData)
                        If dtData.Rows.Count > 0 Then
                            ' Only the first row is kept. It is taken before the table's Using
                            ' block ends, and the other rows are dropped along with the table.
                            drData = CType(dtData.Rows(0), clsDrNLISExceptions)
                        End If
                    End Using
                End Using
            End Using
            ' The result is returned after all three Using blocks have closed, so the command and
            ' adapter are already disposed at this point.
            Return drData
        Catch tex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.GetDataRow: Error retrieving data from table ""NLISExceptions"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Gets a sinle record in a strongly typed data row using the supplied SqlConnection and SqlTransaction
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to database</param>
    ''' <param name="stTransaction">SqlTransaction to database</param>
    ''' <returns>A strongly typed datarow. Returns Nothing if row is not found.</returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDrNLISExceptions

        Try
            Dim str_FieldList As String
            Dim str_Query As String
            Dim spParam As SqlParameter
            Dim lst_WhereParts As New List(Of String)

            str_Query = _
                "SELECT [fldNLISExceptionID], [fldNLISExceptionType], [fldNLISExceptionNLISID], [fldNLISExceptionRFID], [fldNLISExceptionStatusCode], [fldNLISExceptionProgramCode], [fldNLISExceptionDate] " & _
                "FROM [NLISExceptions]"

            ' The filter is built exactly as in the parameter overload of GetRecord, so the same
            ' '@' and column-naming rule applies.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lst_WhereParts.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If lst_WhereParts.Count > 0 Then
                str_Query &= " WHERE " & Join(lst_WhereParts.ToArray, " AND ")
            End If

            Dim drData As clsDrNLISExceptions = Nothing
            Using scmdCommand As New SqlCommand(str_Query, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                ' These are the caller's own parameter objects, so fresh ones are needed for every
                ' call.
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    Using dtData As New clsDtNLISExceptions
                        sdaAdapter.Fill(dtData)
                        If dtData.Rows.Count > 0 Then
                            ' When the filter matches several rows, only the first is returned and
                            ' no error is raised. With no ORDER BY, which row comes first is not
                            ' fixed.
                            drData = CType(dtData.Rows(0), clsDrNLISExceptions)
                        End If
                    End Using
                End Using
            End Using
            ' Nothing here means that no row matched every test in the filter.
            Return drData
        Catch tex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.GetDataRow: Error retrieving data from table ""NLISExceptions"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Gets a sinle record in a strongly typed data row using the supplied SqlConnection and SqlTransaction
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to database</param>
    ''' <param name="stTransaction">SqlTransaction to database</param>
    ''' <returns>A strongly typed datarow. Returns Nothing if row is not found.</returns>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDrNLISExceptions

        Try
            Dim str_FieldList As String
            Dim str_Query As String
            Dim spParam As SqlParameter
            Dim lst_WhereParts As New List(Of String)

            str_Query = _
                "SELECT [fldNLISExceptionID], [fldNLISExceptionType], [fldNLISExceptionNLISID], [fldNLISExceptionRFID], [fldNLISExceptionStatusCode], [fldNLISExceptionProgramCode], [fldNLISExceptionDate] " & _
                "FROM [NLISExceptions]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' String values become LIKE patterns. A pattern such as '%123' can match several
                ' rows, but only the first of them is returned.
                If TypeOf (spParam.Value) Is String Then
                    lst_WhereParts.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lst_WhereParts.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lst_WhereParts.Count > 0 Then
                str_Query &= " WHERE " & Join(lst_WhereParts.ToArray, " AND ")
            End If

            Dim drData As clsDrNLISExceptions = Nothing
            Using scmdCommand As New SqlCommand(str_Query, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    Using dtData As New clsDtNLISExceptions
                        sdaAdapter.Fill(dtData)
                        ' Zero matches leave drData as Nothing, and the caller must check for
                        ' that.
                        If dtData.Rows.Count > 0 Then
                            drData = CType(dtData.Rows(0), clsDrNLISExceptions)
                        End If
                    End Using
                End Using
            End Using
            Return drData
        Catch tex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.GetDataRow: Error retrieving data from table ""NLISExceptions"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Gets a sinle record in a strongly typed data row using the supplied SqlConnection and SqlTransaction
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to database</param>
    ''' <param name="stTransaction">SqlTransaction to database</param>
    ''' <returns>A strongly typed datarow. Returns Nothing if row is not found.</returns>
    ''' <param name="lngfldNLISExceptionID">Primary key for table </param>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, _
    ByVal lngfldNLISExceptionID As Long) _
    As clsDrNLISExceptions

        Try
            ' Filtering on the primary key gives at most one row, so taking the first row returns
            ' exactly the requested record.
            Dim str_Query As String = _
                "SELECT [fldNLISExceptionID], [fldNLISExceptionType], [fldNLISExceptionNLISID], [fldNLISExceptionRFID], [fldNLISExceptionStatusCode], [fldNLISExceptionProgramCode], [fldNLISExceptionDate] " & _
                "FROM [NLISExceptions] " & _
                "WHERE [fldNLISExceptionID] = @fldNLISExceptionID"

            Dim drData As clsDrNLISExceptions = Nothing
            Using scmdCommand As New SqlCommand(str_Query, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                ' The Long key is sent as a bigint parameter, as in GetRecord.
                scmdCommand.Parameters.AddWithValue("@fldNLISExceptionID", lngfldNLISExceptionID)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    Using dtData As New clsDtNLISExceptions
                        sdaAdapter.Fill(dtData)
                        ' A key with no row leaves drData as Nothing, so callers test for Nothing
                        ' before using the result.
                        If dtData.Rows.Count > 0 Then
                            drData = CType(dtData.Rows(0), clsDrNLISExceptions)
                        End If
                    End Using
                End Using
            End Using
            Return drData
        Catch tex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.GetDataRow: Error retrieving data from table ""NLISExceptions"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Gets all the records in table and returns a strongly typed DataTable
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to database</param>
    ''' <param name="stTransaction">SqlTransaction to database</param>
    ''' <returns>Strongly typed datatable with Primary Key value</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction) As clsDtNLISExceptions

        Try
            ' Reads the entire table with no filter and no order.
            Dim str_Query As String = _
                "SELECT [fldNLISExceptionID], [fldNLISExceptionType], [fldNLISExceptionNLISID], [fldNLISExceptionRFID], [fldNLISExceptionStatusCode], [fldNLISExceptionProgramCode], [fldNLISExceptionDate] " & _
                "FROM [NLISExceptions]"

            Using scmdCommand As New SqlCommand(str_Query, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    ' The table is not in a Using block because it is handed to the caller, who
                    ' takes ownership of it.
                    Dim dtData As New clsDtNLISExceptions
                    sdaAdapter.Fill(dtData)
                    ' When NLISExceptions has no rows, an empty table is returned rather than
                    ' Nothing.
                    Return dtData
                End Using
            End Using
        Catch tex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.GetDataTable: Error retrieving data from table ""NLISExceptions"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Reads the whole table sorted by strOrderBy. strOrderBy is a comma-separated list of column
    ''' names, each optionally followed by ASC or DESC, and does not include the ORDER BY keywords.
    ''' Note that strOrderBy comes before the connection in the argument list, unlike the unsorted
    ''' overloads.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction) As clsDtNLISExceptions

        Try
            ' CheckOrderBy runs while the query text is built, inside the Try. A rejected clause
            ' therefore throws before any command exists and arrives wrapped in the
            ' ApplicationException from the Catch below.
            Dim str_Query As String = _
                "SELECT [fldNLISExceptionID], [fldNLISExceptionType], [fldNLISExceptionNLISID], [fldNLISExceptionRFID], [fldNLISExceptionStatusCode], [fldNLISExceptionProgramCode], [fldNLISExceptionDate] " & _
                "FROM [NLISExceptions]" & _
                " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scmdCommand As New SqlCommand(str_Query, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    Dim dtData As New clsDtNLISExceptions
                    ' Rows arrive in the order the checked clause gives.
                    sdaAdapter.Fill(dtData)
                    Return dtData
                End Using
            End Using
        Catch tex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.GetDataTable: Error retrieving data from table ""NLISExceptions"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Gets one or more records and returns them in a strongly typed DataTable
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to database</param>
    ''' <param name="stTransaction">SqlTransaction to database</param>
    ''' <param name="aspParams">SqlParameter containing one or more Parameters</param>
    ''' <remarks>This method has dynamic SQL</remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDtNLISExceptions
        Try
            Dim str_FieldList As String
            Dim str_Query As String
            Dim spParam As SqlParameter
            Dim lst_WhereParts As New List(Of String)

            str_Query = _
                "SELECT [fldNLISExceptionID], [fldNLISExceptionType], [fldNLISExceptionNLISID], [fldNLISExceptionRFID], [fldNLISExceptionStatusCode], [fldNLISExceptionProgramCode], [fldNLISExceptionDate] " & _
                "FROM [NLISExceptions]"

            ' The WHERE clause is built the same way as in the other parameter overloads. An empty
            ' ParamArray returns the whole table, the same result as the transaction-only
            ' overload.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lst_WhereParts.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If lst_WhereParts.Count > 0 Then
                str_Query &= " WHERE " & Join(lst_WhereParts.ToArray, " AND ")
            End If


            Using scmdCommand As New SqlCommand(str_Query, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                ' Adding the caller's parameters ties them to this command's collection.
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    Dim dtData As New clsDtNLISExceptions
                    sdaAdapter.Fill(dtData)
                    ' Rows that pass every test are returned, and no matches gives an empty table,
                    ' never Nothing.
                    Return dtData
                End Using
            End Using
        Catch tex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.GetDataTable: Error retrieving data from table ""NLISExceptions"": " & ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' Gets one or more records and returns them in a strongly typed DataTable with the order by clause
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to database</param>
    ''' <param name="stTransaction">SqlTransaction to database</param>
    ''' <param name="aspParams">SqlParameter containing one or more Parameters</param>
    ''' <remarks>This method has dynamic SQL</remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter) _
        As clsDtNLISExceptions
        Try
            Dim str_FieldList As String
            Dim str_Query As String
            Dim spParam As SqlParameter
            Dim lst_WhereParts As New List(Of String)

            str_Query = _
                "SELECT [fldNLISExceptionID], [fldNLISExceptionType], [fldNLISExceptionNLISID], [fldNLISExceptionRFID], [fldNLISExceptionStatusCode], [fldNLISExceptionProgramCode], [fldNLISExceptionDate] " & _
                "FROM [NLISExceptions]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lst_WhereParts.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If lst_WhereParts.Count > 0 Then
                str_Query &= " WHERE " & Join(lst_WhereParts.ToArray, " AND ")
            End If
            ' ORDER BY is appended after the WHERE clause, as SQL's clause order requires. The
            ' parameter names are checked first, so a bad name is reported before a bad sort
            ' clause.
            str_Query &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scmdCommand As New SqlCommand(str_Query, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                ' The sort clause contains no placeholders, so only the filter parameters are
                ' added.
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    Dim dtData As New clsDtNLISExceptions
                    sdaAdapter.Fill(dtData)
                    Return dtData
                End Using
            End Using
        Catch tex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.GetDataTable: Error retrieving data from table ""NLISExceptions"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Gets one or more records and returns them in a strongly typed DataTable performing a LIKE on all strings
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to database</param>
    ''' <param name="stTransaction">SqlTransaction to database</param>
    ''' <param name="aspParams">SqlParameter containing one or more Parameters</param>
    ''' <remarks>This method has dynamic SQL</remarks>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDtNLISExceptions
        Try
            Dim str_FieldList As String
            Dim str_Query As String
            Dim spParam As SqlParameter
            Dim lst_WhereParts As New List(Of String)

            str_Query = _
                "SELECT [fldNLISExceptionID], [fldNLISExceptionType], [fldNLISExceptionNLISID], [fldNLISExceptionRFID], [fldNLISExceptionStatusCode], [fldNLISExceptionProgramCode], [fldNLISExceptionDate] " & _
                "FROM [NLISExceptions]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The operator is chosen per parameter from its Value type, as in GetRecordLike.
                If TypeOf (spParam.Value) Is String Then
                    lst_WhereParts.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lst_WhereParts.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lst_WhereParts.Count > 0 Then
                str_Query &= " WHERE " & Join(lst_WhereParts.ToArray, " AND ")
            End If


            Using scmdCommand As New SqlCommand(str_Query, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                ' Each Value serves both as the pattern or exact value and as the reason for the
                ' operator chosen above.
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    Dim dtData As New clsDtNLISExceptions
                    sdaAdapter.Fill(dtData)
                    Return dtData
                End Using
            End Using
        Catch tex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.GetDataTable: Error retrieving data from table ""NLISExceptions"": " & ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' Gets one or more records and returns them in a strongly typed DataTable with the order by clause performing a LIKE on all strings
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to database</param>
    ''' <param name="stTransaction">SqlTransaction to database</param>
    ''' <param name="aspParams">SqlParameter containing one or more Parameters</param>
    ''' <remarks>This method has dynamic SQL</remarks>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter) _
        As clsDtNLISExceptions
        Try
            Dim str_FieldList As String
            Dim str_Query As String
            Dim spParam As SqlParameter
            Dim lst_WhereParts As New List(Of String)

            str_Query = _
                "SELECT [fldNLISExceptionID], [fldNLISExceptionType], [fldNLISExceptionNLISID], [fldNLISExceptionRFID], [fldNLISExceptionStatusCode], [fldNLISExceptionProgramCode], [fldNLISExceptionDate] " & _
                "FROM [NLISExceptions]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' String values use LIKE and all other values use '='. The sort clause is checked
                ' only after these filter tests have been built.
                If TypeOf (spParam.Value) Is String Then
                    lst_WhereParts.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lst_WhereParts.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lst_WhereParts.Count > 0 Then
                str_Query &= " WHERE " & Join(lst_WhereParts.ToArray, " AND ")
            End If
            ' Example tail for one string parameter and the sort 'fldNLISExceptionDate DESC': '
            ' WHERE [fldNLISExceptionRFID] LIKE @fldNLISExceptionRFID ORDER BY
            ' fldNLISExceptionDate DESC'.
            str_Query &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scmdCommand As New SqlCommand(str_Query, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    Dim dtData As New clsDtNLISExceptions
                    sdaAdapter.Fill(dtData)
                    ' The caller owns the returned table, which holds the matching rows in the
                    ' requested order.
                    Return dtData
                End Using
            End Using
        Catch tex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.GetDataTable: Error retrieving data from table ""NLISExceptions"": " & ex.Message, ex)
        End Try

    End Function


    ''' <summary>
    ''' Gets a single record and returns it in a strongly typed DataTable
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to database</param>
    ''' <param name="stTransaction">SqlTransaction to database</param>
    ''' <param name="lngfldNLISExceptionID">Primary key for table </param>
    ''' <remarks>This method has parameterized SQL</remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal lngfldNLISExceptionID As Long) _
        As clsDtNLISExceptions

        Try
            ' This is a primary-key filter, so the returned table holds one row or none.
            ' GetDataRow, by contrast, returns the row itself or Nothing.
            Dim str_Query As String = _
                "SELECT [fldNLISExceptionID], [fldNLISExceptionType], [fldNLISExceptionNLISID], [fldNLISExceptionRFID], [fldNLISExceptionStatusCode], [fldNLISExceptionProgramCode], [fldNLISExceptionDate] " & _
                "FROM [NLISExceptions] " & _
                "WHERE [fldNLISExceptionID] = @fldNLISExceptionID"

            Using scmdCommand As New SqlCommand(str_Query, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                ' The key is sent as a bigint parameter, not concatenated into the query text.
                scmdCommand.Parameters.AddWithValue("@fldNLISExceptionID", lngfldNLISExceptionID)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    Dim dtData As New clsDtNLISExceptions
                    sdaAdapter.Fill(dtData)
                    ' A key with no row returns an empty table, not Nothing.
                    Return dtData
                End Using
            End Using
        Catch tex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.GetDataTable: Error retrieving data from table ""NLISExceptions"": " & ex.Message, ex)
        End Try
    End Function

End Class
