' Reads the three columns of the ProductSelection table into the typed row, table and dataset
' classes of clsDbProductSelection, always using the caller's connection and transaction. There
' are three query shapes: the whole table, a WHERE built from the names of caller-supplied
' SqlParameters (equality, or LIKE for string values in the Like variants), and a fixed
' index-and-code pair. The Sort variants append an ORDER BY list that ValidateOrderBy checks
' first. No state is shared between calls. Every failure except a thread abort comes back as an
' ApplicationException that wraps the original exception.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbProductSelection

#Region "Table Access"

  ''' <summary>
  ''' Checks that an ORDER BY list holds only column names, each optionally followed by ASC or DESC.
  ''' </summary>
  ''' <param name="strOrderBy">Coma separated list of columns to sort by</param>
  ''' <returns>The unchanged list</returns>
  Private Shared Function ValidateOrderBy(ByVal strOrderBy As String) As String

    ' Pattern for one sort item: a bracketed name (any characters except ']') or a run of word
    ' characters, optionally dotted such as [dbo].[x] or t.col, then an optional ASC or DESC after
    ' whitespace.
    Dim lstrColumn As String = "(?:\[[^\]]+\]|\w+)(?:\.(?:\[[^\]]+\]|\w+))*(?:\s+(?:ASC|DESC))?"

    ' The ^...$ anchors force the whole string to be a comma list of such items, and IgnoreCase
    ' accepts "asc". Nothing or "" fails because at least one item is required.
    ' "[fldProductSelectionCode] DESC, fldProductSelectionIndex" passes; "1; DELETE" fails on the
    ' ';'. Because quotes, parentheses and semicolons are rejected, the text can be concatenated
    ' straight into ORDER BY.
    If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, "^\s*" & lstrColumn & "(?:\s*,\s*" & lstrColumn & ")*\s*$", RegexOptions.IgnoreCase) Then

      ' Every caller runs this inside its own Try, so this ArgumentException reaches the caller's
      ' caller wrapped in an ApplicationException, with this exception as the inner one.
      Throw New ArgumentException("Invalid ORDER BY column list: " & strOrderBy)

    End If

    ' The string comes back untouched, with no trimming or case change, so callers can concatenate
    ' the call inline.
    Return strOrderBy

  End Function

  ''' <summary>
  ''' ProductSelection: Returns first row or NULL
  ''' </summary>
  ''' <param name="scConnection">SQL Connection</param>
  ''' <param name="stTransaction">SQL Transaction</param>
  ''' <param name="aspParams">Array of parameters</param>
  ''' <returns>A clsDrProductSelection or NULL</returns>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDbProductSelection.clsDrProductSelection

    ' Stays Nothing when no row matches, which is how callers detect absence.
    Dim drProductSelection As clsDbProductSelection.clsDrProductSelection = Nothing

    Try

      ' Build SQL
      Dim lstrSQL As String
      Dim lstrWhere As New List(Of String)

      lstrSQL = "SELECT [fldProductSelectionIndex], [fldProductSelectionCode], [fldProductSelectionDescription] FROM [ProductSelection]"

      ' Each parameter name serves both as the column name and as the SQL placeholder. With no
      ' parameters there is no WHERE clause, and the query covers the whole table.
      For Each spParam As SqlParameter In aspParams

        ' An ApplicationException thrown here is caught by the generic Catch below and wrapped a
        ' second time.
        If spParam.ParameterName.StartsWith("@") = False Then

          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        End If

        ' Trim strips '@' from both ends, so "@fldProductSelectionCode" becomes
        ' "[fldProductSelectionCode] = @fldProductSelectionCode". The name must match a column
        ' exactly, or the server rejects the query. Only the name goes into the text; the value
        ' travels as a parameter.
        lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)

      Next

      ' Complete WHERE
      If lstrWhere.Count > 0 Then

        ' Conditions are joined with AND. Parameters for index and code give "WHERE
        ' [fldProductSelectionIndex] = @fldProductSelectionIndex AND [fldProductSelectionCode] =
        ' @fldProductSelectionCode".
        lstrSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

      End If

      ' stTransaction must belong to scConnection. Enlisting the command lets the read see the
      ' transaction's own uncommitted changes. It also avoids the error SqlClient raises when the
      ' connection has a pending local transaction but the command has none.
      Using scmdSQL As New SqlCommand(lstrSQL, scConnection, stTransaction)

        ' Thirty seconds, after which SqlClient raises a timeout, which the Catch wraps.
        scmdSQL.CommandTimeout = 30

        ' AddRange attaches the caller's own SqlParameter objects. A SqlParameter can sit in only
        ' one collection, so build fresh objects for every call instead of reusing them.
        scmdSQL.Parameters.AddRange(aspParams)

        Using sdaDataAdapter As New SqlDataAdapter(scmdSQL)

          Using dtProductSelection As New clsDbProductSelection.clsDtProductSelection

            ' Fill opens the connection if it is closed and returns it to its prior state. Under
            ' an active transaction the connection is already open.
            sdaDataAdapter.Fill(dtProductSelection)

            ' A filter that is not a key can match several rows. Only the first is kept, and
            ' without ORDER BY which row comes first is up to the server.
            If dtProductSelection.Rows.Count > 0 Then

              drProductSelection = dtProductSelection.Rows(0)

            End If

          End Using

        End Using

      End Using

    Catch exThreadAbort As System.Threading.ThreadAbortException

      ' Rethrown as-is so a thread abort keeps its type instead of being turned into an
      ' ApplicationException by the next Catch.
      Throw

    Catch ex As Exception

      ' Everything else is wrapped with the table name. The original message is appended and the
      ' exception is kept as InnerException.
      Throw New ApplicationException("clsDbProductSelection.GetDataRow: Error retrieving data from table " & Chr(34) & "ProductSelection" & Chr(34) & ": " & ex.Message, ex)

    End Try

    ' Nothing when the query returned no rows.
    Return drProductSelection

  End Function

  ''' <summary>
  ''' ProductSelection
  '''
  ''' GetDataRowLike
  '''
  ''' </summary>
  Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDbProductSelection.clsDrProductSelection

    ' Same flow as the parameter-based GetDataRow; only the comparison chosen for string values
    ' differs.
    Dim drProductSelection As clsDbProductSelection.clsDrProductSelection = Nothing

    Try

      ' Build SQL
      Dim lstrSQL As String
      Dim lstrWhere As New List(Of String)

      lstrSQL = "SELECT [fldProductSelectionIndex], [fldProductSelectionCode], [fldProductSelectionDescription] FROM [ProductSelection]"

      For Each spParam As SqlParameter In aspParams

        If spParam.ParameterName.StartsWith("@") = False Then

          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        End If

        ' The choice rests on the runtime type of Value, not on SqlDbType. A string value such as
        ' "AB%" gives "[fldProductSelectionCode] LIKE @fldProductSelectionCode", matching codes
        ' that start with AB. The caller supplies any wildcards; without one, LIKE acts as an
        ' exact match.
        If TypeOf spParam.Value Is String Then

          lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)

        Else

          ' Values that are not strings, such as Int32 or DBNull, are compared with '='.
          lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)

        End If

      Next

      ' Complete WHERE
      If lstrWhere.Count > 0 Then

        lstrSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

      End If

      Using scmdSQL As New SqlCommand(lstrSQL, scConnection, stTransaction)

        scmdSQL.CommandTimeout = 30

        scmdSQL.Parameters.AddRange(aspParams)

        Using sdaDataAdapter As New SqlDataAdapter(scmdSQL)

          Using dtProductSelection As New clsDbProductSelection.clsDtProductSelection

            sdaDataAdapter.Fill(dtProductSelection)

            If dtProductSelection.Rows.Count > 0 Then

              ' Wildcard patterns often match many rows, so the row returned here is simply the
              ' first the server sent.
              drProductSelection = dtProductSelection.Rows(0)

            End If

          End Using

        End Using

      End Using

    Catch exThreadAbort As System.Threading.ThreadAbortException

      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsDbProductSelection.GetDataRow: Error retrieving data from table " & Chr(34) & "ProductSelection" & Chr(34) & ": " & ex.Message, ex)

    End Try

    Return drProductSelection

  End Function

  ''' <summary>
  ''' ProductSelection "Get" query.
  '''
  ''' clsDbProductSelection.GetDataRow(scConnection, stTransaction, intfldProductSelectionIndex, strfldProductSelectionCode)
  ''' </summary>
  ''' <param name="scConnection">SQL Connection</param>
  ''' <param name="stTransaction">SQL Transaction</param>
  ''' <param name="intfldProductSelectionIndex">fldProductSelectionIndex Int32</param>
  ''' <param name="strfldProductSelectionCode">fldProductSelectionCode String</param>
  ''' <returns>A clsDrProductSelection</returns>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                                    ByVal intfldProductSelectionIndex As Int32, ByVal strfldProductSelectionCode As String) As clsDbProductSelection.clsDrProductSelection

    Dim drProductSelection As clsDbProductSelection.clsDrProductSelection = Nothing

    Try

      ' Build SQL
      Dim lstrSQL As String
      ' Fixed SQL: both the index and the code must match, and no optional filters can be added.
      lstrSQL = "SELECT [fldProductSelectionIndex], [fldProductSelectionCode], [fldProductSelectionDescription] FROM [ProductSelection] WHERE [fldProductSelectionIndex] = @fldProductSelectionIndex AND [fldProductSelectionCode] = @fldProductSelectionCode"

      Using scmdSQL As New SqlCommand(lstrSQL, scConnection, stTransaction)

        scmdSQL.CommandTimeout = 30

        ' AddWithValue infers the SQL type from the CLR type: Int for Int32, NVarChar for String.
        scmdSQL.Parameters.AddWithValue("@fldProductSelectionIndex", intfldProductSelectionIndex)

        ' A Nothing code leaves the parameter value null, which SqlClient reports as a parameter
        ' not supplied. That ends in the wrapped ApplicationException rather than a search for
        ' NULL.
        scmdSQL.Parameters.AddWithValue("@fldProductSelectionCode", strfldProductSelectionCode)

        ' Query
        Using sdaDataAdapter As New SqlDataAdapter(scmdSQL)

          Using dtProductSelection As New clsDbProductSelection.clsDtProductSelection

            sdaDataAdapter.Fill(dtProductSelection)

            If dtProductSelection.Rows.Count > 0 Then

              ' Returns the single matching row, or Nothing if no row has that index and code
              ' pair.
              drProductSelection = dtProductSelection.Rows(0)

            End If

          End Using

        End Using

      End Using

    Catch exThreadAbort As System.Threading.ThreadAbortException

      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsDbProductSelection.GetDataRow: Error retrieving data from table " & Chr(34) & "ProductSelection" & Chr(34) & ": " & ex.Message, ex)

    End Try

    Return drProductSelection

  End Function

  ''' <summary>
  ''' ProductSelection "All Records" query.
  '''
  ''' clsDbProductSelection.GetDataTable(scConnection, stTransaction)
  ''' </summary>
  ''' <param name="scConnection">SQL Connection</param>
  ''' <param name="stTransaction">SQL Transaction</param>
  ''' <returns>A clsDtProductSelection</returns>
  Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDbProductSelection.clsDtProductSelection

    Dim dtProductSelection As clsDbProductSelection.clsDtProductSelection

    Try

      ' Build SQL
      Dim lstrSQL As String
      ' No WHERE and no ORDER BY, so every row comes back in whatever order the server chooses.
      lstrSQL = "SELECT [fldProductSelectionIndex], [fldProductSelectionCode], [fldProductSelectionDescription] FROM [ProductSelection]"

      Using scmdSQL As New SqlCommand(lstrSQL, scConnection, stTransaction)

        scmdSQL.CommandTimeout = 30

        ' Query
        Using sdaDataAdapter As New SqlDataAdapter(scmdSQL)

          ' The table is created inside the Try. If Fill fails, the caller receives only the
          ' exception, never a partly filled table.
          dtProductSelection = New clsDbProductSelection.clsDtProductSelection

          sdaDataAdapter.Fill(dtProductSelection)

        End Using

      End Using

    Catch exThreadAbort As System.Threading.ThreadAbortException

      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsDbProductSelection.GetDataTable: Error retrieving data from table " & Chr(34) & "ProductSelection" & Chr(34) & ": " & ex.Message, ex)

    End Try

    ' An empty table, not Nothing, when ProductSelection has no rows.
    Return dtProductSelection

  End Function

  ''' <summary>
  ''' Friend shared function GetDataTableSort. Select all records for table ProductSelection, order the results
  ''' </summary>
  ''' <param name="strOrderBy">Coma separated list of columns to sort by</param>
  ''' <param name="scConnection">SQL connection</param>
  ''' <param name="stTransaction">SQL transaction</param>
  ''' <returns>clsDbProductSelection.clsDtProductSelection</returns>
  ''' <remarks>Enclose column names in brackets, e.g. "[Your Column Name]"</remarks>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDbProductSelection.clsDtProductSelection

    Dim dtProductSelection As clsDtProductSelection

    Try

      ' Build SQL string
      Dim strSQL As String = "SELECT [fldProductSelectionIndex], [fldProductSelectionCode], [fldProductSelectionDescription] FROM [ProductSelection] ORDER BY " & ValidateOrderBy(strOrderBy)

      ' The SQL text was built with ValidateOrderBy, so an invalid sort list throws before any
      ' command or database call is made.
      Using scmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

        scmdSelect.CommandTimeout = 30

        Using sdaDataAdapter As New SqlDataAdapter(scmdSelect)

          dtProductSelection = New clsDtProductSelection()

          ' Rows arrive in the validated order; unknown column names are rejected by the server,
          ' not by the pattern.
          sdaDataAdapter.Fill(dtProductSelection)

        End Using

      End Using

    Catch exThreadAbort As System.Threading.ThreadAbortException

      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsDbProductSelection.GetDataTable: Error retrieving data from table " & Chr(34) & "ProductSelection" & Chr(34) & ": " & ex.Message, ex)

    End Try

    Return dtProductSelection

  End Function

  ''' <summary>
  ''' ProductSelection "Parameterized" query.
  '''
  ''' clsDbProductSelection.GetDataTable(scConnection, stTransaction, aspParams)
  ''' </summary>
  ''' <param name="scConnection">SQL Connection</param>
  ''' <param name="stTransaction">SQL Transaction</param>
  ''' <param name="aspParams">Array of parameters</param>
  ''' <returns>A clsDtProductSelection</returns>
  ''' <remarks>Builds SQL query based on parameters</remarks>
  Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDbProductSelection.clsDtProductSelection

    Dim dtProductSelection As clsDbProductSelection.clsDtProductSelection

    Try

      ' Build SQL
      Dim lstrSQL As String
      Dim lstrWhere As New List(Of String)

      lstrSQL = "SELECT [fldProductSelectionIndex], [fldProductSelectionCode], [fldProductSelectionDescription] FROM [ProductSelection]"

      ' Builds the WHERE exactly as GetDataRow does: one '=' condition per parameter, joined with
      ' AND.
      For Each spParam As SqlParameter In aspParams

        If spParam.ParameterName.StartsWith("@") = False Then

          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        End If

        ' "@fldProductSelectionIndex" becomes "[fldProductSelectionIndex] =
        ' @fldProductSelectionIndex".
        lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)

      Next

      ' Complete WHERE
      If lstrWhere.Count > 0 Then

        ' With an empty parameter array this step is skipped and every row is returned.
        lstrSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

      End If

      Using scmdSQL As New SqlCommand(lstrSQL, scConnection, stTransaction)

        scmdSQL.CommandTimeout = 30

        ' The same parameter objects named in the WHERE are attached here, so names and
        ' placeholders always agree.
        scmdSQL.Parameters.AddRange(aspParams)

        Using sdaDataAdapter As New SqlDataAdapter(scmdSQL)

          dtProductSelection = New clsDbProductSelection.clsDtProductSelection

          ' All matching rows are loaded, not just the first; zero matches gives an empty table.
          sdaDataAdapter.Fill(dtProductSelection)

        End Using

      End Using

    Catch exThreadAbort As System.Threading.ThreadAbortException

      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsDbProductSelection.GetDataTable: Error retrieving data from table " & Chr(34) & "ProductSelection" & Chr(34) & ": " & ex.Message, ex)

    End Try

    Return dtProductSelection

  End Function

  ''' <summary>
  ''' Friend shared function GetDataTableSort. Returns records based on parameters, orders result
  ''' </summary>
  ''' <param name="strOrderBy">Coma separated list of columns to sort by</param>
  ''' <param name="scConnection">SQL connection</param>
  ''' <param name="stTransaction">SQL transaction</param>
  ''' <param name="aspParams">Array of parameters</param>
  ''' <returns>clsDbProductSelection.clsDtProductSelection</returns>
  ''' <remarks>Enclose column names in brackets, e.g. "[Your Column Name]"</remarks>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDbProductSelection.clsDtProductSelection

    Dim dtProductSelection As clsDtProductSelection

    Try

      ' Build SQL string
      Dim lstrSQL As String
      Dim lstrWhere As New List(Of String)

      lstrSQL = "SELECT [fldProductSelectionIndex], [fldProductSelectionCode], [fldProductSelectionDescription] FROM [ProductSelection]"

      ' Add Where Clauses
      For Each spParam As SqlParameter In aspParams

        ' A name without '@' aborts before any SQL runs, so that error is reported ahead of any
        ' problem in strOrderBy.
        If spParam.ParameterName.StartsWith("@") = False Then

          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        End If

        ' Equality only; for pattern matching use GetDataTableLikeSort.
        lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)

      Next

      ' Complete WHERE
      If lstrWhere.Count > 0 Then

        lstrSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

      End If

      ' ORDER BY must follow WHERE in SQL, so it is appended last. Example: "... WHERE
      ' [fldProductSelectionCode] = @fldProductSelectionCode ORDER BY [fldProductSelectionIndex]
      ' DESC".
      lstrSQL &= " ORDER BY " & ValidateOrderBy(strOrderBy)

      Using scmdSelect As New SqlCommand(lstrSQL, scConnection, stTransaction)

        scmdSelect.CommandTimeout = 30

        ' Parameters are added only after the full text is built; the command does not re-read the
        ' string afterwards.
        scmdSelect.Parameters.AddRange(aspParams)

        Using sdaDataAdapter As New SqlDataAdapter(scmdSelect)

          dtProductSelection = New clsDtProductSelection()

          sdaDataAdapter.Fill(dtProductSelection)

        End Using

      End Using

    Catch exThreadAbort As System.Threading.ThreadAbortException

      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsDbProductSelection.GetDataTable: Error retrieving data from table " & Chr(34) & "ProductSelection" & Chr(34) & ": " & ex.Message, ex)

    End Try

    Return dtProductSelection

  End Function

  ''' <summary>
  ''' ProductSelection
  '''
  ''' GetDataTableLike
  '''
  ''' </summary>
  Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDbProductSelection.clsDtProductSelection

    Dim dtProductSelection As clsDbProductSelection.clsDtProductSelection

    Try

      ' Build SQL
      Dim lstrSQL As String
      Dim lstrWhere As New List(Of String)

      lstrSQL = "SELECT [fldProductSelectionIndex], [fldProductSelectionCode], [fldProductSelectionDescription] FROM [ProductSelection]"

      For Each spParam As SqlParameter In aspParams

        If spParam.ParameterName.StartsWith("@") = False Then

          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        End If

        ' String values become LIKE conditions and all others '=', so one call can mix a code
        ' pattern with an exact index.
        If TypeOf spParam.Value Is String Then

          lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)

        Else

          lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)

        End If

      Next

      ' Complete WHERE
      If lstrWhere.Count > 0 Then

        lstrSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

      End If

      Using scmdSQL As New SqlCommand(lstrSQL, scConnection, stTransaction)

        scmdSQL.CommandTimeout = 30

        scmdSQL.Parameters.AddRange(aspParams)

        Using sdaDataAdapter As New SqlDataAdapter(scmdSQL)

          dtProductSelection = New clsDbProductSelection.clsDtProductSelection

          ' Returns every row matching all conditions; for example, "%" on the code with no other
          ' parameter returns the rows whose code is not NULL.
          sdaDataAdapter.Fill(dtProductSelection)

        End Using

      End Using

    Catch exThreadAbort As System.Threading.ThreadAbortException

      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsDbProductSelection.GetDataTable: Error retrieving data from table " & Chr(34) & "ProductSelection" & Chr(34) & ": " & ex.Message, ex)

    End Try

    Return dtProductSelection

  End Function

  ''' <summary>
  ''' Friend shared function GetDataTableLikeSort.
  '''
  ''' Returns records like the provided sort ordered by the provided column list.
  ''' </summary>
  ''' <param name="strOrderBy">Coma separated list of columns to sort by. Column names should be enclosed in brackets.</param>
  ''' <param name="scConnection">SQL connection</param>
  ''' <param name="stTransaction">SQL transaction</param>
  ''' <param name="aspParams">Array of parameters</param>
  ''' <returns>clsDbProductSelection.clsDtProductSelection</returns>
  ''' <remarks>Enclose column names in brackets, e.g. "[Your Column Name]"</remarks>
  Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDbProductSelection.clsDtProductSelection

    Dim dtProductSelection As clsDtProductSelection

    Try

      ' Build SQL string
      Dim lstrSQL As String
      Dim lstrWhere As New List(Of String)

      lstrSQL = "SELECT [fldProductSelectionIndex], [fldProductSelectionCode], [fldProductSelectionDescription] FROM [ProductSelection]"

      ' Add Where Clauses
      For Each spParam As SqlParameter In aspParams

        If spParam.ParameterName.StartsWith("@") = False Then

          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        End If

        ' Same LIKE-or-equality choice as GetDataTableLike, decided per parameter from the runtime
        ' type of Value.
        If TypeOf spParam.Value Is String Then

          lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)

        Else

          lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)

        End If

      Next

      ' Complete WHERE
      If lstrWhere.Count > 0 Then

        lstrSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

      End If

      ' The validated sort follows the mixed WHERE, e.g. "WHERE [fldProductSelectionCode] LIKE
      ' @fldProductSelectionCode ORDER BY [fldProductSelectionDescription]".
      lstrSQL &= " ORDER BY " & ValidateOrderBy(strOrderBy)

      Using scmdSelect As New SqlCommand(lstrSQL, scConnection, stTransaction)

        scmdSelect.CommandTimeout = 30

        scmdSelect.Parameters.AddRange(aspParams)

        Using sdaDataAdapter As New SqlDataAdapter(scmdSelect)

          dtProductSelection = New clsDtProductSelection()

          ' Rows matching every pattern are loaded in the requested order.
          sdaDataAdapter.Fill(dtProductSelection)

        End Using

      End Using

    Catch exThreadAbort As System.Threading.ThreadAbortException

      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsDbProductSelection.GetDataTable: Error retrieving data from table " & Chr(34) & "ProductSelection" & Chr(34) & ": " & ex.Message, ex)

    End Try

    Return dtProductSelection

  End Function

  ''' <summary>
  ''' ProductSelection "Get" query.
  '''
  ''' clsDbProductSelection.GetDataTable(scConnection, stTransaction, intfldProductSelectionIndex, strfldProductSelectionCode)
  ''' </summary>
  ''' <param name="scConnection">SQL Connection</param>
  ''' <param name="stTransaction">SQL Transaction</param>
  ''' <param name="intfldProductSelectionIndex">fldProductSelectionIndex Int32</param>
  ''' <param name="strfldProductSelectionCode">fldProductSelectionCode String</param>
  ''' <returns>A clsDtProductSelection</returns>
  Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                                         ByVal intfldProductSelectionIndex As Int32, ByVal strfldProductSelectionCode As String) As clsDbProductSelection.clsDtProductSelection

    Dim dtProductSelection As clsDbProductSelection.clsDtProductSelection

    Try

      ' Build SQL
      Dim lstrSQL As String
      ' Same fixed index-and-code filter as the typed GetDataRow, but all matching rows are
      ' returned instead of only the first.
      lstrSQL = "SELECT [fldProductSelectionIndex], [fldProductSelectionCode], [fldProductSelectionDescription] FROM [ProductSelection] WHERE [fldProductSelectionIndex] = @fldProductSelectionIndex AND [fldProductSelectionCode] = @fldProductSelectionCode"

      Using scmdSQL As New SqlCommand(lstrSQL, scConnection, stTransaction)

        scmdSQL.CommandTimeout = 30

        scmdSQL.Parameters.AddWithValue("@fldProductSelectionIndex", intfldProductSelectionIndex)

        ' A Nothing code fails here as in the typed GetDataRow, because the parameter value is
        ' null.
        scmdSQL.Parameters.AddWithValue("@fldProductSelectionCode", strfldProductSelectionCode)

        ' Query
        Using sdaDataAdapter As New SqlDataAdapter(scmdSQL)

          dtProductSelection = New clsDbProductSelection.clsDtProductSelection

          sdaDataAdapter.Fill(dtProductSelection)

        End Using

      End Using

    Catch exThreadAbort As System.Threading.ThreadAbortException

      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsDbProductSelection.GetDataTable: Error retrieving data from table " & Chr(34) & "ProductSelection" & Chr(34) & ": " & ex.Message, ex)

    End Try

    ' An empty table when the pair matches nothing.
    Return dtProductSelection

  End Function

  ''' <summary>
  ''' Combines the fixed index-and-code filter with a validated ORDER BY. strOrderBy comes first,
  ''' which keeps this overload apart from GetDataTable's typed signature.
  ''' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intfldProductSelectionIndex As Int32, ByVal strfldProductSelectionCode As String) As clsDbProductSelection.clsDtProductSelection

    Dim dtProductSelection As clsDbProductSelection.clsDtProductSelection

    Try

      'Build SQL
      Dim lstrSQL As String
      ' ValidateOrderBy is called while the string is built, so a bad sort list throws before the
      ' command exists.
      lstrSQL = "SELECT [fldProductSelectionIndex], [fldProductSelectionCode], [fldProductSelectionDescription] FROM [ProductSelection] WHERE [fldProductSelectionIndex] = @fldProductSelectionIndex AND [fldProductSelectionCode] = @fldProductSelectionCode ORDER BY " & ValidateOrderBy(strOrderBy)

      Using scmdSQL As New SqlCommand(lstrSQL, scConnection, stTransaction)

        scmdSQL.CommandTimeout = 30

        scmdSQL.Parameters.AddWithValue("@fldProductSelectionIndex", intfldProductSelectionIndex)

        ' The placeholders in the fixed text must match these two names exactly, or SqlClient
        ' reports a missing parameter.
        scmdSQL.Parameters.AddWithValue("@fldProductSelectionCode", strfldProductSelectionCode)

        ' Query
        Using sdaDataAdapter As New SqlDataAdapter(scmdSQL)

          dtProductSelection = New clsDbProductSelection.clsDtProductSelection

          sdaDataAdapter.Fill(dtProductSelection)

        End Using

      End Using

    Catch exThreadAbort As System.Threading.ThreadAbortException

      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsDbProductSelection.GetDataTable: Error retrieving data from table " & Chr(34) & "ProductSelection" & Chr(34) & ": " & ex.Message, ex)

    End Try

    Return dtProductSelection

  End Function

  ''' <summary>
  ''' ProductSelection "All Records" query.
  '''
  ''' clsDbProductSelection.GetDataSet(scConnection, stTransaction)
  ''' </summary>
  ''' <param name="scConnection">SQL Connection</param>
  ''' <param name="stTransaction">SQL Transaction</param>
  ''' <returns>A clsDsProductSelection</returns>
  Friend Shared Overloads Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsProductSelection

    Dim dsProductSelection As clsDsProductSelection

    Try

      ' Build SQL
      Dim lstrSQL As String
      lstrSQL = "SELECT [fldProductSelectionIndex], [fldProductSelectionCode], [fldProductSelectionDescription] FROM [ProductSelection]"

      Using scmdSQL As New SqlCommand(lstrSQL, scConnection, stTransaction)

        scmdSQL.CommandTimeout = 30

        ' Query
        Using sdaDataAdapter As New SqlDataAdapter(scmdSQL)

          ' A new dataset is created for every call; nothing is merged into an existing one.
          dsProductSelection = New clsDsProductSelection()

          ' Rows go into the dataset table named ProductSelection. If the dataset held no table by
          ' that name, Fill would create a new untyped one.
          sdaDataAdapter.Fill(dsProductSelection, "ProductSelection")

        End Using

      End Using

    Catch exThreadAbort As System.Threading.ThreadAbortException

      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsDbProductSelection.GetDataSet: Error retrieving data from table " & Chr(34) & "ProductSelection" & Chr(34) & ": " & ex.Message, ex)

    End Try

    ' The dataset always comes back, even when its ProductSelection table has no rows.
    Return dsProductSelection

  End Function

  ''' <summary>
  ''' Whole-table dataset read sorted by a validated column list; the parameters follow the same
  ''' order as GetDataTableSort.
  ''' </summary>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsProductSelection

    Dim dsProductSelection As clsDsProductSelection

    Try

      '  Build SQL
      Dim lstrSQL As String
      ' Same single validation point as the other Sort variants; invalid text never reaches the
      ' server.
      lstrSQL = "SELECT [fldProductSelectionIndex], [fldProductSelectionCode], [fldProductSelectionDescription] FROM [ProductSelection] ORDER BY " & ValidateOrderBy(strOrderBy)

      Using scmdSQL As New SqlCommand(lstrSQL, scConnection, stTransaction)

        scmdSQL.CommandTimeout = 30

        ' Query
        Using sdaDataAdapter As New SqlDataAdapter(scmdSQL)

          dsProductSelection = New clsDsProductSelection()

          ' Fills the named table exactly as the unsorted GetDataSet does, with rows in the
          ' requested order.
          sdaDataAdapter.Fill(dsProductSelection, "ProductSelection")

        End Using

      End Using

    Catch exThreadAbort As System.Threading.ThreadAbortException

      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsDbProductSelection.GetDataSet: Error retrieving data from table " & Chr(34) & "ProductSelection" & Chr(34) & ": " & ex.Message, ex)

    End Try

    Return dsProductSelection

  End Function

  ''' <summary>
  ''' ProductSelection "Parameterized" query.
  '''
  ''' clsDbProductSelection.GetDataSet(scConnection, stTransaction, aspParams)
  ''' </summary>
  ''' <param name="scConnection">SQL Connection</param>
  ''' <param name="stTransaction">SQL Transaction</param>
  ''' <param name="aspParams">Array of parameters</param>
  ''' <returns>A clsDsProductSelection</returns>
  Friend Shared Overloads Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductSelection

    Dim dsProductSelection As clsDsProductSelection

    Try

      ' Build SQL
      Dim lstrSQL As String
      Dim lstrWhere As New List(Of String)

      lstrSQL = "SELECT [fldProductSelectionIndex], [fldProductSelectionCode], [fldProductSelectionDescription] FROM [ProductSelection]"

      For Each spParam As SqlParameter In aspParams

        ' Same '@' check as GetDataRow. It runs before SQL is built, and its exception is wrapped
        ' by the Catch below.
        If spParam.ParameterName.StartsWith("@") = False Then

          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        End If

        ' Equality only. There is no Like dataset variant here, so string values must match
        ' exactly.
        lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)

      Next

      ' Complete WHERE
      If lstrWhere.Count > 0 Then

        lstrSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

      End If

      Using scmdSQL As New SqlCommand(lstrSQL, scConnection, stTransaction)

        scmdSQL.CommandTimeout = 30

        ' The parameter objects must be fresh, because SqlClient will not accept a parameter
        ' already held by another command's collection.
        scmdSQL.Parameters.AddRange(aspParams)

        Using sdaDataAdapter As New SqlDataAdapter(scmdSQL)

          dsProductSelection = New clsDsProductSelection()

          ' Rows matching all conditions land in the ProductSelection table of the new dataset.
          sdaDataAdapter.Fill(dsProductSelection, "ProductSelection")

        End Using

      End Using

    Catch exThreadAbort As System.Threading.ThreadAbortException

      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsDbProductSelection.GetDataSet: Error retrieving data from table " & Chr(34) & "ProductSelection" & Chr(34) & ": " & ex.Message, ex)

    End Try

    Return dsProductSelection

  End Function

  ''' <summary>
  ''' The dataset counterpart of the parameter-based GetDataTableSort: equality WHERE from the
  ''' parameters, then a validated ORDER BY.
  ''' </summary>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductSelection

    Dim dsProductSelection As clsDsProductSelection

    Try

      ' Build SQL
      Dim lstrSQL As String
      Dim lstrWhere As New List(Of String)

      lstrSQL = "SELECT [fldProductSelectionIndex], [fldProductSelectionCode], [fldProductSelectionDescription] FROM [ProductSelection]"

      For Each spParam As SqlParameter In aspParams

        If spParam.ParameterName.StartsWith("@") = False Then

          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        End If

        ' One '=' condition per parameter, named from the parameter after the '@' is trimmed.
        lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)

      Next

      ' Complete WHERE
      If lstrWhere.Count > 0 Then

        lstrSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

      End If

      ' Appended after the optional WHERE; with no parameters the SQL is the whole table followed
      ' directly by ORDER BY.
      lstrSQL &= " ORDER BY " & ValidateOrderBy(strOrderBy)

      Using scmdSQL As New SqlCommand(lstrSQL, scConnection, stTransaction)

        scmdSQL.CommandTimeout = 30

        scmdSQL.Parameters.AddRange(aspParams)

        Using sdaDataAdapter As New SqlDataAdapter(scmdSQL)

          dsProductSelection = New clsDsProductSelection()

          ' The named-table fill keeps these rows in the dataset's ProductSelection table in the
          ' requested order.
          sdaDataAdapter.Fill(dsProductSelection, "ProductSelection")

        End Using

      End Using

    Catch exThreadAbort As System.Threading.ThreadAbortException

      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsDbProductSelection.GetDataSet: Error retrieving data from table " & Chr(34) & "ProductSelection" & Chr(34) & ": " & ex.Message, ex)

    End Try

    ' Never Nothing on success; failures leave through the wrapped exception instead.
    Return dsProductSelection

  End Function

#End Region

End Class
