' Reads rows of the ProductProduction table through a caller-supplied SqlConnection and returns
' them as a single typed row, a typed DataTable or a typed DataSet. Every method selects the same
' nine columns, then narrows them in one of three ways: by the two key values, by caller-built
' SqlParameters (matched with =, or with LIKE for string values in the Like variants), or not at
' all. The Sort variants also append an ORDER BY text that must first pass CheckOrderBy. Values
' always travel as bound parameters. Only the ORDER BY text and the column names taken from
' parameter names are concatenated into the SQL. A SqlDataAdapter runs each query, and any failure
' except a thread abort comes back as an ApplicationException that carries the original as its
' inner exception.
Imports System
Imports System.Collections.Generic
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbProductProduction

    ' Allowed ORDER BY clause: column names (plain or bracketed) with optional ASC/DESC, separated by commas.
    Private Shared ReadOnly rxOrderBy As New Regex("^\s*(\[[^\]]+\]|\w+)(\.(\[[^\]]+\]|\w+))*(\s+(ASC|DESC))?(\s*,\s*(\[[^\]]+\]|\w+)(\.(\[[^\]]+\]|\w+))*(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase)

    ''' <summary>
    ''' Returns the ORDER BY text unchanged when the whole string matches rxOrderBy, and throws
    ''' otherwise. The pattern is anchored at both ends and accepts only comma-separated column
    ''' names, plain or bracketed, optionally dotted, each with an optional ASC or DESC. For
    ''' example, "fldProductCode DESC, [fldProductProductionMachine]" passes, while "fldProductCode
    ''' + 1" fails because "+" is not allowed anywhere in the pattern.
    ''' </summary>
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        ' The Nothing test comes first because Regex.IsMatch throws ArgumentNullException on
        ' Nothing. An empty or all-blank string fails the match, since the pattern needs at least
        ' one name.
        If strOrderBy Is Nothing OrElse Not rxOrderBy.IsMatch(strOrderBy) Then
            ' Every caller invokes this inside its own Try, so this exception reaches the caller
            ' wrapped once more by that method's general Catch, with this message as the inner
            ' one.
            Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
        End If
        Return strOrderBy
    End Function

    ''' <summary>
    ''' Looks up one row by its two key values and returns it, or returns Nothing when no row
    ''' matches. The rest of this file returns whole tables or data sets.
    ''' </summary>
    Friend Shared Overloads Function GetDataRow( _
            ByVal scConnection As SqlConnection, _
            ByVal strfldProductCode As String, _
            ByVal strfldProductProductionMachine As String) _
            As clsDbProductProduction.clsDrProductProduction

        Dim drReturn As clsDbProductProduction.clsDrProductProduction = Nothing

        Try
            ' Both key values are bound as parameters, so their text never becomes part of the
            ' SQL.
            Dim strSQL As String = "SELECT [fldProductCode], [fldProductProductionMachine], [fldProductProductionPackedQTY], [fldProductProductionPackedWeight], [fldProductProductionPackets], [fldProductProductionTargetQTY], [fldProductProductionTargetWGT], [fldProductProductionPicked], [fldProductProductionConfigCode] FROM [ProductProduction] WHERE [fldProductCode] = @fldProductCode AND [fldProductProductionMachine] = @fldProductProductionMachine"

            Using scCommand As New SqlCommand(strSQL, scConnection)

                ' The timeout is in seconds. A query that runs longer raises a SqlException, which
                ' the general Catch below wraps.
                scCommand.CommandTimeout = 30

                ' AddWithValue infers the SQL type from the .NET value, here a string. A Nothing
                ' argument leaves the parameter without a value, and execution then fails and is
                ' reported through the wrapped exception.
                scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                scCommand.Parameters.AddWithValue("@fldProductProductionMachine", strfldProductProductionMachine)

                ' Fill opens the connection itself when it is closed and closes it again
                ' afterwards; a connection that is already open is left open. Callers may
                ' therefore pass it in either state.
                Using daAdapter As New SqlDataAdapter(scCommand)
                    ' The typed table exists only for this call. The row is picked out of it
                    ' before the Using block disposes the table.
                    Using dtTable As New clsDbProductProduction.clsDtProductProduction
                        daAdapter.Fill(dtTable)

                        ' Zero rows leave drReturn as Nothing. If several rows share the key pair,
                        ' only the first one returned by the server is kept, and the query has no
                        ' ORDER BY to fix which one that is.
                        If dtTable.Rows.Count > 0 Then
                            ' DirectCast succeeds only if the typed table creates its rows as
                            ' clsDrProductProduction. Any InvalidCastException raised here is
                            ' wrapped by the general Catch.
                            drReturn = DirectCast(dtTable.Rows(0), clsDbProductProduction.clsDrProductProduction)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            ' A thread abort is rethrown untouched so that it is not turned into an
            ' ApplicationException like every other error.
            Throw
        Catch ex As Exception
            ' Wraps any other failure (connection, SQL, timeout, cast) with the method and table
            ' name, and keeps the original as InnerException for diagnosis.
            Throw New ApplicationException("clsDbProductProduction.GetDataRow: Error retrieving data from table ""ProductProduction"": " & ex.Message, ex)
        End Try

        ' Reached only when the query succeeded; the result is either a row or Nothing.
        Return drReturn

    End Function

    ''' <summary>
    ''' Returns every row of the table, unfiltered and in whatever order the server produces.
    ''' </summary>
    Friend Shared Function GetDataTable( _
            ByVal scConnection As SqlConnection) _
            As clsDbProductProduction.clsDtProductProduction

        ' No initial value is needed. Return is reached only after Fill has run, because every
        ' failure leaves the method through one of the Throw statements.
        Dim dtReturn As clsDbProductProduction.clsDtProductProduction

        Try
            Dim strSQL As String = "SELECT [fldProductCode], [fldProductProductionMachine], [fldProductProductionPackedQTY], [fldProductProductionPackedWeight], [fldProductProductionPackets], [fldProductProductionTargetQTY], [fldProductProductionTargetWGT], [fldProductProductionPicked], [fldProductProductionConfigCode] FROM [ProductProduction]"

            Using scCommand As New SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30


                Using daAdapter As New SqlDataAdapter(scCommand)
                    ' The table is created right before Fill and is not inside a Using block, so
                    ' it outlives the adapter and the command. The caller owns it.
                    dtReturn = New clsDbProductProduction.clsDtProductProduction
                    daAdapter.Fill(dtReturn)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Same wrapping as in GetDataRow; a thread abort above is the only exception passed
            ' through as-is.
            Throw New ApplicationException("clsDbProductProduction.GetDataTable: Error retrieving data from table ""ProductProduction"": " & ex.Message, ex)
        End Try

        Return dtReturn

    End Function

    ''' <summary>
    ''' Returns every row, sorted by a caller-supplied ORDER BY text that CheckOrderBy must accept.
    ''' </summary>
    Friend Shared Function GetDataTableSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection) _
            As clsDbProductProduction.clsDtProductProduction

        Dim dtReturn As clsDbProductProduction.clsDtProductProduction

        Try
            ' CheckOrderBy runs while the string is being built, so a rejected clause throws
            ' before any command is created. Because this happens inside the Try, the rejection
            ' comes out wrapped by the Catch below.
            Dim strSQL As String = "SELECT [fldProductCode], [fldProductProductionMachine], [fldProductProductionPackedQTY], [fldProductProductionPackedWeight], [fldProductProductionPackets], [fldProductProductionTargetQTY], [fldProductProductionTargetWGT], [fldProductProductionPicked], [fldProductProductionConfigCode] FROM [ProductProduction] ORDER BY " & CheckOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30


                Using daAdapter As New SqlDataAdapter(scCommand)
                    dtReturn = New clsDbProductProduction.clsDtProductProduction
                    daAdapter.Fill(dtReturn)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The original exception, including a CheckOrderBy rejection, is kept as
            ' InnerException.
            Throw New ApplicationException("clsDbProductProduction.GetDataTable: Error retrieving data from table ""ProductProduction"": " & ex.Message, ex)
        End Try

        Return dtReturn

    End Function

    ' Query table with an array of Parameters.
    ' NOTE: SQL is created by joining each parameter name with " AND ".
    '       Thus, operator between each field is always AND.
    Friend Shared Function GetDataTable( _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) _
            As clsDbProductProduction.clsDtProductProduction

        ' Filters by any number of caller-built SqlParameters. Each parameter name, minus its "@",
        ' is used as the column name, and all conditions are combined with AND.
        Dim dtReturn As clsDbProductProduction.clsDtProductProduction

        Try

            Dim strSQL As String
            Dim spParam As SqlParameter
            ' Collects one condition per parameter, in the order the parameters were passed.
            Dim listSQLSearch As New List(Of String)

            strSQL = "SELECT [fldProductCode], [fldProductProductionMachine], [fldProductProductionPackedQTY], [fldProductProductionPackedWeight], [fldProductProductionPackets], [fldProductProductionTargetQTY], [fldProductProductionTargetWGT], [fldProductProductionPicked], [fldProductProductionConfigCode] FROM [ProductProduction]"

            ' For example, parameters "@fldProductCode" = "A1" and "@fldProductProductionMachine"
            ' = "M2" produce "WHERE [fldProductCode] = @fldProductCode AND
            ' [fldProductProductionMachine] = @fldProductProductionMachine".
            For Each spParam In aspParams
                ' The leading "@" is required because the same name serves both as the placeholder
                ' in the SQL and as the key that binds the value. A name without it is rejected
                ' before any SQL runs.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim strips "@" from both ends of the name to produce the bracketed column name.
                ' The untouched parameter name then follows as the placeholder, so the bound value
                ' is compared against that column.
                listSQLSearch.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' With no parameters the ParamArray is an empty array, no WHERE is added, and the
            ' whole table is returned.
            If listSQLSearch.Count > 0 Then
                ' Join is the Visual Basic string function. It places " AND " only between
                ' conditions, so a single parameter yields a single condition with no connector.
                strSQL = strSQL & " WHERE " & Join(listSQLSearch.ToArray, " AND ")
            End If


            Using scCommand As New SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30
                ' The caller's own SqlParameter objects are added to this command. Their names
                ' always match the placeholders, because the placeholders were built from those
                ' names.
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    dtReturn = New clsDbProductProduction.clsDtProductProduction
                    ' Fill maps the nine selected columns into the typed table. The caller owns
                    ' the returned table.
                    daAdapter.Fill(dtReturn)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Errors raised while building the SQL, such as a missing "@", are wrapped here in the
            ' same way as database errors.
            Throw New ApplicationException("clsDbProductProduction.GetDataTable: Error retrieving data from table ""ProductProduction"": " & ex.Message, ex)
        End Try

        Return dtReturn

    End Function

    ''' <summary>
    ''' Combines the parameter filter of GetDataTable with a checked ORDER BY.
    ''' </summary>
    Friend Shared Function GetDataTableSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) _
            As clsDbProductProduction.clsDtProductProduction

        Dim dtReturn As clsDbProductProduction.clsDtProductProduction

        Try

            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim listSQLSearch As New List(Of String)

            ' The SQL is assembled in order: SELECT, then an optional WHERE, then ORDER BY.
            strSQL = "SELECT [fldProductCode], [fldProductProductionMachine], [fldProductProductionPackedQTY], [fldProductProductionPackedWeight], [fldProductProductionPackets], [fldProductProductionTargetQTY], [fldProductProductionTargetWGT], [fldProductProductionPicked], [fldProductProductionConfigCode] FROM [ProductProduction]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Each condition uses equality. The Like variants below switch string values to
                ' LIKE.
                listSQLSearch.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If listSQLSearch.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(listSQLSearch.ToArray, " AND ")
            End If

            ' ORDER BY is appended after the WHERE, as SQL requires. A rejected clause throws
            ' here, after the parameter names have already been validated.
            strSQL = strSQL & " ORDER BY " & CheckOrderBy(strOrderBy)


            Using scCommand As New SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30
                ' The parameters are bound only after the full SQL text, ORDER BY included, has
                ' been built and checked.
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    dtReturn = New clsDbProductProduction.clsDtProductProduction
                    ' The caller receives the filtered rows, sorted by the checked clause.
                    daAdapter.Fill(dtReturn)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductProduction.GetDataTable: Error retrieving data from table ""ProductProduction"": " & ex.Message, ex)
        End Try

        Return dtReturn

    End Function

    ''' <summary>
    ''' Like the parameter overload of GetDataTable, except that string values are matched with
    ''' LIKE, so wildcards placed in the value by the caller take effect.
    ''' </summary>
    Friend Shared Function GetDataTableLike( _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) _
            As clsDbProductProduction.clsDtProductProduction

        Dim dtReturn As clsDbProductProduction.clsDtProductProduction

        Try

            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim listSQLSearch As New List(Of String)

            strSQL = "SELECT [fldProductCode], [fldProductProductionMachine], [fldProductProductionPackedQTY], [fldProductProductionPackedWeight], [fldProductProductionPackets], [fldProductProductionTargetQTY], [fldProductProductionTargetWGT], [fldProductProductionPicked], [fldProductProductionConfigCode] FROM [ProductProduction]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The choice depends on the runtime type of each parameter's Value. For example,
                ' "AB%" gives "[fldProductCode] LIKE @fldProductCode" and matches codes that start
                ' with AB, while an Integer 5 or DBNull gives "=".
                If TypeOf spParam.Value Is String Then
                    ' A string with no wildcard characters still goes through LIKE and so matches
                    ' much like equality. A literal "%" or "_" in the value is read as a wildcard.
                    listSQLSearch.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Non-string values keep exact equality, as in GetDataTable.
                    listSQLSearch.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If listSQLSearch.Count > 0 Then
                ' Mixed conditions are still joined with AND, for example "[fldProductCode] LIKE
                ' @fldProductCode AND [fldProductProductionPackets] =
                ' @fldProductProductionPackets".
                strSQL = strSQL & " WHERE " & Join(listSQLSearch.ToArray, " AND ")
            End If


            Using scCommand As New SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30
                ' The values go to the server only as parameters, so the patterns are never
                ' concatenated into the SQL text.
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    dtReturn = New clsDbProductProduction.clsDtProductProduction
                    ' The returned table holds every row that satisfies all the conditions.
                    daAdapter.Fill(dtReturn)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductProduction.GetDataTable: Error retrieving data from table ""ProductProduction"": " & ex.Message, ex)
        End Try

        Return dtReturn

    End Function

    ''' <summary>
    ''' GetDataTableLike with a checked ORDER BY appended after the WHERE.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) _
            As clsDbProductProduction.clsDtProductProduction

        Dim dtReturn As clsDbProductProduction.clsDtProductProduction

        Try

            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim listSQLSearch As New List(Of String)

            strSQL = "SELECT [fldProductCode], [fldProductProductionMachine], [fldProductProductionPackedQTY], [fldProductProductionPackedWeight], [fldProductProductionPackets], [fldProductProductionTargetQTY], [fldProductProductionTargetWGT], [fldProductProductionPicked], [fldProductProductionConfigCode] FROM [ProductProduction]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Same LIKE-or-equals choice as in GetDataTableLike, made separately for each
                ' parameter.
                If TypeOf spParam.Value Is String Then
                    listSQLSearch.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    listSQLSearch.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If listSQLSearch.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(listSQLSearch.ToArray, " AND ")
            End If

            ' Sorting applies after filtering. A rejected clause throws before any command is
            ' created.
            strSQL = strSQL & " ORDER BY " & CheckOrderBy(strOrderBy)


            Using scCommand As New SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    dtReturn = New clsDbProductProduction.clsDtProductProduction
                    ' The caller owns the filtered, sorted table.
                    daAdapter.Fill(dtReturn)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductProduction.GetDataTable: Error retrieving data from table ""ProductProduction"": " & ex.Message, ex)
        End Try

        Return dtReturn

    End Function


    ''' <summary>
    ''' Uses the same key lookup as GetDataRow but returns the whole typed table, so a caller can
    ''' see zero, one or several matching rows.
    ''' </summary>
    Friend Shared Function GetDataTable( _
            ByVal scConnection As SqlConnection, _
            ByVal strfldProductCode As String, _
            ByVal strfldProductProductionMachine As String) _
            As clsDbProductProduction.clsDtProductProduction

        Dim dtReturn As clsDbProductProduction.clsDtProductProduction

        Try
            ' The two key values are bound as parameters, exactly as in GetDataRow.
            Dim strSQL As String = "SELECT [fldProductCode], [fldProductProductionMachine], [fldProductProductionPackedQTY], [fldProductProductionPackedWeight], [fldProductProductionPackets], [fldProductProductionTargetQTY], [fldProductProductionTargetWGT], [fldProductProductionPicked], [fldProductProductionConfigCode] FROM [ProductProduction] WHERE [fldProductCode] = @fldProductCode AND [fldProductProductionMachine] = @fldProductProductionMachine"

            Using scCommand As New SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30

                ' A Nothing argument here fails at execution in the same way as in GetDataRow.
                scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                scCommand.Parameters.AddWithValue("@fldProductProductionMachine", strfldProductProductionMachine)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    dtReturn = New clsDbProductProduction.clsDtProductProduction
                    ' An empty table, rather than Nothing, is the result when nothing matches.
                    daAdapter.Fill(dtReturn)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductProduction.GetDataTable: Error retrieving data from table ""ProductProduction"": " & ex.Message, ex)
        End Try

        Return dtReturn

    End Function

    ''' <summary>
    ''' The key lookup of the overload above, with a checked ORDER BY appended after its fixed
    ''' WHERE.
    ''' </summary>
    Friend Shared Function GetDataTableSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal strfldProductCode As String, _
            ByVal strfldProductProductionMachine As String) _
            As clsDbProductProduction.clsDtProductProduction

        Dim dtReturn As clsDbProductProduction.clsDtProductProduction

        Try
            ' CheckOrderBy is evaluated while this string is being built, so an invalid clause
            ' throws before the key parameters are even added.
            Dim strSQL As String = "SELECT [fldProductCode], [fldProductProductionMachine], [fldProductProductionPackedQTY], [fldProductProductionPackedWeight], [fldProductProductionPackets], [fldProductProductionTargetQTY], [fldProductProductionTargetWGT], [fldProductProductionPicked], [fldProductProductionConfigCode] FROM [ProductProduction] WHERE [fldProductCode] = @fldProductCode AND [fldProductProductionMachine] = @fldProductProductionMachine ORDER BY " & CheckOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                scCommand.Parameters.AddWithValue("@fldProductProductionMachine", strfldProductProductionMachine)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    dtReturn = New clsDbProductProduction.clsDtProductProduction
                    ' The caller owns the sorted result table.
                    daAdapter.Fill(dtReturn)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductProduction.GetDataTable: Error retrieving data from table ""ProductProduction"": " & ex.Message, ex)
        End Try

        Return dtReturn

    End Function

    ''' <summary>
    ''' Returns the whole table inside a new typed DataSet instead of a standalone DataTable.
    ''' </summary>
    Friend Shared Overloads Function GetDataSet( _
            ByVal scConnection As SqlConnection) _
            As clsDsProductProduction

        Dim dsReturn As clsDsProductProduction

        Try
            Dim strSQL As String = "SELECT [fldProductCode], [fldProductProductionMachine], [fldProductProductionPackedQTY], [fldProductProductionPackedWeight], [fldProductProductionPackets], [fldProductProductionTargetQTY], [fldProductProductionTargetWGT], [fldProductProductionPicked], [fldProductProductionConfigCode] FROM [ProductProduction]"

            Using scCommand As New SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30

                Using daAdapter As New SqlDataAdapter(scCommand)
                    ' A fresh typed DataSet is created for each call, so repeated calls never
                    ' share rows.
                    dsReturn = New clsDsProductProduction
                    ' Fill with a source table name loads the rows into the DataSet table called
                    ' "ProductProduction"; if the typed DataSet has no table of that name, Fill
                    ' creates one.
                    daAdapter.Fill(dsReturn, "ProductProduction")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The wrapping matches the DataTable methods, but the message names GetDataSet.
            Throw New ApplicationException("clsDbProductProduction.GetDataSet: Error retrieving data from table ""ProductProduction"": " & ex.Message, ex)
        End Try

        Return dsReturn

    End Function

    ''' <summary>
    ''' Returns the whole table inside a typed DataSet, sorted by a checked ORDER BY.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection) _
            As clsDsProductProduction

        Dim dsReturn As clsDsProductProduction

        Try
            ' An invalid clause throws before the command exists, and the Catch below wraps it.
            Dim strSQL As String = "SELECT [fldProductCode], [fldProductProductionMachine], [fldProductProductionPackedQTY], [fldProductProductionPackedWeight], [fldProductProductionPackets], [fldProductProductionTargetQTY], [fldProductProductionTargetWGT], [fldProductProductionPicked], [fldProductProductionConfigCode] FROM [ProductProduction] ORDER BY " & CheckOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30

                Using daAdapter As New SqlDataAdapter(scCommand)
                    dsReturn = New clsDsProductProduction
                    ' The rows are loaded in sorted order into the table named
                    ' "ProductProduction".
                    daAdapter.Fill(dsReturn, "ProductProduction")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductProduction.GetDataSet: Error retrieving data from table ""ProductProduction"": " & ex.Message, ex)
        End Try

        Return dsReturn

    End Function

    ' Query table with an array of Parameters.
    ' NOTE: SQL is created by joining each parameter name with " AND ".
    '       Thus, operator between each field is always AND.
    Friend Shared Overloads Function GetDataSet( _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) _
            As clsDsProductProduction

        ' Uses the same parameter filter as the parameter overload of GetDataTable, with every
        ' condition an equality joined by AND, but returns a typed DataSet.
        Dim dsReturn As clsDsProductProduction

        Try

            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim listSQLSearch As New List(Of String)

            strSQL = "SELECT [fldProductCode], [fldProductProductionMachine], [fldProductProductionPackedQTY], [fldProductProductionPackedWeight], [fldProductProductionPackets], [fldProductProductionTargetQTY], [fldProductProductionTargetWGT], [fldProductProductionPicked], [fldProductProductionConfigCode] FROM [ProductProduction]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' As in GetDataTable, each parameter name without its "@" becomes the bracketed
                ' column name, and the name itself becomes the placeholder.
                listSQLSearch.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If listSQLSearch.Count > 0 Then
                ' With no parameters there is no WHERE, and every row is loaded.
                strSQL = strSQL & " WHERE " & Join(listSQLSearch.ToArray, " AND ")
            End If


            Using scCommand As New SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30
                ' The caller's parameter objects are bound under the names that already appear in
                ' the SQL.
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    dsReturn = New clsDsProductProduction
                    ' The matching rows go into the DataSet table "ProductProduction".
                    daAdapter.Fill(dsReturn, "ProductProduction")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductProduction.GetDataSet: Error retrieving data from table ""ProductProduction"": " & ex.Message, ex)
        End Try

        Return dsReturn

    End Function

    ''' <summary>
    ''' The equality-parameter filter and the checked ORDER BY, returned as a typed DataSet.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) _
            As clsDsProductProduction

        Dim dsReturn As clsDsProductProduction

        Try

            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim listSQLSearch As New List(Of String)

            strSQL = "SELECT [fldProductCode], [fldProductProductionMachine], [fldProductProductionPackedQTY], [fldProductProductionPackedWeight], [fldProductProductionPackets], [fldProductProductionTargetQTY], [fldProductProductionTargetWGT], [fldProductProductionPicked], [fldProductProductionConfigCode] FROM [ProductProduction]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only equality is used here. GetDataSetLikeSort is the variant that uses LIKE for
                ' strings.
                listSQLSearch.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If listSQLSearch.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(listSQLSearch.ToArray, " AND ")
            End If

            ' ORDER BY follows the optional WHERE. A rejected clause is reported wrapped by the
            ' Catch below.
            strSQL = strSQL & " ORDER BY " & CheckOrderBy(strOrderBy)


            Using scCommand As New SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    dsReturn = New clsDsProductProduction
                    ' The caller owns the new DataSet.
                    daAdapter.Fill(dsReturn, "ProductProduction")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductProduction.GetDataSet: Error retrieving data from table ""ProductProduction"": " & ex.Message, ex)
        End Try

        Return dsReturn

    End Function

    ''' <summary>
    ''' The LIKE variant for DataSets. String values match with LIKE and all other values with "=",
    ''' joined by AND.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetLike( _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) _
            As clsDsProductProduction

        Dim dsReturn As clsDsProductProduction

        Try

            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim listSQLSearch As New List(Of String)

            strSQL = "SELECT [fldProductCode], [fldProductProductionMachine], [fldProductProductionPackedQTY], [fldProductProductionPackedWeight], [fldProductProductionPackets], [fldProductProductionTargetQTY], [fldProductProductionTargetWGT], [fldProductProductionPicked], [fldProductProductionConfigCode] FROM [ProductProduction]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The decision rests on the runtime type of Value. DBNull and numeric values fall
                ' to equality.
                If TypeOf spParam.Value Is String Then
                    listSQLSearch.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    listSQLSearch.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If listSQLSearch.Count > 0 Then
                ' Zero parameters load the whole table, as in the other filtered readers.
                strSQL = strSQL & " WHERE " & Join(listSQLSearch.ToArray, " AND ")
            End If


            Using scCommand As New SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    dsReturn = New clsDsProductProduction
                    ' The filtered rows go into the DataSet table "ProductProduction".
                    daAdapter.Fill(dsReturn, "ProductProduction")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductProduction.GetDataSet: Error retrieving data from table ""ProductProduction"": " & ex.Message, ex)
        End Try

        Return dsReturn

    End Function

    ''' <summary>
    ''' GetDataSetLike with a checked ORDER BY appended after the WHERE.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetLikeSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) _
            As clsDsProductProduction

        Dim dsReturn As clsDsProductProduction

        Try

            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim listSQLSearch As New List(Of String)

            strSQL = "SELECT [fldProductCode], [fldProductProductionMachine], [fldProductProductionPackedQTY], [fldProductProductionPackedWeight], [fldProductProductionPackets], [fldProductProductionTargetQTY], [fldProductProductionTargetWGT], [fldProductProductionPicked], [fldProductProductionConfigCode] FROM [ProductProduction]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The same per-parameter choice as GetDataSetLike: LIKE for strings, "="
                ' otherwise.
                If TypeOf spParam.Value Is String Then
                    listSQLSearch.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    listSQLSearch.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If listSQLSearch.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(listSQLSearch.ToArray, " AND ")
            End If

            ' Sorting is added last, after every parameter has passed the "@" check.
            strSQL = strSQL & " ORDER BY " & CheckOrderBy(strOrderBy)


            Using scCommand As New SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    dsReturn = New clsDsProductProduction
                    ' The filtered, sorted rows are loaded into the DataSet table
                    ' "ProductProduction".
                    daAdapter.Fill(dsReturn, "ProductProduction")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductProduction.GetDataSet: Error retrieving data from table ""ProductProduction"": " & ex.Message, ex)
        End Try

        ' Return is reached only after Fill has completed; every failure leaves through one of the
        ' Throw statements above.
        Return dsReturn

    End Function

End Class
