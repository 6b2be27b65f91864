Imports System
Imports System.Windows.Forms
Imports System.Data
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbPosMarkdownBarcodes

    '************************************************************************************************
    ' GetDataRow Overloads
    '************************************************************************************************
    ''' <summary>
    ''' Fetch a single strongly typed DataRow from the PosMarkdownBarcodes table.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to target database.</param>
    ''' <param name="aspParams">SqlParameter array containing fields with which to execute a
    ''' WHERE statement, built as follows: "WHERE [field] = @field And [field] = @field..."</param>
    ''' <returns>clsDrPosMarkdownBarcodes strongly typed DataRow or Nothing if no row was found.</returns>
    Friend Shared Overloads Function GetDataRow(
            ByVal scConnection As SqlConnection,
            ByVal ParamArray aspParams() As SqlParameter
        ) As clsDrPosMarkdownBarcodes

        ' Default return value
        Dim drReturn As clsDrPosMarkdownBarcodes = Nothing

        ' Every failure other than a thread abort, including argument checks thrown inside this
        ' block, leaves as an ApplicationException with the original kept as InnerException.
        Try
            ' Load parameters into collection for easy screening/handling of invalid
            ' field names.
            Dim lstCriteria As New List(Of String)
            ' The column list is fixed and ID, Barcode, Amount and Enabled are the only columns
            ' fetched. Criteria can only narrow which rows come back.
            Dim strSQL As String = "SELECT [ID], [Barcode], [Amount], [Enabled] FROM [PosMarkdownBarcodes]"
            For Each objParam As SqlParameter In aspParams
                ' The name is used both as the column name and as the SQL parameter reference. A
                ' name without '@' could not serve as a parameter reference in the statement, so
                ' it is rejected before any SQL is built or sent.
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & objParam.ParameterName)
                End If
                ' Trim removes '@' from both ends, so "@Barcode" becomes the column "[Barcode]".
                ' Two parameters "@Barcode" and "@Enabled" produce "WHERE [Barcode] = @Barcode AND
                ' [Enabled] = @Enabled". The parameter name must therefore equal a column name in
                ' the table.
                lstCriteria.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                    objParam.ParameterName)
            Next

            ' Add parameters to select, if any
            If lstCriteria.Count > 0 Then
                ' With no parameters there is no WHERE clause, so the whole table is queried and
                ' the first row returned is simply whichever row the server sends first.
                strSQL &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
            End If

            ' Create new DataAdapter & DataTable
            Using scmdSelect As New SqlCommand(strSQL, scConnection)
                ' Thirty seconds, the same as the SqlCommand default, set explicitly here. A
                ' timeout surfaces as a SqlException, which the Catch wraps in an
                ' ApplicationException.
                scmdSelect.CommandTimeout = 30
                ' AddRange throws ArgumentException if a parameter already belongs to another
                ' SqlParameterCollection. A SqlParameter passed to an earlier call cannot be
                ' passed again, so callers build new parameter objects for each call.
                scmdSelect.Parameters.AddRange(aspParams)
                Using sdaFill As New SqlDataAdapter(scmdSelect)

                    ' Attempt to load datatable
                    Using dtReturn As New clsDtPosMarkdownBarcodes()
                        ' If the connection is closed, Fill opens it and closes it again
                        ' afterwards; if it is already open, it is left open. When nothing
                        ' matches, the table is left empty rather than Nothing.
                        sdaFill.Fill(dtReturn)

                        ' If row found, return filled DataRow
                        If dtReturn.Rows.Count > 0 Then
                            ' Only the first row is kept and any further matches are dropped. With
                            ' no ORDER BY, which matching row comes first is up to the server. The
                            ' assignment converts DataRow to clsDrPosMarkdownBarcodes at run time
                            ' and succeeds when the typed table creates rows of that type.
                            drReturn = dtReturn.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Let this one go...
            Throw
        Catch ex As Exception
            ' Hmmm, don't like this
            Throw New ApplicationException("clsDbPosMarkdownBarcodes.GetDataRow: Error " & _
                "retrieving data from table ""PosMarkdownBarcodes"": " & ex.Message, ex)
        End Try

        ' Return value
        Return drReturn
    End Function


    ''' <summary>
    ''' Fetch a single strongly typed DataRow from the PosMarkdownBarcodes table.
    ''' Unlike the standard GetDataRow() function,  this will do an SQL "LIKE"
    ''' comparison on string fields rather than "=".
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to target database.</param>
    ''' <param name="aspParams">SqlParameter array containing fields with which to execute a
    ''' WHERE statement, built as follows: "WHERE [field] LIKE @field And [field] = @field..."</param>
    ''' <returns>clsDrPosMarkdownBarcodes strongly typed DataRow or Nothing if no row was found.</returns>
    Friend Shared Overloads Function GetDataRowLike(
            ByVal scConnection As SqlConnection,
            ByVal ParamArray aspParams() As SqlParameter
        ) As clsDrPosMarkdownBarcodes

        ' Default return value
        Dim drReturn As clsDrPosMarkdownBarcodes = Nothing

        ' Same wrapping rule as GetDataRow: ApplicationException with the original as
        ' InnerException, except for a thread abort.
        Try
            ' Load parameters into collection for easy screening/handling of invalid
            ' field names.
            Dim lstCriteria As New List(Of String)
            ' Same fixed column list as GetDataRow; only the comparison operator differs.
            Dim strSQL As String = "SELECT [ID], [Barcode], [Amount], [Enabled] FROM [PosMarkdownBarcodes]"
            For Each objParam As SqlParameter In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & objParam.ParameterName)
                End If
                ' The check is on the runtime type of Value, not on SqlDbType. Only a String value
                ' gets LIKE; numbers, booleans, Nothing and DBNull fall through to "=". For
                ' example, "@Barcode" with value "400%" adds "[Barcode] LIKE @Barcode" and matches
                ' every barcode starting with 400. A string with no wildcard acts as an exact
                ' match, but any % or _ inside the value is still treated as a wildcard.
                If TypeOf (objParam.Value) Is String Then
                    lstCriteria.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                        objParam.ParameterName)
                Else
                    lstCriteria.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                        objParam.ParameterName)
                End If
            Next

            ' Add parameters to select, if any
            If lstCriteria.Count > 0 Then
                ' Criteria are joined with AND, so every parameter must match; no parameters means
                ' the whole table is queried.
                strSQL &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
            End If

            ' Create new DataAdapter & DataTable
            Using scmdSelect As New SqlCommand(strSQL, scConnection)
                scmdSelect.CommandTimeout = 30
                scmdSelect.Parameters.AddRange(aspParams)
                Using sdaFill As New SqlDataAdapter(scmdSelect)

                    ' Attempt to load datatable
                    Using dtReturn As New clsDtPosMarkdownBarcodes()
                        sdaFill.Fill(dtReturn)

                        ' If row found, return filled DataRow
                        If dtReturn.Rows.Count > 0 Then
                            ' Only the first matching row is returned. With LIKE patterns several
                            ' rows often match, and without ORDER BY their order is not fixed.
                            drReturn = dtReturn.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Let this one go...
            Throw
        Catch ex As Exception
            ' Hmmm, don't like this
            Throw New ApplicationException("clsDbPosMarkdownBarcodes.GetDataRow: Error " & _
                "retrieving data from table ""PosMarkdownBarcodes"": " & ex.Message, ex)
        End Try

        ' Return value
        Return drReturn
    End Function


    ''' <summary>
    ''' Fetch a single strongly typed DataRow from the PosMarkdownBarcodes table.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to target database.</param>
    ''' <param name="intID">[Int] Value for [ID] field in WHERE statement.</param>
    ''' <returns>clsDrPosMarkdownBarcodes strongly typed DataRow or Nothing if no row was found.</returns>
    Friend Shared Overloads Function GetDataRow(
            ByVal scConnection As SqlConnection,
                ByVal intID As Integer
        ) As clsDrPosMarkdownBarcodes

        ' Default return value
        Dim drReturn As clsDrPosMarkdownBarcodes = Nothing

        ' A thread abort is rethrown as is, so it is not hidden inside an ApplicationException;
        ' all other errors are wrapped with the original as InnerException.
        Try
            ' SQL SELECT statement
            Dim strSQL As String = "SELECT [ID], [Barcode], [Amount], [Enabled] " & _
                                   "FROM [PosMarkdownBarcodes] " & _
                                   "WHERE [ID] = @ID"

            ' Create new DataAdapter & DataTable
            Using scmdSelect As New SqlCommand(strSQL, scConnection)
                scmdSelect.CommandTimeout = 30
                ' AddWithValue infers SqlDbType.Int from the Integer argument. Any value,
                ' including 0 or a negative number, is sent as is; an ID with no row simply yields
                ' Nothing.
                scmdSelect.Parameters.AddWithValue("@ID", intID)
                Using sdaFill As New SqlDataAdapter(scmdSelect)

                    ' Attempt to load datatable
                    Using dtReturn As New clsDtPosMarkdownBarcodes()
                        sdaFill.Fill(dtReturn)

                        ' If row found, return filled DataRow
                        If dtReturn.Rows.Count > 0 Then
                            ' If more than one row carries this ID, only the first one is
                            ' returned.
                            drReturn = dtReturn.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Let this one go...
            Throw
        Catch ex As Exception
            ' Hmmm, don't like this
            Throw New ApplicationException("clsDbPosMarkdownBarcodes.GetDataRow: Error " & _
                "retrieving data from table ""PosMarkdownBarcodes"": " & ex.Message, ex)
        End Try

        ' Return value
        Return drReturn
    End Function

#Region "SqlConnection GetDataTable Overloads"

    ''' <summary>
    ''' Fetch an unfiltered, unsorted strongly typed DataTable object from the PosMarkdownBarcodes table.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to target database.</param>
    ''' <returns>Strongly typed DataTable containing queried data.</returns>
    Friend Shared Overloads Function GetDataTable( _
            ByVal scConnection As SqlConnection _
        ) As clsDbPosMarkdownBarcodes.clsDtPosMarkdownBarcodes

        ' The Try covers building and running the query, so connection and SQL errors both come
        ' back wrapped in an ApplicationException.
        Try
            ' SQL SELECT statement
            Dim strSQL As String = "SELECT [ID], [Barcode], [Amount], [Enabled] " & _
                                   "FROM [PosMarkdownBarcodes]"

            ' Create new DataAdapter & DataTable
            Using scmdSelect As New SqlCommand(strSQL, scConnection)
                scmdSelect.CommandTimeout = 30
                Using sdaFill As New SqlDataAdapter(scmdSelect)

                    ' Create instance of DataTable & load data
                    Dim dtReturn As New clsDtPosMarkdownBarcodes()
                    sdaFill.Fill(dtReturn)

                    ' Return data
                    Return dtReturn
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Let this one go...
            Throw
        Catch ex As Exception
            ' Hmmm, don't like this
            Throw New ApplicationException("clsDbPosMarkdownBarcodes.GetDataTable: Error " & _
                "retrieving data from table ""PosMarkdownBarcodes"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Fetch an unfiltered, sorted strongly typed DataTable object from the PosMarkdownBarcodes table.
    ''' </summary>
    ''' <param name="strOrderBy">String containing field & direction by which resulting
    ''' DataTable object should be sorted, e.g. "LastName DESC, FirstName DESC"</param>
    ''' <param name="scConnection">SqlConnection to target database.</param>
    ''' <returns>Strongly typed DataTable containing queried data.</returns>
    Friend Shared Overloads Function GetDataTableSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection _
        ) As clsDbPosMarkdownBarcodes.clsDtPosMarkdownBarcodes

        Try
            ' Only allow column names, separators and sort directions in the ORDER BY clause
            If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            ' SQL SELECT statement
            Dim strSQL As String = "SELECT [ID], [Barcode], [Amount], [Enabled] " & _
                                   "FROM [PosMarkdownBarcodes] " & _
                                   "ORDER BY " & strOrderBy

            ' Create new DataAdapter & DataTable
            Using scmdSelect As New SqlCommand(strSQL, scConnection)
                scmdSelect.CommandTimeout = 30
                Using sdaFill As New SqlDataAdapter(scmdSelect)

                    ' Create instance of DataTable & load data
                    Dim dtReturn As New clsDtPosMarkdownBarcodes()
                    sdaFill.Fill(dtReturn)

                    ' Return data
                    Return dtReturn
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Let this one go...
            Throw
        Catch ex As Exception
            ' Hmmm, don't like this
            Throw New ApplicationException("clsDbPosMarkdownBarcodes.GetDataTable: Error " & _
                "retrieving data from table ""PosMarkdownBarcodes"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Fetch a filtered, unsorted strongly typed DataTable object from the database using
    ''' the provided array of SqlParameters.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to target database.</param>
    ''' <param name="aspParams">SqlParameters array containing fields with which to execute a
    ''' WHERE statement, built as follows: "WHERE [field] = @field And [field] = @field..."</param>
    ''' <returns>Strongly typed DataTable containing queried data.</returns>
    Friend Shared Overloads Function GetDataTable( _
            ByVal scConnection As SqlConnection, _
                ByVal ParamArray aspParams() As SqlParameter _
        ) As clsDbPosMarkdownBarcodes.clsDtPosMarkdownBarcodes
        Try
            ' Load parameters into collection for easy screening/handling of invalid
            ' field names.
            Dim lstCriteria As New List(Of String)
            Dim strSQL As String = "SELECT [ID], [Barcode], [Amount], [Enabled] FROM [PosMarkdownBarcodes]"
            For Each objParam As SqlParameter In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & objParam.ParameterName)
                End If
                lstCriteria.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                    objParam.ParameterName)
            Next

            ' Add parameters to select, if any
            If lstCriteria.Count > 0 Then
                ' All criteria are combined with AND. An empty parameter array returns every row
                ' of the table.
                strSQL &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
            End If

            ' Create new DataAdapter & DataTable
            Using scmdSelect As New SqlCommand(strSQL, scConnection)
                scmdSelect.CommandTimeout = 30
                ' Parameter objects are attached after the text is final; their names must match
                ' the references written into the WHERE clause.
                scmdSelect.Parameters.AddRange(aspParams)
                Using sdaFill As New SqlDataAdapter(scmdSelect)

                    ' Create instance of DataTable and load data
                    Dim dtReturn As New clsDtPosMarkdownBarcodes()
                    sdaFill.Fill(dtReturn)

                    ' Return value
                    Return dtReturn
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Let this one go...
            Throw
        Catch ex As Exception
            ' Hmmm, don't like this
            Throw New ApplicationException("clsDbPosMarkdownBarcodes.GetDataTable: Error " & _
                "retrieving data from table ""PosMarkdownBarcodes"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Fetch a filtered, sorted strongly typed DataTable object from the database using
    ''' the provided array of SqlParameters.
    ''' </summary>
    ''' <param name="strOrderBy">String containing field & direction by which resulting
    ''' DataTable object should be sorted, e.g. "LastName DESC, FirstName DESC"</param>
    ''' <param name="scConnection">SqlConnection to target database.</param>
    ''' <param name="aspParams">SqlParameters array containing fields with which to execute a
    ''' WHERE statement, built as follows: "WHERE [field] = @field And [field] = @field..."</param>
    ''' <returns>Strongly typed DataTable containing queried data.</returns>
    Friend Shared Overloads Function GetDataTableSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
                ByVal ParamArray aspParams() As SqlParameter _
        ) As clsDbPosMarkdownBarcodes.clsDtPosMarkdownBarcodes
        Try
            ' Load parameters into collection for easy screening/handling of invalid
            ' field names.
            Dim lstCriteria As New List(Of String)
            Dim strSQL As String = "SELECT [ID], [Barcode], [Amount], [Enabled] FROM [PosMarkdownBarcodes]"
            For Each objParam As SqlParameter In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & objParam.ParameterName)
                End If
                lstCriteria.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                    objParam.ParameterName)
            Next

            ' Add parameters to select, if any
            If lstCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
            End If

            ' Only allow column names, separators and sort directions in the ORDER BY clause
            If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            ' Add orderby clause
            strSQL &= " ORDER BY " & strOrderBy

            ' Create new DataAdapter & DataTable
            Using scmdSelect As New SqlCommand(strSQL, scConnection)
                scmdSelect.CommandTimeout = 30
                ' Same rule as GetDataTable: each parameter object can belong to only one command,
                ' so each call needs new ones.
                scmdSelect.Parameters.AddRange(aspParams)
                Using sdaFill As New SqlDataAdapter(scmdSelect)

                    ' Create instance of DataTable and load data
                    Dim dtReturn As New clsDtPosMarkdownBarcodes()
                    sdaFill.Fill(dtReturn)

                    ' Return value
                    Return dtReturn
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Let this one go...
            Throw
        Catch ex As Exception
            ' Hmmm, don't like this
            Throw New ApplicationException("clsDbPosMarkdownBarcodes.GetDataTable: Error " & _
                "retrieving data from table ""PosMarkdownBarcodes"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Fetch a filtered, unsorted strongly typed DataTable object from the database using
    ''' the provided array of SqlParameters.  Unlike the standard GetDataTable() function,
    ''' this will do an SQL "LIKE" comparison on string fields rather than "=".
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to target database.</param>
    ''' <param name="aspParams">SqlParameter array containing fields with which to execute a
    ''' WHERE statement, built as follows: "WHERE [field] LIKE @field And [field] LIKE @field..."</param>
    ''' <returns>Strongly typed DataTable containing queried data.</returns>
    Friend Shared Overloads Function GetDataTableLike( _
            ByVal scConnection As SqlConnection, _
                ByVal ParamArray aspParams() As SqlParameter _
        ) As clsDbPosMarkdownBarcodes.clsDtPosMarkdownBarcodes
        Try
            ' Load parameters into collection for easy screening/handling of invalid
            ' field names.
            Dim lstCriteria As New List(Of String)
            Dim strSQL As String = "SELECT [ID], [Barcode], [Amount], [Enabled] FROM [PosMarkdownBarcodes]"
            For Each objParam As SqlParameter In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & objParam.ParameterName)
                End If
                ' As in GetDataRowLike, only a String value switches to LIKE; any other value,
                ' including DBNull, is compared with "=", which matches no row under ANSI_NULLS
                ' ON.
                If TypeOf (objParam.Value) Is String Then
                    lstCriteria.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                        objParam.ParameterName)
                Else
                    lstCriteria.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                        objParam.ParameterName)
                End If
            Next

            ' Add parameters to select, if any
            If lstCriteria.Count > 0 Then
                ' All criteria are combined with AND. Mixing LIKE and "=" conditions is allowed,
                ' one per parameter.
                strSQL &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
            End If

            ' Create new DataAdapter & DataTable
            Using scmdSelect As New SqlCommand(strSQL, scConnection)
                scmdSelect.CommandTimeout = 30
                ' Parameter values are sent separately from the SQL text; only their names are
                ' written into the statement.
                scmdSelect.Parameters.AddRange(aspParams)
                Using sdaFill As New SqlDataAdapter(scmdSelect)

                    ' Create instance of DataTable and load data
                    Dim dtReturn As New clsDtPosMarkdownBarcodes()
                    sdaFill.Fill(dtReturn)

                    ' Return value
                    Return dtReturn
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Let this one go...
            Throw
        Catch ex As Exception
            ' Hmmm, don't like this
            Throw New ApplicationException("clsDbPosMarkdownBarcodes.GetDataTable: Error " & _
                "retrieving data from table ""PosMarkdownBarcodes"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Fetch a filtered, sorted strongly typed DataTable object from the database using
    ''' the provided array of SqlParameters.
    ''' </summary>
    ''' <param name="strOrderBy">String containing field & direction by which resulting
    ''' DataTable object should be sorted, e.g. "LastName DESC, FirstName DESC"</param>
    ''' <param name="aspParams">SqlParameter array containing fields with which to execute a
    ''' WHERE statement, built as follows: "WHERE [field] LIKE @field And [field] LIKE @field..."</param>
    ''' <returns>Strongly typed DataTable containing queried data.</returns>
    Friend Shared Function GetDataTableLikeSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
                ByVal ParamArray aspParams() As SqlParameter _
        ) As clsDbPosMarkdownBarcodes.clsDtPosMarkdownBarcodes
        Try
            ' Load parameters into collection for easy screening/handling of invalid
            ' field names.
            Dim lstCriteria As New List(Of String)
            Dim strSQL As String = "SELECT [ID], [Barcode], [Amount], [Enabled] FROM [PosMarkdownBarcodes]"
            For Each objParam As SqlParameter In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & objParam.ParameterName)
                End If
                ' Same rule as GetDataTableLike: String values use LIKE, everything else uses "=".
                ' The caller puts the wildcards in the value itself, e.g. "%12" for barcodes
                ' ending in 12.
                If TypeOf (objParam.Value) Is String Then
                    lstCriteria.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                        objParam.ParameterName)
                Else
                    lstCriteria.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                        objParam.ParameterName)
                End If
            Next

            ' Add parameters to select, if any
            If lstCriteria.Count > 0 Then
                ' WHERE comes before ORDER BY in the text, so the order clause is appended only
                ' after the criteria.
                strSQL &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
            End If

            ' Only allow column names, separators and sort directions in the ORDER BY clause
            If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            ' Add orderby clause
            strSQL &= " ORDER BY " & strOrderBy

            ' Create new DataAdapter & DataTable
            Using scmdSelect As New SqlCommand(strSQL, scConnection)
                scmdSelect.CommandTimeout = 30
                ' Each SqlParameter can belong to one command only, so callers pass new parameter
                ' objects for each call.
                scmdSelect.Parameters.AddRange(aspParams)
                Using sdaFill As New SqlDataAdapter(scmdSelect)

                    ' Create instance of DataTable and load data
                    Dim dtReturn As New clsDtPosMarkdownBarcodes()
                    sdaFill.Fill(dtReturn)

                    ' Return value
                    Return dtReturn
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Let this one go...
            Throw
        Catch ex As Exception
            ' Hmmm, don't like this
            Throw New ApplicationException("clsDbPosMarkdownBarcodes.GetDataTable: Error " & _
                "retrieving data from table ""PosMarkdownBarcodes"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Fetch a single strongly typed DataTable from the PosMarkdownBarcodes table.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to target database.</param>
    ''' <param name="intID">[Int] Value for [ID] field in WHERE statement.</param>
    ''' <returns>clsDtPosMarkdownBarcodes strongly typed DataTable containing queried data.</returns>
    Friend Shared Overloads Function GetDataTable(
            ByVal scConnection As SqlConnection,
                ByVal intID As Integer
        ) As clsDbPosMarkdownBarcodes.clsDtPosMarkdownBarcodes

        Try
            ' SQL SELECT statement
            Dim strSQL As String = "SELECT [ID], [Barcode], [Amount], [Enabled] " & _
                                   "FROM [PosMarkdownBarcodes] " & _
                                   "WHERE [ID] = @ID"

            ' Create new DataAdapter & DataTable
            Using scmdSelect As New SqlCommand(strSQL, scConnection)
                scmdSelect.CommandTimeout = 30
                ' Unlike GetDataRow(scConnection, intID), an ID with no matching row gives an
                ' empty table, not Nothing.
                scmdSelect.Parameters.AddWithValue("@ID", intID)
                Using sdaFill As New SqlDataAdapter(scmdSelect)

                    ' Create instance of DataTable and load data
                    Dim dtReturn As New clsDtPosMarkdownBarcodes()
                    sdaFill.Fill(dtReturn)

                    ' Return value
                    Return dtReturn
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Let this one go...
            Throw
        Catch ex As Exception
            ' Hmmm, don't like this
            Throw New ApplicationException("clsDbPosMarkdownBarcodes.GetDataTable: Error " & _
                "retrieving data from table ""PosMarkdownBarcodes"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Fetch a sorted, single strongly typed DataTable from the PosMarkdownBarcodes table.
    ''' </summary>
    ''' <param name="strOrderBy">String containing field & direction by which resulting
    ''' DataTable object should be sorted, e.g. "LastName DESC, FirstName DESC"</param>
    ''' <param name="scConnection">SqlConnection to target database.</param>
    ''' <param name="intID">[Int] Value for [ID] field in WHERE statement.</param>
    ''' <returns>clsDtPosMarkdownBarcodes strongly typed DataTable containing queried data.</returns>
    Friend Shared Overloads Function GetDataTableSort(
            ByVal strOrderBy As String,
            ByVal scConnection As SqlConnection,
                ByVal intID As Integer
        ) As clsDbPosMarkdownBarcodes.clsDtPosMarkdownBarcodes

        Try
            ' Only allow column names, separators and sort directions in the ORDER BY clause
            If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            ' SQL SELECT statement
            Dim strSQL As String = "SELECT [ID], [Barcode], [Amount], [Enabled] " & _
                                   "FROM [PosMarkdownBarcodes] " & _
                                   "WHERE [ID] = @ID " & _
                                   "ORDER BY " & strOrderBy

            ' Create new DataAdapter & DataTable
            Using scmdSelect As New SqlCommand(strSQL, scConnection)
                scmdSelect.CommandTimeout = 30
                ' AddWithValue sends the Integer as SqlDbType.Int.
                scmdSelect.Parameters.AddWithValue("@ID", intID)
                Using sdaFill As New SqlDataAdapter(scmdSelect)

                    ' Create instance of DataTable and load data
                    Dim dtReturn As New clsDtPosMarkdownBarcodes()
                    sdaFill.Fill(dtReturn)

                    ' Return value
                    Return dtReturn
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Let this one go...
            Throw
        Catch ex As Exception
            ' Hmmm, don't like this
            Throw New ApplicationException("clsDbPosMarkdownBarcodes.GetDataTable: Error " & _
                "retrieving data from table ""PosMarkdownBarcodes"": " & ex.Message, ex)
        End Try

    End Function

#End Region

    '************************************************************************************************
    ' GetDataSet Overloads
    '************************************************************************************************

    ''' <summary>
    ''' Fetch an unfiltered, unsorted strongly typed DataSet object from the PosMarkdownBarcodes table.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to target database.</param>
    ''' <returns>Strongly typed DataSet containing queried data.</returns>
    Friend Shared Function GetDataSet( _
            ByVal scConnection As SqlConnection _
        ) As clsDsPosMarkdownBarcodes

        Try
            ' SQL SELECT statement
            Dim strSQL As String = "SELECT [ID], [Barcode], [Amount], [Enabled] " & _
                                   "FROM [PosMarkdownBarcodes]"

            ' Create new DataAdapter & DataSet
            Using scmdSelect As New SqlCommand(strSQL, scConnection)
                scmdSelect.CommandTimeout = 30
                Using sdaFill As New SqlDataAdapter(scmdSelect)

                    ' Create instance of DataSet & load data
                    Dim dsReturn As New clsDsPosMarkdownBarcodes()
                    ' Rows go into the DataSet table named "PosMarkdownBarcodes". If the DataSet
                    ' has no table by that name, Fill adds a new one, so the name must match the
                    ' typed table for the rows to land in it.
                    sdaFill.Fill(dsReturn, "PosMarkdownBarcodes")

                    ' Return data
                    Return dsReturn
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Let this one go...
            Throw
        Catch ex As Exception
            ' Hmmm, don't like this
            Throw New ApplicationException("clsDbPosMarkdownBarcodes.GetDataSet: Error " & _
                "retrieving data from table ""PosMarkdownBarcodes"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Fetch an unfiltered, sorted strongly typed DataSet object from the PosMarkdownBarcodes table.
    ''' </summary>
    ''' <param name="strOrderBy">String containing field & direction by which resulting
    ''' DataSet object should be sorted, e.g. "LastName DESC, FirstName DESC"</param>
    ''' <param name="scConnection">SqlConnection to target database.</param>
    ''' <returns>Strongly typed DataSet containing queried data.</returns>
    Friend Shared Function GetDataSetSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection _
        ) As clsDsPosMarkdownBarcodes

        Try
            ' Only allow column names, separators and sort directions in the ORDER BY clause
            If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            ' SQL SELECT statement
            Dim strSQL As String = "SELECT [ID], [Barcode], [Amount], [Enabled] " & _
                                   "FROM [PosMarkdownBarcodes] " & _
                                   "ORDER BY " & strOrderBy

            ' Create new DataAdapter & DataSet
            Using scmdSelect As New SqlCommand(strSQL, scConnection)
                scmdSelect.CommandTimeout = 30
                Using sdaFill As New SqlDataAdapter(scmdSelect)

                    ' Create instance of DataSet & load data
                    Dim dsReturn As New clsDsPosMarkdownBarcodes()
                    ' Same table name as GetDataSet, so sorted and unsorted results land in the
                    ' same typed table.
                    sdaFill.Fill(dsReturn, "PosMarkdownBarcodes")

                    ' Return data
                    Return dsReturn
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Let this one go...
            Throw
        Catch ex As Exception
            ' Hmmm, don't like this
            Throw New ApplicationException("clsDbPosMarkdownBarcodes.GetDataSet: Error " & _
                "retrieving data from table ""PosMarkdownBarcodes"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Fetch a filtered, unsorted strongly typed dataset from the database using
    ''' the provided array of SqlParameters.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to target database.</param>
    ''' <param name="aspParams">SqlParameters containing fields with which to execute a
    ''' WHERE statement, built as follows: "WHERE [field] = @field And [field] = @field..."</param>
    ''' <returns>Strongly typed DataSet containing queried data.</returns>
    Friend Shared Function GetDataSet( _
            ByVal scConnection As SqlConnection, _
                ByVal ParamArray aspParams() As SqlParameter _
        ) As clsDsPosMarkdownBarcodes
        Try
            ' Load parameters into collection for easy screening/handling of invalid
            ' field names.
            Dim lstCriteria As New List(Of String)
            Dim strSQL As String = "SELECT [ID], [Barcode], [Amount], [Enabled] FROM [PosMarkdownBarcodes]"
            For Each objParam As SqlParameter In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & objParam.ParameterName)
                End If
                lstCriteria.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                    objParam.ParameterName)
            Next

            ' Add parameters to select, if any
            If lstCriteria.Count > 0 Then
                ' All criteria are combined with AND; no parameters returns every row.
                strSQL &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
            End If

            ' Create new DataAdapter & DataSet
            Using scmdSelect As New SqlCommand(strSQL, scConnection)
                scmdSelect.CommandTimeout = 30
                ' Each SqlParameter can belong to one command only, so callers pass new parameter
                ' objects for each call.
                scmdSelect.Parameters.AddRange(aspParams)
                Using sdaFill As New SqlDataAdapter(scmdSelect)

                    ' Create instance of DataSet and load data
                    Dim dsReturn As New clsDsPosMarkdownBarcodes()
                    ' Filtered rows go into the "PosMarkdownBarcodes" table of the typed DataSet.
                    ' No match leaves that table empty rather than returning Nothing.
                    sdaFill.Fill(dsReturn, "PosMarkdownBarcodes")

                    ' Return value
                    Return dsReturn
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Let this one go...
            Throw
        Catch ex As Exception
            ' Hmmm, don't like this
            Throw New ApplicationException("clsDbPosMarkdownBarcodes.GetDataSet: Error " & _
                "retrieving data from table ""PosMarkdownBarcodes"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Fetch a filtered, sorted strongly typed dataset from the database using
    ''' the provided array of SqlParameters.
    ''' </summary>
    ''' <param name="strOrderBy">String containing field & direction by which resulting
    ''' DataSet object should be sorted, e.g. "LastName DESC, FirstName DESC"</param>
    ''' <param name="scConnection">SqlConnection to target database.</param>
    ''' <param name="aspParams">SqlParameters containing fields with which to execute a
    ''' WHERE statement, built as follows: "WHERE [field] = @field And [field] = @field..."</param>
    ''' <returns>Strongly typed DataSet containing queried data.</returns>
    Friend Shared Function GetDataSetSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
                ByVal ParamArray aspParams() As SqlParameter _
        ) As clsDsPosMarkdownBarcodes
        Try
            ' Load parameters into collection for easy screening/handling of invalid
            ' field names.
            Dim lstCriteria As New List(Of String)
            Dim strSQL As String = "SELECT [ID], [Barcode], [Amount], [Enabled] FROM [PosMarkdownBarcodes]"
            For Each objParam As SqlParameter In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & objParam.ParameterName)
                End If
                lstCriteria.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                    objParam.ParameterName)
            Next

            ' Add parameters to select, if any
            If lstCriteria.Count > 0 Then
                ' WHERE is added before ORDER BY because SQL requires that order.
                strSQL &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
            End If

            ' Only allow column names, separators and sort directions in the ORDER BY clause
            If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            ' Add OrderBy clause
            strSQL &= " ORDER BY " & strOrderBy

            ' Create new DataAdapter & DataSet
            Using scmdSelect As New SqlCommand(strSQL, scConnection)
                ' Thirty seconds covers both filtering and sorting on the server.
                scmdSelect.CommandTimeout = 30
                ' Each SqlParameter can belong to one command only, so callers pass new parameter
                ' objects for each call.
                scmdSelect.Parameters.AddRange(aspParams)
                Using sdaFill As New SqlDataAdapter(scmdSelect)

                    ' Create instance of DataSet and load data
                    Dim dsReturn As New clsDsPosMarkdownBarcodes()
                    sdaFill.Fill(dsReturn, "PosMarkdownBarcodes")

                    ' Return value
                    Return dsReturn
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Let this one go...
            Throw
        Catch ex As Exception
            ' Hmmm, don't like this
            Throw New ApplicationException("clsDbPosMarkdownBarcodes.GetDataSet: Error " & _
                "retrieving data from table ""PosMarkdownBarcodes"": " & ex.Message, ex)
        End Try
    End Function

End Class
