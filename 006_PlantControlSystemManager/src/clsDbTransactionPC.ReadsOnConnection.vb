' Reads rows of the TransactionPC table over a caller-supplied SqlConnection and returns them
' either as a clsDtTransactionPC table or inside a clsDsTransactionPC set. Every reader builds the
' same four-column SELECT and may add a WHERE clause, taken from SqlParameter names or from a
' single key value. The Sort variants then add an ORDER BY produced by GetOrderByClause, and the
' command runs through a SqlDataAdapter with a 30-second timeout. The Like variants turn
' string-valued parameters into LIKE tests instead of equality. masOrderByFields is the only
' shared state and limits which columns a sort string may name; failures other than thread aborts
' surface as ApplicationException with the original as inner exception.
Imports System.Data.SqlClient


Partial Class clsDbTransactionPC

    ''' <summary>
    ''' Column names a sort string may use; GetOrderByClause matches against these ignoring case and
    ''' emits the spelling stored here, so a column added to the SELECT is not sortable until it is
    ''' also added to this list.
    ''' </summary>
    Private Shared ReadOnly masOrderByFields As String() = New String() { _
       "fldTransactionPC", "fldTransactionPCName", "fldTransactionPCActive", _
       "fldTransactionPCIsRequestPC"}

    ''' <summary>
    ''' Turns a caller's sort text into an ORDER BY list, throwing ApplicationException on any item
    ''' it cannot match. Example: "fldtransactionpcname desc, [fldTransactionPC]" becomes
    ''' "[fldTransactionPCName] DESC, [fldTransactionPC]". The first item splits into a name and a
    ''' direction; the second has its brackets removed, matches with no direction and is
    ''' rebracketed.
    ''' </summary>
    Private Shared Function GetOrderByClause(strOrderBy As String) As String
        Dim aslItems As New List(Of String)

        ' Each comma-separated item is handled alone. An empty input or a trailing comma yields an
        ' empty item, which has no parts and is rejected below; a Nothing argument fails at Split
        ' itself.
        For Each lsItem As String In strOrderBy.Split(","c)
            ' Spaces, tabs and line breaks all separate the column from its direction, and runs of
            ' them collapse because empty entries are dropped.
            Dim asParts As String() = lsItem.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, _
               StringSplitOptions.RemoveEmptyEntries)
            ' An item must be exactly a column, or a column followed by one direction word;
            ' anything longer, such as "a b c", is rejected rather than passed through.
            If asParts.Length < 1 OrElse asParts.Length > 2 Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If

            ' The first part is the column name; the optional second part is the direction.
            Dim lsField As String = asParts(0)
            ' Accepts a column already written in brackets by stripping one pair. The length test
            ' keeps "[]" from becoming an empty name, so it fails the lookup instead.
            If lsField.Length > 2 AndAlso lsField.StartsWith("[") AndAlso lsField.EndsWith("]") Then
                lsField = lsField.Substring(1, lsField.Length - 2)
            End If

            ' Stays Nothing unless the name equals an entry of masOrderByFields ignoring case; the
            ' matched entry, not the caller's text, is what reaches the SQL.
            Dim lsColumn As String = Nothing
            For Each lsName As String In masOrderByFields
                If String.Equals(lsName, lsField, StringComparison.OrdinalIgnoreCase) Then
                    lsColumn = lsName
                    Exit For
                End If
            Next
            ' The error quotes the whole input string, not just the item that failed.
            If lsColumn Is Nothing Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If

            ' With no direction word the clause carries neither ASC nor DESC, so the database's
            ' default ascending order applies.
            Dim lsDirection As String = ""
            If asParts.Length = 2 Then
                ' Direction words are matched ignoring case and normalised to upper case, so
                ' "desc" and "Desc" both give " DESC".
                If String.Equals(asParts(1), "ASC", StringComparison.OrdinalIgnoreCase) Then
                    lsDirection = " ASC"
                ElseIf String.Equals(asParts(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
                    lsDirection = " DESC"
                Else
                    ' Any other second word, such as "DOWN", rejects the whole sort string.
                    Throw New ApplicationException("Invalid sort order: " & strOrderBy)
                End If
            End If

            ' Every column is rebracketed here, whether or not the caller bracketed it.
            aslItems.Add("[" & lsColumn & "]" & lsDirection)
        Next

        ' Items keep the caller's order, so the first item is the primary sort key.
        Return Join(aslItems.ToArray, ", ")
    End Function

#Region "Select Methods"

#Region "GetDataTable"

    '''<summary>Retrieves a populated DataTable object from the database table.</summary>
    '''<param name="scConnection">An open SqlConnection object.</param>
    '''<param name="aspParams">Optional parameters used to query the data.</param>
    Friend Shared Function GetDataTable(scConnection As SqlConnection, _
       ByVal ParamArray aspParams() As SqlParameter) _
       As clsDtTransactionPC
        ' Returns every row when no parameters are given. Otherwise each parameter becomes one
        ' equality test on the column of the same name, and the tests are combined with AND.
        ' Example: @fldTransactionPCActive with True yields WHERE [fldTransactionPCActive] =
        ' @fldTransactionPCActive.
        Try
            Dim lsSelect As String
            Dim aslParams As List(Of String)
            Dim spParam As SqlParameter

            aslParams = New List(Of String)

            lsSelect = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], " & _
                       "[fldTransactionPCIsRequestPC] " & _
                       "FROM [TransactionPC]"

            ' The parameter name doubles as the column name, so a caller must name each
            ' SqlParameter after a TransactionPC column with a leading @.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                       "Parameter: " & spParam.ParameterName)
                End If
                ' Trim removes @ from both ends of the name, giving the bare column for the left
                ' side, while the full name stays as the placeholder on the right.
                aslParams.Add("[" & spParam.ParameterName.Trim( _
                   New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
            Next

            ' Skipping WHERE when the list is empty keeps the statement valid for a parameterless
            ' call.
            If aslParams.Count > 0 Then
                lsSelect &= " WHERE " & Join(aslParams.ToArray, " AND ")
            End If

            ' Values travel only in the parameter collection; the command text holds column names
            ' and placeholders.
            Using sqcSelect As New SqlCommand(lsSelect, _
               scConnection)
                ' The timeout is in seconds; a longer read fails with a SqlException that the
                ' catch below wraps.
                sqcSelect.CommandTimeout = 30
                ' The caller's SqlParameter objects are added to this command's collection, so
                ' each call needs parameter objects that are not already held by another command's
                ' collection.
                sqcSelect.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(sqcSelect)
                    ' A fresh typed table is created on every call, so no two calls share a result
                    ' object.
                    GetDataTable = New clsDtTransactionPC()

                    ' Fill opens the connection itself if it is closed and returns it to that
                    ' state afterward; a connection that was open stays open.
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            ' A thread abort is rethrown as itself so it is not wrapped like other errors.
            Throw

        Catch ex2 As Exception
            ' Any other failure, including the missing-@ check above, is rewrapped with the method
            ' and table name and keeps the original as InnerException.
            Throw New ApplicationException("clsDbTransactionPC.GetDataTable: " & _
               "Error retrieving data from table ""TransactionPC"": " & _
               ex2.Message, ex2)
        End Try
    End Function
#End Region

#Region "GetDataTableSort"

    '''<summary>Retrieves a populated DataTable object from the database table.</summary>
    '''<param name="strOrderBy">String that defines the sort order of the query result, including field(s) to sort by and ASC or DESC.</param>
    '''<param name="scConnection">An open SqlConnection object.</param>
    '''<param name="aspParams">Optional parameters used to query the data.</param>
    Friend Shared Function GetDataTableSort(strOrderBy As String, _
       scConnection As SqlConnection, _
       ByVal ParamArray aspParams() As SqlParameter) _
       As clsDtTransactionPC
        ' Uses the same filter construction as GetDataTable, followed by an ORDER BY from
        ' GetOrderByClause. Example: sort "fldTransactionPCName" with @fldTransactionPCActive
        ' gives ... WHERE [fldTransactionPCActive] = @fldTransactionPCActive ORDER BY
        ' [fldTransactionPCName].
        Try
            Dim lsSelect As String
            Dim aslParams As List(Of String)
            Dim spParam As SqlParameter

            aslParams = New List(Of String)

            lsSelect = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], " & _
                       "[fldTransactionPCIsRequestPC] " & _
                       "FROM [TransactionPC]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                       "Parameter: " & spParam.ParameterName)
                End If
                aslParams.Add("[" & spParam.ParameterName.Trim( _
                   New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
            Next

            If aslParams.Count > 0 Then
                lsSelect &= " WHERE " & Join(aslParams.ToArray, " AND ")
            End If

            ' ORDER BY must follow WHERE in the SQL, so it is appended only after the filter. An
            ' invalid sort string throws here, before any command is created.
            lsSelect &= " ORDER BY " & GetOrderByClause(strOrderBy)

            Using sqcSelect As New SqlCommand(lsSelect, _
               scConnection)
                sqcSelect.CommandTimeout = 30
                sqcSelect.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(sqcSelect)
                    GetDataTableSort = New clsDtTransactionPC()

                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw

        Catch ex2 As Exception
            ' Errors from GetOrderByClause also arrive here and are wrapped, so callers see one
            ' exception type for both bad sort text and database failures.
            Throw New ApplicationException("clsDbTransactionPC.GetDataTable: " & _
               "Error retrieving data from table ""TransactionPC"": " & _
               ex2.Message, ex2)
        End Try
    End Function
#End Region

#Region "GetDataTableLike"

    '''<summary>Retrieves a populated DataTable object from the database table.</summary>
    '''<param name="scConnection">An open SqlConnection object.</param>
    '''<param name="aspParams">Optional parameters used to query the data.</param>
    Friend Shared Function GetDataTableLike(scConnection As SqlConnection, _
       ByVal ParamArray aspParams() As SqlParameter) _
       As clsDtTransactionPC
        ' Works like GetDataTable, except that a parameter whose Value is a String is matched with
        ' LIKE, so callers can pass patterns such as "P%" for fldTransactionPCName. Values of any
        ' other type, including DBNull, still use equality.
        Try
            Dim lsSelect As String
            Dim aslParams As List(Of String)
            Dim spParam As SqlParameter

            aslParams = New List(Of String)

            lsSelect = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], " & _
                       "[fldTransactionPCIsRequestPC] " & _
                       "FROM [TransactionPC]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                       "Parameter: " & spParam.ParameterName)
                End If
                ' The choice rests on the runtime type of Value, not on SqlDbType, so a parameter
                ' declared VarChar but holding a non-string value is compared with =.
                If TypeOf spParam.Value Is String Then
                    aslParams.Add("[" & spParam.ParameterName.Trim( _
                       New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' A Boolean in @fldTransactionPCActive lands here and yields
                    ' [fldTransactionPCActive] = @fldTransactionPCActive.
                    aslParams.Add("[" & spParam.ParameterName.Trim( _
                       New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next

            If aslParams.Count > 0 Then
                lsSelect &= " WHERE " & Join(aslParams.ToArray, " AND ")
            End If

            Using sqcSelect As New SqlCommand(lsSelect, _
               scConnection)
                sqcSelect.CommandTimeout = 30
                sqcSelect.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(sqcSelect)
                    GetDataTableLike = New clsDtTransactionPC()

                    sdaAdapter.Fill(GetDataTableLike)
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw

        Catch ex2 As Exception
            Throw New ApplicationException("clsDbTransactionPC.GetDataTable: " & _
               "Error retrieving data from table ""TransactionPC"": " & _
               ex2.Message, ex2)
        End Try
    End Function
#End Region

#Region "GetDataTableLikeSort"

    '''<summary>Retrieves a populated DataTable object from the database table.</summary>
    '''<param name="strOrderBy">String that defines the sort order of the query result, including field(s) to sort by and ASC or DESC.</param>
    '''<param name="scConnection">An open SqlConnection object.</param>
    '''<param name="aspParams">Optional parameters used to query the data.</param>
    Friend Shared Function GetDataTableLikeSort(strOrderBy As String, _
       scConnection As SqlConnection, _
       ByVal ParamArray aspParams() As SqlParameter) _
       As clsDtTransactionPC
        ' Combines the LIKE-or-equality filter of GetDataTableLike with the ORDER BY of
        ' GetDataTableSort.
        Try
            Dim lsSelect As String
            Dim aslParams As List(Of String)
            Dim spParam As SqlParameter

            aslParams = New List(Of String)

            lsSelect = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], " & _
                       "[fldTransactionPCIsRequestPC] " & _
                       "FROM [TransactionPC]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                       "Parameter: " & spParam.ParameterName)
                End If
                ' Example: @fldTransactionPCName = "A%" with sort "fldTransactionPC DESC" gives
                ' WHERE [fldTransactionPCName] LIKE @fldTransactionPCName ORDER BY
                ' [fldTransactionPC] DESC.
                If TypeOf spParam.Value Is String Then
                    aslParams.Add("[" & spParam.ParameterName.Trim( _
                       New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    aslParams.Add("[" & spParam.ParameterName.Trim( _
                       New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next

            If aslParams.Count > 0 Then
                lsSelect &= " WHERE " & Join(aslParams.ToArray, " AND ")
            End If

            ' Sort text is validated only after the filter loop, so a bad parameter name is
            ' reported before a bad sort string.
            lsSelect &= " ORDER BY " & GetOrderByClause(strOrderBy)

            Using sqcSelect As New SqlCommand(lsSelect, _
               scConnection)
                sqcSelect.CommandTimeout = 30
                sqcSelect.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(sqcSelect)
                    GetDataTableLikeSort = New clsDtTransactionPC()

                    sdaAdapter.Fill(GetDataTableLikeSort)
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw

        Catch ex2 As Exception
            Throw New ApplicationException("clsDbTransactionPC.GetDataTable: " & _
               "Error retrieving data from table ""TransactionPC"": " & _
               ex2.Message, ex2)
        End Try
    End Function
#End Region

#Region "GetDataTable Parts"

    '''<summary>Retrieves a populated DataTable object from the database table.</summary>
    '''<param name="scConnection">An open SqlConnection object.</param>
    '''<param name="strfldTransactionPC">
    '''<para>String parameter, used to query the data.</para>
    '''<para>varchar(4), primary key</para>
    '''</param>
    Friend Shared Function GetDataTable(scConnection As SqlConnection, _
       strfldTransactionPC As String) As clsDtTransactionPC
        ' Filters on fldTransactionPC alone, with the @fldTransactionPC placeholder fixed in the
        ' SQL. A call with a connection and a plain String binds to this overload rather than to
        ' the ParamArray one.
        Try
            Dim lsSelect As String

            lsSelect = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], " & _
                       "[fldTransactionPCIsRequestPC] " & _
                       "FROM [TransactionPC] WHERE [fldTransactionPC] = @fldTransactionPC"

            Using sqcSelect As New SqlCommand(lsSelect, scConnection)

                sqcSelect.CommandTimeout = 30
                ' AddWithValue infers the parameter type from the String. A Nothing key leaves the
                ' parameter without a value, and the resulting server error reaches the caller as
                ' an ApplicationException.
                sqcSelect.Parameters.AddWithValue("@fldTransactionPC", strfldTransactionPC)

                Using sdaAdapter As New SqlDataAdapter(sqcSelect)
                    ' The table holds the rows matching the key, or none when no row has it.
                    GetDataTable = New clsDtTransactionPC()

                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw

        Catch ex2 As Exception
            Throw New ApplicationException("clsDbTransactionPC.GetDataTable: " & _
               "Error retrieving data from table ""TransactionPC"": " & _
               ex2.Message, ex2)
        End Try
    End Function
#End Region

#Region "GetDataTableSort Parts"

    '''<summary>Retrieves a populated DataTable object from the database table.</summary>
    '''<param name="strOrderBy">String that defines the sort order of the query result, including field(s) to sort by and ASC or DESC.</param>
    '''<param name="scConnection">An open SqlConnection object.</param>
    '''<param name="strfldTransactionPC">
    '''<para>String parameter, used to query the data.</para>
    '''<para>varchar(4), primary key</para>
    '''</param>
    Friend Shared Function GetDataTableSort(strOrderBy As String, _
       scConnection As SqlConnection, _
       strfldTransactionPC As String) As clsDtTransactionPC
        ' Key-filtered read with a validated ORDER BY. GetOrderByClause runs while the SQL string
        ' is being built, so invalid sort text throws before the command exists.
        Try
            Dim lsSelect As String

            lsSelect = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], " & _
                       "[fldTransactionPCIsRequestPC] " & _
                       "FROM [TransactionPC] WHERE [fldTransactionPC] = @fldTransactionPC ORDER BY " & _
                       GetOrderByClause(strOrderBy)

            Using sqcSelect As New SqlCommand(lsSelect, scConnection)

                sqcSelect.CommandTimeout = 30
                sqcSelect.Parameters.AddWithValue("@fldTransactionPC", strfldTransactionPC)

                Using sdaAdapter As New SqlDataAdapter(sqcSelect)
                    GetDataTableSort = New clsDtTransactionPC()

                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw

        Catch ex2 As Exception
            Throw New ApplicationException("clsDbTransactionPC.GetDataTable: " & _
               "Error retrieving data from table ""TransactionPC"": " & _
               ex2.Message, ex2)
        End Try
    End Function
#End Region

#Region "GetDataSet"

    '''<summary>Retrieves a populated DataSet object from the database table.</summary>
    '''<param name="scConnection">An open SqlConnection object.</param>
    Friend Shared Function GetDataSet(scConnection As SqlConnection) As clsDsTransactionPC
        ' Unfiltered, unsorted read of the whole table into a new typed DataSet. A call with only
        ' a connection binds to this overload rather than to the ParamArray one.
        Try
            Dim lsSelect As String

            lsSelect = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], " & _
                       "[fldTransactionPCIsRequestPC] " & _
                       "FROM [TransactionPC]"

            Using sqcSelect As New SqlCommand(lsSelect, _
               scConnection)
                sqcSelect.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(sqcSelect)
                    GetDataSet = New clsDsTransactionPC()

                    ' Fill puts the rows into the set's table named TransactionPC. If the set has
                    ' no table by that name the adapter creates one, so the name must match the
                    ' typed table for the rows to land in it.
                    sdaAdapter.Fill(GetDataSet, "TransactionPC")
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw

        Catch ex2 As Exception
            ' Errors are wrapped with the GetDataSet name and keep the original as InnerException.
            Throw New ApplicationException("clsDbTransactionPC.GetDataSet: " & _
               "Error retrieving data from table ""TransactionPC"": " & _
               ex2.Message, ex2)
        End Try
    End Function
#End Region

#Region "GetDataSetSort"

    '''<summary>Retrieves a populated DataSet object from the database table.</summary>
    '''<param name="strOrderBy">String that defines the sort order of the query result, including field(s) to sort by and ASC or DESC.</param>
    '''<param name="scConnection">An open SqlConnection object.</param>
    Friend Shared Function GetDataSetSort(strOrderBy As String, _
       scConnection As SqlConnection) As clsDsTransactionPC
        ' Whole-table read ordered by the validated sort text; a call with only sort text and a
        ' connection binds here.
        Try
            Dim lsSelect As String

            lsSelect = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], " & _
                       "[fldTransactionPCIsRequestPC] " & _
                       "FROM [TransactionPC] ORDER BY " & GetOrderByClause(strOrderBy)

            Using sqcSelect As New SqlCommand(lsSelect, _
               scConnection)
                sqcSelect.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(sqcSelect)
                    GetDataSetSort = New clsDsTransactionPC()

                    sdaAdapter.Fill(GetDataSetSort, "TransactionPC")
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw

        Catch ex2 As Exception
            Throw New ApplicationException("clsDbTransactionPC.GetDataSet: " & _
               "Error retrieving data from table ""TransactionPC"": " & _
               ex2.Message, ex2)
        End Try
    End Function
#End Region

#Region "GetDataSet"

    '''<summary>Retrieves a populated DataSet object from the database table.</summary>
    '''<param name="scConnection">An open SqlConnection object.</param>
    '''<param name="aspParams">Optional parameters used to query the data.</param>
    Friend Shared Function GetDataSet(scConnection As SqlConnection, _
       ByVal ParamArray aspParams() As SqlParameter) _
       As clsDsTransactionPC
        ' DataSet counterpart of the parameterised GetDataTable: it builds the same equality WHERE
        ' from parameter names and fills the TransactionPC table of a new clsDsTransactionPC.
        ' Passing an explicit empty array binds here and returns every row.
        Try
            Dim lsSelect As String
            Dim aslParams As List(Of String)
            Dim spParam As SqlParameter

            aslParams = New List(Of String)

            lsSelect = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], " & _
                       "[fldTransactionPCIsRequestPC] " & _
                       "FROM [TransactionPC]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                       "Parameter: " & spParam.ParameterName)
                End If
                ' Example: @fldTransactionPC = "AB" and @fldTransactionPCActive = True give WHERE
                ' [fldTransactionPC] = @fldTransactionPC AND [fldTransactionPCActive] =
                ' @fldTransactionPCActive.
                aslParams.Add("[" & spParam.ParameterName.Trim( _
                   New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
            Next

            If aslParams.Count > 0 Then
                lsSelect &= " WHERE " & Join(aslParams.ToArray, " AND ")
            End If

            Using sqcSelect As New SqlCommand(lsSelect, _
               scConnection)
                sqcSelect.CommandTimeout = 30
                sqcSelect.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(sqcSelect)
                    GetDataSet = New clsDsTransactionPC()

                    sdaAdapter.Fill(GetDataSet, "TransactionPC")
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw

        Catch ex2 As Exception
            Throw New ApplicationException("clsDbTransactionPC.GetDataSet: " & _
               "Error retrieving data from table ""TransactionPC"": " & _
               ex2.Message, ex2)
        End Try
    End Function
#End Region

#Region "GetDataSetSort"

    '''<summary>Retrieves a populated DataSet object from the database table.</summary>
    '''<param name="strOrderBy">String that defines the sort order of the query result, including field(s) to sort by and ASC or DESC.</param>
    '''<param name="scConnection">An open SqlConnection object.</param>
    '''<param name="aspParams">Optional parameters used to query the data.</param>
    Friend Shared Function GetDataSetSort(strOrderBy As String, _
       scConnection As SqlConnection, _
       ByVal ParamArray aspParams() As SqlParameter) _
       As clsDsTransactionPC
        ' Equality-filtered read into a DataSet, with the ORDER BY appended after the WHERE
        ' clause.
        Try
            Dim lsSelect As String
            Dim aslParams As List(Of String)
            Dim spParam As SqlParameter

            aslParams = New List(Of String)

            lsSelect = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], " & _
                       "[fldTransactionPCIsRequestPC] " & _
                       "FROM [TransactionPC]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                       "Parameter: " & spParam.ParameterName)
                End If
                aslParams.Add("[" & spParam.ParameterName.Trim( _
                   New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
            Next

            If aslParams.Count > 0 Then
                lsSelect &= " WHERE " & Join(aslParams.ToArray, " AND ")
            End If

            ' GetOrderByClause rejects an empty sort string, so callers who want no ordering use
            ' GetDataSet instead.
            lsSelect &= " ORDER BY " & GetOrderByClause(strOrderBy)

            Using sqcSelect As New SqlCommand(lsSelect, _
               scConnection)
                sqcSelect.CommandTimeout = 30
                sqcSelect.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(sqcSelect)
                    GetDataSetSort = New clsDsTransactionPC()

                    sdaAdapter.Fill(GetDataSetSort, "TransactionPC")
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw

        Catch ex2 As Exception
            Throw New ApplicationException("clsDbTransactionPC.GetDataSet: " & _
               "Error retrieving data from table ""TransactionPC"": " & _
               ex2.Message, ex2)
        End Try
    End Function
#End Region

#Region "GetDataSetLike"

    '''<summary>Retrieves a populated DataSet object from the database table.</summary>
    '''<param name="scConnection">An open SqlConnection object.</param>
    '''<param name="aspParams">Optional parameters used to query the data.</param>
    Friend Shared Function GetDataSetLike(scConnection As SqlConnection, _
       ByVal ParamArray aspParams() As SqlParameter) _
       As clsDsTransactionPC
        ' DataSet counterpart of GetDataTableLike: String values become LIKE tests and all other
        ' values use equality.
        Try
            Dim lsSelect As String
            Dim aslParams As List(Of String)
            Dim spParam As SqlParameter

            aslParams = New List(Of String)

            lsSelect = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], " & _
                       "[fldTransactionPCIsRequestPC] " & _
                       "FROM [TransactionPC]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                       "Parameter: " & spParam.ParameterName)
                End If
                ' LIKE treats %, _ and [ as pattern characters, so a string value containing them
                ' can match more than its literal text; GetDataSet gives a strict equality match.
                If TypeOf spParam.Value Is String Then
                    aslParams.Add("[" & spParam.ParameterName.Trim( _
                       New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    aslParams.Add("[" & spParam.ParameterName.Trim( _
                       New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next

            If aslParams.Count > 0 Then
                lsSelect &= " WHERE " & Join(aslParams.ToArray, " AND ")
            End If

            Using sqcSelect As New SqlCommand(lsSelect, _
               scConnection)
                sqcSelect.CommandTimeout = 30
                sqcSelect.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(sqcSelect)
                    GetDataSetLike = New clsDsTransactionPC()

                    sdaAdapter.Fill(GetDataSetLike, "TransactionPC")
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw

        Catch ex2 As Exception
            Throw New ApplicationException("clsDbTransactionPC.GetDataSet: " & _
               "Error retrieving data from table ""TransactionPC"": " & _
               ex2.Message, ex2)
        End Try
    End Function
#End Region

#Region "GetDataSetLikeSort"

    '''<summary>Retrieves a populated DataSet object from the database table.</summary>
    '''<param name="strOrderBy">String that defines the sort order of the query result, including field(s) to sort by and ASC or DESC.</param>
    '''<param name="scConnection">An open SqlConnection object.</param>
    '''<param name="aspParams">Optional parameters used to query the data.</param>
    Friend Shared Function GetDataSetLikeSort(strOrderBy As String, _
       scConnection As SqlConnection, _
       ByVal ParamArray aspParams() As SqlParameter) _
       As clsDsTransactionPC
        ' Pattern-filtered and sorted DataSet read, with the filter built first and the ORDER BY
        ' appended after it.
        Try
            Dim lsSelect As String
            Dim aslParams As List(Of String)
            Dim spParam As SqlParameter

            aslParams = New List(Of String)

            lsSelect = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], " & _
                       "[fldTransactionPCIsRequestPC] " & _
                       "FROM [TransactionPC]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                       "Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    aslParams.Add("[" & spParam.ParameterName.Trim( _
                       New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    aslParams.Add("[" & spParam.ParameterName.Trim( _
                       New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next

            If aslParams.Count > 0 Then
                lsSelect &= " WHERE " & Join(aslParams.ToArray, " AND ")
            End If

            lsSelect &= " ORDER BY " & GetOrderByClause(strOrderBy)

            Using sqcSelect As New SqlCommand(lsSelect, _
               scConnection)
                sqcSelect.CommandTimeout = 30
                sqcSelect.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(sqcSelect)
                    GetDataSetLikeSort = New clsDsTransactionPC()

                    sdaAdapter.Fill(GetDataSetLikeSort, "TransactionPC")
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw

        Catch ex2 As Exception
            Throw New ApplicationException("clsDbTransactionPC.GetDataSet: " & _
               "Error retrieving data from table ""TransactionPC"": " & _
               ex2.Message, ex2)
        End Try
    End Function
#End Region

#Region "GetDataSet Parts"

    '''<summary>Retrieves a populated DataSet object from the database table.</summary>
    '''<param name="scConnection">An open SqlConnection object.</param>
    '''<param name="strfldTransactionPC">
    '''<para>String parameter, used to query the data.</para>
    '''<para>varchar(4), primary key</para>
    '''</param>
    Friend Shared Function GetDataSet(scConnection As SqlConnection, _
       strfldTransactionPC As String) As clsDsTransactionPC
        ' Key-filtered DataSet read; the WHERE on fldTransactionPC returns the matching rows, or
        ' none if the key is absent.
        Try
            Dim lsSelect As String

            lsSelect = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], " & _
                       "[fldTransactionPCIsRequestPC] " & _
                       "FROM [TransactionPC] WHERE [fldTransactionPC] = @fldTransactionPC"

            Using sqcSelect As New SqlCommand(lsSelect, scConnection)

                sqcSelect.CommandTimeout = 30
                ' The key travels as a parameter value and is not spliced into the SQL text.
                sqcSelect.Parameters.AddWithValue("@fldTransactionPC", strfldTransactionPC)

                Using sdaAdapter As New SqlDataAdapter(sqcSelect)
                    GetDataSet = New clsDsTransactionPC()

                    sdaAdapter.Fill(GetDataSet, "TransactionPC")
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw

        Catch ex2 As Exception
            Throw New ApplicationException("clsDbTransactionPC.GetDataSet: " & _
               "Error retrieving data from table ""TransactionPC"": " & _
               ex2.Message, ex2)
        End Try
    End Function
#End Region

#Region "GetDataSetSort Parts"

    '''<summary>Retrieves a populated DataSet object from the database table.</summary>
    '''<param name="strOrderBy">String that defines the sort order of the query result, including field(s) to sort by and ASC or DESC.</param>
    '''<param name="scConnection">An open SqlConnection object.</param>
    '''<param name="strfldTransactionPC">
    '''<para>String parameter, used to query the data.</para>
    '''<para>varchar(4), primary key</para>
    '''</param>
    Friend Shared Function GetDataSetSort(strOrderBy As String, _
       scConnection As SqlConnection, _
       strfldTransactionPC As String) As clsDsTransactionPC
        ' Key-filtered DataSet read with a validated sort; invalid sort text throws while the SQL
        ' string is built.
        Try
            Dim lsSelect As String

            lsSelect = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], " & _
                       "[fldTransactionPCIsRequestPC] " & _
                       "FROM [TransactionPC] WHERE [fldTransactionPC] = @fldTransactionPC ORDER BY " & _
                       GetOrderByClause(strOrderBy)

            Using sqcSelect As New SqlCommand(lsSelect, scConnection)

                sqcSelect.CommandTimeout = 30
                sqcSelect.Parameters.AddWithValue("@fldTransactionPC", strfldTransactionPC)

                Using sdaAdapter As New SqlDataAdapter(sqcSelect)
                    GetDataSetSort = New clsDsTransactionPC()

                    sdaAdapter.Fill(GetDataSetSort, "TransactionPC")
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw

        Catch ex2 As Exception
            Throw New ApplicationException("clsDbTransactionPC.GetDataSet: " & _
               "Error retrieving data from table ""TransactionPC"": " & _
               ex2.Message, ex2)
        End Try
    End Function
#End Region

#Region "GetRecord"
    '''<summary>Retrieves a single record from the database table, by primary key, and returns it in a new DataSet.</summary>
    '''<param name="scConnection">An SqlConnection object.</param>
    '''<param name="strfldTransactionPC">
    ''' <para>varchar(4), primary key</para>
    '''</param>
    '''<remarks>If the database table is altered and a field is added, 
    '''changing the table definition and primary key, the function 
    '''declaration here must be updated to reflect that change.</remarks>
    Friend Shared Function GetRecord(scConnection As SqlConnection, _
       strfldTransactionPC As String) As clsDsTransactionPC
        ' Uses the same query and result shape as the key overload of GetDataSet; the two differ
        ' only in the method name carried in error messages.
        Try
            Dim lsSelect As String

            lsSelect = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], " & _
                       "[fldTransactionPCIsRequestPC] " & _
                       "FROM [TransactionPC] WHERE [fldTransactionPC] = @fldTransactionPC"

            Using sqcSelect As New SqlCommand(lsSelect, scConnection)
                sqcSelect.CommandTimeout = 30
                sqcSelect.Parameters.AddWithValue("@fldTransactionPC", strfldTransactionPC)
                Using sdaAdapter As New SqlDataAdapter(sqcSelect)
                    GetRecord = New clsDsTransactionPC()
                    ' An absent key leaves the TransactionPC table empty rather than throwing, so
                    ' callers must check the row count.
                    sdaAdapter.Fill(GetRecord, "TransactionPC")
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw

        Catch ex2 As Exception
            Throw New ApplicationException("clsDbTransactionPC.GetRecord: " & _
               "Error retrieving data from table ""TransactionPC"": " & _
               ex2.Message, ex2)
        End Try
    End Function
#End Region

#Region "GetRecord with String"
    '''<summary>Retrieves records from the database table, filtered by the parameters entered, and returns them in a new Dataset.</summary>
    '''<param name="scConnection">An SqlConnection object.</param>
    '''<param name="aspParams">Parameters to define the filter for the values entered.</param>
    '''<remarks>If the database table is altered and a field is added, 
    '''changing the table definition and primary key, the function 
    '''declaration here must be updated to reflect that change.</remarks>
    Friend Shared Function GetRecord(scConnection As SqlConnection, _
       ByVal ParamArray aspParams() As SqlParameter) _
       As clsDsTransactionPC
        ' Builds an equality filter from parameter names, with the same SQL as the parameterised
        ' GetDataSet, and tags errors with the GetRecord name. A call with a connection and one
        ' String binds to the key overload above, not here.
        Try
            Dim lsSelect As String
            Dim aslParams As List(Of String)
            Dim spParam As SqlParameter

            aslParams = New List(Of String)

            lsSelect = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], " & _
                       "[fldTransactionPCIsRequestPC] " & _
                       "FROM [TransactionPC]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                       "Parameter: " & spParam.ParameterName)
                End If
                ' Each parameter adds one AND-ed test, so more parameters narrow the result; with
                ' none, the whole table is returned.
                aslParams.Add("[" & spParam.ParameterName.Trim( _
                   New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
            Next

            If aslParams.Count > 0 Then
                lsSelect &= " WHERE " & Join(aslParams.ToArray, " AND ")
            End If

            Using sqcSelect As New SqlCommand(lsSelect, _
               scConnection)
                sqcSelect.CommandTimeout = 30
                sqcSelect.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(sqcSelect)
                    GetRecord = New clsDsTransactionPC()

                    sdaAdapter.Fill(GetRecord, "TransactionPC")
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw

        Catch ex2 As Exception
            ' Wrapped errors carry the GetRecord name and keep the original as InnerException.
            Throw New ApplicationException("clsDbTransactionPC.GetRecord: " & _
               "Error retrieving data from table ""TransactionPC"": " & _
               ex2.Message, ex2)
        End Try
    End Function
#End Region

#End Region

End Class
