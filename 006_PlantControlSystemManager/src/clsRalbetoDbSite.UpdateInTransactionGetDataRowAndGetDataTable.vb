' Reads and writes rows of the SQL Server table "Site" for clsRalbetoDbSite, returning results as
' the typed table clsRalbetoDtSite and its row type clsRalbetoDrSite. The two Update subs run on a
' connection and optional transaction that the caller owns. Each GetDataRow and GetDataTable
' function opens its own connection from Connection.RalbetoConnectionString, runs one SELECT with
' a 15 second timeout, and closes that connection. Filter overloads turn each SqlParameter's name
' into a column name in the SQL text, so IsSafeParameterName vets every name first. Sort overloads
' pass the caller's ORDER BY text through SafeOrderBy. Each Update and Get method rethrows
' ThreadAbortException unchanged and wraps any other failure, validation failures included, in an
' ApplicationException that keeps the original as its inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbSite

#Region " Field Name Constants "



#End Region

#Region " SQL Safety Helpers "

    ''' <summary>
    ''' Whitelist that SafeOrderBy checks each sort term against. It holds the field-name constants,
    ''' so a column added to the SELECT lists can only be sorted on after its constant is added here
    ''' too.
    ''' </summary>
    Private Shared ReadOnly astrSortColumns() As String = {FieldNameSiteID, FieldNameName, FieldNameSpotlessOrderUploadEndpoint, FieldNameSpotlessOrderUploadPassword, FieldNameWebOrderUploadEndpoint, FieldNameWebOrderUploadPassword, FieldNameEnabled}

    ' Accepts only a comma separated list of known columns, each optionally followed by ASC or DESC.
    Private Shared Function SafeOrderBy(strOrderBy As String) As String
        ' A Nothing argument is treated as an empty string. An empty string still yields one empty
        ' part, which fails the word-count test below, so an empty or missing sort order throws
        ' instead of producing "ORDER BY " with nothing after it.
        For Each strPart As String In If(strOrderBy, "").Split(","c)
            ' Runs of spaces collapse, so " Name   DESC " gives the two words "Name" and "DESC".
            ' Tabs are not separators, so a term such as "Name<tab>DESC" stays a single word and
            ' then fails the column lookup.
            Dim astrWords() As String = strPart.Trim().Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            ' A term is rejected if it has no words or more than two words, if its first word,
            ' with surrounding brackets stripped, is not a listed column (compared
            ' case-insensitively), or if its second word is anything other than ASC or DESC. For
            ' example, "name desc, [SiteID]" passes, while "Name DESC NULLS" has three words and
            ' fails.
            If astrWords.Length = 0 OrElse astrWords.Length > 2 _
                OrElse Not Array.Exists(astrSortColumns, Function(strColumn) String.Equals(strColumn, astrWords(0).Trim("["c, "]"c), StringComparison.OrdinalIgnoreCase)) _
                OrElse (astrWords.Length = 2 AndAlso Not (String.Equals(astrWords(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(astrWords(1), "DESC", StringComparison.OrdinalIgnoreCase))) Then
                ' The whole original string goes into the message, so the caller sees every term
                ' and not just the one that failed.
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
        Next
        ' The validated text is returned exactly as given, brackets and case included, and spliced
        ' straight into the SQL. No rebuilt form is returned, so every character that reaches the
        ' SQL has passed the checks above.
        Return strOrderBy
    End Function

    ' Parameter names become column names in the SQL text, so only plain identifiers are allowed.
    Private Shared Function IsSafeParameterName(strName As String) As Boolean
        ' The first character is skipped because callers check the leading "@" separately. Every
        ' remaining character must be a letter, a digit or an underscore. "@Name" passes, "@"
        ' alone fails the length test, and "@Na me" or "@@Name" fails on the space or the second
        ' "@". Char.IsLetterOrDigit also accepts non-ASCII letters.
        Return strName.Length > 1 AndAlso strName.Substring(1).All(Function(c) Char.IsLetterOrDigit(c) OrElse c = "_"c)
    End Function

#End Region

#Region " Record Update Subs "


	''' <summary>
	''' Update an existing record in table "Site".
	''' </summary>
	''' <param name="scConnection">A valid, open SqlConnection object.</param>
	''' <param name="stTransaction">Enlist in this SqlTransaction object. May be Nothing.</param>
	Friend Shared Sub Update( _
		scConnection As SqlConnection, _
		stTransaction As SqlTransaction, _
		drRow As clsRalbetoDbSite.clsRalbetoDrSite _
		)
		' Every failure inside this Try, including a connection or transaction mismatch raised by
		' SqlClient, leaves through one of the two Catch blocks below.
		Try

			' Writes every column except SiteID, which only identifies the row. The row's current
			' values are written whether or not they changed.
			Dim strSQL As String = "" _
			 & "UPDATE [Site] SET [Name] = @Name, [SpotlessOrderUploadEndpoint] = @SpotlessOrderUploadEndpoint, [SpotlessOrderUploadPassword] = @SpotlessOrderUploadPassword, [WebOrderUploadEndpoint] = @WebOrderUploadEndpoint, [WebOrderUploadPassword] = @WebOrderUploadPassword, [Enabled] = @Enabled WHERE [SiteID] = @SiteID" _
			 & ""

			' When stTransaction is Nothing, the command runs outside any transaction. If the
			' connection already has a pending transaction, SqlClient refuses a command that is
			' not enlisted in it, so callers must pass that same transaction.
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				' The timeout is in seconds and applies to ExecuteNonQuery below.
				scCommand.CommandTimeout = 15

				' Set Parameters
				scCommand.Parameters.Add("@SiteID", SqlDbType.Int).Value = drRow(FieldNameSiteID)
				' No sizes are set on the string parameters, so SqlClient derives each size from
				' the value. A value longer than the column is rejected by the server rather than
				' cut here.
				scCommand.Parameters.Add("@Name", SqlDbType.NVarChar).Value = drRow(FieldNameName)
				scCommand.Parameters.Add("@SpotlessOrderUploadEndpoint", SqlDbType.VarChar).Value = drRow(FieldNameSpotlessOrderUploadEndpoint)
				scCommand.Parameters.Add("@SpotlessOrderUploadPassword", SqlDbType.VarChar).Value = drRow(FieldNameSpotlessOrderUploadPassword)
				scCommand.Parameters.Add("@WebOrderUploadEndpoint", SqlDbType.VarChar).Value = drRow(FieldNameWebOrderUploadEndpoint)
				scCommand.Parameters.Add("@WebOrderUploadPassword", SqlDbType.VarChar).Value = drRow(FieldNameWebOrderUploadPassword)
				scCommand.Parameters.Add("@Enabled", SqlDbType.Bit).Value = drRow(FieldNameEnabled)

				' The affected-row count is discarded. A SiteID that matches no row updates
				' nothing and raises no error.
				scCommand.ExecuteNonQuery()

			End Using

		Catch Ex As System.Threading.ThreadAbortException

			' Rethrown unchanged so that a thread abort is not wrapped as an ordinary data error.
			Throw

		Catch Ex As Exception

			' The original exception stays available as InnerException, and its message is
			' repeated after the table name.
			Throw New ApplicationException("clsRalbetoDbSite.Update: Error updating record in table ""Site"": " & Ex.Message, Ex)

		End Try

	End Sub


	''' <summary>
	''' Update records in table "Site".
	''' </summary>
	''' <param name="scConnection">A valid, open SqlConnection object.</param>
	''' <param name="stTransaction">Enlist in this SqlTransaction object. May be Nothing.</param>
	Friend Shared Sub Update( _
		scConnection As SqlConnection, _
		stTransaction As SqlTransaction, _
	 	intSiteID As Integer, _
		ParamArray aspParams() As SqlParameter _
		)
		Try
			Dim strSQL As String
			' Collects one "[Column] = @Column" fragment per caller parameter, in the order the
			' parameters were passed.
			Dim strFieldList As New List(Of String)

			' Define field list.
			For Each spParam As SqlParameter In aspParams
				' The "@" prefix is needed both for SqlClient to bind the parameter and for the
				' column name to be derived from it below.
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If Not IsSafeParameterName(spParam.ParameterName) Then Throw New ApplicationException("Invalid parameter name. Parameter: " & spParam.ParameterName)
				' Only the leading "@" is stripped, so "@Name" becomes "[Name] = @Name". The
				' parameter name must therefore spell the target column exactly.
				strFieldList.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
			Next

			' For example, parameters @Name and @Enabled give "UPDATE [Site] SET [Name] = @Name,
			' [Enabled] = @Enabled WHERE [SiteID] = @SiteID".
			strSQL = "" _
			 & "UPDATE [Site] SET " & String.Join(", ", strFieldList.ToArray()) _
			 & " WHERE [SiteID] = @SiteID" _
			 & ""

			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				' SiteID comes from its own argument rather than from aspParams, so the key is
				' always bound as an Int.
				scCommand.Parameters.Add("@SiteID", SqlDbType.Int).Value = intSiteID
				' A SqlParameter can belong to only one SqlParameterCollection at a time. Each
				' call therefore needs parameter objects that are not already attached to another
				' command.
				scCommand.Parameters.AddRange(aspParams)

				' As in the row-based Update, a SiteID with no matching row changes nothing and
				' raises no error.
				scCommand.ExecuteNonQuery()
			End Using

		Catch Ex As System.Threading.ThreadAbortException

			Throw

		Catch Ex As Exception

			Throw New ApplicationException("clsRalbetoDbSite.Update: Error updating record in table ""Site"": " & Ex.Message, Ex)

		End Try
	End Sub

#End Region

#Region " GetDataRow Functions "

    '''<summary>
    '''Gets the first DataRow object in table "Site".
    '''</summary>
    '''<returns>A DataRow object or Nothing if the row was not found.</returns>
    Friend Shared Function GetDataRow() As clsRalbetoDbSite.clsRalbetoDrSite

        Try
            ' The result stays Nothing unless the table filled below has at least one row.
            GetDataRow = Nothing

            Dim strSQL As String = "" _
             & "SELECT [SiteID], [Name], [SpotlessOrderUploadEndpoint], [SpotlessOrderUploadPassword], [WebOrderUploadEndpoint], [WebOrderUploadPassword], [Enabled] FROM [Site]" _
             & ""

            ' A fresh connection is opened for each call, so this read never joins a transaction
            ' the caller holds open. It cannot see that transaction's uncommitted changes, and it
            ' may be blocked by that transaction's locks until the timeout.
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15

                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        Using dtTable As New clsRalbetoDbSite.clsRalbetoDtSite
                            sdaAdapter.Fill(dtTable)

                            ' With no WHERE or ORDER BY, the row returned is whichever one the
                            ' server sends first, and that order is not fixed from one call to the
                            ' next.
                            If (dtTable.Rows.Count > 0) Then
                                ' The cast holds only while clsRalbetoDtSite creates its rows as
                                ' clsRalbetoDrSite. The returned row stays attached to dtTable, which
                                ' this Using disposes.
                                GetDataRow = DirectCast(dtTable.Rows(0), clsRalbetoDbSite.clsRalbetoDrSite)
                            End If
                        End Using
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbSite.GetDataRow: Error retrieving data from table ""Site"": " & Ex.Message, Ex)
        End Try
    End Function

    '''<summary>
    '''Gets the first matching DataRow object in table "Site".
    '''</summary>
    '''<returns>A DataRow object or Nothing if the row was not found.</returns>
    Friend Shared Function GetDataRow( _
        ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbSite.clsRalbetoDrSite

        Try
            ' Returns Nothing when no row matches, and the first row returned when several rows
            ' match.
            GetDataRow = Nothing

            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim strFieldList As New List(Of String)

            ' Define base SQL Select statement.
            strSQL = "" _
             & "SELECT [SiteID], [Name], [SpotlessOrderUploadEndpoint], [SpotlessOrderUploadPassword], [WebOrderUploadEndpoint], [WebOrderUploadPassword], [Enabled] FROM [Site]" _
             & ""

            ' Each parameter becomes an equality test on the column of the same name, joined with
            ' AND. For example, @Name and @Enabled give "WHERE [Name] = @Name AND [Enabled] =
            ' @Enabled". With no parameters, no WHERE clause is added, so this behaves like the
            ' parameterless GetDataRow. A DBNull value produces "= NULL", which under the default
            ' ANSI_NULLS setting matches no row.
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                If Not IsSafeParameterName(aspParam.ParameterName) Then Throw New ApplicationException("Invalid parameter name. Parameter: " & aspParam.ParameterName)
                strFieldList.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
            Next

            ' Add Where clause fields to SQL statement.
            If strFieldList.Count > 0 Then strSQL &= " WHERE " & Join(strFieldList.ToArray, " AND ")

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15

                    ' Set Parameters.
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        Using dtTable As New clsRalbetoDbSite.clsRalbetoDtSite
                            sdaAdapter.Fill(dtTable)

                            If (dtTable.Rows.Count > 0) Then
                                GetDataRow = DirectCast(dtTable.Rows(0), clsRalbetoDbSite.clsRalbetoDrSite)
                            End If
                        End Using
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbSite.GetDataRow: Error retrieving data from table ""Site"": " & Ex.Message, Ex)
        End Try
    End Function

    '''<summary>
    '''Gets the first matching DataRow object in table "Site".
    '''</summary>
    '''<returns>A DataRow object or Nothing if the row was not found.</returns>
    Friend Shared Function GetDataRowLike( _
        ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbSite.clsRalbetoDrSite

        Try
            GetDataRowLike = Nothing

            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim strFieldList As New List(Of String)

            ' Define base SQL Select statement.
            strSQL = "" _
             & "SELECT [SiteID], [Name], [SpotlessOrderUploadEndpoint], [SpotlessOrderUploadPassword], [WebOrderUploadEndpoint], [WebOrderUploadPassword], [Enabled] FROM [Site]" _
             & ""

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                If Not IsSafeParameterName(aspParam.ParameterName) Then Throw New ApplicationException("Invalid parameter name. Parameter: " & aspParam.ParameterName)
                ' The test looks at the runtime type of Value, not at the declared SqlDbType. A
                ' parameter whose Value is Nothing or DBNull therefore falls through to "=".
                If TypeOf (aspParam.Value) Is String Then
                    ' LIKE applies only the wildcards the caller puts in the value. "Main%"
                    ' matches names starting with "Main", while "Main" alone matches much as
                    ' equality would.
                    strFieldList.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                Else
                    ' Numbers, booleans and other non-string values keep an exact "=" comparison.
                    strFieldList.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If
            Next

            ' Add Where clause fields to SQL statement.
            If strFieldList.Count > 0 Then strSQL &= " WHERE " & Join(strFieldList.ToArray, " AND ")

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15

                    ' Set Parameters.
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        Using dtTable As New clsRalbetoDbSite.clsRalbetoDtSite
                            sdaAdapter.Fill(dtTable)

                            If (dtTable.Rows.Count > 0) Then
                                GetDataRowLike = DirectCast(dtTable.Rows(0), clsRalbetoDbSite.clsRalbetoDrSite)
                            End If
                        End Using
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbSite.GetDataRow: Error retrieving data from table ""Site"": " & Ex.Message, Ex)
        End Try
    End Function

    '''<summary>
    '''Gets a DataRow object based on the primary key in table "Site".
    '''</summary>
    '''<returns>A DataRow object or Nothing if the row was not found.</returns>
    Friend Shared Function GetDataRow( _
         intSiteID As Integer _
        ) As clsRalbetoDbSite.clsRalbetoDrSite

        Try
            ' Returns Nothing when no row has this SiteID. If more than one row matched, only the
            ' first would be returned.
            GetDataRow = Nothing

            Dim strSQL As String = "" _
             & "SELECT [SiteID], [Name], [SpotlessOrderUploadEndpoint], [SpotlessOrderUploadPassword], [WebOrderUploadEndpoint], [WebOrderUploadPassword], [Enabled] FROM [Site] WHERE [SiteID] = @SiteID" _
             & ""

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    ' AddWithValue infers the parameter type from the Integer argument, which maps
                    ' to SQL int.
                    scCommand.Parameters.AddWithValue("@SiteID", intSiteID)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        Using dtTable As New clsRalbetoDbSite.clsRalbetoDtSite
                            sdaAdapter.Fill(dtTable)

                            If (dtTable.Rows.Count > 0) Then
                                ' This is the same cast as in the parameterless GetDataRow, with
                                ' the same dependency on the table's row type.
                                GetDataRow = DirectCast(dtTable.Rows(0), clsRalbetoDbSite.clsRalbetoDrSite)
                            End If
                        End Using
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbSite.GetDataRow: Error retrieving data from table ""Site"": " & Ex.Message, Ex)
        End Try
    End Function

#End Region

#Region " GetDataTable Functions "

    '''<summary>
    '''Gets a DataTable object populated with records from table "Site".
    '''</summary>
    Friend Shared Function GetDataTable() As clsRalbetoDbSite.clsRalbetoDtSite

        Try
            ' Reads every row of the table with no filter and no order.
            Dim strSQL As String = "" _
             & "SELECT [SiteID], [Name], [SpotlessOrderUploadEndpoint], [SpotlessOrderUploadPassword], [WebOrderUploadEndpoint], [WebOrderUploadPassword], [Enabled] FROM [Site]" _
             & ""

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15

                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        ' The table is assigned before Fill so that Fill writes into the return
                        ' value. The caller owns the table and is responsible for disposing it. If
                        ' no rows exist, the table comes back empty rather than Nothing.
                        GetDataTable = New clsRalbetoDbSite.clsRalbetoDtSite
                        sdaAdapter.Fill(GetDataTable)
                    End Using

                End Using

                scConnection.Close()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbSite.GetDataTable: Error retrieving data from table ""Site"": " & Ex.Message, Ex)
        End Try
    End Function

    '''<summary>
    '''Gets a DataTable object populated with records from table "Site".
    '''</summary>
    Friend Shared Function GetDataTableSort( _
        strOrderBy As String _
       ) As clsRalbetoDbSite.clsRalbetoDtSite

        Try
            ' SafeOrderBy runs while the string is being built, before any connection is opened.
            ' An invalid sort order therefore fails without touching the database, and it reaches
            ' the caller wrapped by the Catch below.
            Dim strSQL As String = "" _
             & "SELECT [SiteID], [Name], [SpotlessOrderUploadEndpoint], [SpotlessOrderUploadPassword], [WebOrderUploadEndpoint], [WebOrderUploadPassword], [Enabled] FROM [Site] ORDER BY " & SafeOrderBy(strOrderBy) _
             & ""

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15

                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetDataTableSort = New clsRalbetoDbSite.clsRalbetoDtSite
                        sdaAdapter.Fill(GetDataTableSort)
                    End Using

                End Using

                scConnection.Close()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbSite.GetDataTable: Error retrieving data from table ""Site"": " & Ex.Message, Ex)
        End Try
    End Function

    '''<summary>
    '''Gets a DataTable object populated with records from table "Site".
    '''</summary>
    Friend Shared Function GetDataTable( _
        ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbSite.clsRalbetoDtSite

        Try
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim strFieldList As New List(Of String)

            ' Define base SQL Select statement.
            strSQL = "" _
             & "SELECT [SiteID], [Name], [SpotlessOrderUploadEndpoint], [SpotlessOrderUploadPassword], [WebOrderUploadEndpoint], [WebOrderUploadPassword], [Enabled] FROM [Site]" _
             & ""

            ' Builds the same AND-joined equality filter as the filtered GetDataRow, but keeps
            ' every matching row. No parameters means all rows are returned.
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                If Not IsSafeParameterName(aspParam.ParameterName) Then Throw New ApplicationException("Invalid parameter name. Parameter: " & aspParam.ParameterName)
                strFieldList.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
            Next

            ' Add Where clause fields to SQL statement.
            If strFieldList.Count > 0 Then strSQL &= " WHERE " & Join(strFieldList.ToArray, " AND ")

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15

                    ' Set Parameters.
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetDataTable = New clsRalbetoDbSite.clsRalbetoDtSite
                        sdaAdapter.Fill(GetDataTable)
                    End Using

                End Using

                scConnection.Close()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbSite.GetDataTable: Error retrieving data from table ""Site"": " & Ex.Message, Ex)
        End Try
    End Function

    '''<summary>
    '''Gets a DataTable object populated with records from table "Site".
    '''</summary>
    Friend Shared Function GetDataTableSort( _
        strOrderBy As String, _
        ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbSite.clsRalbetoDtSite

        Try
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim strFieldList As New List(Of String)

            ' Define base SQL Select statement.
            strSQL = "" _
             & "SELECT [SiteID], [Name], [SpotlessOrderUploadEndpoint], [SpotlessOrderUploadPassword], [WebOrderUploadEndpoint], [WebOrderUploadPassword], [Enabled] FROM [Site]" _
             & ""

            ' The WHERE clause is built first because the ORDER BY below must come after it. For
            ' example, @Enabled with "Name DESC" gives "... FROM [Site] WHERE [Enabled] = @Enabled
            ' ORDER BY Name DESC".
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                If Not IsSafeParameterName(aspParam.ParameterName) Then Throw New ApplicationException("Invalid parameter name. Parameter: " & aspParam.ParameterName)
                strFieldList.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
            Next

            ' Add Where clause fields to SQL statement.
            If strFieldList.Count > 0 Then strSQL &= " WHERE " & Join(strFieldList.ToArray, " AND ")

            ' Order the DataTable
            strSQL = strSQL & " ORDER BY " & SafeOrderBy(strOrderBy)

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15

                    ' Set Parameters.
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetDataTableSort = New clsRalbetoDbSite.clsRalbetoDtSite
                        sdaAdapter.Fill(GetDataTableSort)
                    End Using

                End Using

                scConnection.Close()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbSite.GetDataTable: Error retrieving data from table ""Site"": " & Ex.Message, Ex)
        End Try
    End Function

    '''<summary>
    '''Gets a DataTable object populated with records from table "Site".
    '''</summary>
    Friend Shared Function GetDataTableLike( _
        ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbSite.clsRalbetoDtSite

        Try
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim strFieldList As New List(Of String)

            ' Define base SQL Select statement.
            strSQL = "" _
             & "SELECT [SiteID], [Name], [SpotlessOrderUploadEndpoint], [SpotlessOrderUploadPassword], [WebOrderUploadEndpoint], [WebOrderUploadPassword], [Enabled] FROM [Site]" _
             & ""

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                If Not IsSafeParameterName(aspParam.ParameterName) Then Throw New ApplicationException("Invalid parameter name. Parameter: " & aspParam.ParameterName)
                ' Like GetDataRowLike, string values get LIKE and all other values get "=". All
                ' matching rows are returned, in the order the server sends them.
                If TypeOf (aspParam.Value) Is String Then
                    strFieldList.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                Else
                    strFieldList.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If
            Next

            ' Add Where clause fields to SQL statement.
            If strFieldList.Count > 0 Then strSQL &= " WHERE " & Join(strFieldList.ToArray, " AND ")

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15

                    ' Set Parameters.
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetDataTableLike = New clsRalbetoDbSite.clsRalbetoDtSite
                        sdaAdapter.Fill(GetDataTableLike)
                    End Using

                End Using

                scConnection.Close()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbSite.GetDataTable: Error retrieving data from table ""Site"": " & Ex.Message, Ex)
        End Try
    End Function

    '''<summary>
    '''Gets a DataTable object populated with records from table "Site".
    '''</summary>
    Friend Shared Function GetDataTableLikeSort( _
        strOrderBy As String, _
        ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbSite.clsRalbetoDtSite

        Try
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim strFieldList As New List(Of String)

            ' Define base SQL Select statement.
            strSQL = "" _
             & "SELECT [SiteID], [Name], [SpotlessOrderUploadEndpoint], [SpotlessOrderUploadPassword], [WebOrderUploadEndpoint], [WebOrderUploadPassword], [Enabled] FROM [Site]" _
             & ""

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                If Not IsSafeParameterName(aspParam.ParameterName) Then Throw New ApplicationException("Invalid parameter name. Parameter: " & aspParam.ParameterName)
                ' Combines the LIKE/"=" filter with SafeOrderBy, which is applied after the WHERE
                ' clause. An invalid sort order throws before the connection opens.
                If TypeOf (aspParam.Value) Is String Then
                    strFieldList.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                Else
                    strFieldList.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If
            Next

            ' Add Where clause fields to SQL statement.
            If strFieldList.Count > 0 Then strSQL &= " WHERE " & Join(strFieldList.ToArray, " AND ")

            ' Order the DataTable
            strSQL = strSQL & " ORDER BY " & SafeOrderBy(strOrderBy)

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15

                    ' Set Parameters.
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetDataTableLikeSort = New clsRalbetoDbSite.clsRalbetoDtSite
                        sdaAdapter.Fill(GetDataTableLikeSort)
                    End Using

                End Using

                scConnection.Close()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbSite.GetDataTable: Error retrieving data from table ""Site"": " & Ex.Message, Ex)
        End Try
    End Function

    '''<summary>
    '''Gets a DataTable object populated with records from table "Site".
    '''</summary>
    Friend Shared Function GetDataTable( _
         intSiteID As Integer _
        ) As clsRalbetoDbSite.clsRalbetoDtSite

        Try
            ' Returns the SiteID match as a table rather than a row, which is empty when the
            ' SiteID does not exist.
            Dim strSQL As String = "" _
             & "SELECT [SiteID], [Name], [SpotlessOrderUploadEndpoint], [SpotlessOrderUploadPassword], [WebOrderUploadEndpoint], [WebOrderUploadPassword], [Enabled] FROM [Site] WHERE [SiteID] = @SiteID" _
             & ""

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    ' The same Integer-to-int inference as in GetDataRow(intSiteID) applies here.
                    scCommand.Parameters.AddWithValue("@SiteID", intSiteID)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetDataTable = New clsRalbetoDbSite.clsRalbetoDtSite
                        sdaAdapter.Fill(GetDataTable)
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbSite.GetDataTable: Error retrieving data from table ""Site"": " & Ex.Message, Ex)
        End Try
    End Function

    '''<summary>
    '''Gets a DataTable object populated with records from table "Site".
    '''</summary>
    Friend Shared Function GetDataTableSort( _
        strOrderBy As String, _
         intSiteID As Integer _
        ) As clsRalbetoDbSite.clsRalbetoDtSite

        Try
            ' The sort applies only to the rows that match this SiteID. The order-by text is
            ' validated while the string is built, before the SiteID parameter exists or the
            ' connection opens.
            Dim strSQL As String = "" _
             & "SELECT [SiteID], [Name], [SpotlessOrderUploadEndpoint], [SpotlessOrderUploadPassword], [WebOrderUploadEndpoint], [WebOrderUploadPassword], [Enabled] FROM [Site] WHERE [SiteID] = @SiteID ORDER BY " & SafeOrderBy(strOrderBy) _
             & ""

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddWithValue("@SiteID", intSiteID)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetDataTableSort = New clsRalbetoDbSite.clsRalbetoDtSite
                        sdaAdapter.Fill(GetDataTableSort)
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbSite.GetDataTable: Error retrieving data from table ""Site"": " & Ex.Message, Ex)
        End Try
    End Function

#End Region

End Class
