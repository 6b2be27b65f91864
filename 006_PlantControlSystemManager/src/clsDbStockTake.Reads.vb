' Reads rows of the StockTake table from SQL Server into the typed row, table and data set types
' through a family of shared functions that all select the same nineteen columns. Each function
' builds its SELECT text, opens its own connection from Connection.PcsConnectionString, runs one
' command through a SqlDataAdapter and returns what Fill produced, so no connection or command
' state is shared between calls. Filters come either from a fixed fldStockTakeID condition or from
' caller SqlParameters whose names become column names; the Like variants test string values with
' LIKE instead of equality. Sort variants append an ORDER BY built by CheckOrderBy. Every failure
' except a thread abort reaches the caller as an ApplicationException wrapping the original
' exception.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbStockTake

    ''' <summary>
    ''' Accepts one or more comma-separated sort terms, each a plain word or a bracketed word,
    ''' optionally qualified once with a dot and optionally followed by ASC or DESC in any letter
    ''' case, with whitespace allowed around terms and commas. For example "[fldStockTakeDate] DESC,
    ''' fldStockTakeID" matches, while "LEN(fldStockTakeEAN)" fails on the parentheses and an empty
    ''' or blank string fails because at least one term is required.
    ''' </summary>
    Private Shared ReadOnly rgxOrderBy As New Regex("^\s*((\[\w+\]|\w+)(\.(\[\w+\]|\w+))?(\s+(ASC|DESC))?)(\s*,\s*(\[\w+\]|\w+)(\.(\[\w+\]|\w+))?(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase)


    ''' <summary>
    ''' Returns the first row of StockTake that satisfies every supplied parameter, using LIKE for
    ''' string values and equality for all others, or Nothing when no row matches.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDrStockTake
        ' Stays Nothing unless Fill returns at least one row, which is how callers tell "not
        ' found" apart from a result.
        Dim drReturn As clsDrStockTake = Nothing

        Try
            Dim strSQLCmd As String
            Dim colWhereFields As New List(Of String)
            ' The same nineteen-column select list is repeated in every function in this class, so
            ' a column added to or renamed in the table has to be changed in each copy.
            strSQLCmd = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], [fldStockTakeProductWeight]" & _
            ", [fldStockTakeProductQty], [fldStockTakeProductCode], [fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD]" & _
            ", [fldStockTakeEAN], [fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent]" & _
            ", [fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], [fldStockTakeSerial]" & _
            ", [fldStockTakeLocationID], [StockTakeScannedCode] FROM [StockTake]"
            ' Add Parameters to SQL
            For Each sparam As SqlParameter In aspParams
                ' This check runs inside the Try, so the ApplicationException it raises is caught
                ' by the general handler below and reaches the caller wrapped in a second
                ' ApplicationException.
                If Not sparam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sparam.ParameterName)
                ElseIf TypeOf sparam.Value Is String Then
                    ' The column name is the parameter name with its '@' trimmed, and the value is
                    ' passed unchanged, so the caller supplies any wildcards: a parameter
                    ' "@fldStockTakeProductCode" holding "AB%" yields "[fldStockTakeProductCode]
                    ' LIKE @fldStockTakeProductCode" and matches codes starting with AB.
                    colWhereFields.Add("[" & sparam.ParameterName.Trim(CChar("@")) & "] LIKE " & sparam.ParameterName)
                Else
                    ' Any non-string value, including DBNull, takes this branch: a parameter
                    ' "@fldStockTakeLocationID" holding an Int64 of 4 yields
                    ' "[fldStockTakeLocationID] = @fldStockTakeLocationID".
                    colWhereFields.Add("[" & sparam.ParameterName.Trim(CChar("@")) & "] = " & sparam.ParameterName)
                End If
            Next
            ' With no parameters no WHERE is added and the whole table is read; two parameters
            ' give "WHERE [a] LIKE @a AND [b] = @b", so every condition must hold.
            If colWhereFields.Count > 0 Then strSQLCmd &= " WHERE " & String.Join(" AND ", colWhereFields.ToArray())
            ' A new connection is opened per call and released when the Using block ends, even
            ' when Fill throws.
            Using connSql As New SqlConnection(Connection.PcsConnectionString)
                connSql.Open()
                Using cmdSql As New SqlCommand(strSQLCmd, connSql)
                    ' Thirty seconds for the command to complete before SqlClient abandons it with
                    ' a timeout exception, which the general handler then wraps.
                    cmdSql.CommandTimeout = 30
                    ' The placeholders in the SQL text were built from these same parameter names,
                    ' so each placeholder is guaranteed a matching parameter in the collection.
                    cmdSql.Parameters.AddRange(aspParams)
                    Using adpSql As New SqlDataAdapter(cmdSql)
                        Using dt As New clsDtStockTake
                            adpSql.Fill(dt)
                            ' Only the first row in the order the server returned is kept; the
                            ' query has no ORDER BY, so when several rows match which one comes
                            ' back is not fixed.
                            If dt.Rows.Count > 0 Then drReturn = dt.Rows(0)
                        End Using
                    End Using
                End Using
                connSql.Close()
            End Using

        Catch excThread As Threading.ThreadAbortException
            ' This clause must stay before the general Exception clause; it lets a thread abort
            ' pass on unchanged instead of being wrapped as an ApplicationException.
            Throw
        Catch excSql As Exception
            ' The original exception is kept as InnerException and its message is appended, so
            ' callers see both this context text and the SqlClient error.
            Throw New ApplicationException("clsDbStockTake.GetDataRow: Error retrieving data from table ""StockTake"": " & excSql.Message, excSql)
        End Try

        ' Nothing here means the query ran and matched no row, since every failure leaves through
        ' the Throw above.
        Return drReturn
    End Function

    ''' <summary>
    ''' Returns the row whose fldStockTakeID equals the given value, or Nothing when none does; when
    ''' more than one row matches, only the first one returned is kept.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal lngfldStockTakeID As Int64) As clsDrStockTake
        Dim drReturn As clsDrStockTake = Nothing

        Try
            Dim strSQLCmd As String
            strSQLCmd = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], [fldStockTakeProductWeight]" & _
            ", [fldStockTakeProductQty], [fldStockTakeProductCode], [fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD]" & _
            ", [fldStockTakeEAN], [fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent]" & _
            ", [fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], [fldStockTakeSerial]" & _
            ", [fldStockTakeLocationID], [StockTakeScannedCode] FROM [StockTake] WHERE [fldStockTakeID] = @fldStockTakeID"
            Using connSql As New SqlConnection(Connection.PcsConnectionString)
                connSql.Open()
                Using cmdSql As New SqlCommand(strSQLCmd, connSql)
                    cmdSql.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the Int64 argument, so the parameter
                    ' is sent as bigint.
                    cmdSql.Parameters.AddWithValue("@fldStockTakeID", lngfldStockTakeID)
                    Using adpSql As New SqlDataAdapter(cmdSql)
                        Using dt As New clsDtStockTake
                            adpSql.Fill(dt)
                            ' An empty result leaves drReturn as Nothing rather than raising an
                            ' error.
                            If dt.Rows.Count > 0 Then drReturn = dt.Rows(0)
                        End Using
                    End Using
                End Using
                connSql.Close()
            End Using

        Catch excThread As Threading.ThreadAbortException
            Throw
        Catch excSql As Exception
            Throw New ApplicationException("clsDbStockTake.GetDataRow: Error retrieving data from table ""StockTake"": " & excSql.Message, excSql)
        End Try

        Return drReturn
    End Function

    ''' <summary>
    ''' Returns every row of StockTake in an unspecified order; an empty table comes back as an
    ''' empty clsDtStockTake, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsDtStockTake
        Dim dtReturn As clsDtStockTake

        Try
            Dim strSQLCmd As String
            strSQLCmd = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], [fldStockTakeProductWeight]" & _
            ", [fldStockTakeProductQty], [fldStockTakeProductCode], [fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD]" & _
            ", [fldStockTakeEAN], [fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent]" & _
            ", [fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], [fldStockTakeSerial]" & _
            ", [fldStockTakeLocationID], [StockTakeScannedCode] FROM [StockTake]"
            Using connSql As New SqlConnection(Connection.PcsConnectionString)
                connSql.Open()
                Using cmdSql As New SqlCommand(strSQLCmd, connSql)
                    cmdSql.CommandTimeout = 30
                    Using adpSql As New SqlDataAdapter(cmdSql)
                        ' The table is created just before Fill, so dtReturn is always assigned by
                        ' the time the Return below can be reached.
                        dtReturn = New clsDtStockTake
                        adpSql.Fill(dtReturn)
                    End Using
                End Using
                connSql.Close()
            End Using

        Catch excThread As Threading.ThreadAbortException
            Throw
        Catch excSql As Exception
            Throw New ApplicationException("clsDbStockTake.GetDataTable: Error retrieving data from table ""StockTake"": " & excSql.Message, excSql)
        End Try

        ' Reached only after a successful Fill, because any exception in the Try leaves the
        ' function through a Throw.
        Return dtReturn
    End Function

    ''' <summary>
    ''' Returns every row ordered by strOrderBy; the sort text is passed through CheckOrderBy before
    ''' it is placed in the SQL.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtStockTake
        Dim dtReturn As clsDtStockTake

        Try
            Dim strSQLCmd As String
            ' ORDER BY column names cannot be passed as SqlParameters, so the text returned by
            ' CheckOrderBy is concatenated directly into the command.
            strSQLCmd = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], [fldStockTakeProductWeight]" & _
            ", [fldStockTakeProductQty], [fldStockTakeProductCode], [fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD]" & _
            ", [fldStockTakeEAN], [fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent]" & _
            ", [fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], [fldStockTakeSerial]" & _
            ", [fldStockTakeLocationID], [StockTakeScannedCode] FROM [StockTake] ORDER BY " & CheckOrderBy(strOrderBy)
            Using connSql As New SqlConnection(Connection.PcsConnectionString)
                connSql.Open()
                Using cmdSql As New SqlCommand(strSQLCmd, connSql)
                    cmdSql.CommandTimeout = 30
                    Using adpSql As New SqlDataAdapter(cmdSql)
                        dtReturn = New clsDtStockTake
                        adpSql.Fill(dtReturn)
                    End Using
                End Using
                connSql.Close()
            End Using

        Catch excThread As Threading.ThreadAbortException
            Throw
        Catch excSql As Exception
            Throw New ApplicationException("clsDbStockTake.GetDataTable: Error retrieving data from table ""StockTake"": " & excSql.Message, excSql)
        End Try

        Return dtReturn
    End Function

    ''' <summary>
    ''' Returns all rows whose columns equal the supplied parameter values, one equality test per
    ''' parameter joined with AND; with no parameters it returns the whole table.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDtStockTake
        Dim dtReturn As clsDtStockTake

        Try
            Dim strSQLCmd As String
            Dim colWhereFields As New List(Of String)
            strSQLCmd = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], [fldStockTakeProductWeight]" & _
            ", [fldStockTakeProductQty], [fldStockTakeProductCode], [fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD]" & _
            ", [fldStockTakeEAN], [fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent]" & _
            ", [fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], [fldStockTakeSerial]" & _
            ", [fldStockTakeLocationID], [StockTakeScannedCode] FROM [StockTake]"
            ' Add Parameters to SQL
            For Each sparam As SqlParameter In aspParams
                If Not sparam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sparam.ParameterName)
                Else
                    ' Strings are compared with equality here too, so '%' or '_' in a value is
                    ' matched literally rather than as a wildcard, unlike in the Like functions.
                    colWhereFields.Add("[" & sparam.ParameterName.Trim(CChar("@")) & "] = " & sparam.ParameterName)
                End If
            Next
            ' Conditions are joined with AND, so adding parameters can only narrow the result.
            If colWhereFields.Count > 0 Then strSQLCmd &= " WHERE " & String.Join(" AND ", colWhereFields.ToArray())
            Using connSql As New SqlConnection(Connection.PcsConnectionString)
                connSql.Open()
                Using cmdSql As New SqlCommand(strSQLCmd, connSql)
                    cmdSql.CommandTimeout = 30
                    ' Parameters are added after the SQL text is built, but both come from the
                    ' same array, so names and placeholders always line up.
                    cmdSql.Parameters.AddRange(aspParams)
                    Using adpSql As New SqlDataAdapter(cmdSql)
                        dtReturn = New clsDtStockTake
                        adpSql.Fill(dtReturn)
                    End Using
                End Using
                connSql.Close()
            End Using

        Catch excThread As Threading.ThreadAbortException
            Throw
        Catch excSql As Exception
            Throw New ApplicationException("clsDbStockTake.GetDataTable: Error retrieving data from table ""StockTake"": " & excSql.Message, excSql)
        End Try

        Return dtReturn
    End Function

    ''' <summary>
    ''' Same equality filter as the parameter overload of GetDataTable, with the result ordered by
    ''' the checked strOrderBy text.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtStockTake
        Dim dtReturn As clsDtStockTake

        Try
            Dim strSQLCmd As String
            Dim colWhereFields As New List(Of String)
            strSQLCmd = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], [fldStockTakeProductWeight]" & _
            ", [fldStockTakeProductQty], [fldStockTakeProductCode], [fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD]" & _
            ", [fldStockTakeEAN], [fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent]" & _
            ", [fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], [fldStockTakeSerial]" & _
            ", [fldStockTakeLocationID], [StockTakeScannedCode] FROM [StockTake]"
            ' Add Parameters to SQL
            For Each sparam As SqlParameter In aspParams
                If Not sparam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sparam.ParameterName)
                Else
                    colWhereFields.Add("[" & sparam.ParameterName.Trim(CChar("@")) & "] = " & sparam.ParameterName)
                End If
            Next
            If colWhereFields.Count > 0 Then strSQLCmd &= " WHERE " & String.Join(" AND ", colWhereFields.ToArray())
            ' ORDER BY is appended after the optional WHERE clause, which is the order SQL
            ' requires; when no parameters are given it follows FROM [StockTake] directly.
            strSQLCmd &= " ORDER BY " & CheckOrderBy(strOrderBy)
            Using connSql As New SqlConnection(Connection.PcsConnectionString)
                connSql.Open()
                Using cmdSql As New SqlCommand(strSQLCmd, connSql)
                    cmdSql.CommandTimeout = 30
                    cmdSql.Parameters.AddRange(aspParams)
                    Using adpSql As New SqlDataAdapter(cmdSql)
                        dtReturn = New clsDtStockTake
                        adpSql.Fill(dtReturn)
                    End Using
                End Using
                connSql.Close()
            End Using

        Catch excThread As Threading.ThreadAbortException
            Throw
        Catch excSql As Exception
            Throw New ApplicationException("clsDbStockTake.GetDataTable: Error retrieving data from table ""StockTake"": " & excSql.Message, excSql)
        End Try

        Return dtReturn
    End Function

    ''' <summary>
    ''' Returns all rows matching every parameter, using LIKE for string values and equality for the
    ''' rest, in unspecified order.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDtStockTake
        Dim dtReturn As clsDtStockTake

        Try
            Dim strSQLCmd As String
            Dim colWhereFields As New List(Of String)
            strSQLCmd = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], [fldStockTakeProductWeight]" & _
            ", [fldStockTakeProductQty], [fldStockTakeProductCode], [fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD]" & _
            ", [fldStockTakeEAN], [fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent]" & _
            ", [fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], [fldStockTakeSerial]" & _
            ", [fldStockTakeLocationID], [StockTakeScannedCode] FROM [StockTake]"
            ' Add Parameters to SQL
            For Each sparam As SqlParameter In aspParams
                If Not sparam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sparam.ParameterName)
                ElseIf TypeOf sparam.Value Is String Then
                    ' A string value with no wildcard still works with LIKE and then behaves like
                    ' an equality test on that text.
                    colWhereFields.Add("[" & sparam.ParameterName.Trim(CChar("@")) & "] LIKE " & sparam.ParameterName)
                Else
                    colWhereFields.Add("[" & sparam.ParameterName.Trim(CChar("@")) & "] = " & sparam.ParameterName)
                End If
            Next
            If colWhereFields.Count > 0 Then strSQLCmd &= " WHERE " & String.Join(" AND ", colWhereFields.ToArray())
            Using connSql As New SqlConnection(Connection.PcsConnectionString)
                connSql.Open()
                Using cmdSql As New SqlCommand(strSQLCmd, connSql)
                    cmdSql.CommandTimeout = 30
                    cmdSql.Parameters.AddRange(aspParams)
                    Using adpSql As New SqlDataAdapter(cmdSql)
                        dtReturn = New clsDtStockTake
                        adpSql.Fill(dtReturn)
                    End Using
                End Using
                connSql.Close()
            End Using

        Catch excThread As Threading.ThreadAbortException
            Throw
        Catch excSql As Exception
            Throw New ApplicationException("clsDbStockTake.GetDataTable: Error retrieving data from table ""StockTake"": " & excSql.Message, excSql)
        End Try

        Return dtReturn
    End Function

    ''' <summary>
    ''' Combines the LIKE-for-strings filter of GetDataTableLike with an ORDER BY from CheckOrderBy,
    ''' so partial matches come back in a defined order.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtStockTake
        Dim dtReturn As clsDtStockTake

        Try
            Dim strSQLCmd As String
            Dim colWhereFields As New List(Of String)
            strSQLCmd = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], [fldStockTakeProductWeight]" & _
            ", [fldStockTakeProductQty], [fldStockTakeProductCode], [fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD]" & _
            ", [fldStockTakeEAN], [fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent]" & _
            ", [fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], [fldStockTakeSerial]" & _
            ", [fldStockTakeLocationID], [StockTakeScannedCode] FROM [StockTake]"
            ' Add Parameters to SQL
            For Each sparam As SqlParameter In aspParams
                If Not sparam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sparam.ParameterName)
                ElseIf TypeOf sparam.Value Is String Then
                    colWhereFields.Add("[" & sparam.ParameterName.Trim(CChar("@")) & "] LIKE " & sparam.ParameterName)
                Else
                    colWhereFields.Add("[" & sparam.ParameterName.Trim(CChar("@")) & "] = " & sparam.ParameterName)
                End If
            Next
            If colWhereFields.Count > 0 Then strSQLCmd &= " WHERE " & String.Join(" AND ", colWhereFields.ToArray())
            ' The sort text is added only after the filter clause is complete; the parameters
            ' themselves never take part in ordering.
            strSQLCmd &= " ORDER BY " & CheckOrderBy(strOrderBy)
            Using connSql As New SqlConnection(Connection.PcsConnectionString)
                connSql.Open()
                Using cmdSql As New SqlCommand(strSQLCmd, connSql)
                    cmdSql.CommandTimeout = 30
                    cmdSql.Parameters.AddRange(aspParams)
                    Using adpSql As New SqlDataAdapter(cmdSql)
                        dtReturn = New clsDtStockTake
                        adpSql.Fill(dtReturn)
                    End Using
                End Using
                connSql.Close()
            End Using

        Catch excThread As Threading.ThreadAbortException
            Throw
        Catch excSql As Exception
            Throw New ApplicationException("clsDbStockTake.GetDataTable: Error retrieving data from table ""StockTake"": " & excSql.Message, excSql)
        End Try

        Return dtReturn
    End Function

    ''' <summary>
    ''' Filters on fldStockTakeID like GetDataRow but returns the whole result table, which is empty
    ''' rather than Nothing when no row matches.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal lngfldStockTakeID As Int64) As clsDtStockTake
        Dim dtReturn As clsDtStockTake

        Try
            Dim strSQLCmd As String
            strSQLCmd = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], [fldStockTakeProductWeight]" & _
            ", [fldStockTakeProductQty], [fldStockTakeProductCode], [fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD]" & _
            ", [fldStockTakeEAN], [fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent]" & _
            ", [fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], [fldStockTakeSerial]" & _
            ", [fldStockTakeLocationID], [StockTakeScannedCode] FROM [StockTake] WHERE [fldStockTakeID] = @fldStockTakeID"
            Using connSql As New SqlConnection(Connection.PcsConnectionString)
                connSql.Open()
                Using cmdSql As New SqlCommand(strSQLCmd, connSql)
                    cmdSql.CommandTimeout = 30
                    cmdSql.Parameters.AddWithValue("@fldStockTakeID", lngfldStockTakeID)
                    Using adpSql As New SqlDataAdapter(cmdSql)
                        dtReturn = New clsDtStockTake
                        adpSql.Fill(dtReturn)
                    End Using
                End Using
                connSql.Close()
            End Using

        Catch excThread As Threading.ThreadAbortException
            Throw
        Catch excSql As Exception
            Throw New ApplicationException("clsDbStockTake.GetDataTable: Error retrieving data from table ""StockTake"": " & excSql.Message, excSql)
        End Try

        Return dtReturn
    End Function

    ''' <summary>
    ''' Filters on a single fldStockTakeID and orders the matching rows by the checked strOrderBy
    ''' text; the ORDER BY is appended after the fixed WHERE clause.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal lngfldStockTakeID As Int64) As clsDtStockTake
        Dim dtReturn As clsDtStockTake

        Try
            Dim strSQLCmd As String
            strSQLCmd = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], [fldStockTakeProductWeight]" & _
            ", [fldStockTakeProductQty], [fldStockTakeProductCode], [fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD]" & _
            ", [fldStockTakeEAN], [fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent]" & _
            ", [fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], [fldStockTakeSerial]" & _
            ", [fldStockTakeLocationID], [StockTakeScannedCode] FROM [StockTake] WHERE [fldStockTakeID] = @fldStockTakeID ORDER BY " & CheckOrderBy(strOrderBy)
            Using connSql As New SqlConnection(Connection.PcsConnectionString)
                connSql.Open()
                Using cmdSql As New SqlCommand(strSQLCmd, connSql)
                    cmdSql.CommandTimeout = 30
                    ' The ID is bound as a bigint parameter; only the sort text is concatenated
                    ' into the SQL.
                    cmdSql.Parameters.AddWithValue("@fldStockTakeID", lngfldStockTakeID)
                    Using adpSql As New SqlDataAdapter(cmdSql)
                        dtReturn = New clsDtStockTake
                        adpSql.Fill(dtReturn)
                    End Using
                End Using
                connSql.Close()
            End Using

        Catch excThread As Threading.ThreadAbortException
            Throw
        Catch excSql As Exception
            Throw New ApplicationException("clsDbStockTake.GetDataTable: Error retrieving data from table ""StockTake"": " & excSql.Message, excSql)
        End Try

        Return dtReturn
    End Function

    ''' <summary>
    ''' Returns every StockTake row inside a new clsDsStockTake instead of a bare table.
    ''' </summary>
    Friend Shared Function GetDataSet() As clsDsStockTake
        Dim dsReturn As clsDsStockTake

        Try
            Dim strSQLCmd As String
            strSQLCmd = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], [fldStockTakeProductWeight]" & _
            ", [fldStockTakeProductQty], [fldStockTakeProductCode], [fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD]" & _
            ", [fldStockTakeEAN], [fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent]" & _
            ", [fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], [fldStockTakeSerial]" & _
            ", [fldStockTakeLocationID], [StockTakeScannedCode] FROM [StockTake]"
            Using connSql As New SqlConnection(Connection.PcsConnectionString)
                connSql.Open()
                Using cmdSql As New SqlCommand(strSQLCmd, connSql)
                    cmdSql.CommandTimeout = 30
                    Using adpSql As New SqlDataAdapter(cmdSql)
                        dsReturn = New clsDsStockTake()
                        ' Fill places the rows in the data set table named "StockTake", creating
                        ' that table if the data set does not already hold one by that name.
                        adpSql.Fill(dsReturn, "StockTake")
                    End Using
                End Using
                connSql.Close()
            End Using

        Catch excThread As Threading.ThreadAbortException
            Throw
        Catch excSql As Exception
            Throw New ApplicationException("clsDbStockTake.GetDataSet: Error retrieving data from table ""StockTake"": " & excSql.Message, excSql)
        End Try

        Return dsReturn
    End Function

    ''' <summary>
    ''' Returns every row inside a new clsDsStockTake, ordered by the checked strOrderBy text.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsStockTake
        Dim dsReturn As clsDsStockTake

        Try
            Dim strSQLCmd As String
            strSQLCmd = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], [fldStockTakeProductWeight]" & _
            ", [fldStockTakeProductQty], [fldStockTakeProductCode], [fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD]" & _
            ", [fldStockTakeEAN], [fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent]" & _
            ", [fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], [fldStockTakeSerial]" & _
            ", [fldStockTakeLocationID], [StockTakeScannedCode] FROM [StockTake] ORDER BY " & CheckOrderBy(strOrderBy)
            Using connSql As New SqlConnection(Connection.PcsConnectionString)
                connSql.Open()
                Using cmdSql As New SqlCommand(strSQLCmd, connSql)
                    cmdSql.CommandTimeout = 30
                    Using adpSql As New SqlDataAdapter(cmdSql)
                        dsReturn = New clsDsStockTake()
                        ' Same table mapping as GetDataSet, so callers read the sorted rows from
                        ' the "StockTake" table of the returned data set.
                        adpSql.Fill(dsReturn, "StockTake")
                    End Using
                End Using
                connSql.Close()
            End Using

        Catch excThread As Threading.ThreadAbortException
            Throw
        Catch excSql As Exception
            ' Wraps any failure, including one from CheckOrderBy while the SQL text is built,
            ' because that call also runs inside the Try.
            Throw New ApplicationException("clsDbStockTake.GetDataSet: Error retrieving data from table ""StockTake"": " & excSql.Message, excSql)
        End Try

        Return dsReturn
    End Function

End Class
