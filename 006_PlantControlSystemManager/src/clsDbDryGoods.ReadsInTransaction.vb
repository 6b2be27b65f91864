' Reads rows of the DryGoods table through a connection and transaction the caller supplies, and
' returns a single typed row, a typed table or a typed dataset. Every query selects the same ten
' columns. The overloads differ in how the WHERE clause is formed: no filter, an exact match on
' the code, or one condition per caller-supplied SqlParameter whose name without the leading @ is
' the column. They also differ in whether an ORDER BY is appended after passing through
' ValidateOrderBy, and the Like variants compare string-valued parameters with LIKE and all others
' with =. Each method runs one command with a 30-second timeout and wraps any failure except a
' thread abort in an ApplicationException that keeps the original as its inner exception.
Option Strict On
Option Explicit On


Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbDryGoods

#Region "ValidateOrderBy"
    ''' <summary>
    ''' Whitelist for ValidateOrderBy, matched without regard to case; it holds the same ten column
    ''' names the SELECT statements list, so a sort may name any returned column but nothing else. A
    ''' column added to the queries must be added here too before callers can sort by it.
    ''' </summary>
    Private Shared ReadOnly mastrSortColumns() As String = {"fldDryGoodCode", "fldDryGoodDescription", "fldDryGoodPrice", "fldDryGoodLevel", "fldDryGoodMinLevel", "fldDryGoodReorderLevel", "fldDryGoodActive", "fldUnitMeasure", "fldSupplierCode", "fldDryGoodReadLEvel"}

    ''' <summary>
    ''' Checks a comma-separated ORDER BY list and returns the input unchanged when every item
    ''' passes. Example: "fldDryGoodLevel desc, [fldSupplierCode]" splits into two items. The first
    ''' gives the parts fldDryGoodLevel and desc, which are both accepted; the second gives
    ''' [fldSupplierCode], which is unbracketed and then found in the list. Any failing item throws
    ''' an ApplicationException naming that item.
    ''' </summary>
    Private Shared Function ValidateOrderBy(ByVal strOrderBy As String) As String
        ' The sort list may only name columns of the "DryGoods" table, each optionally followed by ASC or DESC
        If strOrderBy Is Nothing Then
            ' A missing sort list fails here; without this check the caller would append "ORDER BY
            ' " with nothing after it.
            Throw New ApplicationException("Sort order missing.")
        End If
        ' Splitting on commas keeps empty items, so "" or a trailing comma as in "fldDryGoodCode,"
        ' yields an item with no words that fails below; an empty string is therefore rejected,
        ' not treated as no sort.
        For Each strItem As String In strOrderBy.Split(","c)
            ' Any whitespace, including tabs and line breaks, separates the column from its
            ' direction and is dropped, so "  fldDryGoodPrice<tab>DESC " becomes exactly two
            ' parts.
            Dim astrParts() As String = strItem.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            ' Only one word (column) or two words (column and direction) are allowed; none, or
            ' three such as "fldDryGoodCode DESC x", fail.
            Dim blnValid As Boolean = (astrParts.Length = 1 OrElse astrParts.Length = 2)
            If blnValid Then
                Dim strColumn As String = astrParts(0)
                ' Only a name wrapped in one pair of square brackets is unwrapped; the length test
                ' leaves "[]" as it is, and it then matches no column.
                If strColumn.Length > 2 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then
                    strColumn = strColumn.Substring(1, strColumn.Length - 2)
                End If
                ' Case is ignored here, so "FLDDRYGOODCODE" passes, but the text sent to the
                ' server keeps the caller's own spelling because the input is returned unchanged.
                blnValid = Array.Exists(mastrSortColumns, Function(strName As String) String.Equals(strName, strColumn, StringComparison.OrdinalIgnoreCase))
                If blnValid AndAlso astrParts.Length = 2 Then
                    ' The direction must be ASC or DESC in any case; anything else, such as
                    ' "DOWN", rejects the whole item.
                    blnValid = String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse _
                               String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase)
                End If
            End If
            If Not blnValid Then
                Throw New ApplicationException("Invalid sort column: " & strItem)
            End If
        Next
        ' The input is returned as it was, not rebuilt, so once every item has passed it is
        ' spliced into the SQL exactly as the caller wrote it.
        Return strOrderBy
    End Function
#End Region


#Region "GetDataRowLike"
    ''' <summary>
    ''' Returns the first row matching every supplied parameter, or Nothing when none match. With no
    ''' parameters there is no WHERE clause, and the first row of the whole table is returned;
    ''' without an ORDER BY, that row is simply the first one the server sends back.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, _
                                               ByVal stTransaction As SqlClient.SqlTransaction, _
                                               ByVal ParamArray aspParams() As SqlClient.SqlParameter _
                                            ) As clsDrDryGoods

        ' Retrieve records from the "DryGoods" table based on the passed parameter array using the LIKE 
        'SQL compairison operator for string and using = for all other data types
        Dim drDryGoods As clsDrDryGoods = Nothing

        ' Everything, including the name checks below, runs inside this Try, so a bad parameter
        ' name reaches the caller as the wrapped ApplicationException from the outer Catch.
        Try
            Dim strSQL As String
            Dim aspParameter As SqlClient.SqlParameter
            ' Collects one condition per parameter; they are later joined with AND, so a row must
            ' meet all of them.
            Dim astrWhere As New Generic.List(Of String)
            ' Allow the passed parameter list to define the where clause.

            strSQL = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel], [fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods]"

            ' Check for each parameter in the passed parameter array
            For Each aspParameter In aspParams

                ' All parameter names must be correct.  They must have a leading @ and match the
                ' column names in the table.
                If Not aspParameter.ParameterName.StartsWith("@") Then
                    ' The check runs before any SQL is sent; a single parameter named
                    ' "fldDryGoodCode" without the @ stops the whole query.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParameter.ParameterName)
                End If

                ' The choice depends on the runtime type of Value, not on DbType. A String value
                ' "Flour%" gives "[fldDryGoodDescription] LIKE @fldDryGoodDescription", while an
                ' Integer 5 gives "[fldDryGoodLevel] = @fldDryGoodLevel". Wildcards are whatever
                ' the caller put in the value; none are added here.
                If TypeOf aspParameter.Value Is String Then
                    ' When a string then use the LIKE comparison
                    astrWhere.Add("[" & aspParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParameter.ParameterName)
                Else
                    ' When not a string use the = comparison
                    astrWhere.Add("[" & aspParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParameter.ParameterName)
                End If
            Next

            ' Add the where clause if there is one
            If astrWhere.Count > 0 Then
                ' Example: two parameters give "WHERE [fldSupplierCode] = @fldSupplierCode AND
                ' [fldDryGoodDescription] LIKE @fldDryGoodDescription", with the conditions in the
                ' order the parameters were passed.
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            ' The transaction is attached because SqlClient refuses to run a command on a
            ' connection with a pending local transaction unless the command carries that
            ' transaction.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' The timeout is in seconds; a slower query raises a timeout error that the Catch
                ' below wraps like any other.
                scCommand.CommandTimeout = 30
                ' The caller's own parameter objects join this command's collection, and SqlClient
                ' rejects a parameter already held by another command's collection, so each call
                ' needs its own parameter instances. Their names must match the placeholders built
                ' above.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtDryGoods As New clsDtDryGoods
                        ' Fill opens the connection itself if it is closed and closes it again
                        ' afterward; when a transaction is in use, the connection is already open
                        ' and stays open.
                        sdaAdapter.Fill(dtDryGoods)
                        If dtDryGoods.Rows.Count > 0 Then
                            ' The cast relies on clsDtDryGoods creating its rows as clsDrDryGoods.
                            ' Only the first row is kept even if several match; the rest are
                            ' discarded with the table.
                            drDryGoods = CType(dtDryGoods.Rows(0), clsDrDryGoods)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' A thread abort is rethrown as it is, so it never gets wrapped in an
            ' ApplicationException.
            Throw
        Catch ex As Exception
            ' Any other failure becomes an ApplicationException whose message puts a prefix before
            ' the original message, with the original kept as InnerException so its type and stack
            ' survive.
            Throw New ApplicationException("clsDbDryGoods.GetDataRow: Error retrieving data from table ""DryGoods"": " & ex.Message, ex)
        End Try

        ' Nothing here means no match; errors never return Nothing, because every failure path
        ' throws.
        Return drDryGoods

    End Function
#End Region

#Region "GetDataRow"
    ''' <summary>
    ''' Looks up one row by exact code match and returns Nothing when the code is not found. If more
    ''' than one row shared the code, only the first would be returned.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
                                               ByVal stTransaction As SqlClient.SqlTransaction, _
                                               ByVal strfldDryGoodCode As String _
                                            ) As clsDrDryGoods

        'Retrieve a single record from the "DryGoods" table based on the input parameter
        Dim drDryGoods As clsDrDryGoods = Nothing

        Try
            Dim strSQL As String

            strSQL = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel], [fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods]" & _
                        " WHERE [fldDryGoodCode] = @fldDryGoodCode"


            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' AddWithValue types the parameter from the String value. A Nothing code leaves
                ' the parameter without a value, which SqlClient reports as not supplied when the
                ' command runs; that error reaches the caller wrapped.
                scCommand.Parameters.AddWithValue("@fldDryGoodCode", strfldDryGoodCode)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtDryGoods As New clsDtDryGoods
                        sdaAdapter.Fill(dtDryGoods)
                        If dtDryGoods.Rows.Count > 0 Then
                            ' This is the same first-row extraction as in GetDataRowLike; the row
                            ' is taken before the table's Using block ends.
                            drDryGoods = CType(dtDryGoods.Rows(0), clsDrDryGoods)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDryGoods.GetDataRow: Error retrieving data from table ""DryGoods"": " & ex.Message, ex)
        End Try

        Return drDryGoods

    End Function
#End Region

#Region "GetDataTable"
    ''' <summary>
    ''' Returns every row of the table, unfiltered and in no set order; an empty table gives a
    ''' clsDtDryGoods with no rows, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
                                               ByVal stTransaction As SqlClient.SqlTransaction _
                                            ) As clsDtDryGoods

        ' Retrieve all the records from the "DryGoods" table
        Dim dtDryGoods As clsDtDryGoods
        ' dtDryGoods is assigned only inside the Try, but every way out of the Try without an
        ' assignment throws, so the Return below always hands back a table.
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel], [fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods]"

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' The table is not wrapped in Using here, unlike in the row readers, because
                    ' it is the return value and passes to the caller.
                    dtDryGoods = New clsDtDryGoods
                    sdaAdapter.Fill(dtDryGoods)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDryGoods.GetDataTable: Error retrieving data from table ""DryGoods"": " & ex.Message, ex)
        End Try

        Return dtDryGoods

    End Function
#End Region

#Region "GetDataTableSort"
    ''' <summary>
    ''' Same as the unfiltered GetDataTable but with an ORDER BY from strOrderBy; for example,
    ''' "fldDryGoodDescription" returns all rows in order of description.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                               ByVal scConnection As SqlClient.SqlConnection, _
                                               ByVal stTransaction As SqlClient.SqlTransaction _
                                            ) As clsDtDryGoods

        ' Retrieve all the records from the "DryGoods" table
        Dim dtDryGoods As clsDtDryGoods
        Try
            Dim strSQL As String

            ' ValidateOrderBy runs while the string is built, before any command exists, so an
            ' invalid sort throws without touching the database, and the Catch wraps that error
            ' like any other.
            strSQL = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel], [fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods] ORDER BY " & ValidateOrderBy(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    dtDryGoods = New clsDtDryGoods
                    sdaAdapter.Fill(dtDryGoods)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDryGoods.GetDataTable: Error retrieving data from table ""DryGoods"": " & ex.Message, ex)
        End Try

        Return dtDryGoods

    End Function
#End Region

#Region "GetDataTable"
    ''' <summary>
    ''' Filters with one equality condition per parameter, including string values, so "Flour%" here
    ''' matches only that literal text, unlike in GetDataTableLike. With no parameters it returns
    ''' the whole table.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
                                               ByVal stTransaction As SqlClient.SqlTransaction, _
                                               ByVal ParamArray aspParams() As SqlClient.SqlParameter _
                                            ) As clsDtDryGoods

        ' Retrieve records from the "DryGoods" table based on the passed parameter array
        Dim dtDryGoods As clsDtDryGoods
        Try
            Dim strSQL As String
            Dim aspParameter As SqlClient.SqlParameter
            Dim astrWhere As New Generic.List(Of String)
            ' Allow the passed parameter list to define the where clause.

            strSQL = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel], [fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods]"

            ' Check for each parameter in the passed parameter array
            For Each aspParameter In aspParams

                ' All parameter names must be correct.  They must have a leading @ and match the
                ' column names in the table.
                If Not aspParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParameter.ParameterName)
                End If
                ' Trim strips @ from both ends of the name to form the column, so
                ' "@fldDryGoodActive" becomes "[fldDryGoodActive] = @fldDryGoodActive".
                astrWhere.Add("[" & aspParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParameter.ParameterName)
            Next

            ' Add the where clause if there is one
            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' The parameters are added after the SQL is fixed, and each binds by name to the
                ' placeholder of the same name.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    dtDryGoods = New clsDtDryGoods
                    sdaAdapter.Fill(dtDryGoods)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDryGoods.GetDataTable: Error retrieving data from table ""DryGoods"": " & ex.Message, ex)
        End Try

        Return dtDryGoods

    End Function
#End Region

#Region "GetDataTableSort"
    ''' <summary>
    ''' Combines the parameter filter of the GetDataTable overload above with a validated ORDER BY;
    ''' the clauses must stay in the order WHERE, then ORDER BY, for the SQL to be valid.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                               ByVal scConnection As SqlClient.SqlConnection, _
                                               ByVal stTransaction As SqlClient.SqlTransaction, _
                                               ByVal ParamArray aspParams() As SqlClient.SqlParameter _
                                            ) As clsDtDryGoods

        ' Retrieve records from the "DryGoods" table based on the passed parameter array
        Dim dtDryGoods As clsDtDryGoods
        Try
            Dim strSQL As String
            Dim aspParameter As SqlClient.SqlParameter
            Dim astrWhere As New Generic.List(Of String)
            ' Allow the passed parameter list to define the where clause.

            strSQL = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel], [fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods]"

            ' Check for each parameter in the passed parameter array
            For Each aspParameter In aspParams

                ' All parameter names must be correct.  They must have a leading @ and match the
                ' column names in the table.
                If Not aspParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParameter.ParameterName)
                End If
                astrWhere.Add("[" & aspParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParameter.ParameterName)
            Next

            ' Add the where clause if there is one
            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            ' Example: one parameter @fldSupplierCode and the sort "fldDryGoodCode DESC" give "...
            ' WHERE [fldSupplierCode] = @fldSupplierCode ORDER BY fldDryGoodCode DESC".
            strSQL &= " ORDER BY " & ValidateOrderBy(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    dtDryGoods = New clsDtDryGoods
                    sdaAdapter.Fill(dtDryGoods)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDryGoods.GetDataTable: Error retrieving data from table ""DryGoods"": " & ex.Message, ex)
        End Try

        Return dtDryGoods

    End Function
#End Region


#Region "GetDataTableLike"
    ''' <summary>
    ''' Table-returning form of GetDataRowLike: it builds the same LIKE-or-equals conditions but
    ''' keeps every matching row instead of only the first.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, _
                                               ByVal stTransaction As SqlClient.SqlTransaction, _
                                               ByVal ParamArray aspParams() As SqlClient.SqlParameter _
                                            ) As clsDtDryGoods

        ' Retrieve records from the "DryGoods" table based on the passed parameter array using the LIKE 
        'SQL compairison operator for string and using = for all other data types
        Dim dtDryGoods As clsDtDryGoods
        Try
            Dim strSQL As String
            Dim aspParameter As SqlClient.SqlParameter
            Dim astrWhere As New Generic.List(Of String)
            ' Allow the passed parameter list to define the where clause.

            strSQL = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel], [fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods]"

            ' Check for each parameter in the passed parameter array
            For Each aspParameter In aspParams

                ' All parameter names must be correct.  They must have a leading @ and match the
                ' column names in the table.
                If Not aspParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParameter.ParameterName)
                End If

                ' A value of Nothing or DBNull is not a String, so it takes the = branch below.
                If TypeOf aspParameter.Value Is String Then
                    ' When a string then use the LIKE comparison
                    astrWhere.Add("[" & aspParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParameter.ParameterName)
                Else
                    ' When not a string use the = comparison
                    astrWhere.Add("[" & aspParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParameter.ParameterName)
                End If
            Next

            ' Add the where clause if there is one
            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    dtDryGoods = New clsDtDryGoods
                    sdaAdapter.Fill(dtDryGoods)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDryGoods.GetDataTable: Error retrieving data from table ""DryGoods"": " & ex.Message, ex)
        End Try

        Return dtDryGoods

    End Function
#End Region

#Region "GetDataTableLikeSort"
    ''' <summary>
    ''' LIKE filtering as in GetDataTableLike followed by a validated ORDER BY; for example, a
    ''' description of "%Sugar%" sorted by "fldDryGoodPrice ASC" lists matching items by ascending
    ''' price.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
                                               ByVal scConnection As SqlClient.SqlConnection, _
                                               ByVal stTransaction As SqlClient.SqlTransaction, _
                                               ByVal ParamArray aspParams() As SqlClient.SqlParameter _
                                            ) As clsDtDryGoods

        ' Retrieve records from the "DryGoods" table based on the passed parameter array using the LIKE 
        'SQL compairison operator for string and using = for all other data types
        Dim dtDryGoods As clsDtDryGoods
        Try
            Dim strSQL As String
            Dim aspParameter As SqlClient.SqlParameter
            Dim astrWhere As New Generic.List(Of String)
            ' Allow the passed parameter list to define the where clause.

            strSQL = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel], [fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods]"

            ' Check for each parameter in the passed parameter array
            For Each aspParameter In aspParams

                ' All parameter names must be correct.  They must have a leading @ and match the
                ' column names in the table.
                If Not aspParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParameter.ParameterName)
                End If

                If TypeOf aspParameter.Value Is String Then
                    ' When a string then use the LIKE comparison
                    astrWhere.Add("[" & aspParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParameter.ParameterName)
                Else
                    ' When not a string use the = comparison
                    astrWhere.Add("[" & aspParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParameter.ParameterName)
                End If
            Next

            ' Add the where clause if there is one
            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            ' Validation happens after the WHERE clause is built but still before the command is
            ' created, so a bad sort is reported before the server is contacted.
            strSQL &= " ORDER BY " & ValidateOrderBy(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    dtDryGoods = New clsDtDryGoods
                    sdaAdapter.Fill(dtDryGoods)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDryGoods.GetDataTable: Error retrieving data from table ""DryGoods"": " & ex.Message, ex)
        End Try

        Return dtDryGoods

    End Function
#End Region


#Region "GetDataTable"
    ''' <summary>
    ''' Returns every row whose code equals strfldDryGoodCode, as a table; where GetDataRow gives
    ''' Nothing for no match, this gives an empty table.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
                                               ByVal stTransaction As SqlClient.SqlTransaction, _
                                               ByVal strfldDryGoodCode As String _
                                            ) As clsDtDryGoods

        'Retrieve all the records from the "DryGoods" table based on the input parameter
        Dim dtDryGoods As clsDtDryGoods
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel], [fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods]" & _
                     " WHERE [fldDryGoodCode] = @fldDryGoodCode"

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldDryGoodCode", strfldDryGoodCode)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    dtDryGoods = New clsDtDryGoods
                    sdaAdapter.Fill(dtDryGoods)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDryGoods.GetDataTable: Error retrieving data from table ""DryGoods"": " & ex.Message, ex)
        End Try

        Return dtDryGoods

    End Function
#End Region

#Region "GetDataTableSort"
    ''' <summary>
    ''' Code filter plus a validated ORDER BY; the WHERE and ORDER BY pieces are joined in one
    ''' expression, so validation still runs before the command is created.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                               ByVal scConnection As SqlClient.SqlConnection, _
                                               ByVal stTransaction As SqlClient.SqlTransaction, _
                                               ByVal strfldDryGoodCode As String _
                                            ) As clsDtDryGoods

        'Retrieve all the records from the "DryGoods" table based on the input parameter
        Dim dtDryGoods As clsDtDryGoods
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel], [fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods]" & _
                     " WHERE [fldDryGoodCode] = @fldDryGoodCode" & _
                     " ORDER BY " & ValidateOrderBy(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' As in GetDataRow, a Nothing code leaves this parameter without a value, and the
                ' command then fails and is wrapped.
                scCommand.Parameters.AddWithValue("@fldDryGoodCode", strfldDryGoodCode)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    dtDryGoods = New clsDtDryGoods
                    sdaAdapter.Fill(dtDryGoods)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDryGoods.GetDataTable: Error retrieving data from table ""DryGoods"": " & ex.Message, ex)
        End Try

        Return dtDryGoods

    End Function
#End Region

#Region "GetDataSet"
    ''' <summary>
    ''' Dataset form of the unfiltered read: the rows go into the dataset table named "DryGoods",
    ''' which Fill uses if clsDsDryGoods already defines it and creates otherwise.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, _
                                               ByVal stTransaction As SqlClient.SqlTransaction _
                                            ) As clsDsDryGoods

        ' Retrieve all the records from the "DryGoods" table
        Dim dsDryGoods As clsDsDryGoods
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel], [fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods]"

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    dsDryGoods = New clsDsDryGoods
                    ' The table-name argument decides which DataTable receives the rows; a caller
                    ' reading the dataset's "DryGoods" table depends on this exact name.
                    sdaAdapter.Fill(dsDryGoods, "DryGoods")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDryGoods.GetDataSet: Error retrieving data from table ""DryGoods"": " & ex.Message, ex)
        End Try

        Return dsDryGoods

    End Function
#End Region

#Region "GetDataSetSort"
    ''' <summary>
    ''' Unfiltered dataset read with a validated ORDER BY; Fill adds the rows in the order the
    ''' server returns them, so the sort carries into the "DryGoods" table.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                               ByVal scConnection As SqlClient.SqlConnection, _
                                               ByVal stTransaction As SqlClient.SqlTransaction _
                                            ) As clsDsDryGoods

        ' Retrieve all the records from the "DryGoods" table
        Dim dsDryGoods As clsDsDryGoods
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel], [fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods] ORDER BY " & ValidateOrderBy(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    dsDryGoods = New clsDsDryGoods
                    sdaAdapter.Fill(dsDryGoods, "DryGoods")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDryGoods.GetDataSet: Error retrieving data from table ""DryGoods"": " & ex.Message, ex)
        End Try

        Return dsDryGoods

    End Function
#End Region

#Region "GetDataSet"
    ''' <summary>
    ''' Dataset form of the parameter-filtered read; as in the matching GetDataTable overload,
    ''' string values are compared with =, not LIKE.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, _
                                               ByVal stTransaction As SqlClient.SqlTransaction, _
                                               ByVal ParamArray aspParams() As SqlClient.SqlParameter _
                                            ) As clsDsDryGoods

        ' Retrieve records from the "DryGoods" table based on the passed parameter array
        Dim dsDryGoods As clsDsDryGoods
        Try
            Dim strSQL As String
            Dim aspParameter As SqlClient.SqlParameter
            Dim astrWhere As New Generic.List(Of String)
            ' Allow the passed parameter list to define the where clause.

            strSQL = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel], [fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods]"

            ' Check for each parameter in the passed parameter array
            For Each aspParameter In aspParams

                ' All parameter names must be correct.  They must have a leading @ and match the
                ' column names in the table.
                If Not aspParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParameter.ParameterName)
                End If
                ' As in the other filtered readers, the column inside the brackets is the
                ' parameter name with its @ trimmed away.
                astrWhere.Add("[" & aspParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParameter.ParameterName)
            Next

            ' Add the where clause if there is one
            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' The same parameter objects that named the columns above supply the values, so
                ' the names and placeholders cannot drift apart.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    dsDryGoods = New clsDsDryGoods
                    sdaAdapter.Fill(dsDryGoods, "DryGoods")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDryGoods.GetDataSet: Error retrieving data from table ""DryGoods"": " & ex.Message, ex)
        End Try

        Return dsDryGoods

    End Function
#End Region

#Region "GetDataSetSort"
    ''' <summary>
    ''' Parameter-filtered dataset read with a validated ORDER BY, using the same
    ''' WHERE-then-ORDER-BY layout as the table version.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                               ByVal scConnection As SqlClient.SqlConnection, _
                                               ByVal stTransaction As SqlClient.SqlTransaction, _
                                               ByVal ParamArray aspParams() As SqlClient.SqlParameter _
                                            ) As clsDsDryGoods

        ' Retrieve records from the "DryGoods" table based on the passed parameter array
        Dim dsDryGoods As clsDsDryGoods
        Try
            Dim strSQL As String
            Dim aspParameter As SqlClient.SqlParameter
            Dim astrWhere As New Generic.List(Of String)
            ' Allow the passed parameter list to define the where clause.

            strSQL = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel], [fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods]"

            ' Check for each parameter in the passed parameter array
            For Each aspParameter In aspParams

                ' All parameter names must be correct.  They must have a leading @ and match the
                ' column names in the table.
                If Not aspParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParameter.ParameterName)
                End If
                astrWhere.Add("[" & aspParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParameter.ParameterName)
            Next

            ' Add the where clause if there is one
            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            strSQL &= " ORDER BY " & ValidateOrderBy(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    dsDryGoods = New clsDsDryGoods
                    ' Rows arrive in the sorted order and are added to the dataset's "DryGoods"
                    ' table in that order.
                    sdaAdapter.Fill(dsDryGoods, "DryGoods")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDryGoods.GetDataSet: Error retrieving data from table ""DryGoods"": " & ex.Message, ex)
        End Try

        Return dsDryGoods

    End Function
#End Region

End Class
