' Reads rows of the Vouchers table into typed voucher containers: a whole data set, a single data
' table, or a single data row. Each method builds one SELECT over the same sixteen columns. It can
' add a WHERE clause built from the names of the SqlParameter objects passed in, using equality,
' or LIKE for string values in the Like variants. It can also add an ORDER BY that is checked
' against SortListOrBlankPattern and rendered by OrderByTerm. The data set and data table readers
' open and close their own connection from Connection.PcsConnectionString, while the row readers
' run on a connection the caller supplies. Every failure except a thread abort reaches the caller
' as an ApplicationException that wraps the original error.
Imports PlantControlSystemManager.modGlobals
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbVouchers

    ''' <summary>
    ''' Returns a new clsDtVouchers holding the rows whose ID equals intID, sorted by strOrderBy;
    ''' the table is empty when no row matches.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal intID As Integer) As clsDtVouchers

        ' Assigned only inside the innermost Using; any failure before that leaves the method
        ' through the Catch blocks, so the Return below never sees it unset.
        Dim dtVouchers As clsDtVouchers

        ' Everything thrown inside this Try, including the sort-order check below, comes out of
        ' the general Catch rewrapped; an invalid sort therefore reaches callers as an outer
        ' ApplicationException whose InnerException carries "Invalid sort order: ...".
        Try

            ' ORDER BY text cannot be sent as a parameter, so it is joined into the SQL and
            ' limited to column names, each with an optional ASC or DESC. For example, "[Number]
            ' DESC, [DateIssued]" passes, while anything containing ';', quotes or '-' is
            ' rejected before a connection is opened.
            If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)

            Dim strSELECT As String
            ' The ID filter goes through the @ID parameter; only the validated sort text is
            ' concatenated into the statement.
            strSELECT = "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy], [IssuedTo]" _
                & ", [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes] FROM [Vouchers]" _
                & " WHERE [ID] = @ID" _
                & " ORDER BY " & OrderByTerm(strOrderBy)
            
            ' This method owns the connection; the Using disposes it even when Open or Fill
            ' throws.
            Using scConnection As _
                New SqlConnection(Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSELECT, scConnection)

                    ' Thirty seconds for the whole SELECT to run before SqlClient raises a
                    ' timeout, which the general Catch then wraps.
                    scCommand.CommandTimeout = 30
                    ' AddWithValue takes its SQL type from the Integer argument, so @ID is sent as
                    ' an int.
                    scCommand.Parameters.AddWithValue("@ID", intID)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        dtVouchers = New clsDtVouchers()
                        ' Fill adds one table row per result row, matching result columns to the
                        ' typed table's columns by name.
                        sdaAdapter.Fill(dtVouchers)

                    End Using

                End Using

                ' Closing here and disposing at End Using have the same effect on the connection;
                ' the explicit Close only makes the release visible before the method returns.
                scConnection.Close()

            End Using

        Catch exError As Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged, so it is not turned into an
            ' ApplicationException like other errors.
            Throw
        Catch exError As Exception
            ' The original message is appended and the original exception kept as InnerException.
            ' A timeout, for example, surfaces as "clsDbVouchers.GetDataTable: Error retrieving
            ' data from table "Vouchers": " followed by SqlClient's timeout text.
            Throw New ApplicationException("clsDbVouchers.GetDataTable: Error retrieving data from table ""Vouchers"": " & exError.Message, exError)
        End Try

        Return dtVouchers

    End Function

    ''' <summary>
    ''' Returns every row of Vouchers in a new clsDsVouchers, with no filter and no ORDER BY, so row
    ''' order is whatever the server returns.
    ''' </summary>
    Friend Shared Function GetDataSet() As clsDsVouchers

        Dim dsVouchers As clsDsVouchers

        Try

            Dim strSELECT As String
            strSELECT = "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy], [IssuedTo]" _
                & ", [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes] FROM [Vouchers]"
            
            Using scConnection As _
                New SqlConnection(Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSELECT, scConnection)

                    scCommand.CommandTimeout = 30

                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        dsVouchers = New clsDsVouchers()
                        ' Passing "Vouchers" makes Fill load into the data set table of that name,
                        ' so callers can reach the rows through that table.
                        sdaAdapter.Fill(dsVouchers, "Vouchers")

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbVouchers.GetDataSet: Error retrieving data from table ""Vouchers"": " & exError.Message, exError)
        End Try

        Return dsVouchers

    End Function

    ''' <summary>
    ''' Returns every row of Vouchers in a new clsDsVouchers, ordered by strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsVouchers

        Dim dsVouchers As clsDsVouchers

        Try

            ' A Nothing sort skips the pattern check and is handed to OrderByTerm as it is; any
            ' other text must match SortListOrBlankPattern before SQL is built.
            If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)

            Dim strSELECT As String
            strSELECT = "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy], [IssuedTo]" _
                & ", [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes] FROM [Vouchers]" _
                & " ORDER BY " & OrderByTerm(strOrderBy)
            
            Using scConnection As _
                New SqlConnection(Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSELECT, scConnection)

                    scCommand.CommandTimeout = 30

                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        dsVouchers = New clsDsVouchers()
                        sdaAdapter.Fill(dsVouchers, "Vouchers")

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbVouchers.GetDataSet: Error retrieving data from table ""Vouchers"": " & exError.Message, exError)
        End Try

        Return dsVouchers

    End Function

    ''' <summary>
    ''' Returns the rows whose columns equal the given parameters, one exact-match condition per
    ''' parameter and all joined with AND; with no parameters it returns the whole table.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsVouchers

        Dim dsVouchers As clsDsVouchers

        Try

            Dim strSELECT As String
            Dim asWHERE As New List(Of String)
            Dim spParam As SqlParameter

            strSELECT = "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy], [IssuedTo]" _
                & ", [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes] FROM [Vouchers]"

            ' Each parameter's name doubles as a column name. For example, parameters @Number and
            ' @Issued yield "[Number] = @Number AND [Issued] = @Issued".
            For Each spParam In aspParams

                ' Checked before any connection is opened, so a bad name fails without touching
                ' the database; the thrown error is rewrapped by the general Catch.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim("@") strips '@' from both ends of the name, so "@SaleID" becomes the column
                ' [SaleID]; a name that matches no column makes the server reject the statement at
                ' Fill.
                asWHERE.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)

            Next

            ' With an empty ParamArray the list stays empty, no WHERE is added, and every row is
            ' returned.
            If asWHERE.Count > 0 Then

                ' Join puts " AND " between the conditions only, so a single parameter produces
                ' "WHERE [ID] = @ID" with no trailing connector.
                strSELECT &= " WHERE " & Join(asWHERE.ToArray, " AND ")

            End If

            Using scConnection As _
                New SqlConnection(Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSELECT, scConnection)

                    scCommand.CommandTimeout = 30
                    ' The same parameter objects whose names were written into the WHERE text are
                    ' attached here, so each placeholder has its value. A DBNull value compared
                    ' with "=" matches no row under SQL Server's default ANSI_NULLS behaviour.
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        dsVouchers = New clsDsVouchers()
                        sdaAdapter.Fill(dsVouchers, "Vouchers")

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbVouchers.GetDataSet: Error retrieving data from table ""Vouchers"": " & exError.Message, exError)
        End Try

        Return dsVouchers

    End Function

    ''' <summary>
    ''' Combines the exact-match filter built from aspParams with the ORDER BY from strOrderBy,
    ''' returning the matching rows sorted.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsVouchers

        Dim dsVouchers As clsDsVouchers

        Try

            Dim strSELECT As String
            Dim asWHERE As New List(Of String)
            Dim spParam As SqlParameter

            strSELECT = "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy], [IssuedTo]" _
                & ", [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes] FROM [Vouchers]"

            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                asWHERE.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)

            Next

            If asWHERE.Count > 0 Then

                strSELECT &= " WHERE " & Join(asWHERE.ToArray, " AND ")

            End If
            ' The sort check runs after the WHERE is built but still before the connection opens,
            ' so an invalid sort never reaches the server.
            If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            strSELECT &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As _
                New SqlConnection(Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSELECT, scConnection)

                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        dsVouchers = New clsDsVouchers()
                        sdaAdapter.Fill(dsVouchers, "Vouchers")

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbVouchers.GetDataSet: Error retrieving data from table ""Vouchers"": " & exError.Message, exError)
        End Try

        Return dsVouchers

    End Function

    ''' <summary>
    ''' Like GetDataSet with parameters, except that string-valued parameters are compared with
    ''' LIKE, so callers can pass patterns with SQL wildcards.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsVouchers

        Dim dsVouchers As clsDsVouchers

        Try

            Dim strSELECT As String
            Dim asWHERE As New List(Of String)
            Dim spParam As SqlParameter

            strSELECT = "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy], [IssuedTo]" _
                & ", [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes] FROM [Vouchers]"

            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The comparison is chosen from the runtime type of each parameter's Value. With
                ' @Number = "V10%", the clause becomes "[Number] LIKE @Number" and matches numbers
                ' starting with V10. An Integer, Boolean, Date or DBNull value gets "=" instead. A
                ' string without wildcards matches much like equality.
                If TypeOf spParam.Value Is String Then
                    asWHERE.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
                Else
                    asWHERE.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                End If

            Next

            If asWHERE.Count > 0 Then

                strSELECT &= " WHERE " & Join(asWHERE.ToArray, " AND ")

            End If

            Using scConnection As _
                New SqlConnection(Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSELECT, scConnection)

                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        dsVouchers = New clsDsVouchers()
                        sdaAdapter.Fill(dsVouchers, "Vouchers")

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbVouchers.GetDataSet: Error retrieving data from table ""Vouchers"": " & exError.Message, exError)
        End Try

        Return dsVouchers

    End Function

    ''' <summary>
    ''' Pattern-matching filter as in GetDataSetLike, plus an ORDER BY from strOrderBy, returning
    ''' the matching rows sorted.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsVouchers

        Dim dsVouchers As clsDsVouchers

        Try

            Dim strSELECT As String
            Dim asWHERE As New List(Of String)
            Dim spParam As SqlParameter

            strSELECT = "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy], [IssuedTo]" _
                & ", [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes] FROM [Vouchers]"

            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    asWHERE.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
                Else
                    asWHERE.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                End If

            Next

            If asWHERE.Count > 0 Then

                strSELECT &= " WHERE " & Join(asWHERE.ToArray, " AND ")

            End If
            ' Validated only after the LIKE and equality conditions are assembled; a rejected sort
            ' still stops the method before the connection opens.
            If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            strSELECT &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As _
                New SqlConnection(Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSELECT, scConnection)

                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        dsVouchers = New clsDsVouchers()
                        sdaAdapter.Fill(dsVouchers, "Vouchers")

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbVouchers.GetDataSet: Error retrieving data from table ""Vouchers"": " & exError.Message, exError)
        End Try

        Return dsVouchers

    End Function

    ''' <summary>
    ''' Returns, in a new clsDsVouchers, the rows whose ID equals intID; the "Vouchers" table is
    ''' empty when none match.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal intID As Integer) As clsDsVouchers

        Dim dsVouchers As clsDsVouchers

        Try

            Dim strSELECT As String
            strSELECT = "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy], [IssuedTo]" _
                & ", [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes] FROM [Vouchers]" _
                & " WHERE [ID] = @ID"
            
            Using scConnection As _
                New SqlConnection(Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSELECT, scConnection)

                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@ID", intID)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        dsVouchers = New clsDsVouchers()
                        sdaAdapter.Fill(dsVouchers, "Vouchers")

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbVouchers.GetDataSet: Error retrieving data from table ""Vouchers"": " & exError.Message, exError)
        End Try

        Return dsVouchers

    End Function

    ''' <summary>
    ''' Same query as GetDataTableSort, but the rows are loaded into the "Vouchers" table of a new
    ''' clsDsVouchers instead of a standalone table.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal intID As Integer) As clsDsVouchers

        Dim dsVouchers As clsDsVouchers

        Try

            If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)

            Dim strSELECT As String
            strSELECT = "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy], [IssuedTo]" _
                & ", [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes] FROM [Vouchers]" _
                & " WHERE [ID] = @ID" _
                & " ORDER BY " & OrderByTerm(strOrderBy)
            
            Using scConnection As _
                New SqlConnection(Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSELECT, scConnection)

                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@ID", intID)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        dsVouchers = New clsDsVouchers()
                        sdaAdapter.Fill(dsVouchers, "Vouchers")

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbVouchers.GetDataSet: Error retrieving data from table ""Vouchers"": " & exError.Message, exError)
        End Try

        Return dsVouchers

    End Function

    ''' <summary>
    ''' Runs the same ID query as GetDataSet(intID); only the method name in the wrapped error
    ''' message differs.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal intID As Integer) As clsDsVouchers

        Dim dsVouchers As clsDsVouchers

        Try

            Dim strSELECT As String
            strSELECT = "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy], [IssuedTo]" _
                & ", [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes] FROM [Vouchers]" _
                & " WHERE [ID] = @ID"
            
            Using scConnection As _
                New SqlConnection(Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSELECT, scConnection)

                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@ID", intID)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        dsVouchers = New clsDsVouchers()
                        sdaAdapter.Fill(dsVouchers, "Vouchers")

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbVouchers.GetRecord: Error retrieving data from table ""Vouchers"": " & exError.Message, exError)
        End Try

        Return dsVouchers

    End Function

    ''' <summary>
    ''' Same exact-match filter as GetDataSet with parameters. Its result is a full data set, so
    ''' callers expecting one record must read the first row of the "Vouchers" table themselves.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsVouchers

        Dim dsVouchers As clsDsVouchers

        Try

            Dim strSELECT As String
            Dim asWHERE As New List(Of String)
            Dim spParam As SqlParameter

            strSELECT = "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy], [IssuedTo]" _
                & ", [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes] FROM [Vouchers]"

            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                asWHERE.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)

            Next

            If asWHERE.Count > 0 Then

                strSELECT &= " WHERE " & Join(asWHERE.ToArray, " AND ")

            End If

            Using scConnection As _
                New SqlConnection(Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSELECT, scConnection)

                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        dsVouchers = New clsDsVouchers()
                        sdaAdapter.Fill(dsVouchers, "Vouchers")

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbVouchers.GetRecord: Error retrieving data from table ""Vouchers"": " & exError.Message, exError)
        End Try

        Return dsVouchers

    End Function

    ''' <summary>
    ''' Pattern-matching counterpart of GetRecord: string values use LIKE and all other values use
    ''' "=", with the result still returned as a whole data set.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsVouchers

        Dim dsVouchers As clsDsVouchers

        Try

            Dim strSELECT As String
            Dim asWHERE As New List(Of String)
            Dim spParam As SqlParameter

            strSELECT = "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy], [IssuedTo]" _
                & ", [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes] FROM [Vouchers]"

            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' As in GetDataSetLike, only the Value's type decides between LIKE and "="; the
                ' parameter's SqlDbType plays no part in the choice.
                If TypeOf spParam.Value Is String Then
                    asWHERE.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
                Else
                    asWHERE.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                End If

            Next

            If asWHERE.Count > 0 Then

                strSELECT &= " WHERE " & Join(asWHERE.ToArray, " AND ")

            End If

            Using scConnection As _
                New SqlConnection(Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSELECT, scConnection)

                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        dsVouchers = New clsDsVouchers()
                        sdaAdapter.Fill(dsVouchers, "Vouchers")

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbVouchers.GetRecord: Error retrieving data from table ""Vouchers"": " & exError.Message, exError)
        End Try

        Return dsVouchers

    End Function

    ''' <summary>
    ''' Returns the first row of the unfiltered Vouchers query run on the caller's connection, or
    ''' Nothing when the table has no rows.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrVouchers

        Dim drVouchers As clsDrVouchers = Nothing

        Try

            Dim strSELECT As String
            strSELECT = "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy], [IssuedTo]" _
                & ", [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes] FROM [Vouchers]"

            ' The caller owns scConnection, and this method neither opens, closes nor disposes it.
            ' Fill opens a closed connection for the duration of the read and closes it again,
            ' while an already open connection is left open.
            Using scCommand As New SqlCommand(strSELECT, scConnection)

                ' Thirty-second limit, as in the methods that open their own connection.
                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    Using dtVouchers As New clsDtVouchers()
                        ' The whole result set is read, even though only one row is kept.
                        sdaAdapter.Fill(dtVouchers)
                        ' With zero rows drVouchers stays Nothing. With several rows only the
                        ' first is kept, and because the query has no ORDER BY, which row comes
                        ' first is the server's choice.
                        If dtVouchers.Rows.Count > 0 Then drVouchers = dtVouchers.Rows(0)
                    End Using

                End Using

            End Using

        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbVouchers.GetDataRow: Error retrieving data from table ""Vouchers"": " & exError.Message, exError)
        End Try

        ' Nothing here means no row was found; errors never return Nothing, because they leave
        ' through the Catch blocks.
        Return drVouchers

    End Function

    ''' <summary>
    ''' Returns the first row matching all parameter conditions, using "=" for each, on the caller's
    ''' connection; the result is Nothing when none match.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrVouchers

        Dim drVouchers As clsDrVouchers = Nothing

        Try

            Dim strSELECT As String
            Dim asWHERE As New List(Of String)
            Dim spParam As SqlParameter

            strSELECT = "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy], [IssuedTo]" _
                & ", [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes] FROM [Vouchers]"

            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                asWHERE.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)

            Next

            If asWHERE.Count > 0 Then

                strSELECT &= " WHERE " & Join(asWHERE.ToArray, " AND ")

            End If

            Using scCommand As New SqlCommand(strSELECT, scConnection)

                scCommand.CommandTimeout = 30
                ' The parameters are attached to a command bound to the caller's connection, so
                ' their names must match the column placeholders built above.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    Using dtVouchers As New clsDtVouchers()
                    
                        sdaAdapter.Fill(dtVouchers)
                        ' When the filter matches several rows, only the first returned is kept
                        ' and the rest are discarded without error.
                        If dtVouchers.Rows.Count > 0 Then drVouchers = dtVouchers.Rows(0)
                        
                    End Using

                End Using

            End Using

        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbVouchers.GetDataRow: Error retrieving data from table ""Vouchers"": " & exError.Message, exError)
        End Try

        Return drVouchers

    End Function

    ''' <summary>
    ''' Returns the first row matching the parameter conditions, using LIKE for string values and
    ''' "=" for others, on the caller's connection.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrVouchers

        Dim drVouchers As clsDrVouchers = Nothing

        Try

            Dim strSELECT As String
            Dim asWHERE As New List(Of String)
            Dim spParam As SqlParameter

            strSELECT = "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy], [IssuedTo]" _
                & ", [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes] FROM [Vouchers]"

            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' A pattern such as "V%" can match many vouchers, while only the first row in
                ' result order is returned below.
                If TypeOf spParam.Value Is String Then
                    asWHERE.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
                Else
                    asWHERE.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                End If

            Next

            If asWHERE.Count > 0 Then

                strSELECT &= " WHERE " & Join(asWHERE.ToArray, " AND ")

            End If

            Using scCommand As New SqlCommand(strSELECT, scConnection)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    Using dtVouchers As New clsDtVouchers()
                    
                        sdaAdapter.Fill(dtVouchers)
                        ' The result has no ORDER BY, so when a pattern matches several rows the
                        ' row returned is not fixed by the query.
                        If dtVouchers.Rows.Count > 0 Then drVouchers = dtVouchers.Rows(0)
                        
                    End Using

                End Using

            End Using

        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            ' The wrapped message carries the GetDataRow prefix, so from the message text alone
            ' this failure cannot be told apart from one in the other two row readers.
            Throw New ApplicationException("clsDbVouchers.GetDataRow: Error retrieving data from table ""Vouchers"": " & exError.Message, exError)
        End Try

        Return drVouchers

    End Function

End Class
