' Reads rows of the Specie table with ADO.NET and returns them in the typed containers
' clsDsSpecie, clsDtSpecie and clsDrSpecie. The dataset functions take only a connection. The
' data-row and data-table functions also take the caller's SqlTransaction, so they can run on a
' connection that has a pending transaction. Where callers pass SqlParameters, each parameter's
' name minus its '@' becomes a bracketed column. That column is compared with =, or with LIKE for
' string values in the Like variants, and the conditions are joined by AND. Parameter names and
' sort text pass through the two checks in the SQL Text Checks region before they are spliced into
' the SQL. Any failure other than a thread abort is rethrown as an ApplicationException that keeps
' the original as its inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbSpecie

#Region " Select "

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''   Gets all records from the database, sorted by strOrderBy
    ''' </summary>
    ''' -------------------------------------------------------------------------------
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDsSpecie

        ' The sort check also runs inside this Try. A rejected strOrderBy therefore reaches the
        ' caller as the wrapped ApplicationException from the general Catch, not as the check's
        ' own exception.
        Try

            Dim strSelect As String
            ' The sort text is validated and then appended verbatim, so it can only name columns,
            ' optionally qualified or bracketed, each with an optional ASC or DESC. For example
            ' "fldSpecieDescription DESC, fldSpecieCode" passes unchanged, while an empty string
            ' throws.
            strSelect = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode] FROM [Specie] ORDER BY " & GetSafeSpecieOrderBy(strOrderBy)

            ' No transaction is given here, so this function suits a connection with no pending
            ' local transaction. ADO.NET rejects a command that lacks the transaction its
            ' connection is running.
            Using scmdSelect As New SqlCommand(strSelect, scConnection)
                ' The query may run for up to 30 seconds before the command times out.
                scmdSelect.CommandTimeout = 30

                Using sdaSpecie As New SqlDataAdapter(scmdSelect)
                    Dim dsSpecie As New clsDsSpecie

                    ' Fill opens the connection if it is closed and closes it again afterwards,
                    ' and it leaves an already open connection open. Rows go into the dataset's
                    ' table called "Specie", which is empty rather than Nothing when no row
                    ' exists.
                    sdaSpecie.Fill(dsSpecie, "Specie")
                    Return dsSpecie
                End Using
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            ' Do nothing
            Throw
        Catch ex As Exception
            ' Wrapping keeps the original exception as InnerException and adds its message to the
            ' text. Callers therefore see one exception type for both database and validation
            ' failures.
            Throw New ApplicationException("clsDbSpecie.GetDataSet: Error retrieving data from table ""Specie"": " & ex.Message, ex)
        End Try
    End Function

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''   Gets all records from the database, optionally based on a WHERE clause
    ''' </summary>
    ''' -------------------------------------------------------------------------------
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsSpecie

        Try

            Dim strSelect As String
            ' Holds one condition per parameter, in the order the parameters were passed.
            Dim aFilters As New List(Of String)
            strSelect = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode] FROM [Specie]"

            ' Each parameter's name doubles as the column name: "@fldSpecieActive" produces
            ' "[fldSpecieActive] = @fldSpecieActive". The name must therefore match a Specie
            ' column, or the server rejects the query.
            For Each spParam As SqlParameter In aspParams

                ' The same name is written into the SQL as the placeholder, so it needs the
                ' leading '@'. Without it, a name like "x" would give "[x] = x", comparing two
                ' column references.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim removes '@' from both ends and leaves the column name. That name must
                ' consist only of letters, digits and underscores before it is put between
                ' brackets in the SQL text.
                If Not IsSafeSpecieIdentifier(spParam.ParameterName.Trim(New Char() {"@"c})) Then Throw New ApplicationException("Invalid parameter name. Parameter: " & spParam.ParameterName)
                aFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

            Next

            ' With no parameters no WHERE clause is added, and every row of Specie is returned.
            ' Two parameters give, for example, "WHERE [fldSpecieActive] = @fldSpecieActive AND
            ' [fldAdditionCode] = @fldAdditionCode".
            If aFilters.Count > 0 Then strSelect &= " WHERE " & Join(aFilters.ToArray, " AND ")

            Using scmdSelect As New SqlCommand(strSelect, scConnection)
                scmdSelect.CommandTimeout = 30
                ' The caller's parameter objects are attached to this command as they are. ADO.NET
                ' refuses a parameter that another command's collection already holds, so each
                ' call needs fresh SqlParameter instances.
                scmdSelect.Parameters.AddRange(aspParams)

                Using sdaSpecie As New SqlDataAdapter(scmdSelect)
                    Dim dsSpecie As New clsDsSpecie

                    ' Fill with the name "Specie" maps the result into that table of the typed
                    ' dataset. A filter that matches nothing yields an empty table, and the
                    ' dataset is still returned.
                    sdaSpecie.Fill(dsSpecie, "Specie")
                    Return dsSpecie
                End Using
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            ' Do nothing
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecie.GetDataSet: Error retrieving data from table ""Specie"": " & ex.Message, ex)
        End Try
    End Function

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''   Gets all records from the database, optionally based on a WHERE clause, sorted
    '''   by strOrderBy
    ''' </summary>
    ''' -------------------------------------------------------------------------------
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsSpecie

        Try

            Dim strSelect As String
            Dim aFilters As New List(Of String)
            strSelect = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode] FROM [Specie]"

            ' Filters are built exactly as in GetDataSet above; only the sort step that follows
            ' differs.
            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If Not IsSafeSpecieIdentifier(spParam.ParameterName.Trim(New Char() {"@"c})) Then Throw New ApplicationException("Invalid parameter name. Parameter: " & spParam.ParameterName)
                aFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

            Next

            If aFilters.Count > 0 Then strSelect &= " WHERE " & Join(aFilters.ToArray, " AND ")

            ' ORDER BY must follow the WHERE clause, so it is appended only after the filters. A
            ' sort text is required here, because an empty strOrderBy fails the check.
            strSelect &= " ORDER BY " & GetSafeSpecieOrderBy(strOrderBy)
            Using scmdSelect As New SqlCommand(strSelect, scConnection)
                scmdSelect.CommandTimeout = 30
                ' The placeholders written into the WHERE clause are bound by these same parameter
                ' objects, matched by name.
                scmdSelect.Parameters.AddRange(aspParams)

                Using sdaSpecie As New SqlDataAdapter(scmdSelect)
                    Dim dsSpecie As New clsDsSpecie

                    ' Rows arrive in the requested order and keep that order in the "Specie"
                    ' table.
                    sdaSpecie.Fill(dsSpecie, "Specie")
                    Return dsSpecie
                End Using
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            ' Do nothing
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecie.GetDataSet: Error retrieving data from table ""Specie"": " & ex.Message, ex)
        End Try
    End Function

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''   Gets all records from the database, optionally based on a WHERE clause, string
    '''   values in the parameter list are compared with LIKE
    ''' </summary>
    ''' -------------------------------------------------------------------------------
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsSpecie

        Try

            Dim strSelect As String
            Dim aFilters As New List(Of String)
            strSelect = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode] FROM [Specie]"

            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If Not IsSafeSpecieIdentifier(spParam.ParameterName.Trim(New Char() {"@"c})) Then Throw New ApplicationException("Invalid parameter name. Parameter: " & spParam.ParameterName)
                ' The branch depends on the runtime type of Value. A String gets LIKE, so the
                ' caller supplies any wildcards, such as "Oak%". Numbers, Booleans and other types
                ' keep the equality test.
                If TypeOf spParam.Value Is String Then
                    aFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Mixed filters are combined with AND. For example, a string description and a Short
            ' code give "[fldSpecieDescription] LIKE @fldSpecieDescription AND [fldSpecieCode] =
            ' @fldSpecieCode".
            If aFilters.Count > 0 Then strSelect &= " WHERE " & Join(aFilters.ToArray, " AND ")

            Using scmdSelect As New SqlCommand(strSelect, scConnection)
                scmdSelect.CommandTimeout = 30
                scmdSelect.Parameters.AddRange(aspParams)

                Using sdaSpecie As New SqlDataAdapter(scmdSelect)
                    Dim dsSpecie As New clsDsSpecie

                    ' Without an ORDER BY, the row order in the filled table is whatever the
                    ' server returns.
                    sdaSpecie.Fill(dsSpecie, "Specie")
                    Return dsSpecie
                End Using
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            ' Do nothing
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecie.GetDataSet: Error retrieving data from table ""Specie"": " & ex.Message, ex)
        End Try
    End Function

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''    Gets all records from the database, optionally based on a WHERE clause, string values
    '''   in the parameter list are compared with LIKE, sorted by strOrderBy
    ''' </summary>
    ''' -------------------------------------------------------------------------------
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsSpecie

        Try

            Dim strSelect As String
            Dim aFilters As New List(Of String)
            strSelect = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode] FROM [Specie]"

            ' Uses the same LIKE-or-equals filter rules as GetDataSetLike. The checked sort text
            ' is then appended after any WHERE clause.
            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If Not IsSafeSpecieIdentifier(spParam.ParameterName.Trim(New Char() {"@"c})) Then Throw New ApplicationException("Invalid parameter name. Parameter: " & spParam.ParameterName)
                ' Only values whose runtime type is String are matched with LIKE, so a number
                ' passed as text would also be compared with LIKE.
                If TypeOf spParam.Value Is String Then
                    aFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If aFilters.Count > 0 Then strSelect &= " WHERE " & Join(aFilters.ToArray, " AND ")

            ' Appended last, so the sort applies to the filtered rows; an invalid or empty sort
            ' text throws before any command is built.
            strSelect &= " ORDER BY " & GetSafeSpecieOrderBy(strOrderBy)
            Using scmdSelect As New SqlCommand(strSelect, scConnection)
                scmdSelect.CommandTimeout = 30
                scmdSelect.Parameters.AddRange(aspParams)

                Using sdaSpecie As New SqlDataAdapter(scmdSelect)
                    Dim dsSpecie As New clsDsSpecie

                    sdaSpecie.Fill(dsSpecie, "Specie")
                    Return dsSpecie
                End Using
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            ' Do nothing
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecie.GetDataSet: Error retrieving data from table ""Specie"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region " Special Select "

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''   Gets records from the database based on primary key(s)
    ''' </summary>
    ''' <param name="shtfldSpecieCode">fldSpecieCode</param>
    ''' -------------------------------------------------------------------------------
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal shtfldSpecieCode As Short) As clsDsSpecie

        Try

            Dim strSelect As String
            ' The key comparison is fixed text with a single placeholder, so no name check is
            ' needed for this function.
            strSelect = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode] FROM [Specie] WHERE [fldSpecieCode] = @fldSpecieCode"

            Using scmdSelect As New SqlCommand(strSelect, scConnection)
                scmdSelect.CommandTimeout = 30

                ' AddWithValue infers the SQL type from the Short argument and sends it as
                ' smallint.
                scmdSelect.Parameters.AddWithValue("@fldSpecieCode", shtfldSpecieCode)

                Using sdaSpecie As New SqlDataAdapter(scmdSelect)
                    Dim dsSpecie As New clsDsSpecie

                    ' A key that matches nothing leaves the "Specie" table empty.
                    sdaSpecie.Fill(dsSpecie, "Specie")
                    Return dsSpecie
                End Using
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            ' Do nothing
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecie.GetDataSet: Error retrieving data from table ""Specie"": " & ex.Message, ex)
        End Try
    End Function

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''    Gets all records from the database based on the primary key(s), sorted by strOrderBy
    ''' </summary>
    ''' <param name="shtfldSpecieCode">fldSpecieCode</param>
    ''' -------------------------------------------------------------------------------
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal shtfldSpecieCode As Short) As clsDsSpecie

        Try

            Dim strSelect As String
            ' The SQL filters by fldSpecieCode first and then sorts. The sort text still passes
            ' the check, so an empty strOrderBy throws even when the key is valid.
            strSelect = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode] FROM [Specie] WHERE [fldSpecieCode] = @fldSpecieCode ORDER BY " & GetSafeSpecieOrderBy(strOrderBy)

            Using scmdSelect As New SqlCommand(strSelect, scConnection)
                scmdSelect.CommandTimeout = 30

                ' The key value travels as a parameter and is never written into the SQL text.
                scmdSelect.Parameters.AddWithValue("@fldSpecieCode", shtfldSpecieCode)

                Using sdaSpecie As New SqlDataAdapter(scmdSelect)
                    Dim dsSpecie As New clsDsSpecie

                    sdaSpecie.Fill(dsSpecie, "Specie")
                    Return dsSpecie
                End Using
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            ' Do nothing
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecie.GetDataSet: Error retrieving data from table ""Specie"": " & ex.Message, ex)
        End Try
    End Function


    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''   Gets a single record from the database based on primary key(s)
    ''' </summary>
    ''' <param name="shtfldSpecieCode">fldSpecieCode</param>
    ''' -------------------------------------------------------------------------------
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal shtfldSpecieCode As Short) As clsDsSpecie

        Try

            Dim strSelect As String
            ' Same query and parameter as the key function of GetDataSet. The result is a whole
            ' dataset, so callers read the record from its "Specie" table and must check for it
            ' being empty.
            strSelect = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode] FROM [Specie] WHERE [fldSpecieCode] = @fldSpecieCode"

            Using scmdSelect As New SqlCommand(strSelect, scConnection)
                scmdSelect.CommandTimeout = 30

                scmdSelect.Parameters.AddWithValue("@fldSpecieCode", shtfldSpecieCode)

                Using sdaSpecie As New SqlDataAdapter(scmdSelect)
                    Dim dsSpecie As New clsDsSpecie

                    sdaSpecie.Fill(dsSpecie, "Specie")
                    Return dsSpecie
                End Using
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            ' Do nothing
            Throw
        Catch ex As Exception
            ' These messages carry the GetRecord prefix, unlike the dataset functions above.
            Throw New ApplicationException("clsDbSpecie.GetRecord: Error retrieving data from table ""Specie"": " & ex.Message, ex)
        End Try
    End Function

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''   Gets records from the database, optionally based on a WHERE clause, does not sort
    ''' </summary>
    ''' -------------------------------------------------------------------------------
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsSpecie

        Try

            Dim strSelect As String
            Dim aFilters As New List(Of String)
            strSelect = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode] FROM [Specie]"

            ' One equality condition is built per parameter, as in GetDataSet. Nothing in the
            ' query limits how many rows come back.
            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If Not IsSafeSpecieIdentifier(spParam.ParameterName.Trim(New Char() {"@"c})) Then Throw New ApplicationException("Invalid parameter name. Parameter: " & spParam.ParameterName)
                aFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' An empty parameter list leaves out the WHERE clause and returns the whole table.
            If aFilters.Count > 0 Then strSelect &= " WHERE " & Join(aFilters.ToArray, " AND ")

            Using scmdSelect As New SqlCommand(strSelect, scConnection)
                scmdSelect.CommandTimeout = 30
                scmdSelect.Parameters.AddRange(aspParams)

                Using sdaSpecie As New SqlDataAdapter(scmdSelect)
                    Dim dsSpecie As New clsDsSpecie

                    sdaSpecie.Fill(dsSpecie, "Specie")
                    Return dsSpecie
                End Using
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            ' Do nothing
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecie.GetRecord: Error retrieving data from table ""Specie"": " & ex.Message, ex)
        End Try
    End Function

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''    Gets records from the database, optionally based on a WHERE clause, string values in
    '''   the parameter list are compared with LIKE
    ''' </summary>
    ''' -------------------------------------------------------------------------------
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsSpecie

        Try

            Dim strSelect As String
            Dim aFilters As New List(Of String)
            strSelect = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode] FROM [Specie]"

            ' String values are matched with LIKE and all other values with =, as in
            ' GetDataSetLike.
            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If Not IsSafeSpecieIdentifier(spParam.ParameterName.Trim(New Char() {"@"c})) Then Throw New ApplicationException("Invalid parameter name. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    aFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' The conditions are joined with AND, so every one must hold for a row to be returned.
            If aFilters.Count > 0 Then strSelect &= " WHERE " & Join(aFilters.ToArray, " AND ")

            Using scmdSelect As New SqlCommand(strSelect, scConnection)
                scmdSelect.CommandTimeout = 30
                scmdSelect.Parameters.AddRange(aspParams)

                Using sdaSpecie As New SqlDataAdapter(scmdSelect)
                    Dim dsSpecie As New clsDsSpecie

                    sdaSpecie.Fill(dsSpecie, "Specie")
                    Return dsSpecie
                End Using
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            ' Do nothing
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecie.GetRecord: Error retrieving data from table ""Specie"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region " GetDataRow Functions "

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''   Gets the first datarow object from the database, or Nothing if there is none.
    ''' </summary>
    ''' -------------------------------------------------------------------------------
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDbSpecie.clsDrSpecie

        ' Stays Nothing unless the query returns a row, which lets callers tell a missing record
        ' from a found one.
        Dim drSpecie As clsDbSpecie.clsDrSpecie = Nothing
        Try

            Dim strSelect As String
            strSelect = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode] FROM [Specie]"

            ' Passing stTransaction lets the read run on a connection that has a pending
            ' transaction and see its uncommitted changes. Nothing may be passed when there is no
            ' transaction.
            Using scmdSelect As New SqlCommand(strSelect, scConnection, stTransaction)
                scmdSelect.CommandTimeout = 30

                Using sdaSpecie As New SqlDataAdapter(scmdSelect)
                    Using dtSpecie As New clsDbSpecie.clsDtSpecie

                        ' Fill into a single table needs no table name. All rows the query returns
                        ' are loaded, even though only the first is kept.
                        sdaSpecie.Fill(dtSpecie)
                        ' With no ORDER BY, the server decides which row comes first. When several
                        ' rows exist, this returns one of them rather than a particular one.
                        If dtSpecie.Rows.Count > 0 Then
                            ' The cast works only if clsDtSpecie creates its rows as clsDrSpecie.
                            drSpecie = CType(dtSpecie.Rows(0), clsDbSpecie.clsDrSpecie)
                        End If
                    End Using
                End Using
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            ' Do nothing
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecie.GetDataRow: Error retrieving data from table ""Specie"": " & ex.Message, ex)
        End Try

        ' Return sits after the Try, so both the found path and the not-found path reach it.
        Return drSpecie
    End Function

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    ''' Gets the first datarow object from the database, optionally based on a WHERE clause
    ''' </summary>
    ''' -------------------------------------------------------------------------------
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDbSpecie.clsDrSpecie

        Dim drSpecie As clsDbSpecie.clsDrSpecie = Nothing
        Try

            Dim strSelect As String
            Dim aFilters As New List(Of String)
            strSelect = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode] FROM [Specie]"

            ' One equality condition is built per parameter, as in GetDataSet. The caller's
            ' transaction is still passed to the command below.
            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If Not IsSafeSpecieIdentifier(spParam.ParameterName.Trim(New Char() {"@"c})) Then Throw New ApplicationException("Invalid parameter name. Parameter: " & spParam.ParameterName)
                aFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

            Next

            If aFilters.Count > 0 Then strSelect &= " WHERE " & Join(aFilters.ToArray, " AND ")

            Using scmdSelect As New SqlCommand(strSelect, scConnection, stTransaction)
                scmdSelect.CommandTimeout = 30
                scmdSelect.Parameters.AddRange(aspParams)

                Using sdaSpecie As New SqlDataAdapter(scmdSelect)
                    Using dtSpecie As New clsDbSpecie.clsDtSpecie

                        sdaSpecie.Fill(dtSpecie)
                        ' Only the first matching row is returned; an empty result leaves drSpecie
                        ' as Nothing.
                        If dtSpecie.Rows.Count > 0 Then
                            drSpecie = CType(dtSpecie.Rows(0), clsDbSpecie.clsDrSpecie)
                        End If
                    End Using
                End Using
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            ' Do nothing
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecie.GetDataRow: Error retrieving data from table ""Specie"": " & ex.Message, ex)
        End Try

        Return drSpecie
    End Function

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''   Gets the first datarow object from the database, optionally based on a WHERE
    '''   clause, string values in the parameter list are compared with LIKE
    ''' </summary>
    ''' -------------------------------------------------------------------------------
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDbSpecie.clsDrSpecie

        Dim drSpecie As clsDbSpecie.clsDrSpecie = Nothing
        Try

            Dim strSelect As String
            Dim aFilters As New List(Of String)
            strSelect = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode] FROM [Specie]"

            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If Not IsSafeSpecieIdentifier(spParam.ParameterName.Trim(New Char() {"@"c})) Then Throw New ApplicationException("Invalid parameter name. Parameter: " & spParam.ParameterName)
                ' String values get LIKE and other values get =, so wildcards in a string value
                ' widen the match, and the first of several matches is returned.
                If TypeOf spParam.Value Is String Then
                    aFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If aFilters.Count > 0 Then strSelect &= " WHERE " & Join(aFilters.ToArray, " AND ")

            Using scmdSelect As New SqlCommand(strSelect, scConnection, stTransaction)
                scmdSelect.CommandTimeout = 30
                scmdSelect.Parameters.AddRange(aspParams)

                Using sdaSpecie As New SqlDataAdapter(scmdSelect)
                    Using dtSpecie As New clsDbSpecie.clsDtSpecie

                        sdaSpecie.Fill(dtSpecie)
                        ' If no row matches the filter, the function returns Nothing rather than
                        ' throwing.
                        If dtSpecie.Rows.Count > 0 Then
                            drSpecie = CType(dtSpecie.Rows(0), clsDbSpecie.clsDrSpecie)
                        End If
                    End Using
                End Using
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            ' Do nothing
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecie.GetDataRow: Error retrieving data from table ""Specie"": " & ex.Message, ex)
        End Try

        Return drSpecie
    End Function

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''   Gets a datarow object from the database based on primary key(s)
    ''' </summary>
    ''' <param name="shtfldSpecieCode">fldSpecieCode</param>
    ''' -------------------------------------------------------------------------------
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal shtfldSpecieCode As Short) As clsDbSpecie.clsDrSpecie

        Dim drSpecie As clsDbSpecie.clsDrSpecie = Nothing
        Try

            Dim strSelect As String
            ' Looks up the record by fldSpecieCode through a fixed placeholder. The code value
            ' goes in as a parameter and never into the SQL text.
            strSelect = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode] FROM [Specie] WHERE [fldSpecieCode] = @fldSpecieCode"

            Using scmdSelect As New SqlCommand(strSelect, scConnection, stTransaction)
                scmdSelect.CommandTimeout = 30

                scmdSelect.Parameters.AddWithValue("@fldSpecieCode", shtfldSpecieCode)

                Using sdaSpecie As New SqlDataAdapter(scmdSelect)
                    Using dtSpecie As New clsDbSpecie.clsDtSpecie

                        ' A code with no matching record leaves the table empty, so the function
                        ' returns Nothing.
                        sdaSpecie.Fill(dtSpecie)
                        If dtSpecie.Rows.Count > 0 Then
                            drSpecie = CType(dtSpecie.Rows(0), clsDbSpecie.clsDrSpecie)
                        End If
                    End Using
                End Using
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            ' Do nothing
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecie.GetDataRow: Error retrieving data from table ""Specie"": " & ex.Message, ex)
        End Try

        Return drSpecie
    End Function

#End Region

#Region " GetDataTable Functions "

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''   Gets a datatable object with all records from the database.
    ''' </summary>
    ''' -------------------------------------------------------------------------------
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDbSpecie.clsDtSpecie

        Try

            Dim strSelect As String
            strSelect = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode] FROM [Specie]"

            ' Runs under the caller's transaction, as the GetDataRow functions do.
            Using scmdSelect As New SqlCommand(strSelect, scConnection, stTransaction)
                scmdSelect.CommandTimeout = 30

                Using sdaSpecie As New SqlDataAdapter(scmdSelect)
                    ' This table is not in a Using block, because it is returned and the caller
                    ' then owns it.
                    Dim dtSpecie As New clsDbSpecie.clsDtSpecie

                    sdaSpecie.Fill(dtSpecie)
                    ' An empty Specie table gives a table with no rows, not Nothing.
                    Return dtSpecie
                End Using
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            ' Do nothing
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecie.GetDataTable: Error retrieving data from table ""Specie"": " & ex.Message, ex)
        End Try
    End Function

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''   Gets a datatable object with all records from the database, sorted by strOrderBy
    ''' </summary>
    ''' -------------------------------------------------------------------------------
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDbSpecie.clsDtSpecie

        Try

            Dim strSelect As String
            strSelect = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode] FROM [Specie]"

            ' The validated sort text is appended. There is no WHERE clause, so all rows come back
            ' in that order.
            strSelect &= " ORDER BY " & GetSafeSpecieOrderBy(strOrderBy)
            Using scmdSelect As New SqlCommand(strSelect, scConnection, stTransaction)
                scmdSelect.CommandTimeout = 30

                Using sdaSpecie As New SqlDataAdapter(scmdSelect)
                    Dim dtSpecie As New clsDbSpecie.clsDtSpecie

                    sdaSpecie.Fill(dtSpecie)
                    Return dtSpecie
                End Using
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            ' Do nothing
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecie.GetDataTable: Error retrieving data from table ""Specie"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region " SQL Text Checks "

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''   Returns strOrderBy if every term is a column name, optionally in brackets or
    '''   qualified, followed by an optional ASC or DESC
    ''' </summary>
    ''' -------------------------------------------------------------------------------
    Private Shared Function GetSafeSpecieOrderBy(ByVal strOrderBy As String) As String

        ' Terms are split on commas. For example, "fldSpecieDescription DESC, fldSpecieCode" gives
        ' "fldSpecieDescription DESC" and " fldSpecieCode".
        For Each strTerm As String In Split(strOrderBy, ",")
            ' Spaces and tabs separate the tokens, and empty pieces are dropped, so extra
            ' whitespace does no harm. In the example above, the first term gives two tokens and
            ' the second gives one.
            Dim astrTokens() As String = strTerm.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            ' A term must hold a column and at most one direction. An empty strOrderBy or an empty
            ' term, as in "a,,b", yields no tokens; "a DESC x" yields three. Both cases throw.
            If astrTokens.Length < 1 OrElse astrTokens.Length > 2 Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            ' A qualified name such as "[Specie].[fldSpecieCode]" is split on its dots, and each
            ' part is checked on its own.
            For Each strPart As String In astrTokens(0).Split("."c)
                ' The outer brackets are trimmed before the check, so "[fldSpecieCode]" is tested
                ' as "fldSpecieCode".
                If Not IsSafeSpecieIdentifier(strPart.TrimStart("["c).TrimEnd("]"c)) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            Next
            ' The direction is compared without regard to case, so "desc" and "Asc" pass; any
            ' other word throws.
            If astrTokens.Length = 2 AndAlso Not (astrTokens(1).Equals("ASC", StringComparison.OrdinalIgnoreCase) OrElse astrTokens(1).Equals("DESC", StringComparison.OrdinalIgnoreCase)) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
        Next

        ' The input is returned as given, not rebuilt. What the caller passed is exactly what goes
        ' into the SQL, once every term has passed.
        Return strOrderBy
    End Function

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''   Checks that a name holds only letters, digits and underscores
    ''' </summary>
    ''' -------------------------------------------------------------------------------
    Private Shared Function IsSafeSpecieIdentifier(ByVal strName As String) As Boolean

        ' Empty text or Nothing fails. This also rejects "@" alone as a parameter name and "[]" as
        ' a sort part.
        If String.IsNullOrEmpty(strName) Then Return False
        For Each chName As Char In strName
            ' Char.IsLetterOrDigit accepts Unicode letters and digits, not only ASCII. Spaces,
            ' quotes, brackets, dots and semicolons fail.
            If Not (Char.IsLetterOrDigit(chName) OrElse chName = "_"c) Then Return False
        Next

        ' Reached only when every character passed, which allows the name to be placed between
        ' brackets in the SQL text.
        Return True
    End Function

#End Region

End Class
