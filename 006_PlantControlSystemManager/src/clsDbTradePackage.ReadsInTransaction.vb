' Reads rows of the TradePackage table, always the same four columns, into the typed classes
' clsDsTradePackage, clsDtTradePackage and clsDrTradePackage. Each method builds a SELECT text and
' creates a command on the caller's connection. Where a transaction is passed, the command is
' enlisted in it. A SqlDataAdapter then fills a freshly created result object. Parameter overloads
' turn each SqlParameter's name, minus its '@', into a column test, and join the tests with AND;
' the Like variants compare string values with LIKE, and the Sort variants check the sort text
' against SortListOrBlankPattern before OrderByTerm puts it after ORDER BY. Any failure other than
' a thread abort reaches the caller as an ApplicationException, with the original exception as its
' InnerException.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbTradePackage

#Region "GETTER"

#Region "GetRecordLike"
    ''' <summary>
    ''' Returns a data set whose TradePackage table holds every row matching all of the given
    ''' parameters, or the whole table when none are given. Unlike the other readers here, it takes
    ''' no transaction and sets none on its command, and its error message uses the prefix
    ''' GetRecord.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDsTradePackage
        Dim strSQL As String
        Dim strWhere As New List(Of String)
        Dim dsTradePackage As clsDsTradePackage

        Try
            strSQL = "SELECT [fldTradePackageCode], [fldTradePackageDescription], [fldTradePackageButtonSet], [fldTradePackageActive] FROM [TradePackage]"

            ' A ParamArray called with no arguments gives an empty array, so the loop simply does
            ' nothing. An explicit Nothing fails here instead, and that failure is wrapped by the
            ' Catch below.
            For Each spParam As SqlParameter In aspParams
                ' The name is used twice, once trimmed as the column name and once untrimmed as
                ' the placeholder, so it must start with '@'. This exception is raised inside the
                ' Try, so the caller receives it wrapped in another ApplicationException.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The choice depends on the runtime type of the value. A String such as "Pump%"
                ' for @fldTradePackageDescription gives [fldTradePackageDescription] LIKE
                ' @fldTradePackageDescription, so any wildcards come from the caller's value. A
                ' Boolean True for @fldTradePackageActive, or DBNull.Value, gives an '=' test.
                If TypeOf spParam.Value Is String Then
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' With no parameters no WHERE is added and the whole table is read. With two
            ' parameters the text becomes, for example, " WHERE [fldTradePackageCode] =
            ' @fldTradePackageCode AND [fldTradePackageDescription] LIKE
            ' @fldTradePackageDescription".
            If strWhere.Count > 0 Then
                strSQL += " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            Using cmdToExecute As SqlCommand = scConnection.CreateCommand
                cmdToExecute.CommandText = strSQL
                ' Thirty seconds, which is also SqlCommand's default.
                cmdToExecute.CommandTimeout = 30
                ' AddRange attaches the caller's own SqlParameter objects to this command's
                ' collection. A SqlParameter can sit in only one collection, so each call needs
                ' fresh parameter objects rather than instances already passed to an earlier call.
                cmdToExecute.Parameters.AddRange(aspParams)

                Using daTemp As New SqlDataAdapter(cmdToExecute)
                    dsTradePackage = New clsDsTradePackage()
                    ' Fill opens a closed connection and closes it again afterwards. The rows land
                    ' in the data set's table named TradePackage, which is where callers must look
                    ' for them.
                    daTemp.Fill(dsTradePackage, "TradePackage")
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so that it is not disguised as a data error.
            Throw
        Catch exp As Exception
            ' Every other exception is wrapped, and the original is kept as the InnerException.
            Throw New System.ApplicationException("clsDbTradePackage.GetRecord: Error retrieving data from table ""TradePackage"": " & exp.Message, exp)
        End Try

        Return dsTradePackage
    End Function
#End Region

#Region "GetDataRow"
    ''' <summary>
    ''' Reads the whole table but returns only the first row it receives, or Nothing when the table
    ''' is empty. With no ORDER BY, SQL Server does not promise which row arrives first.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDrTradePackage
        Dim strSQL As String
        Dim drTradePackage As clsDrTradePackage = Nothing

        Try
            strSQL = "SELECT [fldTradePackageCode], [fldTradePackageDescription], [fldTradePackageButtonSet], [fldTradePackageActive] FROM [TradePackage]"

            Using cmdToExecute As SqlCommand = scConnection.CreateCommand
                ' When the connection has a pending local transaction, SqlClient refuses to run a
                ' command that does not name that transaction. The caller's transaction therefore
                ' has to be set before Fill.
                cmdToExecute.Transaction = stTransaction
                cmdToExecute.CommandText = strSQL
                cmdToExecute.CommandTimeout = 30

                Using daTemp As New SqlDataAdapter(cmdToExecute)
                    ' The table exists only to receive the rows. The returned row still refers to
                    ' it after the Using block ends.
                    Using dtTradePackage As New clsDtTradePackage
                        daTemp.Fill(dtTradePackage)
                        If dtTradePackage.Rows.Count > 0 Then
                            ' The DirectCast relies on clsDtTradePackage creating its rows as
                            ' clsDrTradePackage. If it does not, the InvalidCastException is
                            ' wrapped like any other error.
                            drTradePackage = DirectCast(dtTradePackage.Rows(0), clsDrTradePackage)
                        End If
                    End Using
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbTradePackage.GetDataRow: Error retrieving data from table ""TradePackage"": " & exp.Message, exp)
        End Try

        Return drTradePackage
    End Function

    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsDrTradePackage
        Dim strSQL As String
        Dim drTradePackage As clsDrTradePackage = Nothing
        Dim strWhere As New List(Of String)

        Try
            strSQL = "SELECT [fldTradePackageCode], [fldTradePackageDescription], [fldTradePackageButtonSet], [fldTradePackageActive] FROM [TradePackage]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim removes '@' from both ends, and the check above guarantees one at the
                ' front; "@fldTradePackageCode" becomes the column [fldTradePackageCode].
                strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If strWhere.Count > 0 Then
                strSQL += " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            Using cmdToExecute As SqlCommand = scConnection.CreateCommand
                cmdToExecute.Transaction = stTransaction
                cmdToExecute.CommandText = strSQL
                cmdToExecute.CommandTimeout = 30
                ' Each parameter name in the WHERE text must have a matching parameter here. Both
                ' come from the same array, so they always pair up.
                cmdToExecute.Parameters.AddRange(aspParams)

                Using daTemp As New SqlDataAdapter(cmdToExecute)
                    Using dtTradePackage As New clsDtTradePackage
                        daTemp.Fill(dtTradePackage)
                        If dtTradePackage.Rows.Count > 0 Then
                            ' When several rows match, the rest are read and then discarded along
                            ' with the table.
                            drTradePackage = DirectCast(dtTradePackage.Rows(0), clsDrTradePackage)
                        End If
                    End Using
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbTradePackage.GetDataRow: Error retrieving data from table ""TradePackage"": " & exp.Message, exp)
        End Try

        Return drTradePackage
    End Function

    ''' <summary>
    ''' Builds the same LIKE-or-equals filter as GetRecordLike, but runs it in the caller's
    ''' transaction and returns only the first matching row, or Nothing. Its error message reuses
    ''' the GetDataRow prefix.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsDrTradePackage
        Dim strSQL As String
        Dim drTradePackage As clsDrTradePackage = Nothing
        Dim strWhere As New List(Of String)

        Try
            strSQL = "SELECT [fldTradePackageCode], [fldTradePackageDescription], [fldTradePackageButtonSet], [fldTradePackageActive] FROM [TradePackage]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' A pattern such as "A%" for @fldTradePackageCode can match many codes, and only
                ' the first row the server returns is kept.
                If TypeOf spParam.Value Is String Then
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If strWhere.Count > 0 Then
                strSQL += " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            Using cmdToExecute As SqlCommand = scConnection.CreateCommand
                cmdToExecute.Transaction = stTransaction
                cmdToExecute.CommandText = strSQL
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)

                Using daTemp As New SqlDataAdapter(cmdToExecute)
                    Using dtTradePackage As New clsDtTradePackage
                        daTemp.Fill(dtTradePackage)
                        If dtTradePackage.Rows.Count > 0 Then
                            drTradePackage = DirectCast(dtTradePackage.Rows(0), clsDrTradePackage)
                        End If
                    End Using
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbTradePackage.GetDataRow: Error retrieving data from table ""TradePackage"": " & exp.Message, exp)
        End Try

        Return drTradePackage
    End Function

    ''' <summary>
    ''' Looks up a row by code alone, using a fixed WHERE, so no name check is needed. If
    ''' strfldTradePackageCode is Nothing, AddWithValue stores a null Value; SqlClient treats that
    ''' as a parameter that was not supplied, so the query fails and reaches the caller as an
    ''' ApplicationException.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldTradePackageCode As String) As clsDrTradePackage
        Dim strSQL As String
        Dim drTradePackage As clsDrTradePackage = Nothing

        Try
            strSQL = "SELECT [fldTradePackageCode], [fldTradePackageDescription], [fldTradePackageButtonSet], [fldTradePackageActive] FROM [TradePackage] WHERE [fldTradePackageCode] = @fldTradePackageCode"

            Using cmdToExecute As SqlCommand = scConnection.CreateCommand
                cmdToExecute.Transaction = stTransaction
                cmdToExecute.CommandText = strSQL
                cmdToExecute.CommandTimeout = 30
                ' AddWithValue infers NVarChar from the String argument.
                cmdToExecute.Parameters.AddWithValue("@fldTradePackageCode", strfldTradePackageCode)

                Using daTemp As New SqlDataAdapter(cmdToExecute)
                    Using dtTradePackage As New clsDtTradePackage
                        daTemp.Fill(dtTradePackage)
                        If dtTradePackage.Rows.Count > 0 Then
                            ' Only the first row is returned, even if the code is not unique in
                            ' the table.
                            drTradePackage = DirectCast(dtTradePackage.Rows(0), clsDrTradePackage)
                        End If
                    End Using
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbTradePackage.GetDataRow: Error retrieving data from table ""TradePackage"": " & exp.Message, exp)
        End Try

        Return drTradePackage
    End Function
#End Region

#Region "GetDataTable"
    ''' <summary>
    ''' Returns every row of TradePackage in a new typed table. On success the result is never
    ''' Nothing, but it may have no rows.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDtTradePackage
        Dim strSQL As String
        Dim dtTradePackage As clsDtTradePackage

        Try
            strSQL = "SELECT [fldTradePackageCode], [fldTradePackageDescription], [fldTradePackageButtonSet], [fldTradePackageActive] FROM [TradePackage]"

            Using cmdToExecute As SqlCommand = scConnection.CreateCommand
                cmdToExecute.Transaction = stTransaction
                cmdToExecute.CommandText = strSQL
                cmdToExecute.CommandTimeout = 30

                Using daTemp As New SqlDataAdapter(cmdToExecute)
                    dtTradePackage = New clsDtTradePackage()
                    ' The table is created inside the Using, so on any failure no partly filled
                    ' result is returned; the method throws instead.
                    daTemp.Fill(dtTradePackage)
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbTradePackage.GetDataTable: Error retrieving data from table ""TradePackage"": " & exp.Message, exp)
        End Try

        Return dtTradePackage
    End Function

    ''' <summary>
    ''' Returns the whole table sorted by the caller's text. A rejected sort raises
    ''' ArgumentException inside the Try, so the caller actually receives an ApplicationException
    ''' with the ArgumentException as its InnerException.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDtTradePackage
        Dim strSQL As String
        Dim dtTradePackage As clsDtTradePackage

        Try
            ' strOrderBy is placed straight into the SQL text, so only column names, each with an
            ' optional ASC or DESC, are accepted. "[fldTradePackageDescription] DESC,
            ' fldTradePackageCode" passes, while any text with a quote, semicolon, hyphen or
            ' parenthesis is rejected.
            If Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New System.ArgumentException("Invalid sort expression.")
            End If

            ' Sort text reaches the SQL only after passing the pattern check, and only through
            ' OrderByTerm.
            strSQL = "SELECT [fldTradePackageCode], [fldTradePackageDescription], [fldTradePackageButtonSet], [fldTradePackageActive] FROM [TradePackage] ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdToExecute As SqlCommand = scConnection.CreateCommand
                cmdToExecute.Transaction = stTransaction
                cmdToExecute.CommandText = strSQL
                cmdToExecute.CommandTimeout = 30

                Using daTemp As New SqlDataAdapter(cmdToExecute)
                    dtTradePackage = New clsDtTradePackage()
                    daTemp.Fill(dtTradePackage)
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            ' This prefix is shared by the sorted, filtered and LIKE variants, so a logged message
            ' alone does not show which overload failed.
            Throw New System.ApplicationException("clsDbTradePackage.GetDataTable: Error retrieving data from table ""TradePackage"": " & exp.Message, exp)
        End Try

        Return dtTradePackage
    End Function

    ''' <summary>
    ''' Returns every row that matches all of the parameters with '=' tests, or the whole table when
    ''' no parameters are passed.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsDtTradePackage
        Dim strSQL As String
        Dim dtTradePackage As clsDtTradePackage
        Dim strWhere As New List(Of String)

        Try
            strSQL = "SELECT [fldTradePackageCode], [fldTradePackageDescription], [fldTradePackageButtonSet], [fldTradePackageActive] FROM [TradePackage]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Every value, strings included, is compared with '='. Passing "Pump%" here
                ' matches only that literal text.
                strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If strWhere.Count > 0 Then
                strSQL += " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            Using cmdToExecute As SqlCommand = scConnection.CreateCommand
                cmdToExecute.Transaction = stTransaction
                cmdToExecute.CommandText = strSQL
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)

                Using daTemp As New SqlDataAdapter(cmdToExecute)
                    dtTradePackage = New clsDtTradePackage()
                    daTemp.Fill(dtTradePackage)
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbTradePackage.GetDataTable: Error retrieving data from table ""TradePackage"": " & exp.Message, exp)
        End Try

        Return dtTradePackage
    End Function

    ''' <summary>
    ''' Exact-match filter plus the caller's sort. The WHERE text is built first because SQL
    ''' requires ORDER BY to follow it.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsDtTradePackage
        Dim strSQL As String
        Dim dtTradePackage As clsDtTradePackage
        Dim strWhere As New List(Of String)

        Try
            strSQL = "SELECT [fldTradePackageCode], [fldTradePackageDescription], [fldTradePackageButtonSet], [fldTradePackageActive] FROM [TradePackage]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If strWhere.Count > 0 Then
                strSQL += " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            ' The sort is checked after the WHERE list is built but before any command exists. A
            ' rejected sort therefore never reaches the database, although the '@' checks above
            ' have already run.
            If Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New System.ArgumentException("Invalid sort expression.")
            End If

            ' For example, the text ends as " WHERE [fldTradePackageActive] =
            ' @fldTradePackageActive ORDER BY " followed by the result of OrderByTerm.
            strSQL += " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdToExecute As SqlCommand = scConnection.CreateCommand
                cmdToExecute.Transaction = stTransaction
                cmdToExecute.CommandText = strSQL
                cmdToExecute.CommandTimeout = 30
                ' The parameters are the same objects that named the WHERE tests above, so each
                ' placeholder has its value.
                cmdToExecute.Parameters.AddRange(aspParams)

                Using daTemp As New SqlDataAdapter(cmdToExecute)
                    dtTradePackage = New clsDtTradePackage()
                    daTemp.Fill(dtTradePackage)
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbTradePackage.GetDataTable: Error retrieving data from table ""TradePackage"": " & exp.Message, exp)
        End Try

        Return dtTradePackage
    End Function

    ''' <summary>
    ''' Returns all rows matching the parameters, with LIKE for string values and '=' for others,
    ''' inside the caller's transaction. With no parameters it returns the whole table.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsDtTradePackage
        Dim strSQL As String
        Dim dtTradePackage As clsDtTradePackage
        Dim strWhere As New List(Of String)

        Try
            strSQL = "SELECT [fldTradePackageCode], [fldTradePackageDescription], [fldTradePackageButtonSet], [fldTradePackageActive] FROM [TradePackage]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Because the test is on the value's type, a code passed as an Integer gets '=',
                ' while the same code passed as a String gets LIKE.
                If TypeOf spParam.Value Is String Then
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If strWhere.Count > 0 Then
                strSQL += " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            Using cmdToExecute As SqlCommand = scConnection.CreateCommand
                cmdToExecute.Transaction = stTransaction
                cmdToExecute.CommandText = strSQL
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)

                Using daTemp As New SqlDataAdapter(cmdToExecute)
                    dtTradePackage = New clsDtTradePackage()
                    daTemp.Fill(dtTradePackage)
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbTradePackage.GetDataTable: Error retrieving data from table ""TradePackage"": " & exp.Message, exp)
        End Try

        Return dtTradePackage
    End Function

    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsDtTradePackage
        Dim strSQL As String
        Dim dtTradePackage As clsDtTradePackage
        Dim strWhere As New List(Of String)

        Try
            strSQL = "SELECT [fldTradePackageCode], [fldTradePackageDescription], [fldTradePackageButtonSet], [fldTradePackageActive] FROM [TradePackage]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If strWhere.Count > 0 Then
                strSQL += " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            ' As in the other sorted readers, this check runs inside the Try, so a bad sort is
            ' reported as a wrapped ArgumentException.
            If Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New System.ArgumentException("Invalid sort expression.")
            End If

            strSQL += " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdToExecute As SqlCommand = scConnection.CreateCommand
                cmdToExecute.Transaction = stTransaction
                cmdToExecute.CommandText = strSQL
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)

                Using daTemp As New SqlDataAdapter(cmdToExecute)
                    dtTradePackage = New clsDtTradePackage()
                    daTemp.Fill(dtTradePackage)
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbTradePackage.GetDataTable: Error retrieving data from table ""TradePackage"": " & exp.Message, exp)
        End Try

        Return dtTradePackage
    End Function

    ''' <summary>
    ''' Same lookup by code as the matching GetDataRow overload, but returns every matching row in a
    ''' table instead of only the first. The table is empty when the code is absent.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldTradePackageCode As String) As clsDtTradePackage
        Dim strSQL As String
        Dim dtTradePackage As clsDtTradePackage

        Try
            strSQL = "SELECT [fldTradePackageCode], [fldTradePackageDescription], [fldTradePackageButtonSet], [fldTradePackageActive] FROM [TradePackage] WHERE [fldTradePackageCode] = @fldTradePackageCode"

            Using cmdToExecute As SqlCommand = scConnection.CreateCommand
                cmdToExecute.Transaction = stTransaction
                cmdToExecute.CommandText = strSQL
                cmdToExecute.CommandTimeout = 30
                ' A Nothing code leaves the parameter without a value, so the query fails rather
                ' than matching NULL codes.
                cmdToExecute.Parameters.AddWithValue("@fldTradePackageCode", strfldTradePackageCode)

                Using daTemp As New SqlDataAdapter(cmdToExecute)
                    dtTradePackage = New clsDtTradePackage()
                    daTemp.Fill(dtTradePackage)
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbTradePackage.GetDataTable: Error retrieving data from table ""TradePackage"": " & exp.Message, exp)
        End Try

        Return dtTradePackage
    End Function

    ''' <summary>
    ''' Lookup by code with a caller-supplied sort. The sort check comes before the SQL text is
    ''' built.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldTradePackageCode As String) As clsDtTradePackage
        Dim strSQL As String
        Dim dtTradePackage As clsDtTradePackage

        Try
            If Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New System.ArgumentException("Invalid sort expression.")
            End If

            ' The fixed WHERE precedes ORDER BY, so only the sort part comes from the caller.
            strSQL = "SELECT [fldTradePackageCode], [fldTradePackageDescription], [fldTradePackageButtonSet], [fldTradePackageActive] FROM [TradePackage] WHERE [fldTradePackageCode] = @fldTradePackageCode ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdToExecute As SqlCommand = scConnection.CreateCommand
                cmdToExecute.Transaction = stTransaction
                cmdToExecute.CommandText = strSQL
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddWithValue("@fldTradePackageCode", strfldTradePackageCode)

                Using daTemp As New SqlDataAdapter(cmdToExecute)
                    dtTradePackage = New clsDtTradePackage()
                    daTemp.Fill(dtTradePackage)
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbTradePackage.GetDataTable: Error retrieving data from table ""TradePackage"": " & exp.Message, exp)
        End Try

        Return dtTradePackage
    End Function
#End Region

#Region "GetDataSet"
    ''' <summary>
    ''' Reads the whole table into a new data set rather than a bare table. This suits callers that
    ''' want the typed data set shape.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsTradePackage
        Dim strSQL As String
        Dim dsTradePackage As clsDsTradePackage

        Try
            strSQL = "SELECT [fldTradePackageCode], [fldTradePackageDescription], [fldTradePackageButtonSet], [fldTradePackageActive] FROM [TradePackage]"

            Using cmdToExecute As SqlCommand = scConnection.CreateCommand
                cmdToExecute.Transaction = stTransaction
                cmdToExecute.CommandText = strSQL
                cmdToExecute.CommandTimeout = 30

                Using daTemp As New SqlDataAdapter(cmdToExecute)
                    dsTradePackage = New clsDsTradePackage()
                    ' The table name passed to Fill decides which table in the data set receives
                    ' the rows, so "TradePackage" must match what callers read.
                    daTemp.Fill(dsTradePackage, "TradePackage")
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbTradePackage.GetDataSet: Error retrieving data from table ""TradePackage"": " & exp.Message, exp)
        End Try

        Return dsTradePackage
    End Function

    ''' <summary>
    ''' Sorted whole-table read into a data set. It has the same validation and wrapping behaviour
    ''' as GetDataTableSort.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsTradePackage
        Dim strSQL As String
        Dim dsTradePackage As clsDsTradePackage

        Try
            If Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New System.ArgumentException("Invalid sort expression.")
            End If

            strSQL = "SELECT [fldTradePackageCode], [fldTradePackageDescription], [fldTradePackageButtonSet], [fldTradePackageActive] FROM [TradePackage] ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdToExecute As SqlCommand = scConnection.CreateCommand
                cmdToExecute.Transaction = stTransaction
                cmdToExecute.CommandText = strSQL
                cmdToExecute.CommandTimeout = 30

                Using daTemp As New SqlDataAdapter(cmdToExecute)
                    dsTradePackage = New clsDsTradePackage()
                    ' Rows are stored in the order the server returned them, which is the ORDER BY
                    ' order.
                    daTemp.Fill(dsTradePackage, "TradePackage")
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbTradePackage.GetDataSet: Error retrieving data from table ""TradePackage"": " & exp.Message, exp)
        End Try

        Return dsTradePackage
    End Function

    ''' <summary>
    ''' Exact-match filter into a data set. Every parameter becomes an '=' test, and with none the
    ''' whole table is read.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsDsTradePackage
        Dim strSQL As String
        Dim dsTradePackage As clsDsTradePackage
        Dim strWhere As New List(Of String)

        Try
            strSQL = "SELECT [fldTradePackageCode], [fldTradePackageDescription], [fldTradePackageButtonSet], [fldTradePackageActive] FROM [TradePackage]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If strWhere.Count > 0 Then
                strSQL += " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            Using cmdToExecute As SqlCommand = scConnection.CreateCommand
                cmdToExecute.Transaction = stTransaction
                cmdToExecute.CommandText = strSQL
                cmdToExecute.CommandTimeout = 30
                ' As elsewhere, the parameter objects become owned by this command's collection,
                ' so they cannot be passed to another call.
                cmdToExecute.Parameters.AddRange(aspParams)

                Using daTemp As New SqlDataAdapter(cmdToExecute)
                    dsTradePackage = New clsDsTradePackage()
                    ' Rows go into the data set's TradePackage table, as in the unfiltered
                    ' GetDataSet.
                    daTemp.Fill(dsTradePackage, "TradePackage")
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            ' This wraps the '@' check, any SqlException and any fill error alike, and keeps the
            ' original as the InnerException.
            Throw New System.ApplicationException("clsDbTradePackage.GetDataSet: Error retrieving data from table ""TradePackage"": " & exp.Message, exp)
        End Try

        Return dsTradePackage
    End Function

#End Region

#End Region

End Class
