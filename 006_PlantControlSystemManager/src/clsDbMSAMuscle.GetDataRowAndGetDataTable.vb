' Reads rows of the MSAMuscle table from SQL Server into the typed table clsDtMSAMuscle, returning
' either a single row or a whole table. Each method follows the same path. It builds a fixed
' SELECT of the table's 27 columns and may add a WHERE clause built from caller-supplied
' parameters or an ORDER BY text that must first pass a regular expression. It then opens a
' connection from modGlobals.Connection.PcsConnectionString and lets a SqlDataAdapter fill a new
' clsDtMSAMuscle. The methods share no state, and each call opens and disposes its own connection.
' Failures other than thread aborts reach the caller as an ApplicationException wrapping the
' original error.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbMSAMuscle

    ''' <summary>
    ''' Gets single clsDrMSAMuscle using the supplied search parameters in SQL LIKE form and connection settings from modGlobals.Connection.PcsConnectionString
    ''' </summary>
    ''' <param name="aspParams">Array of SqlParameter items for the search criteria. Order of parameters not important.</param>
    ''' <returns>Reference to clsDrMSAMuscle or Nothing if no records found</returns>
    ''' <remarks>
    ''' </remarks>
    Friend Shared Function GetDataRowLike(ParamArray aspParams() As SqlClient.SqlParameter) As clsDrMSAMuscle
        ' Stays Nothing when no row matches. Callers use this to tell "not found" from a failure,
        ' because failures throw instead.
        Dim odrReturn As clsDrMSAMuscle = Nothing

        ' The name checks below run inside this Try. A bad parameter name therefore raises an
        ' ApplicationException that the general Catch wraps in a second ApplicationException, so
        ' the caller sees it behind the table error prefix.
        Try
            Dim strSQL As String
            'To store the assembled list of fields we will search on
            Dim astrWhere As New List(Of String)
    
            ' Every method here repeats this column list. A column added to MSAMuscle only reaches
            ' the filled table if it is added to each copy.
            strSQL = "SELECT " & _
                   "[fldMSAMuscleCode], " & _
                   "[fldMSAMuscleHAMNo], " & _
                   "[fldMSAMuscleATH], " & _
                   "[fldMSAMuscleTCH], " & _
                   "[fldMSAMuscleTSH], " & _
                   "[fldMSAMuscleTLH], " & _
                   "[fldMSAMuscleTXH], " & _
                   "[fldMSAMuscleATA], " & _
                   "[fldMSAMuscleTCA], " & _
                   "[fldMSAMuscleTSA], " & _
                   "[fldMSAMuscleTLA], " & _
                   "[fldMSAMuscleTXA], " & _
                   "[fldMSAMuscleEPBI], " & _
                   "[fldMSAMuscleUOSS], " & _
                   "[fldMSAMuscleUMB], " & _
                   "[fldMSAMuscleSEX], " & _
                   "[fldMSAMuscleMFV], " & _
                   "[fldMSAMuscleHGPC], " & _
                   "[fldMSAMuscleBaseGRL], " & _
                   "[fldMSAMuscleBaseRST], " & _
                   "[fldMSAMuscleBaseSFR], " & _
                   "[fldMSAMuscleBaseTSL], " & _
                   "[fldMSAMuscleBaseSCT], " & _
                   "[fldMSAMuscleBaseCRN], " & _
                   "[fldMSAMuscleIndex], " & _
                   "[fldMSAMuscleBaseSSB], " & _
                   "[fldMSAMuscleBaseYAK]" & _
                   " FROM [MSAMuscle]"
    
            ' Each parameter adds one condition, and the conditions are joined with AND, so a row
            ' must satisfy all of them. The parameter name without its '@' is written into the SQL
            ' text as the column name, so names must equal MSAMuscle column names. An empty array
            ' adds no WHERE, so every row is read.
            For Each clsParam As SqlParameter In aspParams
                ' The same name serves as the placeholder in the SQL text, so it must carry the
                ' '@' that marks a parameter reference. Without it the right-hand side of the
                ' condition would not refer to the parameter.
                If Not clsParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & clsParam.ParameterName)
                End If
                ' String values get LIKE, while every other type, including a value left as
                ' Nothing, gets equality. For example, @fldMSAMuscleCode = "AB%" and
                ' @fldMSAMuscleIndex = 3 give "WHERE [fldMSAMuscleCode] LIKE @fldMSAMuscleCode AND
                ' [fldMSAMuscleIndex] = @fldMSAMuscleIndex". A string without wildcards still goes
                ' through LIKE, so any %, _ or [ it contains acts as a pattern character.
                If TypeOf clsParam.Value Is String Then
                    'We use the like operator. It is up to the calling method to set wildcards if they want them.
                    astrWhere.Add("[" & clsParam.ParameterName.Trim("@"c) & "] LIKE " & clsParam.ParameterName)
                Else
                    ' Trim strips every leading and trailing '@'. "@fldMSAMuscleIndex" becomes the
                    ' bracketed column [fldMSAMuscleIndex], while the untrimmed name stays as the
                    ' placeholder.
                    astrWhere.Add("[" & clsParam.ParameterName.Trim("@"c) & "] = " & clsParam.ParameterName)
                End If
            Next
    
            'Add the where parameters
            If astrWhere.Count > 0 Then
                ' Join puts " AND " only between items, so one parameter gives a single condition
                ' with no dangling operator.
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If
    
            ' The connection string is read on every call, so a change to it applies to the next
            ' query. The Using disposes the connection even when Open or Fill throws.
            Using clsConnect As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                clsConnect.Open()
                Using clsCommand As New SqlCommand(strSQL, clsConnect)
                    ' The value is in seconds. A query that runs longer raises an exception, which
                    ' the general Catch wraps.
                    clsCommand.CommandTimeout = 30
                    ' The caller's own SqlParameter objects join this command's collection. A
                    ' SqlParameter can belong to only one parameter collection, so each call needs
                    ' objects not already added to another command.
                    clsCommand.Parameters.AddRange(aspParams)
                    Using clsDA As New SqlDataAdapter(clsCommand)
                        Using dt As New clsDtMSAMuscle
                            ' Fill adds one row per record in the order the server returns them.
                            ' With no ORDER BY, that order is not fixed.
                            clsDA.Fill(dt)
                            If dt.Rows.Count > 0 Then
                                ' Only the first filled row is returned; when several rows match,
                                ' which one comes first is up to the server. The row is taken
                                ' before the Using disposes the table holding it.
                                odrReturn = dt.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                ' Runs only when no exception occurs. Otherwise the enclosing Using closes the
                ' connection through Dispose.
                clsConnect.Close()
            End Using
        Catch ex1 As Threading.ThreadAbortException
            ' Rethrown unchanged so a thread abort is not turned into an ApplicationException. The
            ' wrapping message below carries the prefix clsDbMSAMuscle.GetDataRow, the same prefix
            ' that GetDataRow uses.
            Throw
        Catch ex As Exception
            'An error occured. Throw an error
            Throw New ApplicationException("clsDbMSAMuscle.GetDataRow: Error retrieving data from table ""MSAMuscle"": " & ex.Message, ex)
        End Try

        ' Nothing when the filter matched no rows, otherwise the first filled row.
        Return odrReturn
    End Function

    
    ''' <summary>
    ''' Get a single row of data from table "MSAMuscle" into a clsDrMSAMuscle structure
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal strfldMSAMuscleCode As String) As clsDrMSAMuscle

        ' Remains Nothing when no row has this code.
        Dim odrReturn As clsDrMSAMuscle = Nothing

        Try
            ' The code is compared with = and sent as a parameter, so it is matched as a value and
            ' never as a pattern. Wildcard characters in it have no special meaning.
            Dim strSQL As String = "SELECT " & _
                "[fldMSAMuscleCode], " & _
                "[fldMSAMuscleHAMNo], " & _
                "[fldMSAMuscleATH], " & _
                "[fldMSAMuscleTCH], " & _
                "[fldMSAMuscleTSH], " & _
                "[fldMSAMuscleTLH], " & _
                "[fldMSAMuscleTXH], " & _
                "[fldMSAMuscleATA], " & _
                "[fldMSAMuscleTCA], " & _
                "[fldMSAMuscleTSA], " & _
                "[fldMSAMuscleTLA], " & _
                "[fldMSAMuscleTXA], " & _
                "[fldMSAMuscleEPBI], " & _
                "[fldMSAMuscleUOSS], " & _
                "[fldMSAMuscleUMB], " & _
                "[fldMSAMuscleSEX], " & _
                "[fldMSAMuscleMFV], " & _
                "[fldMSAMuscleHGPC], " & _
                "[fldMSAMuscleBaseGRL], " & _
                "[fldMSAMuscleBaseRST], " & _
                "[fldMSAMuscleBaseSFR], " & _
                "[fldMSAMuscleBaseTSL], " & _
                "[fldMSAMuscleBaseSCT], " & _
                "[fldMSAMuscleBaseCRN], " & _
                "[fldMSAMuscleIndex], " & _
                "[fldMSAMuscleBaseSSB], " & _
                "[fldMSAMuscleBaseYAK]" & _
                " FROM [MSAMuscle]" & _
                " WHERE [fldMSAMuscleCode] = @fldMSAMuscleCode"

            Using clsConnect As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                clsConnect.Open()
                Using clsCommand As New System.Data.SqlClient.SqlCommand(strSQL, clsConnect)
                    clsCommand.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the .NET value, so the String code is
                    ' sent as NVarChar text.
                    clsCommand.Parameters.AddWithValue("@fldMSAMuscleCode", strfldMSAMuscleCode)
                    Using clsDA As New System.Data.SqlClient.SqlDataAdapter(clsCommand)
                        Using dt As New clsDtMSAMuscle
                            clsDA.Fill(dt)
                            ' Zero rows leaves the result as Nothing. Several rows with this code
                            ' still yield only the first.
                            If dt.Rows.Count > 0 Then
                                odrReturn = dt.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                clsConnect.Close()
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            'An error occured. Throw an error.
            Throw New ApplicationException("clsDbMSAMuscle.GetDataRow: Error retrieving data from table ""MSAMuscle"": " & ex.Message, ex)
        End Try

        Return odrReturn

    End Function

    ''' <summary>
    ''' Get a list of all data from table "MSAMuscle" into a clsDtMSAMuscle structure
    ''' </summary>
    Friend Shared Function GetDataTable() As clsDtMSAMuscle
        ' Assigned only inside the Try. Any failure throws from the Catch, so the Return is
        ' reached only after a successful fill.
        Dim dt As clsDtMSAMuscle

        Try
            ' With no WHERE and no ORDER BY, every row of MSAMuscle is read in whatever order the
            ' server sends it.
            Dim strSQL As String = "SELECT " & _
                "[fldMSAMuscleCode], " & _
                "[fldMSAMuscleHAMNo], " & _
                "[fldMSAMuscleATH], " & _
                "[fldMSAMuscleTCH], " & _
                "[fldMSAMuscleTSH], " & _
                "[fldMSAMuscleTLH], " & _
                "[fldMSAMuscleTXH], " & _
                "[fldMSAMuscleATA], " & _
                "[fldMSAMuscleTCA], " & _
                "[fldMSAMuscleTSA], " & _
                "[fldMSAMuscleTLA], " & _
                "[fldMSAMuscleTXA], " & _
                "[fldMSAMuscleEPBI], " & _
                "[fldMSAMuscleUOSS], " & _
                "[fldMSAMuscleUMB], " & _
                "[fldMSAMuscleSEX], " & _
                "[fldMSAMuscleMFV], " & _
                "[fldMSAMuscleHGPC], " & _
                "[fldMSAMuscleBaseGRL], " & _
                "[fldMSAMuscleBaseRST], " & _
                "[fldMSAMuscleBaseSFR], " & _
                "[fldMSAMuscleBaseTSL], " & _
                "[fldMSAMuscleBaseSCT], " & _
                "[fldMSAMuscleBaseCRN], " & _
                "[fldMSAMuscleIndex], " & _
                "[fldMSAMuscleBaseSSB], " & _
                "[fldMSAMuscleBaseYAK]" & _
                " FROM [MSAMuscle]"

            Using clsConnect As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                clsConnect.Open()
                Using clsCommand As New System.Data.SqlClient.SqlCommand(strSQL, clsConnect)
                    clsCommand.CommandTimeout = 30
                    Using clsDA As New System.Data.SqlClient.SqlDataAdapter(clsCommand)
                        ' Created outside any Using, unlike the table in the row methods, because
                        ' it is returned. The caller owns it from then on.
                        dt = New clsDtMSAMuscle
                        ' A table with no records still yields a clsDtMSAMuscle with zero rows,
                        ' never Nothing.
                        clsDA.Fill(dt)
                    End Using
                End Using
                clsConnect.Close()
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            'An error occured. Throw an error.
            Throw New ApplicationException("clsDbMSAMuscle.GetDataTable: Error retrieving data from table ""MSAMuscle"": " & ex.Message, ex)
        End Try

        Return dt

    End Function

    ''' <summary>
    ''' Returns every row of MSAMuscle ordered by strOrderBy. The text is appended to the SQL as it
    ''' stands once it passes the pattern check. A null or empty value gives the same unsorted query
    ''' as the parameterless GetDataTable.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtMSAMuscle
        Dim dt As clsDtMSAMuscle

        Try
            ' The pattern accepts a comma-separated list of items made of word characters, dots
            ' and square brackets, each optionally followed by ASC or DESC in any case.
            ' "fldMSAMuscleIndex desc, [fldMSAMuscleCode]" passes. "fldMSAMuscleIndex;" fails on
            ' the semicolon, "[fld x]" fails on the inner space, and "   " fails because at least
            ' one name character is required. Item names are not checked against the column list,
            ' so an unknown name passes here and is then rejected by the server.
            If Not String.IsNullOrEmpty(strOrderBy) AndAlso Not Regex.IsMatch(strOrderBy, "^\s*[\w\.\[\]]+(\s+(ASC|DESC))?(\s*,\s*[\w\.\[\]]+(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If

            ' If() adds nothing for an empty sort, so the statement ends at FROM [MSAMuscle].
            Dim strSQL As String = "SELECT " & _
                "[fldMSAMuscleCode], " & _
                "[fldMSAMuscleHAMNo], " & _
                "[fldMSAMuscleATH], " & _
                "[fldMSAMuscleTCH], " & _
                "[fldMSAMuscleTSH], " & _
                "[fldMSAMuscleTLH], " & _
                "[fldMSAMuscleTXH], " & _
                "[fldMSAMuscleATA], " & _
                "[fldMSAMuscleTCA], " & _
                "[fldMSAMuscleTSA], " & _
                "[fldMSAMuscleTLA], " & _
                "[fldMSAMuscleTXA], " & _
                "[fldMSAMuscleEPBI], " & _
                "[fldMSAMuscleUOSS], " & _
                "[fldMSAMuscleUMB], " & _
                "[fldMSAMuscleSEX], " & _
                "[fldMSAMuscleMFV], " & _
                "[fldMSAMuscleHGPC], " & _
                "[fldMSAMuscleBaseGRL], " & _
                "[fldMSAMuscleBaseRST], " & _
                "[fldMSAMuscleBaseSFR], " & _
                "[fldMSAMuscleBaseTSL], " & _
                "[fldMSAMuscleBaseSCT], " & _
                "[fldMSAMuscleBaseCRN], " & _
                "[fldMSAMuscleIndex], " & _
                "[fldMSAMuscleBaseSSB], " & _
                "[fldMSAMuscleBaseYAK]" & _
                " FROM [MSAMuscle]" & _
                If(String.IsNullOrEmpty(strOrderBy), "", " ORDER BY " & strOrderBy)

            Using clsConnect As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                clsConnect.Open()
                Using clsCommand As New System.Data.SqlClient.SqlCommand(strSQL, clsConnect)
                    clsCommand.CommandTimeout = 30
                    Using clsDA As New System.Data.SqlClient.SqlDataAdapter(clsCommand)
                        ' The rows arrive already sorted by the server, and Fill keeps that order.
                        dt = New clsDtMSAMuscle
                        clsDA.Fill(dt)
                    End Using
                End Using
                clsConnect.Close()
            End Using
        Catch ex1 As Threading.ThreadAbortException
            ' The wrapping message below uses the prefix GetDataTable, which every table method
            ' here shares, so it does not identify the overload. The inner exception carries the
            ' original error.
            Throw
        Catch ex As Exception
            'An error occured. Throw an error.
            Throw New ApplicationException("clsDbMSAMuscle.GetDataTable: Error retrieving data from table ""MSAMuscle"": " & ex.Message, ex)
        End Try

        Return dt

    End Function

    ''' <summary>
    ''' Gets DataTable results using the supplied search parameters and connection settings from modGlobals.Connection.PcsConnectionString
    ''' </summary>
    ''' <param name="aspParams">Array of SqlParameter items for the search criteria. Order of parameters not important.</param>
    ''' <returns>clsDtMSAMuscle</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTable(ParamArray aspParams() As SqlClient.SqlParameter) As clsDtMSAMuscle
        Dim dt As clsDtMSAMuscle

        Try
            Dim strSQL As String
            'To store the assembled list of fields we will search on
            Dim astrWhere As New List(Of String)

            strSQL = "SELECT " & _
                   "[fldMSAMuscleCode], " & _
                   "[fldMSAMuscleHAMNo], " & _
                   "[fldMSAMuscleATH], " & _
                   "[fldMSAMuscleTCH], " & _
                   "[fldMSAMuscleTSH], " & _
                   "[fldMSAMuscleTLH], " & _
                   "[fldMSAMuscleTXH], " & _
                   "[fldMSAMuscleATA], " & _
                   "[fldMSAMuscleTCA], " & _
                   "[fldMSAMuscleTSA], " & _
                   "[fldMSAMuscleTLA], " & _
                   "[fldMSAMuscleTXA], " & _
                   "[fldMSAMuscleEPBI], " & _
                   "[fldMSAMuscleUOSS], " & _
                   "[fldMSAMuscleUMB], " & _
                   "[fldMSAMuscleSEX], " & _
                   "[fldMSAMuscleMFV], " & _
                   "[fldMSAMuscleHGPC], " & _
                   "[fldMSAMuscleBaseGRL], " & _
                   "[fldMSAMuscleBaseRST], " & _
                   "[fldMSAMuscleBaseSFR], " & _
                   "[fldMSAMuscleBaseTSL], " & _
                   "[fldMSAMuscleBaseSCT], " & _
                   "[fldMSAMuscleBaseCRN], " & _
                   "[fldMSAMuscleIndex], " & _
                   "[fldMSAMuscleBaseSSB], " & _
                   "[fldMSAMuscleBaseYAK]" & _
                   " FROM [MSAMuscle]"
    
            ' Unlike the Like methods, every parameter here becomes an equality test whatever its
            ' type. A String value such as "AB%" matches only the stored text AB% itself.
            For Each clsParam As SqlParameter In aspParams
                If Not clsParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & clsParam.ParameterName)
                End If

                astrWhere.Add("[" & clsParam.ParameterName.Trim("@"c) & "] = " & clsParam.ParameterName)
            Next

            'Add the where parameters
            If astrWhere.Count > 0 Then
                ' For example, @fldMSAMuscleCode and @fldMSAMuscleHAMNo give "WHERE
                ' [fldMSAMuscleCode] = @fldMSAMuscleCode AND [fldMSAMuscleHAMNo] =
                ' @fldMSAMuscleHAMNo". An empty array returns the whole table, as the
                ' parameterless GetDataTable does.
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            Using clsConnect As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                clsConnect.Open()
                Using clsCommand As New System.Data.SqlClient.SqlCommand(strSQL, clsConnect)
                    clsCommand.CommandTimeout = 30
                    ' The WHERE text was built from this same array, so each placeholder has
                    ' exactly one matching parameter.
                    clsCommand.Parameters.AddRange(aspParams)
                    Using clsDA As New System.Data.SqlClient.SqlDataAdapter(clsCommand)
                        ' No matching rows gives an empty table.
                        dt = New clsDtMSAMuscle
                        clsDA.Fill(dt)
                    End Using
                End Using
                clsConnect.Close()
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            'An error occured. Throw an error
            Throw New ApplicationException("clsDbMSAMuscle.GetDataTable: Error retrieving data from table ""MSAMuscle"": " & ex.Message, ex)
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Gets DataTable results using the supplied search parameters and connection settings from modGlobals.Connection.PcsConnectionString, sorted as requested
    ''' </summary>
    ''' <param name="strOrderBy">Comma separated list of field names to sort by. Appropriate for a SQL "ORDER BY" statement.</param>
    ''' <param name="aspParams">Array of SqlParameter items for the search criteria. Order of parameters not important.</param>
    ''' <returns>clsDtMSAMuscle</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableSort(strOrderBy As String, ParamArray aspParams() As SqlClient.SqlParameter) As clsDtMSAMuscle
        Dim dt As clsDtMSAMuscle
    
        Try
            Dim strSQL As String
            'To store the assembled list of fields we will search on
            Dim astrWhere As New List(Of String)
    
            strSQL = "SELECT " & _
                   "[fldMSAMuscleCode], " & _
                   "[fldMSAMuscleHAMNo], " & _
                   "[fldMSAMuscleATH], " & _
                   "[fldMSAMuscleTCH], " & _
                   "[fldMSAMuscleTSH], " & _
                   "[fldMSAMuscleTLH], " & _
                   "[fldMSAMuscleTXH], " & _
                   "[fldMSAMuscleATA], " & _
                   "[fldMSAMuscleTCA], " & _
                   "[fldMSAMuscleTSA], " & _
                   "[fldMSAMuscleTLA], " & _
                   "[fldMSAMuscleTXA], " & _
                   "[fldMSAMuscleEPBI], " & _
                   "[fldMSAMuscleUOSS], " & _
                   "[fldMSAMuscleUMB], " & _
                   "[fldMSAMuscleSEX], " & _
                   "[fldMSAMuscleMFV], " & _
                   "[fldMSAMuscleHGPC], " & _
                   "[fldMSAMuscleBaseGRL], " & _
                   "[fldMSAMuscleBaseRST], " & _
                   "[fldMSAMuscleBaseSFR], " & _
                   "[fldMSAMuscleBaseTSL], " & _
                   "[fldMSAMuscleBaseSCT], " & _
                   "[fldMSAMuscleBaseCRN], " & _
                   "[fldMSAMuscleIndex], " & _
                   "[fldMSAMuscleBaseSSB], " & _
                   "[fldMSAMuscleBaseYAK]" & _
                   " FROM [MSAMuscle]"
    
            ' Equality only, as in the plain parameter overload; string values are not treated as
            ' patterns.
            For Each clsParam As SqlParameter In aspParams
                If Not clsParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & clsParam.ParameterName)
                End If

                astrWhere.Add("[" & clsParam.ParameterName.Trim("@"c) & "] = " & clsParam.ParameterName)
            Next
    
            'Add the where parameters
            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If
    
            ' This check runs after the WHERE clause is built, so a bad parameter name is reported
            ' ahead of a bad sort order.
            If Not String.IsNullOrEmpty(strOrderBy) AndAlso Not Regex.IsMatch(strOrderBy, "^\s*[\w\.\[\]]+(\s+(ASC|DESC))?(\s*,\s*[\w\.\[\]]+(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If

            ' SQL requires ORDER BY after WHERE, so it is appended last. For example,
            ' "fldMSAMuscleIndex DESC" with a single @fldMSAMuscleCode gives "FROM [MSAMuscle]
            ' WHERE [fldMSAMuscleCode] = @fldMSAMuscleCode ORDER BY fldMSAMuscleIndex DESC".
            If Not String.IsNullOrEmpty(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy
    
            Using clsConnect As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                clsConnect.Open()
                Using clsCommand As New System.Data.SqlClient.SqlCommand(strSQL, clsConnect)
                    clsCommand.CommandTimeout = 30
                    ' Parameters are attached only after the whole SQL text is final; the sort
                    ' text itself carries no parameters.
                    clsCommand.Parameters.AddRange(aspParams)
                    Using clsDA As New System.Data.SqlClient.SqlDataAdapter(clsCommand)
                        dt = New clsDtMSAMuscle
                        clsDA.Fill(dt)
                    End Using
                End Using
                clsConnect.Close()
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            'An error occured. Throw an error
            Throw New ApplicationException("clsDbMSAMuscle.GetDataTable: Error retrieving data from table ""MSAMuscle"": " & ex.Message, ex)
        End Try
    
        Return dt
    End Function

    ''' <summary>
    ''' Gets DataTable results using the supplied search parameters in SQL LIKE form and connection settings from modGlobals.Connection.PcsConnectionString
    ''' </summary>
    ''' <param name="aspParams">Array of SqlParameter items for the search criteria. Order of parameters not important.</param>
    ''' <returns>clsDtMSAMuscle</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableLike(ParamArray aspParams() As SqlClient.SqlParameter) As clsDtMSAMuscle
        Dim dt As clsDtMSAMuscle
    
        Try
            Dim strSQL As String
            'To store the assembled list of fields we will search on
            Dim astrWhere As New List(Of String)
    
            strSQL = "SELECT " & _
                   "[fldMSAMuscleCode], " & _
                   "[fldMSAMuscleHAMNo], " & _
                   "[fldMSAMuscleATH], " & _
                   "[fldMSAMuscleTCH], " & _
                   "[fldMSAMuscleTSH], " & _
                   "[fldMSAMuscleTLH], " & _
                   "[fldMSAMuscleTXH], " & _
                   "[fldMSAMuscleATA], " & _
                   "[fldMSAMuscleTCA], " & _
                   "[fldMSAMuscleTSA], " & _
                   "[fldMSAMuscleTLA], " & _
                   "[fldMSAMuscleTXA], " & _
                   "[fldMSAMuscleEPBI], " & _
                   "[fldMSAMuscleUOSS], " & _
                   "[fldMSAMuscleUMB], " & _
                   "[fldMSAMuscleSEX], " & _
                   "[fldMSAMuscleMFV], " & _
                   "[fldMSAMuscleHGPC], " & _
                   "[fldMSAMuscleBaseGRL], " & _
                   "[fldMSAMuscleBaseRST], " & _
                   "[fldMSAMuscleBaseSFR], " & _
                   "[fldMSAMuscleBaseTSL], " & _
                   "[fldMSAMuscleBaseSCT], " & _
                   "[fldMSAMuscleBaseCRN], " & _
                   "[fldMSAMuscleIndex], " & _
                   "[fldMSAMuscleBaseSSB], " & _
                   "[fldMSAMuscleBaseYAK]" & _
                   " FROM [MSAMuscle]"
    
            ' Same construction as in GetDataRowLike, but every matching row is returned rather
            ' than just the first.
            For Each clsParam As SqlParameter In aspParams
                If Not clsParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & clsParam.ParameterName)
                End If
                ' The choice between LIKE and = follows the .NET type of each value. To force
                ' exact matching of a text column with this method, the caller must leave
                ' wildcards out of the value.
                If TypeOf clsParam.Value Is String Then
                    'We use the like operator. It is up to the calling method to set wildcards if they want them.
                    astrWhere.Add("[" & clsParam.ParameterName.Trim("@"c) & "] LIKE " & clsParam.ParameterName)
                Else
                    astrWhere.Add("[" & clsParam.ParameterName.Trim("@"c) & "] = " & clsParam.ParameterName)
                End If
            Next
    
            'Add the where parameters
            If astrWhere.Count > 0 Then
                ' Without parameters, the result is the whole table.
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If
    
            Using clsConnect As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                clsConnect.Open()
                Using clsCommand As New System.Data.SqlClient.SqlCommand(strSQL, clsConnect)
                    clsCommand.CommandTimeout = 30
                    clsCommand.Parameters.AddRange(aspParams)
                    Using clsDA As New System.Data.SqlClient.SqlDataAdapter(clsCommand)
                        dt = New clsDtMSAMuscle
                        clsDA.Fill(dt)
                    End Using
                End Using
                clsConnect.Close()
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            'An error occured. Throw an error
            Throw New ApplicationException("clsDbMSAMuscle.GetDataTable: Error retrieving data from table ""MSAMuscle"": " & ex.Message, ex)
        End Try
    
        Return dt
    End Function

    ''' <summary>
    ''' Gets DataTable results using the supplied search parameters in SQL LIKE form and connection settings from modGlobals.Connection.PcsConnectionString, sorted as requested
    ''' </summary>
    ''' <param name="strOrderBy">Comma separated list of field names to sort by. Appropriate for a SQL "ORDER BY" statement.</param>
    ''' <param name="aspParams">Array of SqlParameter items for the search criteria. Order of parameters not important.</param>
    ''' <returns>clsDtMSAMuscle</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableLikeSort(strOrderBy As String, ParamArray aspParams() As SqlClient.SqlParameter) As clsDtMSAMuscle
        Dim dt As clsDtMSAMuscle
    
        Try
            Dim strSQL As String
            'To store the assembled list of fields we will search on
            Dim astrWhere As New List(Of String)
    
            strSQL = "SELECT " & _
                   "[fldMSAMuscleCode], " & _
                   "[fldMSAMuscleHAMNo], " & _
                   "[fldMSAMuscleATH], " & _
                   "[fldMSAMuscleTCH], " & _
                   "[fldMSAMuscleTSH], " & _
                   "[fldMSAMuscleTLH], " & _
                   "[fldMSAMuscleTXH], " & _
                   "[fldMSAMuscleATA], " & _
                   "[fldMSAMuscleTCA], " & _
                   "[fldMSAMuscleTSA], " & _
                   "[fldMSAMuscleTLA], " & _
                   "[fldMSAMuscleTXA], " & _
                   "[fldMSAMuscleEPBI], " & _
                   "[fldMSAMuscleUOSS], " & _
                   "[fldMSAMuscleUMB], " & _
                   "[fldMSAMuscleSEX], " & _
                   "[fldMSAMuscleMFV], " & _
                   "[fldMSAMuscleHGPC], " & _
                   "[fldMSAMuscleBaseGRL], " & _
                   "[fldMSAMuscleBaseRST], " & _
                   "[fldMSAMuscleBaseSFR], " & _
                   "[fldMSAMuscleBaseTSL], " & _
                   "[fldMSAMuscleBaseSCT], " & _
                   "[fldMSAMuscleBaseCRN], " & _
                   "[fldMSAMuscleIndex], " & _
                   "[fldMSAMuscleBaseSSB], " & _
                   "[fldMSAMuscleBaseYAK]" & _
                   " FROM [MSAMuscle]"
    
            ' Combines the LIKE-or-equality filter of GetDataTableLike with the sort handling of
            ' GetDataTableSort.
            For Each clsParam As SqlParameter In aspParams
                If Not clsParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & clsParam.ParameterName)
                End If
                ' Example: @fldMSAMuscleCode = "A_" matches any two-character code starting with
                ' A. A non-string value for the same parameter name would produce an = comparison
                ' instead.
                If TypeOf clsParam.Value Is String Then
                    'We use the like operator. It is up to the calling method to set wildcards if they want them.
                    astrWhere.Add("[" & clsParam.ParameterName.Trim("@"c) & "] LIKE " & clsParam.ParameterName)
                Else
                    astrWhere.Add("[" & clsParam.ParameterName.Trim("@"c) & "] = " & clsParam.ParameterName)
                End If
            Next
    
            'Add the where parameters
            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If
    
            ' The same pattern as the other sort methods, checked only after the parameter names
            ' have passed.
            If Not String.IsNullOrEmpty(strOrderBy) AndAlso Not Regex.IsMatch(strOrderBy, "^\s*[\w\.\[\]]+(\s+(ASC|DESC))?(\s*,\s*[\w\.\[\]]+(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If

            ' For example, "fldMSAMuscleCode ASC" with @fldMSAMuscleCode = "A%" sorts the codes
            ' starting with A by code.
            If Not String.IsNullOrEmpty(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy
    
            Using clsConnect As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                clsConnect.Open()
                Using clsCommand As New System.Data.SqlClient.SqlCommand(strSQL, clsConnect)
                    clsCommand.CommandTimeout = 30
                    ' Adding the caller's parameter objects here ties them to this command, so
                    ' they cannot be passed to a second call.
                    clsCommand.Parameters.AddRange(aspParams)
                    Using clsDA As New System.Data.SqlClient.SqlDataAdapter(clsCommand)
                        dt = New clsDtMSAMuscle
                        clsDA.Fill(dt)
                    End Using
                End Using
                clsConnect.Close()
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            'An error occured. Throw an error
            Throw New ApplicationException("clsDbMSAMuscle.GetDataTable: Error retrieving data from table ""MSAMuscle"": " & ex.Message, ex)
        End Try
    
        Return dt
    End Function

    ''' <summary>
    ''' Get a list of all data from table "MSAMuscle" into a clsDtMSAMuscle structure, limited by fldMSAMuscleCode
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal strfldMSAMuscleCode As String) As clsDtMSAMuscle
        Dim dt As clsDtMSAMuscle

        Try
            ' This is the query GetDataRow uses, but every row with the code is returned as a
            ' table instead of only the first.
            Dim strSQL As String = "SELECT " & _
                "[fldMSAMuscleCode], " & _
                "[fldMSAMuscleHAMNo], " & _
                "[fldMSAMuscleATH], " & _
                "[fldMSAMuscleTCH], " & _
                "[fldMSAMuscleTSH], " & _
                "[fldMSAMuscleTLH], " & _
                "[fldMSAMuscleTXH], " & _
                "[fldMSAMuscleATA], " & _
                "[fldMSAMuscleTCA], " & _
                "[fldMSAMuscleTSA], " & _
                "[fldMSAMuscleTLA], " & _
                "[fldMSAMuscleTXA], " & _
                "[fldMSAMuscleEPBI], " & _
                "[fldMSAMuscleUOSS], " & _
                "[fldMSAMuscleUMB], " & _
                "[fldMSAMuscleSEX], " & _
                "[fldMSAMuscleMFV], " & _
                "[fldMSAMuscleHGPC], " & _
                "[fldMSAMuscleBaseGRL], " & _
                "[fldMSAMuscleBaseRST], " & _
                "[fldMSAMuscleBaseSFR], " & _
                "[fldMSAMuscleBaseTSL], " & _
                "[fldMSAMuscleBaseSCT], " & _
                "[fldMSAMuscleBaseCRN], " & _
                "[fldMSAMuscleIndex], " & _
                "[fldMSAMuscleBaseSSB], " & _
                "[fldMSAMuscleBaseYAK]" & _
                " FROM [MSAMuscle]" & _
                " WHERE [fldMSAMuscleCode] = @fldMSAMuscleCode"

            Using clsConnect As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                clsConnect.Open()
                Using clsCommand As New System.Data.SqlClient.SqlCommand(strSQL, clsConnect)
                    clsCommand.CommandTimeout = 30
                    ' A code with no matching row gives an empty table rather than Nothing.
                    clsCommand.Parameters.AddWithValue("@fldMSAMuscleCode", strfldMSAMuscleCode)
                    Using clsDA As New System.Data.SqlClient.SqlDataAdapter(clsCommand)
                        ' The table is owned by the caller once it is returned.
                        dt = New clsDtMSAMuscle
                        clsDA.Fill(dt)
                    End Using
                End Using
                clsConnect.Close()
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            'An error occured. Throw an error.
            Throw New ApplicationException("clsDbMSAMuscle.GetDataTable: Error retrieving data from table ""MSAMuscle"": " & ex.Message, ex)
        End Try

        Return dt

    End Function

    ''' <summary>
    ''' Returns the rows whose code equals strfldMSAMuscleCode, sorted by strOrderBy. A String
    ''' second argument selects this overload rather than the parameter-array one, and the code is
    ''' always matched with = rather than LIKE.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, strfldMSAMuscleCode As String) As clsDtMSAMuscle
    Dim dt As clsDtMSAMuscle

    Try
        ' The sort text is checked before the SQL is built, so an invalid sort fails before any
        ' connection is opened.
        If Not String.IsNullOrEmpty(strOrderBy) AndAlso Not Regex.IsMatch(strOrderBy, "^\s*[\w\.\[\]]+(\s+(ASC|DESC))?(\s*,\s*[\w\.\[\]]+(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
            Throw New ApplicationException("Invalid sort order: " & strOrderBy)
        End If

        ' The ORDER BY is appended after the fixed WHERE. With strOrderBy "fldMSAMuscleIndex" this
        ' gives "WHERE [fldMSAMuscleCode] = @fldMSAMuscleCode ORDER BY fldMSAMuscleIndex".
        Dim strSQL As String = "SELECT " & _
            "[fldMSAMuscleCode], " & _
            "[fldMSAMuscleHAMNo], " & _
            "[fldMSAMuscleATH], " & _
            "[fldMSAMuscleTCH], " & _
            "[fldMSAMuscleTSH], " & _
            "[fldMSAMuscleTLH], " & _
            "[fldMSAMuscleTXH], " & _
            "[fldMSAMuscleATA], " & _
            "[fldMSAMuscleTCA], " & _
            "[fldMSAMuscleTSA], " & _
            "[fldMSAMuscleTLA], " & _
            "[fldMSAMuscleTXA], " & _
            "[fldMSAMuscleEPBI], " & _
            "[fldMSAMuscleUOSS], " & _
            "[fldMSAMuscleUMB], " & _
            "[fldMSAMuscleSEX], " & _
            "[fldMSAMuscleMFV], " & _
            "[fldMSAMuscleHGPC], " & _
            "[fldMSAMuscleBaseGRL], " & _
            "[fldMSAMuscleBaseRST], " & _
            "[fldMSAMuscleBaseSFR], " & _
            "[fldMSAMuscleBaseTSL], " & _
            "[fldMSAMuscleBaseSCT], " & _
            "[fldMSAMuscleBaseCRN], " & _
            "[fldMSAMuscleIndex], " & _
            "[fldMSAMuscleBaseSSB], " & _
            "[fldMSAMuscleBaseYAK]" & _
            " FROM [MSAMuscle]" & _
            " WHERE [fldMSAMuscleCode] = @fldMSAMuscleCode" & _
            If(String.IsNullOrEmpty(strOrderBy), "", " ORDER BY " & strOrderBy)

        Using clsConnect As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
            clsConnect.Open()
            Using clsCommand As New System.Data.SqlClient.SqlCommand(strSQL, clsConnect)
                clsCommand.CommandTimeout = 30
                ' Only the code is parameterised; the sort text is part of the statement itself.
                clsCommand.Parameters.AddWithValue("@fldMSAMuscleCode", strfldMSAMuscleCode)
                Using clsDA As New System.Data.SqlClient.SqlDataAdapter(clsCommand)
                    dt = New clsDtMSAMuscle
                    ' Rows keep the server's sorted order as they are filled.
                    clsDA.Fill(dt)
                End Using
            End Using
            clsConnect.Close()
        End Using
    Catch ex1 As Threading.ThreadAbortException
        Throw
    Catch ex As Exception
        'An error occured. Throw an error.
        Throw New ApplicationException("clsDbMSAMuscle.GetDataTable: Error retrieving data from table ""MSAMuscle"": " & ex.Message, ex)
    End Try

    ' Returns a filled or empty table and never Nothing, since every failure throws from the
    ' Catch.
    Return dt

    End Function

End Class
