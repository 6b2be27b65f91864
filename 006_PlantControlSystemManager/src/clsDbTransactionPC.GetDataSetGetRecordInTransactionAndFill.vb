' Reads rows of the TransactionPC table, always the same four columns, into DataSets. The
' GetDataSet and GetRecord overloads run on the caller's connection and optional transaction and
' return a new clsDsTransactionPC. The Fill overloads open their own connection from
' Connection.PcsConnectionString and add rows to a DataSet the caller passes in. Filtered
' overloads turn each SqlParameter's name into a test on the column of that name, joined with AND;
' Like overloads use LIKE for string values. Sort overloads append an ORDER BY built by
' BuildOrderBy, and every method wraps errors other than ThreadAbortException in an
' ApplicationException.
Partial Friend NotInheritable Class clsDbTransactionPC

    ''' <summary>
    ''' The only columns BuildOrderBy accepts; the match is case-insensitive, and the spelling
    ''' stored here, not the caller's, is what gets written into the ORDER BY.
    ''' </summary>
    Private Shared ReadOnly astrOrderByColumns() As String = {"fldTransactionPC", "fldTransactionPCName", "fldTransactionPCActive", "fldTransactionPCIsRequestPC"}

    '******************************************************************************
    ' Returns the ORDER BY list built from the columns of the "TransactionPC" table
    ' named in strOrderBy, each with an optional ASC or DESC
    '******************************************************************************
    Private Shared Function BuildOrderBy(ByVal strOrderBy As String) As String
        ' Collects one bracketed term, with an optional direction, for each comma-separated part
        ' of strOrderBy, in the caller's order.
        Dim strTerms As List(Of String) = New List(Of String)
        ' An empty strOrderBy or a trailing comma yields an empty part, which the length check
        ' below rejects. Every caller runs this inside its Try, so each exception thrown here
        ' reaches the caller wrapped in that caller's ApplicationException.
        For Each strPart As String In strOrderBy.Split(","c)
            ' Splitting on spaces, tabs and line breaks allows a column name alone or a column
            ' name plus one direction word. For example, "fldTransactionPCName DESC NULLS" has
            ' three words and is rejected.
            Dim astrWords() As String = strPart.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            If astrWords.Length = 0 OrElse astrWords.Length > 2 Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            Dim strColumn As String = astrWords(0)
            ' LastIndexOf allows one table prefix. For example,
            ' "[TransactionPC].[fldTransactionPCName]" gives the prefix "[TransactionPC]", which
            ' is trimmed to "TransactionPC" and accepted. "dbo.TransactionPC.fldTransactionPC"
            ' gives the prefix "dbo.TransactionPC", which does not equal the table name and
            ' throws.
            Dim intDot As Integer = strColumn.LastIndexOf("."c)
            If intDot >= 0 Then
                If Not String.Equals(strColumn.Substring(0, intDot).Trim("["c, "]"c), "TransactionPC", StringComparison.OrdinalIgnoreCase) Then
                    Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
                End If
                strColumn = strColumn.Substring(intDot + 1)
            End If
            ' The brackets are stripped only after the prefix is removed, so
            ' "[fldTransactionPCActive]" and "fldTransactionPCActive" both reach the lookup as the
            ' same bare name.
            strColumn = strColumn.Trim("["c, "]"c)
            ' Array.Find returns Nothing when no listed column matches, which is the case tested
            ' next.
            Dim strMatch As String = Array.Find(astrOrderByColumns, Function(strName) String.Equals(strName, strColumn, StringComparison.OrdinalIgnoreCase))
            If strMatch Is Nothing Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            ' The term is built from strMatch rather than strColumn, so the SQL gets the canonical
            ' column name from astrOrderByColumns in square brackets.
            Dim strTerm As String = "[" & strMatch & "]"
            If astrWords.Length = 2 Then
                ' The direction is upper-cased before it is checked, so "desc" and "Desc" both
                ' become "DESC". Any other word, such as "DOWN", throws.
                Dim strDirection As String = astrWords(1).ToUpperInvariant()
                If strDirection <> "ASC" AndAlso strDirection <> "DESC" Then
                    Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
                End If
                strTerm &= " " & strDirection
            End If
            strTerms.Add(strTerm)
        Next
        ' For example, "fldtransactionpcname desc, TransactionPC.fldTransactionPC" becomes
        ' "[fldTransactionPCName] DESC, [fldTransactionPC]".
        Return String.Join(", ", strTerms)
    End Function

#Region "GetDataSet"

    '******************************************************************************
    ' Returns a clsDsTransactionPC DataSet filled with the "TransactionPC" table
    '
    ' Parameters:
    '   scConnection - an open SqlConnection object
    '   stTransaction - the SqlTransaction object or Nothing
    '   aspParams - a list of query parameters to search for
    '
    '******************************************************************************
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsTransactionPC
        ' The command is given stTransaction, so when a transaction is passed, the read runs
        ' inside it. When it is Nothing, the command runs without one.
        Try
            Dim aspParam As SqlClient.SqlParameter
            ' Holds one "[column] = @column" test per parameter. They are joined into the WHERE
            ' clause only when at least one parameter was given.
            Dim strParamTest As List(Of String) = New List(Of String)
            Dim strSQL As String

            strSQL = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], [fldTransactionPCIsRequestPC] FROM [TransactionPC]"

            ' process the query parameters into the SQL
            For Each aspParam In aspParams
                ' make sure that the parameter name is leaded with an '@' sign
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    ' The column name is taken from the parameter name with its '@' characters
                    ' trimmed. For example, "@fldTransactionPCActive" yields
                    ' "[fldTransactionPCActive] = @fldTransactionPCActive", so each parameter name
                    ' must be '@' plus a real column name.
                    strParamTest.Add("[" & aspParam.ParameterName.Trim("@") & "] = " & aspParam.ParameterName)
                End If
            Next
            ' add the where clause to the SQL
            If strParamTest.Count > 0 Then
                ' With two parameters, @fldTransactionPCName and @fldTransactionPCActive, this
                ' appends " WHERE [fldTransactionPCName] = @fldTransactionPCName AND
                ' [fldTransactionPCActive] = @fldTransactionPCActive". With none, the query
                ' returns every row.
                strSQL &= " WHERE " & Join(strParamTest.ToArray, " AND ")
            End If

            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' Limits the query to 30 seconds, after which the provider raises a timeout error
                ' that the Catch below wraps.
                cmdToExecute.CommandTimeout = 30
                ' The caller's own parameter objects are attached, so their names must match the
                ' placeholders written into the WHERE clause above.
                cmdToExecute.Parameters.AddRange(aspParams)
                Using adpAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
                    ' Assigning to the function name sets the return value. A fresh typed DataSet
                    ' is created for every call.
                    GetDataSet = New clsDsTransactionPC()
                    ' Rows go into the DataSet's table named "TransactionPC". When nothing
                    ' matches, that table is returned with no rows rather than Nothing.
                    adpAdapter.Fill(GetDataSet, "TransactionPC")
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            ' ThreadAbortException is rethrown unchanged instead of being wrapped by the general
            ' handler below.
            Throw
        Catch exp As Exception
            ' The original exception is kept as InnerException, and its message is appended after
            ' the method and table name.
            Throw New ApplicationException("clsDbTransactionPC.GetDataSet: Error retrieving data from table ""TransactionPC"": " & exp.Message, exp)
        End Try
    End Function

    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsTransactionPC
        ' Builds the same filtered query as the ParamArray GetDataSet and then adds an ORDER BY
        ' from strOrderBy, on the caller's connection and transaction.
        Try
            Dim aspParam As SqlClient.SqlParameter
            Dim strParamTest As List(Of String) = New List(Of String)
            Dim strSQL As String

            strSQL = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], [fldTransactionPCIsRequestPC] FROM [TransactionPC]"

            ' process the query parameters into the SQL
            For Each aspParam In aspParams
                ' make sure that the parameter name is leaded with an '@' sign
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    ' Each filter is an equality test, even for string values. Wildcards in a
                    ' value are matched literally here, unlike in GetDataSetLikeSort.
                    strParamTest.Add("[" & aspParam.ParameterName.Trim("@") & "] = " & aspParam.ParameterName)
                End If
            Next
            ' add the where clause to the SQL
            If strParamTest.Count > 0 Then
                strSQL &= " WHERE " & Join(strParamTest.ToArray, " AND ")
            End If
            ' ORDER BY has to come after the WHERE clause. BuildOrderBy throws before any command
            ' is created when the expression names an unknown column or direction.
            strSQL &= " ORDER BY " & BuildOrderBy(strOrderBy)

            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' The parameters are attached only after the SQL is complete, because the WHERE
                ' placeholders and the ORDER BY are both part of the command text passed to the
                ' constructor.
                cmdToExecute.Parameters.AddRange(aspParams)
                Using adpAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
                    GetDataSetSort = New clsDsTransactionPC()
                    adpAdapter.Fill(GetDataSetSort, "TransactionPC")
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            ' Errors are wrapped the same way as in the other read methods.
            Throw New ApplicationException("clsDbTransactionPC.GetDataSet: Error retrieving data from table ""TransactionPC"": " & exp.Message, exp)
        End Try
    End Function

    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsTransactionPC
        ' Like GetDataSet with parameters, except that a string value is compared with LIKE, so
        ' the caller can put % and _ wildcards in the value.
        Try
            Dim aspParam As SqlClient.SqlParameter
            Dim strParamTest As List(Of String) = New List(Of String)
            Dim strSQL As String

            strSQL = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], [fldTransactionPCIsRequestPC] FROM [TransactionPC]"

            ' process the query parameters into the SQL
            For Each aspParam In aspParams
                ' make sure that the parameter name is leaded with an '@' sign
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    ' Only a value whose runtime type is String gets LIKE. An integer, a Boolean,
                    ' Nothing or DBNull gets "=". For example, @fldTransactionPCName "Lab%" with
                    ' @fldTransactionPCActive True gives "[fldTransactionPCName] LIKE
                    ' @fldTransactionPCName AND [fldTransactionPCActive] =
                    ' @fldTransactionPCActive".
                    If TypeOf aspParam.Value Is String Then
                        strParamTest.Add("[" & aspParam.ParameterName.Trim("@") & "] LIKE " & aspParam.ParameterName)
                    Else
                        strParamTest.Add("[" & aspParam.ParameterName.Trim("@") & "] = " & aspParam.ParameterName)
                    End If
                End If
            Next
            ' add the where clause to the SQL
            If strParamTest.Count > 0 Then
                ' The AND join means a row must satisfy every LIKE and equality test to be
                ' returned.
                strSQL &= " WHERE " & Join(strParamTest.ToArray, " AND ")
            End If

            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                Using adpAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
                    ' Returns a new DataSet, so repeated calls never add to earlier results.
                    GetDataSetLike = New clsDsTransactionPC()
                    adpAdapter.Fill(GetDataSetLike, "TransactionPC")
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbTransactionPC.GetDataSet: Error retrieving data from table ""TransactionPC"": " & exp.Message, exp)
        End Try
    End Function

    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsTransactionPC
        ' Combines the LIKE filtering of GetDataSetLike with the validated ORDER BY of
        ' GetDataSetSort, on the caller's connection and transaction.
        Try
            Dim aspParam As SqlClient.SqlParameter
            Dim strParamTest As List(Of String) = New List(Of String)
            Dim strSQL As String

            strSQL = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], [fldTransactionPCIsRequestPC] FROM [TransactionPC]"

            ' process the query parameters into the SQL
            For Each aspParam In aspParams
                ' make sure that the parameter name is leaded with an '@' sign
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    ' A string value with no wildcard still goes through LIKE, which then matches
                    ' only values equal to it.
                    If TypeOf aspParam.Value Is String Then
                        strParamTest.Add("[" & aspParam.ParameterName.Trim("@") & "] LIKE " & aspParam.ParameterName)
                    Else
                        strParamTest.Add("[" & aspParam.ParameterName.Trim("@") & "] = " & aspParam.ParameterName)
                    End If
                End If
            Next
            ' add the where clause to the SQL
            If strParamTest.Count > 0 Then
                strSQL &= " WHERE " & Join(strParamTest.ToArray, " AND ")
            End If
            ' The sort is validated only after every parameter name has passed the '@' check, so a
            ' bad parameter name is reported before a bad sort expression.
            strSQL &= " ORDER BY " & BuildOrderBy(strOrderBy)

            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                Using adpAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
                    GetDataSetLikeSort = New clsDsTransactionPC()
                    adpAdapter.Fill(GetDataSetLikeSort, "TransactionPC")
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbTransactionPC.GetDataSet: Error retrieving data from table ""TransactionPC"": " & exp.Message, exp)
        End Try
    End Function

    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal strfldTransactionPC As String) As clsDsTransactionPC
        ' Looks up rows by the fldTransactionPC value alone, using a fixed query with one
        ' placeholder instead of building a WHERE from parameters.
        Try
            Dim strSQL As String = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], [fldTransactionPCIsRequestPC] FROM [TransactionPC] WHERE [fldTransactionPC] = @fldTransactionPC"

            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' AddWithValue takes the parameter type from the String argument, and the value is
                ' sent as a parameter rather than written into the SQL text.
                cmdToExecute.Parameters.AddWithValue("@fldTransactionPC", strfldTransactionPC)
                Using adpAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
                    GetDataSet = New clsDsTransactionPC()
                    ' The returned table holds the matching rows, or no rows when the key is not
                    ' found.
                    adpAdapter.Fill(GetDataSet, "TransactionPC")
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbTransactionPC.GetDataSet: Error retrieving data from table ""TransactionPC"": " & exp.Message, exp)
        End Try
    End Function

#End Region

#Region "GetRecord"

    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal strfldTransactionPC As String) As clsDsTransactionPC
        ' Runs the same key query as the keyed GetDataSet overload. The only difference is the
        ' GetRecord label in the error message.
        Try
            Dim strSQL As String = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], [fldTransactionPCIsRequestPC] FROM [TransactionPC] WHERE [fldTransactionPC] = @fldTransactionPC"

            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddWithValue("@fldTransactionPC", strfldTransactionPC)
                Using adpAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
                    GetRecord = New clsDsTransactionPC()
                    ' When no row has this key, the "TransactionPC" table is empty, so the caller
                    ' must check its row count before reading a row.
                    adpAdapter.Fill(GetRecord, "TransactionPC")
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbTransactionPC.GetRecord: Error retrieving data from table ""TransactionPC"": " & exp.Message, exp)
        End Try
    End Function

    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsTransactionPC
        ' Despite its name, this overload returns every row that matches all the equality tests,
        ' which can be many rows or none.
        Try
            Dim aspParam As SqlClient.SqlParameter
            Dim strParamTest As List(Of String) = New List(Of String)
            Dim strSQL As String

            strSQL = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], [fldTransactionPCIsRequestPC] FROM [TransactionPC]"

            ' process the query parameters into the SQL
            For Each aspParam In aspParams
                ' make sure that the parameter name is leaded with an '@' sign
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    ' As in GetDataSet, each parameter becomes an equality test on the column its
                    ' name gives.
                    strParamTest.Add("[" & aspParam.ParameterName.Trim("@") & "] = " & aspParam.ParameterName)
                End If
            Next
            ' add the where clause to the SQL
            If strParamTest.Count > 0 Then
                strSQL &= " WHERE " & Join(strParamTest.ToArray, " AND ")
            End If

            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                Using adpAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
                    GetRecord = New clsDsTransactionPC()
                    adpAdapter.Fill(GetRecord, "TransactionPC")
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbTransactionPC.GetRecord: Error retrieving data from table ""TransactionPC"": " & exp.Message, exp)
        End Try
    End Function

    Friend Overloads Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsTransactionPC
        ' Applies the same LIKE-for-strings and equals-for-other-values choice as GetDataSetLike,
        ' and returns every matching row.
        Try
            Dim aspParam As SqlClient.SqlParameter
            Dim strParamTest As List(Of String) = New List(Of String)
            Dim strSQL As String

            strSQL = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], [fldTransactionPCIsRequestPC] FROM [TransactionPC]"

            ' process the query parameters into the SQL
            For Each aspParam In aspParams
                ' make sure that the parameter name is leaded with an '@' sign
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    ' The LIKE or equality choice is made per parameter, so one call can mix LIKE
                    ' on a name column with equality on a flag column.
                    If TypeOf aspParam.Value Is String Then
                        strParamTest.Add("[" & aspParam.ParameterName.Trim("@") & "] LIKE " & aspParam.ParameterName)
                    Else
                        strParamTest.Add("[" & aspParam.ParameterName.Trim("@") & "] = " & aspParam.ParameterName)
                    End If
                End If
            Next
            ' add the where clause to the SQL
            If strParamTest.Count > 0 Then
                strSQL &= " WHERE " & Join(strParamTest.ToArray, " AND ")
            End If

            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                Using adpAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
                    GetRecordLike = New clsDsTransactionPC()
                    adpAdapter.Fill(GetRecordLike, "TransactionPC")
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            ' Errors are labelled GetRecord, like the other GetRecord overloads.
            Throw New ApplicationException("clsDbTransactionPC.GetRecord: Error retrieving data from table ""TransactionPC"": " & exp.Message, exp)
        End Try
    End Function

#End Region

#Region "Fill"

    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
        ' Opens its own connection from Connection.PcsConnectionString and uses no transaction.
        ' Rows are added to dsDataSet's "TransactionPC" table, which is created when absent.
        Try
            Dim strSQL As String = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], [fldTransactionPCIsRequestPC] FROM [TransactionPC]"

            Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, cnConnection)
                    cmdToExecute.CommandTimeout = 30
                    Using adpAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
                        ' DataAdapter.Fill does not clear the table first. To replace its contents
                        ' instead of adding to them, clear the table before calling.
                        adpAdapter.Fill(dsDataSet, "TransactionPC")
                    End Using
                End Using
                ' Close runs only on success. On an exception, the Using block still disposes the
                ' connection before the Catch wraps the error.
                cnConnection.Close()
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbTransactionPC.Fill: Error retrieving data from table ""TransactionPC"": " & exp.Message, exp)
        End Try
    End Sub

    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
        ' Loads every row of the table in the order that strOrderBy gives, on a private
        ' connection.
        Try
            ' BuildOrderBy runs here, inside Try and before the connection is opened, so an
            ' invalid sort expression fails without opening a connection.
            Dim strSQL As String = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], [fldTransactionPCIsRequestPC] FROM [TransactionPC]" & " ORDER BY " & BuildOrderBy(strOrderBy)

            Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, cnConnection)
                    cmdToExecute.CommandTimeout = 30
                    Using adpAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
                        ' The rows arrive in the validated order and are added after any rows the
                        ' table already holds.
                        adpAdapter.Fill(dsDataSet, "TransactionPC")
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbTransactionPC.Fill: Error retrieving data from table ""TransactionPC"": " & exp.Message, exp)
        End Try
    End Sub

    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' The filtered Fill: the same equality WHERE building as GetDataSet, but run on a new
        ' connection, with the results added to the caller's DataSet.
        Try
            Dim aspParam As SqlClient.SqlParameter
            Dim strParamTest As List(Of String) = New List(Of String)
            Dim strSQL As String

            strSQL = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], [fldTransactionPCIsRequestPC] FROM [TransactionPC]"

            ' process the query parameters into the SQL
            For Each aspParam In aspParams
                ' make sure that the parameter name is leaded with an '@' sign
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    ' Each parameter name, minus its '@', must name a TransactionPC column, or the
                    ' server rejects the query and the error is wrapped below.
                    strParamTest.Add("[" & aspParam.ParameterName.Trim("@") & "] = " & aspParam.ParameterName)
                End If
            Next
            ' add the where clause to the SQL
            If strParamTest.Count > 0 Then
                strSQL &= " WHERE " & Join(strParamTest.ToArray, " AND ")
            End If

            Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, cnConnection)
                    cmdToExecute.CommandTimeout = 30
                    ' The parameters are attached to a command on a connection this method owns,
                    ' and both are disposed when the Using blocks end.
                    cmdToExecute.Parameters.AddRange(aspParams)
                    Using adpAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
                        adpAdapter.Fill(dsDataSet, "TransactionPC")
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbTransactionPC.Fill: Error retrieving data from table ""TransactionPC"": " & exp.Message, exp)
        End Try
    End Sub

    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' Equality filtering plus a validated ORDER BY, with the rows added to the caller's
        ' DataSet on a private connection.
        Try
            Dim aspParam As SqlClient.SqlParameter
            Dim strParamTest As List(Of String) = New List(Of String)
            Dim strSQL As String

            strSQL = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], [fldTransactionPCIsRequestPC] FROM [TransactionPC]"

            ' process the query parameters into the SQL
            For Each aspParam In aspParams
                ' make sure that the parameter name is leaded with an '@' sign
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    strParamTest.Add("[" & aspParam.ParameterName.Trim("@") & "] = " & aspParam.ParameterName)
                End If
            Next
            ' add the where clause to the SQL
            If strParamTest.Count > 0 Then
                strSQL &= " WHERE " & Join(strParamTest.ToArray, " AND ")
            End If
            ' Appended after the WHERE clause, as SQL requires. An invalid expression throws here,
            ' before the connection below is opened.
            strSQL &= " ORDER BY " & BuildOrderBy(strOrderBy)

            Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, cnConnection)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddRange(aspParams)
                    Using adpAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
                        adpAdapter.Fill(dsDataSet, "TransactionPC")
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbTransactionPC.Fill: Error retrieving data from table ""TransactionPC"": " & exp.Message, exp)
        End Try
    End Sub

    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' The LIKE form of the filtered Fill: string values are matched with LIKE and other values
        ' with "=".
        Try
            Dim aspParam As SqlClient.SqlParameter
            Dim strParamTest As List(Of String) = New List(Of String)
            Dim strSQL As String

            strSQL = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], [fldTransactionPCIsRequestPC] FROM [TransactionPC]"

            ' process the query parameters into the SQL
            For Each aspParam In aspParams
                ' make sure that the parameter name is leaded with an '@' sign
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    ' The choice depends on the value's runtime type when this runs. For example,
                    ' a parameter holding the string "5" gets LIKE, while one holding the integer
                    ' 5 gets "=".
                    If TypeOf aspParam.Value Is String Then
                        strParamTest.Add("[" & aspParam.ParameterName.Trim("@") & "] LIKE " & aspParam.ParameterName)
                    Else
                        strParamTest.Add("[" & aspParam.ParameterName.Trim("@") & "] = " & aspParam.ParameterName)
                    End If
                End If
            Next
            ' add the where clause to the SQL
            If strParamTest.Count > 0 Then
                ' With no parameters, no WHERE is added, and every row is added to the DataSet.
                strSQL &= " WHERE " & Join(strParamTest.ToArray, " AND ")
            End If

            Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, cnConnection)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddRange(aspParams)
                    Using adpAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
                        adpAdapter.Fill(dsDataSet, "TransactionPC")
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbTransactionPC.Fill: Error retrieving data from table ""TransactionPC"": " & exp.Message, exp)
        End Try
    End Sub

    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' The LIKE filtering of FillLike with the validated ORDER BY of FillSort, on a private
        ' connection.
        Try
            Dim aspParam As SqlClient.SqlParameter
            Dim strParamTest As List(Of String) = New List(Of String)
            Dim strSQL As String

            strSQL = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], [fldTransactionPCIsRequestPC] FROM [TransactionPC]"

            ' process the query parameters into the SQL
            For Each aspParam In aspParams
                ' make sure that the parameter name is leaded with an '@' sign
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    If TypeOf aspParam.Value Is String Then
                        ' String values allow % and _ wildcards through LIKE, while other values
                        ' must match exactly.
                        strParamTest.Add("[" & aspParam.ParameterName.Trim("@") & "] LIKE " & aspParam.ParameterName)
                    Else
                        strParamTest.Add("[" & aspParam.ParameterName.Trim("@") & "] = " & aspParam.ParameterName)
                    End If
                End If
            Next
            ' add the where clause to the SQL
            If strParamTest.Count > 0 Then
                strSQL &= " WHERE " & Join(strParamTest.ToArray, " AND ")
            End If
            ' The sort terms can only be the four columns in astrOrderByColumns, each with an
            ' optional ASC or DESC.
            strSQL &= " ORDER BY " & BuildOrderBy(strOrderBy)

            Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, cnConnection)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddRange(aspParams)
                    Using adpAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
                        adpAdapter.Fill(dsDataSet, "TransactionPC")
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbTransactionPC.Fill: Error retrieving data from table ""TransactionPC"": " & exp.Message, exp)
        End Try
    End Sub

    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal strfldTransactionPC As String)
        ' Adds to dsDataSet the rows whose fldTransactionPC equals the given value, using a
        ' private connection and no transaction.
        Try
            Dim strSQL As String = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], [fldTransactionPCIsRequestPC] FROM [TransactionPC] WHERE [fldTransactionPC] = @fldTransactionPC"

            Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, cnConnection)
                    cmdToExecute.CommandTimeout = 30
                    ' The key is sent as a parameter bound to the single placeholder in the fixed
                    ' query above.
                    cmdToExecute.Parameters.AddWithValue("@fldTransactionPC", strfldTransactionPC)
                    Using adpAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
                        ' When the key is not found, nothing is added, but the "TransactionPC"
                        ' table is still created if it was absent.
                        adpAdapter.Fill(dsDataSet, "TransactionPC")
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            ' Errors carry the Fill label and keep the original exception as InnerException, like
            ' the other Fill overloads.
            Throw New ApplicationException("clsDbTransactionPC.Fill: Error retrieving data from table ""TransactionPC"": " & exp.Message, exp)
        End Try
    End Sub

#End Region

End Class
