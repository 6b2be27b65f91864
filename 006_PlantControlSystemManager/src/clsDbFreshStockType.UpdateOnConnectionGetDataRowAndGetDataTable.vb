' Reads and updates rows of the FreshStockType table through SqlClient, adding to the rest of
' clsDbFreshStockType. The Update overloads run one UPDATE keyed on fldFreshStockTypeID over a
' connection the caller supplies and has already opened, optionally inside the caller's
' SqlTransaction. The GetDataRow and GetDataTable families instead open their own connection from
' Connection.PcsConnectionString, fill a new clsDtFreshStockType through a SqlDataAdapter, and
' return either that table or its first row. ParamArray overloads turn each SqlParameter name into
' a column test or assignment, and the Sort overloads pass the caller's sort text through
' BuildOrderBy before appending it. Every method rethrows ThreadAbortException unchanged and wraps
' any other failure in an ApplicationException whose InnerException is the original.
Option Strict Off
Option Explicit On
Imports System
Imports System.Data
Imports System.Data.SqlClient
Partial Friend NotInheritable Class clsDbFreshStockType

    '
    '*** Field name constants
    '

    '
    '*** Builds an ORDER BY list from column names of this table with optional ASC/DESC
    '
    Private Shared Function BuildOrderBy(ByVal strOrderBy As String) As String
        ' Only these three column constants are accepted as sort columns. Any other name in the
        ' sort text is rejected, and the emitted ORDER BY is built from the constants rather than
        ' from the caller's text.
        Dim astrColumns() As String = {FieldNamefldFreshStockTypeID, FieldNamefldFreshStockTypeDescription, FieldNamefldFreshStockTypeActive}
        Dim liTerms As New List(Of String)
        ' Each comma-separated term is checked and rebuilt on its own. An empty or all-blank term
        ' splits into zero parts and throws below. An empty input string or a trailing comma, as
        ' in "X,", produces such a term.
        For Each strTerm As String In strOrderBy.Split(","c)
            ' Any run of spaces, tabs or line breaks separates the column from its direction word,
            ' so "col   DESC" and a tab-separated "col DESC" both give two parts.
            Dim astrParts() As String = strTerm.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            ' A term must be a column alone, or a column plus one direction word. Three words,
            ' such as "col DESC NULLS", throw, and the message quotes the whole input rather than
            ' the bad term.
            If astrParts.Length < 1 OrElse astrParts.Length > 2 Then Throw New System.ApplicationException("Invalid sort expression: " & strOrderBy)
            ' Square brackets are removed wherever they occur, so "[FreshStockType].[col]" becomes
            ' "FreshStockType.col" before the table prefix is checked.
            Dim strColumn As String = astrParts(0).Replace("[", "").Replace("]", "")
            ' A leading table qualifier is dropped in any letter case, leaving only the column
            ' part to compare against the known names.
            If strColumn.StartsWith("FreshStockType.", StringComparison.OrdinalIgnoreCase) Then strColumn = strColumn.Substring("FreshStockType.".Length)
            ' Array.Find returns Nothing when no constant equals the column ignoring case. When
            ' one does, the constant's own spelling is used, not the caller's.
            Dim strMatch As String = Array.Find(astrColumns, Function(c As String) String.Equals(c, strColumn, StringComparison.OrdinalIgnoreCase))
            If strMatch Is Nothing Then Throw New System.ApplicationException("Invalid sort expression: " & strOrderBy)
            ' The matched name is re-bracketed here, so every emitted identifier comes from the
            ' constant list.
            Dim strTermSql As String = "[" & strMatch & "]"
            ' With no direction word the term gets no suffix, and SQL Server's default ascending
            ' order applies.
            If astrParts.Length = 2 Then
                If String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) Then
                    strTermSql &= " ASC"
                ElseIf String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
                    strTermSql &= " DESC"
                Else
                    ' Any second word other than ASC or DESC, in any letter case (for example "col
                    ' DOWN"), rejects the whole expression.
                    Throw New System.ApplicationException("Invalid sort expression: " & strOrderBy)
                End If
            End If
            liTerms.Add(strTermSql)
        Next
        ' Terms keep the caller's order. For example, "x desc, y", where x and y match two of the
        ' constants, becomes "[X] DESC, [Y]", with X and Y spelled as those constants are.
        Return String.Join(", ", liTerms.ToArray)
    End Function

    '
    '*** Main Update method (Row) without Transaction
    '
    ''' <summary>
    ''' Updates a clsDrFreshStockType in the database (Update Record in database table).
    ''' </summary>
    ''' <param name="scConnection">The System.Data.SqlClient.SqlConnection to the database.</param>
    ''' <param name="drRow">The clsDrFreshStockType to Update.</param>
    ''' <exception cref="System.ApplicationException" />
    Friend Shared Sub Update(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal drRow As clsDrFreshStockType)
        Try
            ' The statement sets only the description and the active flag. fldFreshStockTypeID
            ' appears only in the WHERE clause, so this overload never changes the key itself.
            Dim strSql As String = "UPDATE [FreshStockType] SET [fldFreshStockTypeDescription] = @fldFreshStockTypeDescription, [fldFreshStockTypeActive] = @fldFreshStockTypeActive WHERE [fldFreshStockTypeID] = @fldFreshStockTypeID"
            ' The command is built on the caller's connection. That connection must already be
            ' open, because nothing here opens or closes it.
            Using scCommand As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSql, scConnection)
                ' Each command waits up to 30 seconds before SqlClient raises a timeout, which is
                ' then wrapped like any other failure.
                scCommand.CommandTimeout = 30
                ' Values are read from drRow by the field-name constants and passed as the row
                ' holds them, so a DBNull in the row is sent as SQL NULL. The explicit SqlDbType
                ' values fix the server types as bigint, varchar and bit instead of letting them
                ' be inferred.
                scCommand.Parameters.Add("@fldFreshStockTypeID", SqlDbType.BigInt).Value = drRow(clsDbFreshStockType.FieldNamefldFreshStockTypeID)
                scCommand.Parameters.Add("@fldFreshStockTypeDescription", SqlDbType.VarChar).Value = drRow(clsDbFreshStockType.FieldNamefldFreshStockTypeDescription)
                scCommand.Parameters.Add("@fldFreshStockTypeActive", SqlDbType.Bit).Value = drRow(clsDbFreshStockType.FieldNamefldFreshStockTypeActive)
                ' The affected-row count is discarded, so an ID that matches no row completes
                ' without any error.
                scCommand.ExecuteNonQuery()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            ' ThreadAbortException is rethrown as is, so a thread abort is not turned into a data
            ' error. Every other exception is wrapped below, with the table name in the message
            ' and the original as InnerException.
            Throw
        Catch exp As System.Exception
            ' The wrapped message names the table and repeats the inner message, so a log entry is
            ' readable without unwrapping.
            Throw New System.ApplicationException("clsDbFreshStockType.Update: Error updating record in table """ & "FreshStockType" & """: " & exp.Message, exp)
        End Try
    End Sub

    '
    '*** Secondary Update method (Single Parameters) without Transaction
    '
    ''' <summary>
    ''' Update Record in database table.
    ''' </summary>
    ''' <param name="scConnection">The System.Data.SqlClient.SqlConnection to the database.</param>
    ''' <exception cref="System.ApplicationException" />
    Friend Shared Sub Update(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal lngfldFreshStockTypeID As Long, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)
        Dim strSql As String 
        Dim liParamStrings As New List(Of String)
        Try
            ' The SET list is checked and built before the command exists, so a bad parameter name
            ' fails without any round trip to the database.
            For Each spParam As SqlParameter In aspParams
                ' Each name must start with '@' because it also serves as the SQL placeholder.
                ' This ApplicationException is itself caught below and wrapped in a second one.
                If (Not spParam.ParameterName.StartsWith("@")) Then Throw (New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName))
                ' The column name is the parameter name without its leading '@'. For example,
                ' "@fldFreshStockTypeActive" produces "[fldFreshStockTypeActive] =
                ' @fldFreshStockTypeActive". Only the columns passed in are changed.
                liParamStrings.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters the SET list is empty, the server rejects the statement, and the
            ' error surfaces as an ApplicationException.
            strSql = "UPDATE [FreshStockType] SET " & String.Join(", ", liParamStrings.ToArray) & " WHERE [fldFreshStockTypeID] = @fldFreshStockTypeID"
            Using scCommand As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                ' The key is always added here under @fldFreshStockTypeID, so callers pass only
                ' the columns to change, not the key.
                scCommand.Parameters.Add("@fldFreshStockTypeID", SqlDbType.BigInt).Value = lngfldFreshStockTypeID
                ' The caller's own SqlParameter objects are added to this command. SqlClient lets
                ' a parameter belong to only one collection at a time, so a parameter still
                ' attached to another command raises an error here.
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As System.Exception
            Throw New System.ApplicationException("clsDbFreshStockType.Update: Error updating record in table """ & "FreshStockType" & """: " & exp.Message, exp)
        End Try
    End Sub

    '
    '*** Secondary Update method (Typed Parameters) with Transaction
    '
    ''' <summary>
    ''' Update Record in database table.
    ''' </summary>
    ''' <param name="scConnection">The System.Data.SqlClient.SqlConnection to the database.</param>
    ''' <exception cref="System.ApplicationException" />
    Friend Shared Sub Update(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldFreshStockTypeID As Long, ByVal strfldFreshStockTypeDescription As String, ByVal blnfldFreshStockTypeActive As Boolean)
        Try
            Dim strSql As String = "UPDATE [FreshStockType] SET [fldFreshStockTypeDescription] = @fldFreshStockTypeDescription, [fldFreshStockTypeActive] = @fldFreshStockTypeActive WHERE [fldFreshStockTypeID] = @fldFreshStockTypeID"
            ' Passing stTransaction enlists the command in the caller's transaction, which
            ' SqlClient requires to belong to scConnection. Committing or rolling back stays with
            ' the caller.
            Using scCommand As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' Unlike the row overloads, values come straight from typed arguments, so the
                ' active flag can never be DBNull here.
                scCommand.Parameters.Add("@fldFreshStockTypeID", SqlDbType.BigInt).Value = lngfldFreshStockTypeID
                scCommand.Parameters.Add("@fldFreshStockTypeDescription", SqlDbType.VarChar).Value = strfldFreshStockTypeDescription
                scCommand.Parameters.Add("@fldFreshStockTypeActive", SqlDbType.Bit).Value = blnfldFreshStockTypeActive
                scCommand.ExecuteNonQuery()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As System.Exception
            Throw New System.ApplicationException("clsDbFreshStockType.Update: Error updating record in table """ & "FreshStockType" & """: " & exp.Message, exp)
        End Try
    End Sub

    '
    '*** Main Update method (Row) with Transaction
    '
    ''' <summary>
    ''' Updates a clsDrFreshStockType in the database (Update Record in database table).
    ''' </summary>
    ''' <param name="scConnection">The System.Data.SqlClient.SqlConnection to the database.</param>
    ''' <param name="drRow">The clsDrFreshStockType to Update.</param>
    ''' <exception cref="System.ApplicationException" />
    Friend Shared Sub Update(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrFreshStockType)
        Try
            Dim strSql As String = "UPDATE [FreshStockType] SET [fldFreshStockTypeDescription] = @fldFreshStockTypeDescription, [fldFreshStockTypeActive] = @fldFreshStockTypeActive WHERE [fldFreshStockTypeID] = @fldFreshStockTypeID"
            ' Same statement and parameters as the row overload without a transaction; the only
            ' difference is that the command is enlisted in stTransaction.
            Using scCommand As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldFreshStockTypeID", SqlDbType.BigInt).Value = drRow(clsDbFreshStockType.FieldNamefldFreshStockTypeID)
                scCommand.Parameters.Add("@fldFreshStockTypeDescription", SqlDbType.VarChar).Value = drRow(clsDbFreshStockType.FieldNamefldFreshStockTypeDescription)
                scCommand.Parameters.Add("@fldFreshStockTypeActive", SqlDbType.Bit).Value = drRow(clsDbFreshStockType.FieldNamefldFreshStockTypeActive)
                scCommand.ExecuteNonQuery()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As System.Exception
            Throw New System.ApplicationException("clsDbFreshStockType.Update: Error updating record in table """ & "FreshStockType" & """: " & exp.Message, exp)
        End Try
    End Sub

    '
    '*** Secondary Update method (Single Parameters) with Transaction
    '
    ''' <summary>
    ''' Update Record in database table.
    ''' </summary>
    ''' <param name="scConnection">The System.Data.SqlClient.SqlConnection to the database.</param>
    ''' <exception cref="System.ApplicationException" />
    Friend Shared Sub Update(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldFreshStockTypeID As Long, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)
        Dim strSql As String 
        Dim liParamStrings As New List(Of String)
        Try
            For Each spParam As SqlParameter In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then Throw (New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName))
                liParamStrings.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next
            ' Builds the SET list exactly as the ParamArray overload without a transaction does.
            ' The key placeholder is again supplied by the method itself, not by the caller.
            strSql = "UPDATE [FreshStockType] SET " & String.Join(", ", liParamStrings.ToArray) & " WHERE [fldFreshStockTypeID] = @fldFreshStockTypeID"
            ' Enlisting in stTransaction lets this update be committed or rolled back together
            ' with the caller's other statements on the same connection.
            Using scCommand As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldFreshStockTypeID", SqlDbType.BigInt).Value = lngfldFreshStockTypeID
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As System.Exception
            Throw New System.ApplicationException("clsDbFreshStockType.Update: Error updating record in table """ & "FreshStockType" & """: " & exp.Message, exp)
        End Try
    End Sub

    '
    '*** GetDataRow method (No Parameters)
    '
    ''' <summary>
    ''' Returns a clsDrFreshStockType object filled with data read from the database
    ''' </summary>
    ''' <exception cref="System.ApplicationException" />
    Friend Shared Function GetDataRow() As clsDrFreshStockType
        ' drRow stays Nothing when the query returns no rows, which is how callers learn that
        ' nothing was found.
        Dim drRow As clsDrFreshStockType = Nothing
        Try
            ' There is no WHERE or ORDER BY, so the row kept is simply the first one the server
            ' delivers from the whole table.
            Dim strSql As String = "SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] FROM [FreshStockType]"
            ' Each read opens its own connection from Connection.PcsConnectionString rather than
            ' taking one from the caller, so reads never run inside a caller's transaction.
            Using scConnection As System.Data.SqlClient.SqlConnection = New System.Data.SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    Using sdaDataAdapter As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(scCommand)
                        Using dtTable As clsDtFreshStockType = New clsDtFreshStockType()
                            ' Fill loads every returned row into the typed table, even though only
                            ' the first is kept.
                            sdaDataAdapter.Fill(dtTable)
                            ' Rows(0) is a DataRow. Option Strict Off allows the narrowing
                            ' assignment to clsDrFreshStockType to be checked only at run time.
                            If dtTable.Rows.Count > 0 Then drRow = dtTable.Rows(0)
                        End Using
                    End Using
                End Using
                ' Close runs only on success. When an exception occurs, the Using block's disposal
                ' closes the connection instead.
                scConnection.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As System.Exception
            Throw New System.ApplicationException("clsDbFreshStockType.GetDataRow: Error retrieving data from table """ & "FreshStockType" & """: " & exp.Message, exp)
        End Try
        ' The return sits outside the Try, so a missing row yields Nothing rather than an
        ' exception.
        Return drRow
    End Function

    '
    '*** GetDataRow method (Single Parameters)
    '
    ''' <summary>
    ''' Returns a clsDrFreshStockType object filled with data read from the database
    ''' </summary>
    ''' <exception cref="System.ApplicationException" />
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDrFreshStockType
        Dim drRow As clsDrFreshStockType = Nothing
        Try
            Dim strSql As String 
            Dim spParam As SqlParameter
            Dim liParamStrings As New List(Of String)
            strSql = "SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] FROM [FreshStockType]"
            ' Each parameter adds one equality test on the column named after it. The tests are
            ' joined with AND, so all of them must hold.
            For Each spParam In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then Throw (New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName))
                ' Trim removes '@' from the name to form the column. For example,
                ' "@fldFreshStockTypeActive" gives "[fldFreshStockTypeActive] =
                ' @fldFreshStockTypeActive".
                liParamStrings.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters no WHERE clause is added, and the call behaves like the
            ' parameterless overload, returning the first row of the whole table.
            If (liParamStrings.Count > 0) Then strSql &= " WHERE " & String.Join(" AND ", liParamStrings.ToArray)
            Using scConnection As System.Data.SqlClient.SqlConnection = New System.Data.SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The parameters are attached after the SQL text is built, and the
                    ' placeholders written above find their values by name.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(scCommand)
                        Using dtTable As clsDtFreshStockType = New clsDtFreshStockType()
                            sdaDataAdapter.Fill(dtTable)
                            ' With several matches only the first returned row is kept. Since no
                            ' ORDER BY is used, the server decides which row that is.
                            If dtTable.Rows.Count > 0 Then drRow = dtTable.Rows(0)
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As System.Exception
            Throw New System.ApplicationException("clsDbFreshStockType.GetDataRow: Error retrieving data from table """ & "FreshStockType" & """: " & exp.Message, exp)
        End Try
        Return drRow
    End Function

    '
    '*** GetDataRowLike method (Single Parameters)
    '
    ''' <summary>
    ''' Returns a clsDrFreshStockType object filled with data read from the database
    ''' </summary>
    ''' <exception cref="System.ApplicationException" />
    Friend Overloads Shared Function GetDataRowLike(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDrFreshStockType
        Dim drRow As clsDrFreshStockType = Nothing
        Try
            Dim strSql As String 
            Dim spParam As SqlParameter
            Dim liParamStrings As New List(Of String)
            strSql = "SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] FROM [FreshStockType]"
            For Each spParam In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then Throw (New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName))
                ' String values are matched with LIKE, so the caller can supply % and _ wildcards.
                ' For example, "Fro%" matches any value beginning with "Fro", while a value
                ' without wildcards behaves much like equality. Every non-string value, including
                ' DBNull and Nothing, gets "=".
                If TypeOf spParam.Value Is String Then
                    liParamStrings.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    liParamStrings.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Join is the Visual Basic runtime function and yields the same AND-separated text as
            ' String.Join in the other overloads.
            If (liParamStrings.Count > 0) Then strSql &= " WHERE " & Join(liParamStrings.ToArray, " AND ")
            Using scConnection As System.Data.SqlClient.SqlConnection = New System.Data.SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(scCommand)
                        Using dtTable As clsDtFreshStockType = New clsDtFreshStockType()
                            sdaDataAdapter.Fill(dtTable)
                            If dtTable.Rows.Count > 0 Then drRow = dtTable.Rows(0)
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As System.Exception
            Throw New System.ApplicationException("clsDbFreshStockType.GetDataRow: Error retrieving data from table """ & "FreshStockType" & """: " & exp.Message, exp)
        End Try
        Return drRow
    End Function

    '
    '*** GetDataRow method (PrimaryKey)
    '
    Friend Shared Function GetDataRow(ByVal lngfldFreshStockTypeID As Long) As clsDrFreshStockType
        Dim drRow As clsDrFreshStockType = Nothing
        Try
            ' Looks up rows by the single key column. A missing ID returns Nothing, and otherwise
            ' the first matching row is kept.
            Dim strSql As String = "SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] FROM [FreshStockType] WHERE [fldFreshStockTypeID] = @fldFreshStockTypeID"
            Using scConnection As System.Data.SqlClient.SqlConnection = New System.Data.SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the Long argument. Long maps to
                    ' bigint, the same type the Update overloads set explicitly.
                    scCommand.Parameters.AddWithValue("@fldFreshStockTypeID", lngfldFreshStockTypeID)
                    Using sdaDataAdapter As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(scCommand)
                        Using dtTable As clsDtFreshStockType = New clsDtFreshStockType()
                            sdaDataAdapter.Fill(dtTable)
                            If dtTable.Rows.Count > 0 Then drRow = dtTable.Rows(0)
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As System.Exception
            Throw New System.ApplicationException("clsDbFreshStockType.GetDataRow: Error retrieving data from table """ & "FreshStockType" & """: " & exp.Message, exp)
        End Try
        Return drRow
    End Function

    '
    '*** GetDataTable method (No Parameters)
    '
    Friend Overloads Shared Function GetDataTable() As clsDtFreshStockType
        Try
            Dim strSql As String = "SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] FROM [FreshStockType]"
            Using scConnection As System.Data.SqlClient.SqlConnection = New System.Data.SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    Using sdaDataAdapter As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(scCommand)
                        ' Assigning to the function name sets the return value. A table with no
                        ' rows still comes back as an empty clsDtFreshStockType, not Nothing.
                        GetDataTable = New clsDtFreshStockType()
                        ' If Fill throws, the Catch below raises a wrapped exception instead of
                        ' returning, so no partly filled table reaches the caller.
                        sdaDataAdapter.Fill(GetDataTable)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As System.Exception
            Throw New System.ApplicationException("clsDbFreshStockType.GetDataTable: Error retrieving data from table """ & "FreshStockType" & """: " & exp.Message, exp)
        End Try
    End Function

    '
    '*** GetDataTableSort method (No Parameters)
    '
    Friend Overloads Shared Function GetDataTableSort(strOrderBy As String) As clsDtFreshStockType
        Try
            ' BuildOrderBy runs while the SQL text is built, before any connection opens, so an
            ' invalid sort expression fails without touching the database. Its
            ' ApplicationException becomes the InnerException of the one thrown by the Catch
            ' below.
            Dim strSql As String = "SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] FROM [FreshStockType] ORDER BY " & BuildOrderBy(strOrderBy)
            Using scConnection As System.Data.SqlClient.SqlConnection = New System.Data.SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    Using sdaDataAdapter As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(scCommand)
                        GetDataTableSort = New clsDtFreshStockType()
                        sdaDataAdapter.Fill(GetDataTableSort)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As System.Exception
            Throw New System.ApplicationException("clsDbFreshStockType.GetDataTable: Error retrieving data from table """ & "FreshStockType" & """: " & exp.Message, exp)
        End Try
    End Function

    '
    '*** GetDataTable method (Single Parameters)
    '
    Friend Overloads Shared Function GetDataTable(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDtFreshStockType
        Try
            Dim strSql As String 
            Dim spParam As SqlParameter
            Dim liParamStrings As New List(Of String)
            strSql = "SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] FROM [FreshStockType]"
            For Each spParam In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then Throw (New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName))
                liParamStrings.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' Works like GetDataRow with parameters, except that every matching row is returned
            ' instead of only the first.
            If (liParamStrings.Count > 0) Then strSql &= " WHERE " & String.Join(" AND ", liParamStrings.ToArray)
            Using scConnection As System.Data.SqlClient.SqlConnection = New System.Data.SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(scCommand)
                        GetDataTable = New clsDtFreshStockType()
                        sdaDataAdapter.Fill(GetDataTable)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As System.Exception
            Throw New System.ApplicationException("clsDbFreshStockType.GetDataTable: Error retrieving data from table """ & "FreshStockType" & """: " & exp.Message, exp)
        End Try
    End Function

    '
    '*** GetDataTableSort method (Single Parameters)
    '
    Friend Overloads Shared Function GetDataTableSort(strOrderBy As String, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDtFreshStockType
        Try
            Dim strSql As String 
            Dim spParam As SqlParameter
            Dim liParamStrings As New List(Of String)
            strSql = "SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] FROM [FreshStockType]"
            For Each spParam In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then Throw (New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName))
                liParamStrings.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If (liParamStrings.Count > 0) Then strSql &= " WHERE " & String.Join(" AND ", liParamStrings.ToArray)
            ' ORDER BY must follow WHERE in the SQL text, so the sort clause is appended only
            ' after the filter. An empty strOrderBy throws, because BuildOrderBy rejects empty
            ' terms.
            strSql &= " ORDER BY " & BuildOrderBy(strOrderBy)
            Using scConnection As System.Data.SqlClient.SqlConnection = New System.Data.SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(scCommand)
                        GetDataTableSort = New clsDtFreshStockType()
                        sdaDataAdapter.Fill(GetDataTableSort)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As System.Exception
            Throw New System.ApplicationException("clsDbFreshStockType.GetDataTable: Error retrieving data from table """ & "FreshStockType" & """: " & exp.Message, exp)
        End Try
    End Function

    '
    '*** GetDataTableLike method (Single Parameters)
    '
    Friend Overloads Shared Function GetDataTableLike(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDtFreshStockType
        Try
            Dim strSql As String 
            Dim spParam As SqlParameter
            Dim liParamStrings As New List(Of String)
            strSql = "SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] FROM [FreshStockType]"
            For Each spParam In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then Throw (New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName))
                ' Same rule as GetDataRowLike, with LIKE for string values and "=" for everything
                ' else, but all rows that satisfy every test are returned.
                If TypeOf spParam.Value Is String Then
                    liParamStrings.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    liParamStrings.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If (liParamStrings.Count > 0) Then strSql &= " WHERE " & Join(liParamStrings.ToArray, " AND ")
            Using scConnection As System.Data.SqlClient.SqlConnection = New System.Data.SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(scCommand)
                        GetDataTableLike = New clsDtFreshStockType()
                        sdaDataAdapter.Fill(GetDataTableLike)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As System.Exception
            Throw New System.ApplicationException("clsDbFreshStockType.GetDataTable: Error retrieving data from table """ & "FreshStockType" & """: " & exp.Message, exp)
        End Try
    End Function

    '
    '*** GetDataTableLikeSort method (Single Parameters)
    '
    Friend Overloads Shared Function GetDataTableLikeSort(strOrderBy As String, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDtFreshStockType
        Try
            Dim strSql As String 
            Dim spParam As SqlParameter
            Dim liParamStrings As New List(Of String)
            strSql = "SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] FROM [FreshStockType]"
            For Each spParam In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then Throw (New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName))
                If TypeOf spParam.Value Is String Then
                    liParamStrings.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    liParamStrings.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If (liParamStrings.Count > 0) Then strSql &= " WHERE " & Join(liParamStrings.ToArray, " AND ")
            ' The checked sort clause follows the mixed LIKE and equality filter. For example, a
            ' description value "Fro%" plus a one-column DESC sort gives "... WHERE [..] LIKE @..
            ' ORDER BY [..] DESC".
            strSql &= " ORDER BY " & BuildOrderBy(strOrderBy)
            Using scConnection As System.Data.SqlClient.SqlConnection = New System.Data.SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(scCommand)
                        GetDataTableLikeSort = New clsDtFreshStockType()
                        ' As in the other table readers, no matches gives an empty table, and a
                        ' Fill failure leads to a wrapped exception rather than a partial result.
                        sdaDataAdapter.Fill(GetDataTableLikeSort)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As System.Exception
            Throw New System.ApplicationException("clsDbFreshStockType.GetDataTable: Error retrieving data from table """ & "FreshStockType" & """: " & exp.Message, exp)
        End Try
    End Function

End Class
