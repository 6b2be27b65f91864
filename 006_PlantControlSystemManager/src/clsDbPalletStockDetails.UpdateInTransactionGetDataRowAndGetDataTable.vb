' Reads and updates rows of the PalletStockDetails table through ADO.NET, where a row is
' identified by the three columns fldPalletStockID, fldTransactionID and fldPalletStockDateTime.
' Updates run on a connection and transaction that the caller supplies, so they commit or roll
' back together with the caller's other work. Every read opens its own connection from
' Connection.PcsConnectionString, fills a clsDtPalletStockDetails and closes the connection again.
' The filtered overloads turn each SqlParameter's name into a column name, so a parameter named
' '@fldTransactionID' filters on [fldTransactionID]. Any failure other than a thread abort is
' rethrown as an ApplicationException that keeps the original as its inner exception.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbPalletStockDetails

    ' Table columns names
    '------------------------------------------------------


    ' Update functions
    '------------------------------------------------------

    ''' <summary>
    ''' Updates values in an existing record
    ''' </summary>
    ''' <param name="scConnection"> Connection to the database </param>
    ''' <param name="stTransaction"> Transaction the command runs in </param>
    ''' <param name="drRow"> Data row object to write </param>
    Friend Shared Sub Update( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal drRow As clsDrPalletStockDetails)
        ' The caller owns both the connection and the transaction. This method never opens,
        ' commits or closes either one, so the connection must already be open and stTransaction
        ' must belong to it before the call.
        Try
            ' Only the carton-sold flag is written. The three key columns form the WHERE clause,
            ' so a row changes only when all three match exactly. A key that matches nothing
            ' updates zero rows and raises no error.
            Const strCommand As String = "UPDATE [PalletStockDetails] SET " & _
                    "[fldPalletStockDetailsCartonSold] = @fldPalletStockDetailsCartonSold" & _
                    " WHERE [fldPalletStockID] = @fldPalletStockID" & _
                    " AND [fldTransactionID] = @fldTransactionID" & _
                    " AND [fldPalletStockDateTime] = @fldPalletStockDateTime"
            ' Passing stTransaction to the command enlists the statement in the caller's
            ' transaction. The Using block disposes the command, but the connection stays with the
            ' caller.
            Using cmdToExecute As New SqlCommand(strCommand, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                With cmdToExecute.Parameters
                    ' Values are read from the typed row through the class's FieldName constants.
                    ' They are bound with explicit SQL types: BigInt for the two IDs, DateTime for
                    ' the timestamp and Bit for the flag.
                    .Add("@fldPalletStockID", SqlDbType.BigInt).Value = drRow(FieldNamefldPalletStockID)
                    .Add("@fldTransactionID", SqlDbType.BigInt).Value = drRow(FieldNamefldTransactionID)
                    .Add("@fldPalletStockDateTime", SqlDbType.DateTime).Value = drRow(FieldNamefldPalletStockDateTime)
                    .Add("@fldPalletStockDetailsCartonSold", SqlDbType.Bit).Value = drRow(FieldNamefldPalletStockDetailsCartonSold)
                End With

                ' The affected-row count returned here is not used, so the caller cannot tell a
                ' matched row from an unmatched one.
                cmdToExecute.ExecuteNonQuery()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            ' This clause comes before the System.Exception clause, so a thread abort propagates
            ' as itself instead of being wrapped as a data-access error.
            Throw
        Catch Ex As System.Exception
            ' Any other failure, such as an SQL error, a timeout or a missing row field, is
            ' rethrown with the method and table name added to the message. The original exception
            ' is kept as InnerException.
            Throw New System.ApplicationException("clsDbPalletStockDetails.Update: Error updating record in table ""PalletStockDetails"": " & Ex.Message, Ex)
        End Try

    End Sub


    Friend Shared Sub Update( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal lngfldPalletStockID As Long, _
            ByVal lngfldTransactionID As Long, _
            ByVal dtfldPalletStockDateTime As DateTime, _
            ByVal ParamArray aspParams() As SqlParameter _
            )
        Try
            Dim strCommand As String
            Dim strParameters As New List(Of String)

            ' Process parameters
            For Each spParam As SqlParameter In aspParams
                ' The leading '@' is required because the same string serves as the SQL
                ' placeholder and, once the '@' is removed, as the column name. The exception
                ' thrown here is inside the Try, so the handler below wraps it like any other
                ' failure.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' TrimStart removes leading '@' characters only, so '@fldX' becomes the bracketed
                ' column [fldX]. The name goes into the SQL text verbatim and must therefore be a
                ' real column of the table.
                strParameters.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' Prepare command
            strCommand = "UPDATE [PalletStockDetails] SET " & String.Join(", ", strParameters.ToArray()) & _
                        " WHERE [fldPalletStockID] = @fldPalletStockID" & _
                        " AND [fldTransactionID] = @fldTransactionID" & _
                        " AND [fldPalletStockDateTime] = @fldPalletStockDateTime"

            ' Execute command
            Using cmdToExecute As New SqlCommand(strCommand, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                With cmdToExecute.Parameters
                    ' The key parameters are added first with explicit types. The caller's
                    ' parameter objects are then appended unchanged, so their own SqlDbType,
                    ' whether set or inferred, decides how each value is sent.
                    .Add("@fldPalletStockID", SqlDbType.BigInt).Value = lngfldPalletStockID
                    .Add("@fldTransactionID", SqlDbType.BigInt).Value = lngfldTransactionID
                    .Add("@fldPalletStockDateTime", SqlDbType.DateTime).Value = dtfldPalletStockDateTime
                    .AddRange(aspParams)
                End With

                ' The command runs inside the caller's transaction, so its effect becomes
                ' permanent only when the caller commits.
                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As System.Exception
            Throw New System.ApplicationException("clsDbPalletStockDetails.Update: Error updating record in table ""PalletStockDetails"": " & Ex.Message, Ex)
        End Try
    End Sub


    ' GetDataRow functions
    '------------------------------------------------------

    Friend Shared Function GetDataRow() As clsDrPalletStockDetails

        ' Stays Nothing when the query returns no rows; that is what callers get back for an empty
        ' result.
        Dim drData As clsDrPalletStockDetails = Nothing

        Try

            ' The query has no filter and no ORDER BY, so the row returned is whichever one the
            ' server delivers first.
            Const strCommand As String = "SELECT [fldPalletStockID], [fldTransactionID], [fldPalletStockDetailsCartonSold], [fldPalletStockDateTime]" & _
                    " FROM [PalletStockDetails]"

            ' Each call opens a new connection from the shared connection string, separate from
            ' any connection or transaction passed to Update.
            Using cnDatabase As New SqlConnection(Connection.PcsConnectionString)
                cnDatabase.Open()

                Using cmdToExecute As New SqlCommand(strCommand, cnDatabase)
                    cmdToExecute.CommandTimeout = 30

                    ' Fill runs the SELECT on the connection, which is already open, and loads the
                    ' result into the typed table.
                    Using daAdapter As New SqlDataAdapter(cmdToExecute)
                        Using dtData As New clsDtPalletStockDetails
                            daAdapter.Fill(dtData)
                            ' Only the first row is kept. The table is disposed when its Using
                            ' block ends, while the returned row object still refers to it through
                            ' its Table property.
                            If dtData.Rows.Count > 0 Then _
                                drData = dtData.Rows(0)
                        End Using
                    End Using
                End Using

                ' Close runs only on the success path. If an exception occurs, the surrounding
                ' Using block still disposes the connection.
                cnDatabase.Close()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As System.Exception
            Throw New System.ApplicationException("clsDbPalletStockDetails.GetDataRow: Error retrieving data from table ""PalletStockDetails"": " & Ex.Message, Ex)
        End Try

        Return drData

    End Function


    ''' <summary>
    ''' Returns the first row that matches every given column = value pair. With no parameters the
    ''' WHERE clause is left off, and the first row of the whole table comes back.
    ''' </summary>
    Friend Shared Function GetDataRow( _
            ByVal ParamArray aspParams() As SqlParameter _
            ) As clsDrPalletStockDetails

        Dim drData As clsDrPalletStockDetails = Nothing

        Try
            Dim strCommand As String
            Dim strParameters As New List(Of String)

            ' Process parameters
            strCommand = "SELECT [fldPalletStockID], [fldTransactionID], [fldPalletStockDetailsCartonSold], [fldPalletStockDateTime]" & _
                    " FROM [PalletStockDetails]"
            For Each spParam As SqlParameter In aspParams
                ' The '@' check runs before anything is sent to the server, so a bad name fails
                ' without opening a connection.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim removes '@' from both ends of the name, so '@fldTransactionID' becomes the
                ' column [fldTransactionID].
                strParameters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' Conditions are joined with AND. For example, '@fldPalletStockID' and
            ' '@fldTransactionID' give WHERE [fldPalletStockID] = @fldPalletStockID AND
            ' [fldTransactionID] = @fldTransactionID.
            If strParameters.Count > 0 Then _
                    strCommand &= " WHERE " & Join(strParameters.ToArray(), " AND ")

            ' Execute command
            Using cnDatabase As New SqlConnection(Connection.PcsConnectionString)
                cnDatabase.Open()

                Using cmdToExecute As New SqlCommand(strCommand, cnDatabase)
                    cmdToExecute.CommandTimeout = 30
                    ' The same parameter objects that named the columns now supply the values, so
                    ' each placeholder in the text has a matching parameter.
                    cmdToExecute.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlDataAdapter(cmdToExecute)
                        Using dtData As New clsDtPalletStockDetails
                            daAdapter.Fill(dtData)
                            ' Even when several rows match the filter, only the first is returned.
                            If dtData.Rows.Count > 0 Then _
                                    drData = dtData.Rows(0)
                        End Using
                    End Using
                End Using

                cnDatabase.Close()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As System.Exception
            Throw New System.ApplicationException("clsDbPalletStockDetails.GetDataRow: Error retrieving data from table ""PalletStockDetails"": " & Ex.Message, Ex)
        End Try

        Return drData

    End Function


    ''' <summary>
    ''' Works like the filtered GetDataRow, except that each parameter's comparison operator is
    ''' chosen from the runtime type of its Value.
    ''' </summary>
    Friend Shared Function GetDataRowLike( _
                ByVal ParamArray aspParams() As SqlParameter _
                ) As clsDrPalletStockDetails

        Dim drData As clsDrPalletStockDetails = Nothing

        Try
            Dim strCommand As String
            Dim strParameters As New List(Of String)

            ' Process parameters
            strCommand = "SELECT [fldPalletStockID], [fldTransactionID], [fldPalletStockDetailsCartonSold], [fldPalletStockDateTime]" & _
                    " FROM [PalletStockDetails]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' A String value is compared with LIKE, so the caller adds any wildcards: a value
                ' of '12%' matches entries beginning with 12. Values of other types, such as Long,
                ' DateTime or Boolean, fall through to '='.
                If TypeOf spParam.Value Is String Then
                    strParameters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    strParameters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If strParameters.Count > 0 Then _
                    strCommand &= " WHERE " & Join(strParameters.ToArray(), " AND ")

            ' Execute command
            Using cnDatabase As New SqlConnection(Connection.PcsConnectionString)
                cnDatabase.Open()

                Using cmdToExecute As New SqlCommand(strCommand, cnDatabase)
                    cmdToExecute.CommandTimeout = 30
                    ' The parameters go in unchanged, so a String passed for LIKE is sent with
                    ' whatever SqlDbType the parameter carries.
                    cmdToExecute.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlDataAdapter(cmdToExecute)
                        Using dtData As New clsDtPalletStockDetails
                            daAdapter.Fill(dtData)
                            If dtData.Rows.Count > 0 Then _
                                    drData = dtData.Rows(0)
                        End Using
                    End Using
                End Using

                cnDatabase.Close()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As System.Exception
            Throw New System.ApplicationException("clsDbPalletStockDetails.GetDataRow: Error retrieving data from table ""PalletStockDetails"": " & Ex.Message, Ex)
        End Try

        Return drData

    End Function


    ''' <summary>
    ''' Looks up the row for one complete key and returns Nothing when no row has all three values.
    ''' </summary>
    Friend Shared Function GetDataRow( _
            ByVal lngfldPalletStockID As Long, _
            ByVal lngfldTransactionID As Long, _
            ByVal dtfldPalletStockDateTime As DateTime _
            ) As clsDrPalletStockDetails

        Dim drData As clsDrPalletStockDetails = Nothing

        Try

            Const strCommand As String = "SELECT [fldPalletStockID], [fldTransactionID], [fldPalletStockDetailsCartonSold], [fldPalletStockDateTime]" & _
                    " FROM [PalletStockDetails]" & _
                    " WHERE [fldPalletStockID] = @fldPalletStockID" & _
                    " AND [fldTransactionID] = @fldTransactionID" & _
                    " AND [fldPalletStockDateTime] = @fldPalletStockDateTime"

            Using cnDatabase As New SqlConnection(Connection.PcsConnectionString)
                cnDatabase.Open()

                Using cmdToExecute As New SqlCommand(strCommand, cnDatabase)
                    cmdToExecute.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the .NET value: BigInt for Long and
                    ' DateTime for DateTime, the same types Update sets explicitly.
                    cmdToExecute.Parameters.AddWithValue("@fldPalletStockID", lngfldPalletStockID)
                    cmdToExecute.Parameters.AddWithValue("@fldTransactionID", lngfldTransactionID)
                    cmdToExecute.Parameters.AddWithValue("@fldPalletStockDateTime", dtfldPalletStockDateTime)

                    Using daAdapter As New SqlDataAdapter(cmdToExecute)
                        Using dtData As New clsDtPalletStockDetails
                            daAdapter.Fill(dtData)
                            ' When the three key columns identify a unique row, at most one row
                            ' can come back here.
                            If dtData.Rows.Count > 0 Then _
                                drData = dtData.Rows(0)
                        End Using
                    End Using
                End Using

                cnDatabase.Close()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As System.Exception
            Throw New System.ApplicationException("clsDbPalletStockDetails.GetDataRow: Error retrieving data from table ""PalletStockDetails"": " & Ex.Message, Ex)
        End Try

        Return drData

    End Function


    ' GetDataTable functions
    '------------------------------------------------------

    Friend Shared Function GetDataTable() As clsDtPalletStockDetails

        ' Left unassigned until the adapter block runs. Any earlier failure throws out of the
        ' method, so the Return below is reached only with a filled table.
        Dim dtData As clsDtPalletStockDetails
        Try

            Const strCommand As String = "SELECT [fldPalletStockID], [fldTransactionID], [fldPalletStockDetailsCartonSold], [fldPalletStockDateTime]" & _
                    " FROM [PalletStockDetails]"

            Using cnDatabase As New SqlConnection(Connection.PcsConnectionString)
                cnDatabase.Open()

                Using cmdToExecute As New SqlCommand(strCommand, cnDatabase)
                    ' Thirty seconds applies to running the SELECT. Connecting is governed
                    ' separately by the connection string's timeout.
                    cmdToExecute.CommandTimeout = 30

                    Using daAdapter As New SqlDataAdapter(cmdToExecute)
                        ' Created without a Using because it is returned. From here the caller
                        ' owns the table and is responsible for disposing it.
                        dtData = New clsDtPalletStockDetails
                        daAdapter.Fill(dtData)
                    End Using
                End Using

                cnDatabase.Close()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As System.Exception
            Throw New System.ApplicationException("clsDbPalletStockDetails.GetDataTable: Error retrieving data from table ""PalletStockDetails"": " & Ex.Message, Ex)
        End Try

        Return dtData

    End Function


    ''' <summary>
    ''' Returns every row ordered by an ORDER BY text that the caller writes. An ORDER BY cannot be
    ''' a query parameter, so the text is checked and then concatenated.
    ''' </summary>
    Friend Shared Function GetDataTableSort( _
            ByVal strOrderBy As String _
            ) As clsDtPalletStockDetails

        Dim dtData As clsDtPalletStockDetails
        Try
            ' Checked before any connection is opened. A Nothing, empty or non-matching clause
            ' throws here, and the handler below wraps that exception like any other.
            If Not IsSafeSortClause(strOrderBy) Then _
                    Throw New ApplicationException("Invalid sort clause: " & strOrderBy)

            Dim strCommand As String = "SELECT [fldPalletStockID], [fldTransactionID], [fldPalletStockDetailsCartonSold], [fldPalletStockDateTime]" & _
                    " FROM [PalletStockDetails]" & _
                    " ORDER BY " & strOrderBy

            Using cnDatabase As New SqlConnection(Connection.PcsConnectionString)
                cnDatabase.Open()

                Using cmdToExecute As New SqlCommand(strCommand, cnDatabase)
                    cmdToExecute.CommandTimeout = 30

                    Using daAdapter As New SqlDataAdapter(cmdToExecute)
                        dtData = New clsDtPalletStockDetails
                        daAdapter.Fill(dtData)
                    End Using
                End Using

                cnDatabase.Close()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As System.Exception
            Throw New System.ApplicationException("clsDbPalletStockDetails.GetDataTable: Error retrieving data from table ""PalletStockDetails"": " & Ex.Message, Ex)
        End Try

        Return dtData

    End Function


    ''' <summary>
    ''' Returns all rows that match every column = value pair. With no parameters it returns the
    ''' whole table, like the parameterless overload.
    ''' </summary>
    Friend Shared Function GetDataTable( _
                ByVal ParamArray aspParams() As SqlParameter _
            ) As clsDtPalletStockDetails

        Dim dtData As clsDtPalletStockDetails

        Try
            Dim strCommand As String
            Dim strParameters As New List(Of String)

            ' Process parameters
            strCommand = "SELECT [fldPalletStockID], [fldTransactionID], [fldPalletStockDetailsCartonSold], [fldPalletStockDateTime]" & _
                    " FROM [PalletStockDetails]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Name handling is the same as in the filtered GetDataRow: '@fldTransactionID'
                ' becomes [fldTransactionID] = @fldTransactionID.
                strParameters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If strParameters.Count > 0 Then _
                    strCommand &= " WHERE " & Join(strParameters.ToArray(), " AND ")

            ' Execute command
            Using cnDatabase As New SqlConnection(Connection.PcsConnectionString)
                cnDatabase.Open()

                Using cmdToExecute As New SqlCommand(strCommand, cnDatabase)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlDataAdapter(cmdToExecute)
                        dtData = New clsDtPalletStockDetails
                        ' An empty result still yields a table with no rows, never Nothing.
                        daAdapter.Fill(dtData)
                    End Using
                End Using

                cnDatabase.Close()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As System.Exception
            Throw New System.ApplicationException("clsDbPalletStockDetails.GetDataTable: Error retrieving data from table ""PalletStockDetails"": " & Ex.Message, Ex)
        End Try

        Return dtData

    End Function


    ''' <summary>
    ''' Filters the same way as the parameter overload of GetDataTable and then orders the result.
    ''' The sort check runs after the WHERE text is built but still before any connection is opened.
    ''' </summary>
    Friend Shared Function GetDataTableSort( _
                ByVal strOrderBy As String, _
                ByVal ParamArray aspParams() As SqlParameter _
            ) As clsDtPalletStockDetails

        Dim dtData As clsDtPalletStockDetails

        Try
            Dim strCommand As String
            Dim strParameters As New List(Of String)

            ' Process parameters
            strCommand = "SELECT [fldPalletStockID], [fldTransactionID], [fldPalletStockDetailsCartonSold], [fldPalletStockDateTime]" & _
                    " FROM [PalletStockDetails]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                strParameters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If strParameters.Count > 0 Then _
                    strCommand &= " WHERE " & Join(strParameters.ToArray(), " AND ")
            If Not IsSafeSortClause(strOrderBy) Then _
                    Throw New ApplicationException("Invalid sort clause: " & strOrderBy)
            ' ORDER BY is appended after WHERE, for example WHERE [fldTransactionID] =
            ' @fldTransactionID ORDER BY fldPalletStockDateTime DESC.
            strCommand &= " ORDER BY " & strOrderBy

            ' Execute command
            Using cnDatabase As New SqlConnection(Connection.PcsConnectionString)
                cnDatabase.Open()

                Using cmdToExecute As New SqlCommand(strCommand, cnDatabase)
                    cmdToExecute.CommandTimeout = 30
                    ' Only the filter values are parameters. The sort text is already part of the
                    ' command string.
                    cmdToExecute.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlDataAdapter(cmdToExecute)
                        dtData = New clsDtPalletStockDetails
                        daAdapter.Fill(dtData)
                    End Using
                End Using

                cnDatabase.Close()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As System.Exception
            Throw New System.ApplicationException("clsDbPalletStockDetails.GetDataTable: Error retrieving data from table ""PalletStockDetails"": " & Ex.Message, Ex)
        End Try

        Return dtData

    End Function


    ''' <summary>
    ''' Returns all rows where String-valued parameters match by LIKE and parameters of other types
    ''' match by equality, with every condition joined by AND.
    ''' </summary>
    Friend Shared Function GetDataTableLike( _
                ByVal ParamArray aspParams() As SqlParameter _
            ) As clsDtPalletStockDetails

        Dim dtData As clsDtPalletStockDetails

        Try
            Dim strCommand As String
            Dim strParameters As New List(Of String)

            ' Process parameters
            strCommand = "SELECT [fldPalletStockID], [fldTransactionID], [fldPalletStockDetailsCartonSold], [fldPalletStockDateTime]" & _
                    " FROM [PalletStockDetails]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' As in GetDataRowLike, the runtime type of Value, not the parameter's SqlDbType,
                ' decides between LIKE and '='.
                If TypeOf spParam.Value Is String Then
                    strParameters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    strParameters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If strParameters.Count > 0 Then _
                    strCommand &= " WHERE " & Join(strParameters.ToArray(), " AND ")

            ' Execute command
            Using cnDatabase As New SqlConnection(Connection.PcsConnectionString)
                cnDatabase.Open()

                Using cmdToExecute As New SqlCommand(strCommand, cnDatabase)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlDataAdapter(cmdToExecute)
                        dtData = New clsDtPalletStockDetails
                        daAdapter.Fill(dtData)
                    End Using
                End Using

                cnDatabase.Close()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As System.Exception
            Throw New System.ApplicationException("clsDbPalletStockDetails.GetDataTable: Error retrieving data from table ""PalletStockDetails"": " & Ex.Message, Ex)
        End Try

        Return dtData

    End Function


    ''' <summary>
    ''' Combines the LIKE-or-equality filtering of GetDataTableLike with a checked ORDER BY clause.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort( _
                ByVal strOrderBy As String, _
                ByVal ParamArray aspParams() As SqlParameter _
            ) As clsDtPalletStockDetails

        Dim dtData As clsDtPalletStockDetails

        Try
            Dim strCommand As String
            Dim strParameters As New List(Of String)

            ' Process parameters
            strCommand = "SELECT [fldPalletStockID], [fldTransactionID], [fldPalletStockDetailsCartonSold], [fldPalletStockDateTime]" & _
                    " FROM [PalletStockDetails]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    strParameters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    strParameters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If strParameters.Count > 0 Then _
                    strCommand &= " WHERE " & Join(strParameters.ToArray(), " AND ")
            ' The sort check follows the same rules as in GetDataTableSort. A rejected clause
            ' stops the call before a connection is opened.
            If Not IsSafeSortClause(strOrderBy) Then _
                    Throw New ApplicationException("Invalid sort clause: " & strOrderBy)
            strCommand &= " ORDER BY " & strOrderBy

            ' Execute command
            Using cnDatabase As New SqlConnection(Connection.PcsConnectionString)
                cnDatabase.Open()

                Using cmdToExecute As New SqlCommand(strCommand, cnDatabase)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlDataAdapter(cmdToExecute)
                        dtData = New clsDtPalletStockDetails
                        daAdapter.Fill(dtData)
                    End Using
                End Using

                cnDatabase.Close()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As System.Exception
            Throw New System.ApplicationException("clsDbPalletStockDetails.GetDataTable: Error retrieving data from table ""PalletStockDetails"": " & Ex.Message, Ex)
        End Try

        Return dtData

    End Function


    ''' <summary>
    ''' Returns the rows for one complete key as a table rather than a single row, so a key that is
    ''' not present gives an empty table instead of Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable( _
            ByVal lngfldPalletStockID As Long, _
            ByVal lngfldTransactionID As Long, _
            ByVal dtfldPalletStockDateTime As DateTime _
            ) As clsDtPalletStockDetails

        Dim dtData As clsDtPalletStockDetails

        Try

            Const strCommand As String = "SELECT [fldPalletStockID], [fldTransactionID], [fldPalletStockDetailsCartonSold], [fldPalletStockDateTime]" & _
                    " FROM [PalletStockDetails]" & _
                    " WHERE [fldPalletStockID] = @fldPalletStockID" & _
                    " AND [fldTransactionID] = @fldTransactionID" & _
                    " AND [fldPalletStockDateTime] = @fldPalletStockDateTime"

            Using cnDatabase As New SqlConnection(Connection.PcsConnectionString)
                cnDatabase.Open()

                Using cmdToExecute As New SqlCommand(strCommand, cnDatabase)
                    cmdToExecute.CommandTimeout = 30
                    ' Parameter names here must match the placeholders in the constant text above.
                    ' The types are inferred from the Long and DateTime arguments.
                    cmdToExecute.Parameters.AddWithValue("@fldPalletStockID", lngfldPalletStockID)
                    cmdToExecute.Parameters.AddWithValue("@fldTransactionID", lngfldTransactionID)
                    cmdToExecute.Parameters.AddWithValue("@fldPalletStockDateTime", dtfldPalletStockDateTime)

                    Using daAdapter As New SqlDataAdapter(cmdToExecute)
                        dtData = New clsDtPalletStockDetails
                        daAdapter.Fill(dtData)
                    End Using
                End Using

                cnDatabase.Close()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As System.Exception
            Throw New System.ApplicationException("clsDbPalletStockDetails.GetDataTable: Error retrieving data from table ""PalletStockDetails"": " & Ex.Message, Ex)
        End Try

        Return dtData

    End Function


    ''' <summary>
    ''' Checks that a sort clause holds only column names, each optionally followed by ASC or DESC
    ''' </summary>
    Private Shared Function IsSafeSortClause(ByVal strOrderBy As String) As Boolean
        ' Accepts one or more comma-separated items built from word characters, square brackets
        ' and dots, each optionally followed by ASC or DESC in any letter case, with spaces
        ' allowed around them. For example, '[fldTransactionID] desc, fldPalletStockID' matches.
        ' An empty string, a trailing comma, a semicolon, a quote or a parenthesis all fail. Names
        ' are not compared with the table's columns, so an unknown name passes here and fails in
        ' SQL Server. AndAlso returns False for Nothing before Regex is called.
        Return strOrderBy IsNot Nothing AndAlso _
                Regex.IsMatch(strOrderBy, "^\s*[\w\[\]\.]+(\s+(ASC|DESC))?(\s*,\s*[\w\[\]\.]+(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase)
    End Function


End Class
