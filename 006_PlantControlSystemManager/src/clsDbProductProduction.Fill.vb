' Loads rows of the ProductProduction table into a DataTable named "ProductProduction" inside a
' caller's DataSet. The overloads differ in how rows are filtered, whether they are sorted, and
' who owns the connection. Filters come either as SqlParameter objects, whose names also give the
' column each one tests, or as a fixed product code and machine pair compared with equality. The
' Like variants switch string-valued parameters to LIKE, and the Sort variants check the caller's
' order text against SortListOrBlankPattern before OrderByTerm turns it into the ORDER BY term.
' Overloads without a connection argument open and dispose their own from
' Connection.PcsConnectionString, the others run on the caller's connection, and any failure other
' than a thread abort reaches the caller as an ApplicationException wrapping the original.
Option Strict On
Option Explicit On 

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports Microsoft.VisualBasic

Partial Friend NotInheritable Class clsDbProductProduction

    '------------------------------------------------------------------------------------------------------------------------
    Friend Shared Sub Fill( _
        ByVal dsDataSet As DataSet, _
        ByVal ParamArray aspParams() As SqlParameter)

        ' Builds an equality filter from the caller's parameters, runs it on a connection of its
        ' own and adds the matching rows to the DataSet. Called with no parameters, the ParamArray
        ' is an empty array, the loop adds nothing, the WHERE clause is left out and the whole
        ' table is read.
        Try
            Dim strSQLString As String
            Dim paramCurrent As SqlParameter
            ' Holds one condition per parameter; they are joined with AND further down, so a row
            ' must satisfy all of them to be returned.
            Dim colWhereClauses As New System.Collections.Generic.List(Of String)

            strSQLString = "SELECT [fldProductCode], " _
             & "[fldProductProductionMachine], " _
             & "[fldProductProductionPackedQTY], " _
             & "[fldProductProductionPackedWeight], " _
             & "[fldProductProductionPackets], " _
             & "[fldProductProductionTargetQTY], " _
             & "[fldProductProductionTargetWGT], " _
             & "[fldProductProductionPicked], " _
             & "[fldProductProductionConfigCode] " _
             & "FROM [ProductProduction]"

            ' Create a where clause for each populated parameter. 
            For Each paramCurrent In aspParams
                ' Checked before anything else because the name supplies both the placeholder and,
                ' once the '@' is removed, the column name. A Nothing entry in the array fails at
                ' this call with a NullReferenceException. That error, and the
                ' ApplicationException thrown here, both land in the outer Catch and are wrapped
                ' before any connection is opened.
                If Not paramCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & paramCurrent.ParameterName)
                End If
                ' Worked example: a parameter named "@fldProductProductionMachine" yields
                ' "[fldProductProductionMachine] = @fldProductProductionMachine". Trim removes
                ' every '@' from both ends of the name. The parameter's value never enters the SQL
                ' text; it travels as the bound parameter attached to the command below.
                colWhereClauses.Add("[" & paramCurrent.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & paramCurrent.ParameterName)
            Next

            ' Apply the where clauses to the SQL string
            If colWhereClauses.Count > 0 Then
                ' With two parameters the text ends "FROM [ProductProduction] WHERE
                ' [fldProductCode] = @fldProductCode AND [fldProductProductionMachine] =
                ' @fldProductProductionMachine". The leading space keeps WHERE apart from the
                ' table name, and Join is the Visual Basic string function taking an array and a
                ' separator.
                strSQLString &= " WHERE " & Join(colWhereClauses.ToArray, " AND ")
            End If

            ' Perform the query
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                ' This method owns the connection, so the Using block disposes it even when the
                ' query throws. It is opened only after the SQL text is complete, so a bad
                ' parameter name never reaches the database.
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQLString, scConnection)
                    ' Thirty seconds; a query that runs longer raises a SqlException, which the
                    ' outer Catch wraps like any other failure.
                    scCommand.CommandTimeout = 30
                    ' The caller's own parameter objects are attached here, one for each
                    ' placeholder built above, so names and placeholders match one for one. An
                    ' SqlParameter can belong to only one parameter collection at a time, which
                    ' matters to a caller that builds the objects once and passes them to several
                    ' calls.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        ' Fill adds rows to the DataTable named "ProductProduction", creating it
                        ' on first use. Calling again on the same DataSet appends further rows,
                        ' unless the table has a primary key, in which case rows with a matching
                        ' key are refreshed instead.
                        sdaAdapter.Fill(dsDataSet, "ProductProduction")
                    End Using
                End Using
                ' Dispose at End Using closes the connection as well, including on the error path
                ' that skips this line.
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown unchanged so that a thread abort is not turned into an ApplicationException
            ' by the general handler below.
            Throw
        Catch ex As Exception
            ' Wraps every other failure, keeping the original as InnerException and copying its
            ' message into the new text, so callers need only catch ApplicationException.
            Throw New ApplicationException("clsDbProductProduction.Fill: Error retrieving data from table ""ProductProduction"": " & ex.Message, ex)
        End Try

    End Sub

    '------------------------------------------------------------------------------------------------------------------------
    Friend Shared Sub FillSort( _
        ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String, _
        ByVal ParamArray aspParams() As SqlParameter)

        ' Same filter building as the parameter-based Fill, followed by an ORDER BY clause. The
        ' WHERE text is finished before ORDER BY is appended, which keeps the two clauses in the
        ' order SQL requires.
        Try
            Dim strSQLString As String
            Dim paramCurrent As SqlParameter
            Dim colWhereClauses As New System.Collections.Generic.List(Of String)

            strSQLString = "SELECT [fldProductCode], " _
             & "[fldProductProductionMachine], " _
             & "[fldProductProductionPackedQTY], " _
             & "[fldProductProductionPackedWeight], " _
             & "[fldProductProductionPackets], " _
             & "[fldProductProductionTargetQTY], " _
             & "[fldProductProductionTargetWGT], " _
             & "[fldProductProductionPicked], " _
             & "[fldProductProductionConfigCode] " _
             & "FROM [ProductProduction]"

            ' Create a where clause for each populated parameter. 
            For Each paramCurrent In aspParams
                If Not paramCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & paramCurrent.ParameterName)
                End If
                ' For example, "@fldProductCode" becomes "[fldProductCode] = @fldProductCode";
                ' with no parameters the query has an ORDER BY and no WHERE.
                colWhereClauses.Add("[" & paramCurrent.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & paramCurrent.ParameterName)
            Next

            ' Apply the where clauses to the SQL string
            If colWhereClauses.Count > 0 Then
                strSQLString &= " WHERE " & Join(colWhereClauses.ToArray, " AND ")
            End If

            ' Apply the sort
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                ' Reached when the sort text holds anything other than column names, each with an
                ' optional ASC or DESC. "[fldProductCode] ASC, fldProductProductionMachine DESC"
                ' passes, while a semicolon, parenthesis or quote fails. An empty string passes,
                ' and Nothing skips the check.
                Throw New ArgumentException("Invalid sort expression.", "strOrderBy")
            End If
            ' ORDER BY is appended in every case, so this relies on OrderByTerm giving a usable
            ' term for Nothing and for an empty string as well as for a checked sort list. The
            ' check above runs first, so rejected text is never joined into the SQL.
            strSQLString &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Perform the query
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                ' Opened only after both the filter and the sort text have passed their checks, so
                ' invalid input never costs a round trip to the server.
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQLString, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        sdaAdapter.Fill(dsDataSet, "ProductProduction")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' A rejected sort text arrives here as an ArgumentException and reaches the caller
            ' wrapped in an ApplicationException, with the ArgumentException kept as
            ' InnerException.
            Throw New ApplicationException("clsDbProductProduction.Fill: Error retrieving data from table ""ProductProduction"": " & ex.Message, ex)
        End Try

    End Sub

    '------------------------------------------------------------------------------------------------------------------------
    Friend Shared Sub FillLike( _
        ByVal dsDataSet As DataSet, _
        ByVal ParamArray aspParams() As SqlParameter)

        ' Like the parameter-based Fill, except that string-valued parameters are compared with
        ' LIKE, so the caller controls matching by putting wildcards in the value itself; values
        ' of other types still use equality.
        Try
            Dim strSQLString As String
            Dim paramCurrent As SqlParameter
            Dim colWhereClauses As New System.Collections.Generic.List(Of String)

            strSQLString = "SELECT [fldProductCode], " _
             & "[fldProductProductionMachine], " _
             & "[fldProductProductionPackedQTY], " _
             & "[fldProductProductionPackedWeight], " _
             & "[fldProductProductionPackets], " _
             & "[fldProductProductionTargetQTY], " _
             & "[fldProductProductionTargetWGT], " _
             & "[fldProductProductionPicked], " _
             & "[fldProductProductionConfigCode] " _
             & "FROM [ProductProduction]"

            ' Create a where clause for each populated parameter. 
            For Each paramCurrent In aspParams
                If Not paramCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & paramCurrent.ParameterName)
                End If
                ' Worked example: Value "AB%" on "@fldProductCode" gives "[fldProductCode] LIKE
                ' @fldProductCode" and matches codes that start with AB, while an Integer value on
                ' "@fldProductProductionPackets" gives "=". Nothing and DBNull.Value are not
                ' String, so they take the equality branch. A string without wildcards behaves
                ' much like equality, though '_', '%' and '[' inside it act as pattern characters.
                If TypeOf paramCurrent.Value Is String Then
                    colWhereClauses.Add("[" & paramCurrent.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & paramCurrent.ParameterName)
                Else
                    colWhereClauses.Add("[" & paramCurrent.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & paramCurrent.ParameterName)
                End If
            Next

            ' Apply the where clauses to the SQL string
            If colWhereClauses.Count > 0 Then
                ' Mixed conditions are joined the same way, for example "[fldProductCode] LIKE
                ' @fldProductCode AND [fldProductProductionPackets] =
                ' @fldProductProductionPackets".
                strSQLString &= " WHERE " & Join(colWhereClauses.ToArray, " AND ")
            End If

            ' Perform the query
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQLString, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The pattern is bound as a parameter value like any other; LIKE changes only
                    ' the operator in the text, never how the value is passed.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        sdaAdapter.Fill(dsDataSet, "ProductProduction")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductProduction.Fill: Error retrieving data from table ""ProductProduction"": " & ex.Message, ex)
        End Try

    End Sub

    '------------------------------------------------------------------------------------------------------------------------
    Friend Shared Sub FillLikeSort( _
        ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String, _
        ByVal ParamArray aspParams() As SqlParameter)

        ' Combines the LIKE-for-strings filtering of FillLike with the sort handling of FillSort,
        ' on a connection opened and disposed here.
        Try
            Dim strSQLString As String
            Dim paramCurrent As SqlParameter
            Dim colWhereClauses As New System.Collections.Generic.List(Of String)

            strSQLString = "SELECT [fldProductCode], " _
             & "[fldProductProductionMachine], " _
             & "[fldProductProductionPackedQTY], " _
             & "[fldProductProductionPackedWeight], " _
             & "[fldProductProductionPackets], " _
             & "[fldProductProductionTargetQTY], " _
             & "[fldProductProductionTargetWGT], " _
             & "[fldProductProductionPicked], " _
             & "[fldProductProductionConfigCode] " _
             & "FROM [ProductProduction]"

            ' Create a where clause for each populated parameter. 
            For Each paramCurrent In aspParams
                If Not paramCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & paramCurrent.ParameterName)
                End If
                ' The operator is chosen per parameter from the runtime type of its Value, not
                ' from the column, so the same column can be matched with LIKE in one call and
                ' with '=' in another.
                If TypeOf paramCurrent.Value Is String Then
                    colWhereClauses.Add("[" & paramCurrent.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & paramCurrent.ParameterName)
                Else
                    colWhereClauses.Add("[" & paramCurrent.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & paramCurrent.ParameterName)
                End If
            Next

            ' Apply the where clauses to the SQL string
            If colWhereClauses.Count > 0 Then
                strSQLString &= " WHERE " & Join(colWhereClauses.ToArray, " AND ")
            End If

            ' Apply the sort
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                ' Thrown before any connection is opened; the outer Catch wraps it like every
                ' other error.
                Throw New ArgumentException("Invalid sort expression.", "strOrderBy")
            End If
            ' Appended after the WHERE text, which is already complete at this point.
            strSQLString &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Perform the query
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQLString, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        ' Rows are added to the same "ProductProduction" table that every other
                        ' overload here fills.
                        sdaAdapter.Fill(dsDataSet, "ProductProduction")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductProduction.Fill: Error retrieving data from table ""ProductProduction"": " & ex.Message, ex)
        End Try

    End Sub

    '------------------------------------------------------------------------------------------------------------------------
    Friend Shared Sub Fill( _
        ByVal dsDataSet As DataSet, _
        ByVal strfldProductCode As String, _
        ByVal strfldProductProductionMachine As String)

        ' Reads the rows for one product code and machine pair. The WHERE text is fixed, so unlike
        ' the ParamArray overloads, no parameter naming rule applies to the caller.
        Try
            Dim strSQLString As String = "SELECT [fldProductCode], " _
             & "[fldProductProductionMachine], " _
             & "[fldProductProductionPackedQTY], " _
             & "[fldProductProductionPackedWeight], " _
             & "[fldProductProductionPackets], " _
             & "[fldProductProductionTargetQTY], " _
             & "[fldProductProductionTargetWGT], " _
             & "[fldProductProductionPicked], " _
             & "[fldProductProductionConfigCode] " _
             & "FROM [ProductProduction] " _
             & "WHERE [fldProductCode] = @fldProductCode AND [fldProductProductionMachine] = @fldProductProductionMachine"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQLString, scConnection)
                    scCommand.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the String argument. A Nothing
                    ' argument leaves the parameter without a value, which SQL Server reports as a
                    ' missing parameter; that error reaches the caller wrapped by the outer Catch.
                    scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                    scCommand.Parameters.AddWithValue("@fldProductProductionMachine", strfldProductProductionMachine)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        ' Both conditions use '=', so at most the rows for that exact code and
                        ' machine pair are added.
                        sdaAdapter.Fill(dsDataSet, "ProductProduction")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductProduction.Fill: Error retrieving data from table ""ProductProduction"": " & ex.Message, ex)
        End Try

    End Sub

    '------------------------------------------------------------------------------------------------------------------------
    Friend Shared Sub FillSort( _
        ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String, _
        ByVal strfldProductCode As String, _
        ByVal strfldProductProductionMachine As String)

        ' Checks the sort text first, before any SQL is built, then reads the same code and
        ' machine pair as the matching Fill, in sorted order.
        Try
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ArgumentException("Invalid sort expression.", "strOrderBy")
            End If
            ' ORDER BY comes after the fixed WHERE clause; its leading space separates it from the
            ' last placeholder.
            Dim strSQLString As String = "SELECT [fldProductCode], " _
             & "[fldProductProductionMachine], " _
             & "[fldProductProductionPackedQTY], " _
             & "[fldProductProductionPackedWeight], " _
             & "[fldProductProductionPackets], " _
             & "[fldProductProductionTargetQTY], " _
             & "[fldProductProductionTargetWGT], " _
             & "[fldProductProductionPicked], " _
             & "[fldProductProductionConfigCode] " _
             & "FROM [ProductProduction] " _
             & "WHERE [fldProductCode] = @fldProductCode AND [fldProductProductionMachine] = @fldProductProductionMachine" _
             & " ORDER BY " & OrderByTerm(strOrderBy)
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQLString, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                    scCommand.Parameters.AddWithValue("@fldProductProductionMachine", strfldProductProductionMachine)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        sdaAdapter.Fill(dsDataSet, "ProductProduction")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductProduction.Fill: Error retrieving data from table ""ProductProduction"": " & ex.Message, ex)
        End Try

    End Sub

    '------------------------------------------------------------------------------------------------------------------------
    Friend Shared Sub Fill( _
        ByVal dsDataSet As DataSet, _
        ByVal scConnection As SqlConnection)

        ' Reads the whole table, unfiltered, on the caller's connection; ownership of that
        ' connection stays with the caller.
        Try
            Dim strSQLString As String = "SELECT [fldProductCode], " _
             & "[fldProductProductionMachine], " _
             & "[fldProductProductionPackedQTY], " _
             & "[fldProductProductionPackedWeight], " _
             & "[fldProductProductionPackets], " _
             & "[fldProductProductionTargetQTY], " _
             & "[fldProductProductionTargetWGT], " _
             & "[fldProductProductionPicked], " _
             & "[fldProductProductionConfigCode] " _
             & "FROM [ProductProduction]"

            ' The connection is neither opened nor closed here. SqlDataAdapter.Fill opens a closed
            ' connection for the read and closes it again afterward, and leaves an already open
            ' connection open.
            Using scCommand As New SqlCommand(strSQLString, scConnection)
                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "ProductProduction")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductProduction.Fill: Error retrieving data from table ""ProductProduction"": " & ex.Message, ex)
        End Try

    End Sub

    '------------------------------------------------------------------------------------------------------------------------
    Friend Shared Sub FillSort( _
        ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection)

        ' Sorted read of the whole table on the caller's connection, with the sort text checked
        ' before the command is built.
        Try
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ArgumentException("Invalid sort expression.", "strOrderBy")
            End If
            Dim strSQLString As String = "SELECT [fldProductCode], " _
             & "[fldProductProductionMachine], " _
             & "[fldProductProductionPackedQTY], " _
             & "[fldProductProductionPackedWeight], " _
             & "[fldProductProductionPackets], " _
             & "[fldProductProductionTargetQTY], " _
             & "[fldProductProductionTargetWGT], " _
             & "[fldProductProductionPicked], " _
             & "[fldProductProductionConfigCode] " _
             & "FROM [ProductProduction]" _
             & " ORDER BY " & OrderByTerm(strOrderBy)

            ' If the caller's connection has a pending local transaction, a command without that
            ' transaction fails when executed; the overload taking an SqlTransaction handles that
            ' case.
            Using scCommand As New SqlCommand(strSQLString, scConnection)
                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "ProductProduction")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductProduction.Fill: Error retrieving data from table ""ProductProduction"": " & ex.Message, ex)
        End Try

    End Sub

    '------------------------------------------------------------------------------------------------------------------------
    Friend Shared Sub Fill( _
        ByVal dsDataSet As DataSet, _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter)

        ' Same equality filtering as the parameter-based Fill, but run on the caller's connection
        ' instead of one opened here.
        Try
            Dim strSQLString As String
            Dim paramCurrent As SqlParameter
            Dim colWhereClauses As New System.Collections.Generic.List(Of String)

            strSQLString = "SELECT [fldProductCode], " _
             & "[fldProductProductionMachine], " _
             & "[fldProductProductionPackedQTY], " _
             & "[fldProductProductionPackedWeight], " _
             & "[fldProductProductionPackets], " _
             & "[fldProductProductionTargetQTY], " _
             & "[fldProductProductionTargetWGT], " _
             & "[fldProductProductionPicked], " _
             & "[fldProductProductionConfigCode] " _
             & "FROM [ProductProduction]"

            ' Create a where clause for each populated parameter. 
            For Each paramCurrent In aspParams
                If Not paramCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & paramCurrent.ParameterName)
                End If
                ' Same naming rule as elsewhere: the parameter name minus '@' must be an actual
                ' column of ProductProduction, or the server rejects the query.
                colWhereClauses.Add("[" & paramCurrent.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & paramCurrent.ParameterName)
            Next

            ' Apply the where clauses to the SQL string
            If colWhereClauses.Count > 0 Then
                strSQLString &= " WHERE " & Join(colWhereClauses.ToArray, " AND ")
            End If

            ' No Open or Close here: the adapter opens a closed connection for the read and closes
            ' it again, and leaves an open one as it found it.
            Using scCommand As New SqlCommand(strSQLString, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "ProductProduction")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductProduction.Fill: Error retrieving data from table ""ProductProduction"": " & ex.Message, ex)
        End Try

    End Sub

    '------------------------------------------------------------------------------------------------------------------------
    Friend Shared Sub FillSort( _
        ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter)

        ' Equality filtering plus sorting, on the caller's connection.
        Try
            Dim strSQLString As String
            Dim paramCurrent As SqlParameter
            Dim colWhereClauses As New System.Collections.Generic.List(Of String)

            strSQLString = "SELECT [fldProductCode], " _
             & "[fldProductProductionMachine], " _
             & "[fldProductProductionPackedQTY], " _
             & "[fldProductProductionPackedWeight], " _
             & "[fldProductProductionPackets], " _
             & "[fldProductProductionTargetQTY], " _
             & "[fldProductProductionTargetWGT], " _
             & "[fldProductProductionPicked], " _
             & "[fldProductProductionConfigCode] " _
             & "FROM [ProductProduction]"

            ' Create a where clause for each populated parameter. 
            For Each paramCurrent In aspParams
                If Not paramCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & paramCurrent.ParameterName)
                End If
                colWhereClauses.Add("[" & paramCurrent.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & paramCurrent.ParameterName)
            Next

            ' Apply the where clauses to the SQL string
            If colWhereClauses.Count > 0 Then
                strSQLString &= " WHERE " & Join(colWhereClauses.ToArray, " AND ")
            End If

            ' Apply the sort
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ArgumentException("Invalid sort expression.", "strOrderBy")
            End If
            ' As in the other Sort overloads, the clause is always appended and follows any WHERE
            ' text built above.
            strSQLString &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSQLString, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "ProductProduction")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductProduction.Fill: Error retrieving data from table ""ProductProduction"": " & ex.Message, ex)
        End Try

    End Sub

    '------------------------------------------------------------------------------------------------------------------------
    Friend Shared Sub FillLike( _
        ByVal dsDataSet As DataSet, _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter)

        ' LIKE-for-strings filtering on the caller's connection; the command is disposed here, the
        ' connection is not.
        Try
            Dim strSQLString As String
            Dim paramCurrent As SqlParameter
            Dim colWhereClauses As New System.Collections.Generic.List(Of String)

            strSQLString = "SELECT [fldProductCode], " _
             & "[fldProductProductionMachine], " _
             & "[fldProductProductionPackedQTY], " _
             & "[fldProductProductionPackedWeight], " _
             & "[fldProductProductionPackets], " _
             & "[fldProductProductionTargetQTY], " _
             & "[fldProductProductionTargetWGT], " _
             & "[fldProductProductionPicked], " _
             & "[fldProductProductionConfigCode] " _
             & "FROM [ProductProduction]"

            ' Create a where clause for each populated parameter. 
            For Each paramCurrent In aspParams
                If Not paramCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & paramCurrent.ParameterName)
                End If
                ' Only a String value selects LIKE; every other value, including Nothing, keeps
                ' '='.
                If TypeOf paramCurrent.Value Is String Then
                    colWhereClauses.Add("[" & paramCurrent.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & paramCurrent.ParameterName)
                Else
                    colWhereClauses.Add("[" & paramCurrent.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & paramCurrent.ParameterName)
                End If
            Next

            ' Apply the where clauses to the SQL string
            If colWhereClauses.Count > 0 Then
                strSQLString &= " WHERE " & Join(colWhereClauses.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSQLString, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "ProductProduction")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductProduction.Fill: Error retrieving data from table ""ProductProduction"": " & ex.Message, ex)
        End Try

    End Sub

    '------------------------------------------------------------------------------------------------------------------------
    Friend Shared Sub FillLikeSort( _
        ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter)

        ' LIKE-for-strings filtering plus sorting, on the caller's connection.
        Try
            Dim strSQLString As String
            Dim paramCurrent As SqlParameter
            Dim colWhereClauses As New System.Collections.Generic.List(Of String)

            strSQLString = "SELECT [fldProductCode], " _
             & "[fldProductProductionMachine], " _
             & "[fldProductProductionPackedQTY], " _
             & "[fldProductProductionPackedWeight], " _
             & "[fldProductProductionPackets], " _
             & "[fldProductProductionTargetQTY], " _
             & "[fldProductProductionTargetWGT], " _
             & "[fldProductProductionPicked], " _
             & "[fldProductProductionConfigCode] " _
             & "FROM [ProductProduction]"

            ' Create a where clause for each populated parameter. 
            For Each paramCurrent In aspParams
                If Not paramCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & paramCurrent.ParameterName)
                End If
                If TypeOf paramCurrent.Value Is String Then
                    colWhereClauses.Add("[" & paramCurrent.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & paramCurrent.ParameterName)
                Else
                    colWhereClauses.Add("[" & paramCurrent.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & paramCurrent.ParameterName)
                End If
            Next

            ' Apply the where clauses to the SQL string
            If colWhereClauses.Count > 0 Then
                strSQLString &= " WHERE " & Join(colWhereClauses.ToArray, " AND ")
            End If

            ' Apply the sort
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ArgumentException("Invalid sort expression.", "strOrderBy")
            End If
            ' An empty sort string passes the check above and leaves the rows unsorted.
            strSQLString &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Only the command and the adapter are disposed; the connection's state after the call
            ' depends on its state before it, as described for the adapter above.
            Using scCommand As New SqlCommand(strSQLString, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "ProductProduction")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductProduction.Fill: Error retrieving data from table ""ProductProduction"": " & ex.Message, ex)
        End Try

    End Sub

    '------------------------------------------------------------------------------------------------------------------------
    Friend Shared Sub Fill( _
        ByVal dsDataSet As DataSet, _
        ByVal scConnection As SqlConnection, _
        ByVal strfldProductCode As String, _
        ByVal strfldProductProductionMachine As String)

        ' Reads the rows for one code and machine pair on the caller's connection.
        Try
            Dim strSQLString As String = "SELECT [fldProductCode], " _
             & "[fldProductProductionMachine], " _
             & "[fldProductProductionPackedQTY], " _
             & "[fldProductProductionPackedWeight], " _
             & "[fldProductProductionPackets], " _
             & "[fldProductProductionTargetQTY], " _
             & "[fldProductProductionTargetWGT], " _
             & "[fldProductProductionPicked], " _
             & "[fldProductProductionConfigCode] " _
             & "FROM [ProductProduction] " _
             & "WHERE [fldProductCode] = @fldProductCode AND [fldProductProductionMachine] = @fldProductProductionMachine"
            Using scCommand As New SqlCommand(strSQLString, scConnection)
                scCommand.CommandTimeout = 30
                ' The values are bound, never concatenated, so a code or machine containing quotes
                ' is compared literally.
                scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                scCommand.Parameters.AddWithValue("@fldProductProductionMachine", strfldProductProductionMachine)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "ProductProduction")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductProduction.Fill: Error retrieving data from table ""ProductProduction"": " & ex.Message, ex)
        End Try

    End Sub

    '------------------------------------------------------------------------------------------------------------------------
    Friend Shared Sub FillSort( _
        ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal strfldProductCode As String, _
        ByVal strfldProductProductionMachine As String)

        ' Sort check, then the sorted read of one code and machine pair on the caller's
        ' connection.
        Try
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ArgumentException("Invalid sort expression.", "strOrderBy")
            End If
            Dim strSQLString As String = "SELECT [fldProductCode], " _
             & "[fldProductProductionMachine], " _
             & "[fldProductProductionPackedQTY], " _
             & "[fldProductProductionPackedWeight], " _
             & "[fldProductProductionPackets], " _
             & "[fldProductProductionTargetQTY], " _
             & "[fldProductProductionTargetWGT], " _
             & "[fldProductProductionPicked], " _
             & "[fldProductProductionConfigCode] " _
             & "FROM [ProductProduction] " _
             & "WHERE [fldProductCode] = @fldProductCode AND [fldProductProductionMachine] = @fldProductProductionMachine" _
             & " ORDER BY " & OrderByTerm(strOrderBy)
            ' The validated sort text is already part of the command text, so the two bound values
            ' are the only inputs left at this point.
            Using scCommand As New SqlCommand(strSQLString, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                scCommand.Parameters.AddWithValue("@fldProductProductionMachine", strfldProductProductionMachine)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "ProductProduction")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductProduction.Fill: Error retrieving data from table ""ProductProduction"": " & ex.Message, ex)
        End Try

    End Sub

    '------------------------------------------------------------------------------------------------------------------------
    Friend Shared Sub Fill( _
        ByVal dsDataSet As DataSet, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction)

        ' Reads the whole table as part of the caller's transaction, so it can run on a connection
        ' with a pending local transaction and sees that transaction's uncommitted changes.
        Try
            Dim strSQLString As String = "SELECT [fldProductCode], " _
             & "[fldProductProductionMachine], " _
             & "[fldProductProductionPackedQTY], " _
             & "[fldProductProductionPackedWeight], " _
             & "[fldProductProductionPackets], " _
             & "[fldProductProductionTargetQTY], " _
             & "[fldProductProductionTargetWGT], " _
             & "[fldProductProductionPicked], " _
             & "[fldProductProductionConfigCode] " _
             & "FROM [ProductProduction]"

            ' Passing the transaction ties the command to it; the transaction must belong to
            ' scConnection, and committing or rolling back stays with the caller.
            Using scCommand As New SqlCommand(strSQLString, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' The read is part of the transaction, so locks it takes are governed by that
                    ' transaction's isolation level.
                    sdaAdapter.Fill(dsDataSet, "ProductProduction")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Kept apart from the general handler here as well, so a thread abort is not wrapped.
            Throw
        Catch ex As Exception
            ' Failures inside the transaction are wrapped too; the transaction itself is left for
            ' the caller to commit or roll back.
            Throw New ApplicationException("clsDbProductProduction.Fill: Error retrieving data from table ""ProductProduction"": " & ex.Message, ex)
        End Try

    End Sub

End Class
