Partial Friend NotInheritable Class clsDbPalletStockDetails

    ''' <summary>
    ''' Checks a caller-supplied ORDER BY list before it is pasted into the SQL text. ORDER BY
    ''' cannot be passed as a parameter, so only the columns of this table are accepted. The string
    ''' is returned unchanged, so what gets appended is exactly what was checked.
    ''' </summary>
    Private Shared Function ValidateOrderBy(ByVal strOrderBy As String) As String
        'Allow only known columns with an optional sort direction
        If strOrderBy Is Nothing Then
            ' Nothing is rejected here rather than leaving a bare "ORDER BY" at the end of the
            ' query.
            Throw New ApplicationException("ORDER BY clause missing.")
        End If
        ' Each comma-separated item is checked on its own. An empty string splits into one empty
        ' item, which fails because a column is required. "a,,b" fails on its empty middle item.
        For Each strItem As String In strOrderBy.Split(","c)
            ' Pattern, case-insensitive: optional spaces, then an optional table prefix
            ' "PalletStockDetails." or "[PalletStockDetails].", then one of the four columns with
            ' or without brackets, then an optional ASC or DESC. For example "fldTransactionID
            ' DESC, [PalletStockDetails].[fldPalletStockDateTime]" passes, while "2" or
            ' "fldTransactionID DESC x" fails. A new column must be added here before callers can
            ' sort on it.
            If Not System.Text.RegularExpressions.Regex.IsMatch(strItem, _
             "^\s*(\[?PalletStockDetails\]?\.)?\[?(fldPalletStockID|fldTransactionID|fldPalletStockDetailsCartonSold|fldPalletStockDateTime)\]?(\s+(ASC|DESC))?\s*$", _
             System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
                ' The whole list is echoed in the message, not just the failing item. Callers run
                ' this inside their own Try, so this exception reaches their caller wrapped in a
                ' second ApplicationException.
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
        Next
        Return strOrderBy
    End Function

    ''' <summary>
    ''' Returns matching rows as a typed table. Each parameter's name, less its '@', is used as the
    ''' column name, so names must match columns of this table. String values are compared with LIKE
    ''' and all other values with "=". No match gives an empty table, not an exception.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbPalletStockDetails.clsDtPalletStockDetails
        Try
            'Source code to get fill a data table with records
            'from table "PalletStockDetails" using the Data Reader method
            'as follows:
            '   WHERE someField LIKE someValue, etc.

            Dim aspParam As SqlClient.SqlParameter

            'Build the WHERE clause
            Dim lstrParamNames As New List(Of String)
            Dim strSQL As String = "SELECT " & _
             "[fldPalletStockID], " & _
             "[fldTransactionID], " & _
             "[fldPalletStockDetailsCartonSold], " & _
             "[fldPalletStockDateTime]" & _
             " FROM [PalletStockDetails]"

            ' This loop runs before any command is built, so a badly named parameter fails without
            ' touching the database. The choice between LIKE and "=" reads each parameter's Value,
            ' so Value must already be set. A Nothing or DBNull value is not a String and gets
            ' "=".
            For Each aspParam In aspParams
                ' The leading '@' is required because one name serves both as the SQL placeholder
                ' and, once the '@' is trimmed, as the column name.
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                If TypeOf aspParam.Value Is String Then
                    ' A String value gives "[name] LIKE @name", so % and _ in the value act as
                    ' wildcards. A value without them matches as an equality would. Trim also
                    ' strips a trailing '@', not just the leading one.
                    lstrParamNames.Add("[" & aspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & aspParam.ParameterName)
                Else
                    ' Example: "@fldTransactionID" with a Long value gives "[fldTransactionID] =
                    ' @fldTransactionID".
                    lstrParamNames.Add("[" & aspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & aspParam.ParameterName)
                End If
            Next

            If lstrParamNames.Count > 0 Then
                ' Conditions are joined with AND, so each added parameter narrows the result. With
                ' no parameters there is no WHERE and every row is returned.
                strSQL &= " WHERE " & Join(lstrParamNames.ToArray, " AND ")
            End If

            'Create DataAdapter to unload table records.
            Using scmdCommand As New SqlClient.SqlCommand( _
             strSQL, scConnection, stTransaction)
                ' A query running longer than 30 seconds fails, and the timeout surfaces as the
                ' wrapped ApplicationException below.
                scmdCommand.CommandTimeout = 30
                ' The caller's parameter objects are added to this command's collection. A
                ' SqlParameter can belong to only one collection at a time, so callers should pass
                ' new parameter objects on each call rather than ones already given to another
                ' command.
                scmdCommand.Parameters.AddRange(aspParams)
                ' Fill opens the connection if it is closed and restores its state afterwards. If
                ' the connection has an open transaction, stTransaction must be that transaction.
                ' It may be Nothing when no transaction is open.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                    'Allocate DataTable memory
                    GetDataTableLike = New clsDbPalletStockDetails.clsDtPalletStockDetails

                    'Fill the Adapter's DataTable by disconnectedly
                    'retrieving records from the database
                    sdaAdapter.Fill(GetDataTableLike)
                End Using
            End Using

        Catch taeExcept As Threading.ThreadAbortException
            ' This handler sits before the general one so that a thread abort leaves unwrapped
            ' instead of becoming an ApplicationException.
            Throw
        Catch eExcept As Exception
            'Wrap exception
            Throw New ApplicationException("clsDbPalletStockDetails.GetDataTable: Error retrieving data from table ""PalletStockDetails"": " & eExcept.Message, eExcept)

        End Try
    End Function

    ''' <summary>
    ''' Same filter as GetDataTableLike, with the rows ordered by strOrderBy. The order list is
    ''' required; Nothing or an unlisted column throws before the query runs.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort( _
     ByVal strOrderBy As String, _
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction, _
     ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbPalletStockDetails.clsDtPalletStockDetails

        Try
            'Source code to get fill a data table with records
            'from table "PalletStockDetails" using the Data Reader method
            'as follows:
            '   WHERE someField LIKE someValue, etc.
            '   ORDER BY [someField], [someOtherField], etc.

            Dim aspParam As SqlClient.SqlParameter

            'Build the WHERE clause
            Dim lstrParamNames As New List(Of String)
            Dim strSQL As String = "SELECT " & _
             "[fldPalletStockID], " & _
             "[fldTransactionID], " & _
             "[fldPalletStockDetailsCartonSold], " & _
             "[fldPalletStockDateTime]" & _
             " FROM [PalletStockDetails]"

            ' Same rules as GetDataTableLike: names need a leading '@' and must match columns,
            ' String values use LIKE and all others "=".
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                If TypeOf aspParam.Value Is String Then
                    lstrParamNames.Add("[" & aspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & aspParam.ParameterName)
                Else
                    lstrParamNames.Add("[" & aspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & aspParam.ParameterName)
                End If
            Next

            ' The ORDER BY is appended after this, so WHERE must come first in the text. The order
            ' list is validated only after every parameter name has passed.
            If lstrParamNames.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrParamNames.ToArray, " AND ")
            End If

            'Add ORDER BY clause
            strSQL &= " ORDER BY " & ValidateOrderBy(strOrderBy)

            'Create DataAdapter to unload table records.
            Using scmdCommand As New SqlClient.SqlCommand( _
             strSQL, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                ' As in GetDataTableLike, these parameter objects now belong to this command's
                ' collection.
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                    'Allocate DataTable memory
                    GetDataTableLikeSort = New clsDbPalletStockDetails.clsDtPalletStockDetails

                    'Fill the Adapter's DataTable by disconnectedly
                    'retrieving records from the database
                    sdaAdapter.Fill(GetDataTableLikeSort)
                End Using
            End Using

        Catch taeExcept As Threading.ThreadAbortException
            Throw
        Catch eExcept As Exception
            'Wrap exception
            Throw New ApplicationException("clsDbPalletStockDetails.GetDataTable: Error retrieving data from table ""PalletStockDetails"": " & eExcept.Message, eExcept)

        End Try
    End Function

    ''' <summary>
    ''' Looks up rows by the three key fields. The date-time is part of the key, so it must equal
    ''' the stored value exactly; a value off by milliseconds finds nothing and returns an empty
    ''' table.
    ''' </summary>
    Friend Shared Function GetDataTable( _
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction, _
     ByVal lngfldPalletStockID As Int64, _
     ByVal lngfldTransactionID As Int64, _
     ByVal dtfldPalletStockDateTime As Date _
     ) As clsDbPalletStockDetails.clsDtPalletStockDetails

        Try
            'Source code to get fill a data table with a record
            'from table "PalletStockDetails" using the Data Reader method
            'as follows:
            '   WHERE someKeyField = someValue
            Dim strSQL As String = "SELECT " & _
             "[fldPalletStockID], " & _
             "[fldTransactionID], " & _
             "[fldPalletStockDetailsCartonSold], " & _
             "[fldPalletStockDateTime]" & _
             " FROM [PalletStockDetails]" & _
             " WHERE [fldPalletStockID] = @fldPalletStockID AND [fldTransactionID] = @fldTransactionID AND [fldPalletStockDateTime] = @fldPalletStockDateTime"

            'Create DataAdapter to unload table records.
            Using scmdCommand As New SqlClient.SqlCommand( _
             strSQL, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the .NET type: Int64 becomes bigint and
                ' Date becomes datetime.
                scmdCommand.Parameters.AddWithValue( _
                 "@fldPalletStockID", _
                 lngfldPalletStockID)
                scmdCommand.Parameters.AddWithValue( _
                 "@fldTransactionID", _
                 lngfldTransactionID)
                scmdCommand.Parameters.AddWithValue( _
                 "@fldPalletStockDateTime", _
                 dtfldPalletStockDateTime)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)

                    'Allocate DataTable memory
                    GetDataTable = New clsDbPalletStockDetails.clsDtPalletStockDetails

                    'Fill the Adapter's DataTable by disconnectedly
                    'retrieving a record from the database
                    'select its record
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch taeExcept As Threading.ThreadAbortException
            Throw
        Catch eExcept As Exception
            'Wrap exception
            Throw New ApplicationException("clsDbPalletStockDetails.GetDataTable: Error retrieving data from table ""PalletStockDetails"": " & eExcept.Message, eExcept)
        End Try
    End Function

    ''' <summary>
    ''' Key lookup as in GetDataTable, with an ORDER BY from strOrderBy. With at most the rows of
    ''' one key, the order matters only if the key can match more than one row.
    ''' </summary>
    Friend Shared Function GetDataTableSort( _
     ByVal strOrderBy As String, _
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction, _
     ByVal lngfldPalletStockID As Int64, _
     ByVal lngfldTransactionID As Int64, _
     ByVal dtfldPalletStockDateTime As Date _
     ) As clsDbPalletStockDetails.clsDtPalletStockDetails

        ' ValidateOrderBy runs while strSQL is being built inside this Try, so a bad order list is
        ' wrapped just like a query error.
        Try
            'Source code to get fill a data table with a record in sort order
            'from table "PalletStockDetails" using the Data Reader method
            'as follows:
            '   WHERE someKeyField = someValue
            '   ORDER BY someField, someOtherField, etc.
            Dim strSQL As String = "SELECT " & _
             "[fldPalletStockID], " & _
             "[fldTransactionID], " & _
             "[fldPalletStockDetailsCartonSold], " & _
             "[fldPalletStockDateTime]" & _
             " FROM [PalletStockDetails]" & _
             " WHERE [fldPalletStockID] = @fldPalletStockID AND [fldTransactionID] = @fldTransactionID AND [fldPalletStockDateTime] = @fldPalletStockDateTime" & _
             " ORDER BY " & ValidateOrderBy(strOrderBy)

            'Create DataAdapter to unload table records.
            Using scmdCommand As New SqlClient.SqlCommand( _
             strSQL, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                ' The three key values are bound as parameters; only the validated order list is
                ' pasted into the text.
                scmdCommand.Parameters.AddWithValue( _
                 "@fldPalletStockID", _
                 lngfldPalletStockID)
                scmdCommand.Parameters.AddWithValue( _
                 "@fldTransactionID", _
                 lngfldTransactionID)
                scmdCommand.Parameters.AddWithValue( _
                 "@fldPalletStockDateTime", _
                 dtfldPalletStockDateTime)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)

                    'Allocate DataTable memory
                    GetDataTableSort = New clsDbPalletStockDetails.clsDtPalletStockDetails

                    'Fill the Adapter's DataTable by disconnectedly
                    'retrieving a record from the database
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch taeExcept As Threading.ThreadAbortException
            Throw
        Catch eExcept As Exception
            'Wrap exception
            Throw New ApplicationException("clsDbPalletStockDetails.GetDataTable: Error retrieving data from table ""PalletStockDetails"": " & eExcept.Message, eExcept)
        End Try
    End Function

    ''' <summary>
    ''' Returns every row of the table, unfiltered, so the result grows with the table.
    ''' </summary>
    Friend Shared Function GetDataSet( _
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction _
     ) As clsDsPalletStockDetails
        '''<summary>
        '''Fills a typed dataset with records from "PalletStockDetails" table.
        '''</summary>
        '''<returns>
        '''Typed dataset with records from "PalletStockDetails" table
        '''</returns>

        Try
            'Source code to get fill a dataset with records (ALL)
            'from table "PalletStockDetails" using the Data Reader method
            'as follows:
            '   seeProgrammersGuide/sourceCode/dal.txt (GetDataSet without parameters)

            Dim strSQL As String = "SELECT " & _
             "[fldPalletStockID], " & _
             "[fldTransactionID], " & _
             "[fldPalletStockDetailsCartonSold], " & _
             "[fldPalletStockDateTime]" & _
             " FROM [PalletStockDetails]"

            'Create DataAdapter to unload table records.
            Using scmdCommand As New SqlClient.SqlCommand( _
             strSQL, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                ' Naming the table "PalletStockDetails" in Fill maps the rows into the typed
                ' dataset's table of that name. If the names differ, Fill adds a separate untyped
                ' table and the typed one stays empty.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)

                    'Allocate DataTable memory
                    GetDataSet = New clsDsPalletStockDetails

                    'Fill the Adapter's DataSet by disconnectedly
                    'retrieving records from the database
                    sdaAdapter.Fill(GetDataSet, "PalletStockDetails")
                End Using
            End Using

        Catch taeExcept As Threading.ThreadAbortException
            'Let the exception go out
            Throw
        Catch eExcept As Exception
            'Wrap exception
            Throw New ApplicationException("clsDbPalletStockDetails.GetDataSet: Error retrieving data from table ""PalletStockDetails"": " & eExcept.Message, eExcept)
        End Try
    End Function

    ''' <summary>
    ''' Returns every row sorted by strOrderBy. Nothing or an unlisted column throws before the
    ''' query runs.
    ''' </summary>
    Friend Shared Function GetDataSetSort( _
     ByVal strOrderBy As String, _
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction _
     ) As clsDsPalletStockDetails
        '''<summary>
        '''Fills a typed dataset with records from "PalletStockDetails" table.
        '''</summary>
        '''<returns>
        '''Typed dataset with records from "PalletStockDetails" table
        '''</returns>

        Try
            'Source code to get fill a dataset with sorted records (ALL)
            'from table "PalletStockDetails" using the Data Reader method
            'as follows:
            '   seeProgrammersGuide/sourceCode/dal.txt (GetDataSet without parameters)

            Dim strSQL As String = "SELECT " & _
             "[fldPalletStockID], " & _
             "[fldTransactionID], " & _
             "[fldPalletStockDetailsCartonSold], " & _
             "[fldPalletStockDateTime]" & _
             " FROM [PalletStockDetails]" & _
             " ORDER BY " & ValidateOrderBy(strOrderBy)

            'Create DataAdapter to unload table records.
            Using scmdCommand As New SqlClient.SqlCommand( _
             strSQL, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)

                    'Allocate DataTable memory
                    GetDataSetSort = New clsDsPalletStockDetails

                    'Fill the Adapter's DataSet by disconnectedly retrieving
                    'the records from the database
                    sdaAdapter.Fill(GetDataSetSort, "PalletStockDetails")
                End Using
            End Using

        Catch taeExcept As Threading.ThreadAbortException
            'Let the exception go out
            Throw
        Catch eExcept As Exception
            'Wrap exception
            Throw New ApplicationException("clsDbPalletStockDetails.GetDataSet: Error retrieving data from table ""PalletStockDetails"": " & eExcept.Message, eExcept)
        End Try
    End Function

    ''' <summary>
    ''' Every parameter is compared with "=", String values included, so % and _ in a value are
    ''' matched literally. With no parameters every row is returned.
    ''' </summary>
    Friend Shared Function GetDataSet( _
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction, _
     ByVal ParamArray aspParams() As SqlClient.SqlParameter _
     ) As clsDsPalletStockDetails
        '''<summary>
        '''Fills a typed dataset with records from "PalletStockDetails" table using specified criteria.
        '''</summary>
        '''<returns>
        '''Typed dataset with "PalletStockDetails" table records matching the specified criteria
        '''</returns>

        Try
            'Source code to get fill a dataset with records
            'from table "PalletStockDetails" using the Data Reader method
            'as follows:
            '   WHERE someField = someValue, etc.

            Dim aspParam As SqlClient.SqlParameter

            'Build the WHERE clause
            Dim lstrParamNames As New List(Of String)
            Dim strSQL As String = "SELECT " & _
             "[fldPalletStockID], " & _
             "[fldTransactionID], " & _
             "[fldPalletStockDetailsCartonSold], " & _
             "[fldPalletStockDateTime]" & _
             " FROM [PalletStockDetails]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' Example: "@fldTransactionID" with value 42 gives "[fldTransactionID] =
                ' @fldTransactionID".
                lstrParamNames.Add("[" & aspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & aspParam.ParameterName)
            Next

            If lstrParamNames.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrParamNames.ToArray, " AND ")
            End If

            'Create DataAdapter to unload table records.
            Using scmdCommand As New SqlClient.SqlCommand( _
             strSQL, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                ' The caller's parameter objects are bound to this command's collection and cannot
                ' be added to another collection while they remain in it.
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                    'Allocate DataSet memory
                    GetDataSet = New clsDsPalletStockDetails

                    'Fill the Adapter's DataSet by disconnectedly retrieving records
                    'from the database
                    sdaAdapter.Fill(GetDataSet, "PalletStockDetails")
                End Using
            End Using

        Catch taeExcept As Threading.ThreadAbortException
            'Let the exception go out
            Throw
        Catch eExcept As Exception
            'Wrap exception
            Throw New ApplicationException("clsDbPalletStockDetails.GetDataSet: Error retrieving data from table ""PalletStockDetails"": " & eExcept.Message, eExcept)
        End Try
    End Function

    ''' <summary>
    ''' Exact-match filter as in GetDataSet with parameters, then ordered by strOrderBy, which is
    ''' checked before the command runs.
    ''' </summary>
    Friend Shared Function GetDataSetSort( _
     ByVal strOrderBy As String, _
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction, _
     ByVal ParamArray aspParams() As SqlClient.SqlParameter _
     ) As clsDsPalletStockDetails

        '''<summary>
        '''Fills a typed dataset with records from "PalletStockDetails" table using specified criteria in sort order.
        '''</summary>
        '''<returns>
        '''Typed dataset with sorted "PalletStockDetails" table records matching the specified criteria
        '''</returns>

        Try
            'Source code to get fill a dataset with records "in order"
            'from table "PalletStockDetails" using the Data Reader method
            'as follows:
            '   WHERE someField = someValue, etc.
            '   ORDER BY someField, someOtherField, etc.

            Dim aspParam As SqlClient.SqlParameter

            'Build the WHERE clause
            Dim lstrParamNames As New List(Of String)
            Dim strSQL As String = "SELECT " & _
             "[fldPalletStockID], " & _
             "[fldTransactionID], " & _
             "[fldPalletStockDetailsCartonSold], " & _
             "[fldPalletStockDateTime]" & _
             " FROM [PalletStockDetails]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                lstrParamNames.Add("[" & aspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & aspParam.ParameterName)
            Next

            If lstrParamNames.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrParamNames.ToArray, " AND ")
            End If

            'Add ORDER BY clause
            strSQL &= " ORDER BY " & ValidateOrderBy(strOrderBy)

            'Create DataAdapter to unload table records.
            Using scmdCommand As New SqlClient.SqlCommand( _
             strSQL, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)

                    'Allocate DataSet memory
                    GetDataSetSort = New clsDsPalletStockDetails

                    'Fill the Adapter's DataSet by disconnectedly
                    'retrieving the sorted records from the database
                    sdaAdapter.Fill(GetDataSetSort, "PalletStockDetails")
                End Using
            End Using

        Catch taeExcept As Threading.ThreadAbortException
            'Let the exception go out
            Throw
        Catch eExcept As Exception
            'Wrap exception
            Throw New ApplicationException("clsDbPalletStockDetails.GetDataSet: Error retrieving data from table ""PalletStockDetails"": " & eExcept.Message, eExcept)
        End Try

    End Function


    ''' <summary>
    ''' Like GetDataSet with parameters, except String values use LIKE, so % and _ act as wildcards.
    ''' Other values still use "=".
    ''' </summary>
    Friend Shared Function GetDataSetLike( _
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction, _
     ByVal ParamArray aspParams() As SqlClient.SqlParameter _
     ) As clsDsPalletStockDetails
        '''<summary>
        '''Fills a typed dataset with records from "PalletStockDetails" table using specified criteria.
        '''</summary>
        '''<returns>
        '''Typed dataset with "PalletStockDetails" table records matchingSQL LIKE the specified criteria
        '''</returns>

        Try
            'Source code to get fill a dataset with records
            'from table "PalletStockDetails" using the Data Reader method
            'as follows:
            '   WHERE someField LIKE someValue, etc.

            Dim aspParam As SqlClient.SqlParameter

            'Build the WHERE clause
            Dim lstrParamNames As New List(Of String)
            Dim strSQL As String = "SELECT " & _
             "[fldPalletStockID], " & _
             "[fldTransactionID], " & _
             "[fldPalletStockDetailsCartonSold], " & _
             "[fldPalletStockDateTime]" & _
             " FROM [PalletStockDetails]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                If TypeOf aspParam.Value Is String Then
                    lstrParamNames.Add("[" & aspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & aspParam.ParameterName)
                Else
                    lstrParamNames.Add("[" & aspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & aspParam.ParameterName)
                End If
            Next

            If lstrParamNames.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrParamNames.ToArray, " AND ")
            End If

            'Create DataAdapter to unload table records.
            Using scmdCommand As New SqlClient.SqlCommand( _
             strSQL, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                    'Allocate DataSet memory
                    GetDataSetLike = New clsDsPalletStockDetails

                    'Fill the Adapter's DataSet by disconnectedly retrieving records
                    'from the database
                    sdaAdapter.Fill(GetDataSetLike, "PalletStockDetails")
                End Using
            End Using

        Catch taeExcept As Threading.ThreadAbortException
            'Let the exception go out
            Throw
        Catch eExcept As Exception
            'Wrap exception
            Throw New ApplicationException("clsDbPalletStockDetails.GetDataSet: Error retrieving data from table ""PalletStockDetails"": " & eExcept.Message, eExcept)
        End Try
    End Function

    ''' <summary>
    ''' LIKE filter as in GetDataSetLike, with the rows ordered by strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort( _
     ByVal strOrderBy As String, _
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction, _
     ByVal ParamArray aspParams() As SqlClient.SqlParameter _
     ) As clsDsPalletStockDetails

        '''<summary>
        '''Fills a typed dataset with records from "PalletStockDetails" table using specified criteria in sort order.
        '''</summary>
        '''<returns>
        '''Typed dataset with sorted "PalletStockDetails" table records matching SQL LIKE criteria
        '''</returns>

        Try
            'Source code to get fill a dataset with records "in order"
            'from table "PalletStockDetails" using the Data Reader method
            'as follows:
            '   WHERE someField LIKE someValue, etc.
            '   ORDER BY someField, someOtherField, etc.

            Dim aspParam As SqlClient.SqlParameter

            'Build the WHERE clause
            Dim lstrParamNames As New List(Of String)
            Dim strSQL As String = "SELECT " & _
             "[fldPalletStockID], " & _
             "[fldTransactionID], " & _
             "[fldPalletStockDetailsCartonSold], " & _
             "[fldPalletStockDateTime]" & _
             " FROM [PalletStockDetails]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                If TypeOf aspParam.Value Is String Then
                    lstrParamNames.Add("[" & aspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & aspParam.ParameterName)
                Else
                    lstrParamNames.Add("[" & aspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & aspParam.ParameterName)
                End If
            Next

            If lstrParamNames.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrParamNames.ToArray, " AND ")
            End If

            'Add ORDER BY clause
            strSQL &= " ORDER BY " & ValidateOrderBy(strOrderBy)

            'Create DataAdapter to unload table records.
            Using scmdCommand As New SqlClient.SqlCommand( _
             strSQL, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)

                    'Allocate DataSet memory
                    GetDataSetLikeSort = New clsDsPalletStockDetails

                    'Fill the Adapter's DataSet by disconnectedly
                    'retrieving the sorted records from the database
                    sdaAdapter.Fill(GetDataSetLikeSort, "PalletStockDetails")
                End Using
            End Using

        Catch taeExcept As Threading.ThreadAbortException
            'Let the exception go out
            Throw
        Catch eExcept As Exception
            'Wrap exception
            Throw New ApplicationException("clsDbPalletStockDetails.GetDataSet: Error retrieving data from table ""PalletStockDetails"": " & eExcept.Message, eExcept)
        End Try

    End Function

    ''' <summary>
    ''' Key lookup into a typed dataset. No match gives a dataset whose table has no rows.
    ''' </summary>
    Friend Shared Function GetDataSet( _
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction, _
     ByVal lngfldPalletStockID As Int64, _
     ByVal lngfldTransactionID As Int64, _
     ByVal dtfldPalletStockDateTime As Date _
     ) As clsDsPalletStockDetails
        '''<summary>
        '''Fills a typed dataset with a record from "PalletStockDetails" table using specified criteria.
        '''</summary>
        '''<returns>
        '''Typed dataset with "PalletStockDetails" table record matching the specified criteria
        '''</returns>
        Try
            'Source code to get fill a dataset with a record
            'from table "PalletStockDetails" using the Data Reader method
            'as follows:
            '   WHERE someKeyField = someValue
            Dim strSQL As String = "SELECT " & _
             "[fldPalletStockID], " & _
             "[fldTransactionID], " & _
             "[fldPalletStockDetailsCartonSold], " & _
             "[fldPalletStockDateTime]" & _
             " FROM [PalletStockDetails]" & _
             " WHERE [fldPalletStockID] = @fldPalletStockID AND [fldTransactionID] = @fldTransactionID AND [fldPalletStockDateTime] = @fldPalletStockDateTime"

            'Create DataAdapter to unload table records.
            Using scmdCommand As New SqlClient.SqlCommand( _
             strSQL, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddWithValue( _
                 "@fldPalletStockID", _
                 lngfldPalletStockID)
                scmdCommand.Parameters.AddWithValue( _
                 "@fldTransactionID", _
                 lngfldTransactionID)
                scmdCommand.Parameters.AddWithValue( _
                 "@fldPalletStockDateTime", _
                 dtfldPalletStockDateTime)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)

                    'Allocate DataSet memory
                    GetDataSet = New clsDsPalletStockDetails

                    'Fill the Adapter's DataSet by disconnectedly
                    'retrieving a record from the database
                    'select its record
                    sdaAdapter.Fill(GetDataSet, "PalletStockDetails")
                End Using
            End Using

        Catch taeExcept As Threading.ThreadAbortException
            'Let the exception go out
            Throw
        Catch eExcept As Exception
            'Wrap exception
            Throw New ApplicationException("clsDbPalletStockDetails.GetDataSet: Error retrieving data from table ""PalletStockDetails"": " & eExcept.Message, eExcept)
        End Try
    End Function

    ''' <summary>
    ''' Same query and parameters as the key overload of GetDataSet. The date-time must equal the
    ''' stored value for the row to be found.
    ''' </summary>
    Friend Shared Function GetRecord( _
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction, _
     ByVal lngfldPalletStockID As Int64, _
     ByVal lngfldTransactionID As Int64, _
     ByVal dtfldPalletStockDateTime As Date _
     ) As clsDsPalletStockDetails
        '''<summary>
        '''Fills a typed dataset with a specified record from "PalletStockDetails" table.
        '''</summary>
        '''<returns>
        '''Typed dataset with "PalletStockDetails" table record
        '''</returns>
        Try
            'Source code to get fill a dataset with a record
            'from table "PalletStockDetails" using the Data Reader method
            'as follows:
            '   WHERE key = value
            Dim strSQL As String = "SELECT " & _
             "[fldPalletStockID], " & _
             "[fldTransactionID], " & _
             "[fldPalletStockDetailsCartonSold], " & _
             "[fldPalletStockDateTime]" & _
             " FROM [PalletStockDetails]" & _
             " WHERE [fldPalletStockID] = @fldPalletStockID AND [fldTransactionID] = @fldTransactionID AND [fldPalletStockDateTime] = @fldPalletStockDateTime"

            Using scmdCommand As New SqlClient.SqlCommand( _
             strSQL, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddWithValue( _
                 "@fldPalletStockID", _
                 lngfldPalletStockID)
                scmdCommand.Parameters.AddWithValue( _
                 "@fldTransactionID", _
                 lngfldTransactionID)
                scmdCommand.Parameters.AddWithValue( _
                 "@fldPalletStockDateTime", _
                 dtfldPalletStockDateTime)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                    'Allocate DataSet memory
                    GetRecord = New clsDsPalletStockDetails

                    'Fill the Adapter's DataSet by disconnectedly
                    'retrieving a record from the database
                    sdaAdapter.Fill(GetRecord, "PalletStockDetails")
                End Using
            End Using

        Catch taeExcept As Threading.ThreadAbortException
            'Let the exception go out
            Throw
        Catch eExcept As Exception
            'Wrap exception
            Throw New ApplicationException("clsDbPalletStockDetails.GetRecord: Error retrieving data from table ""PalletStockDetails"": " & eExcept.Message, eExcept)
        End Try
    End Function

    ''' <summary>
    ''' Can return more than one row, since any subset of columns may be passed. With no parameters
    ''' every row is returned.
    ''' </summary>
    Friend Shared Function GetRecord( _
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction, _
     ByVal ParamArray aspParams() As SqlClient.SqlParameter _
     ) As clsDsPalletStockDetails
        '''<summary>
        '''Fills a typed dataset with records from "PalletStockDetails" table using specified criteria.
        '''</summary>
        '''<returns>
        '''Typed dataset with "PalletStockDetails" table records matching the specified criteria
        '''</returns>
        Try
            'Source code to get fill a dataset with a record
            'from table "PalletStockDetails" using the Data Reader method
            'as follows:
            '   WHERE key = value, etc.

            Dim aspParam As SqlClient.SqlParameter

            'Build the WHERE clause
            Dim lstrParamNames As New List(Of String)
            Dim strSQL As String = "SELECT " & _
             "[fldPalletStockID], " & _
             "[fldTransactionID], " & _
             "[fldPalletStockDetailsCartonSold], " & _
             "[fldPalletStockDateTime]" & _
             " FROM [PalletStockDetails]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' Always "=", even for String values, unlike GetRecordLike.
                lstrParamNames.Add("[" & aspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & aspParam.ParameterName)
            Next

            If lstrParamNames.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrParamNames.ToArray, " AND ")
            End If

            'Create DataAdapter to unload table records.
            Using scmdCommand As New SqlClient.SqlCommand( _
             strSQL, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                    'Allocate DataSet memory
                    GetRecord = New clsDsPalletStockDetails

                    'Fill the Adapter's DataSet by disconnectedly retrieving records
                    'from the database
                    sdaAdapter.Fill(GetRecord, "PalletStockDetails")
                End Using
            End Using

        Catch taeExcept As Threading.ThreadAbortException
            'Let the exception go out
            Throw
        Catch eExcept As Exception
            'Wrap exception
            Throw New ApplicationException("clsDbPalletStockDetails.GetRecord: Error retrieving data from table ""PalletStockDetails"": " & eExcept.Message, eExcept)
        End Try
    End Function

    ''' <summary>
    ''' String values use LIKE and others "=", so a pattern can match many rows. With no parameters
    ''' every row is returned.
    ''' </summary>
    Friend Shared Function GetRecordLike( _
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction, _
     ByVal ParamArray aspParams() As SqlClient.SqlParameter _
     ) As clsDsPalletStockDetails
        '''<summary>
        '''Fills a typed dataset with records from "PalletStockDetails" table using specified criteria.
        '''</summary>
        '''<returns>
        '''Typed dataset with "PalletStockDetails" table records matching SQL LIKE criteria
        '''</returns>
        Try
            'Source code to get fill a dataset with a record
            'from table "PalletStockDetails" using the Data Reader method
            'as follows:
            '   WHERE key LIKE value, etc.

            Dim aspParam As SqlClient.SqlParameter

            'Build the WHERE clause
            Dim lstrParamNames As New List(Of String)
            Dim strSQL As String = "SELECT " & _
             "[fldPalletStockID], " & _
             "[fldTransactionID], " & _
             "[fldPalletStockDetailsCartonSold], " & _
             "[fldPalletStockDateTime]" & _
             " FROM [PalletStockDetails]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                If TypeOf aspParam.Value Is String Then
                    lstrParamNames.Add("[" & aspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & aspParam.ParameterName)
                Else
                    lstrParamNames.Add("[" & aspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & aspParam.ParameterName)
                End If
            Next

            If lstrParamNames.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrParamNames.ToArray, " AND ")
            End If

            'Create DataAdapter to unload table records.
            Using scmdCommand As New SqlClient.SqlCommand( _
             strSQL, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                ' Same ownership rule as the other overloads: these parameter objects are now in
                ' this command's collection.
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                    'Allocate DataSet memory
                    GetRecordLike = New clsDsPalletStockDetails

                    'Fill the Adapter's DataSet by disconnectedly retrieving records
                    'from the database
                    sdaAdapter.Fill(GetRecordLike, "PalletStockDetails")
                End Using
            End Using

        Catch taeExcept As Threading.ThreadAbortException
            'Let the exception go out
            Throw
        Catch eExcept As Exception
            'Wrap exception
            Throw New ApplicationException("clsDbPalletStockDetails.GetRecord: Error retrieving data from table ""PalletStockDetails"": " & eExcept.Message, eExcept)
        End Try
    End Function

    ''' <summary>
    ''' Opens its own connection from modGlobals.Connection.PcsConnectionString, so the read is not
    ''' part of any caller's transaction. Rows go into dsDataSet's "PalletStockDetails" table, which
    ''' is created if missing. Calling it twice on the same dataset adds the rows again unless that
    ''' table has a primary key, in which case matching rows are refreshed.
    ''' </summary>
    Friend Shared Sub Fill( _
     ByVal dsDataSet As DataSet)
        '''<summary>
        '''Fills a dataset with a records from "PalletStockDetails" table.
        '''</summary>
        Try
            'Source code to fill a dataset table with a record
            'from table "PalletStockDetails" using the Data Reader method
            'as follows:
            '   WHERE someKeyField = someValue, etc.
            Dim strSQL As String = "SELECT " & _
             "[fldPalletStockID], " & _
             "[fldTransactionID], " & _
             "[fldPalletStockDetailsCartonSold], " & _
             "[fldPalletStockDateTime]" & _
             " FROM [PalletStockDetails]"

            'Create DataAdapter to unload table records.
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' Opened explicitly so one connection stays open for the whole fill.
                scConnection.Open()
                Using scmdCommand As New SqlClient.SqlCommand( _
                 strSQL, scConnection)
                    scmdCommand.CommandTimeout = 30
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                        'Fill the Adapter's DataSet by disconnectedly
                        'retrieving records from the database
                        sdaAdapter.Fill(dsDataSet, "PalletStockDetails")
                    End Using
                End Using
                ' The Using block also closes and disposes the connection when an exception skips
                ' this line.
                scConnection.Close()
            End Using

        Catch taeExcept As Threading.ThreadAbortException
            'Let the exception go out
            Throw
        Catch eExcept As Exception
            'Wrap exception
            Throw New ApplicationException("clsDbPalletStockDetails.Fill: Error retrieving data from table ""PalletStockDetails"": " & eExcept.Message, eExcept)
        End Try
    End Sub

End Class
