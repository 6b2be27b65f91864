' Reads rows of the Pricing table over a SqlConnection supplied by the caller and returns them as
' a pricing dataset or as one pricing row. Each query method starts from the same fixed column
' list. It then adds a WHERE clause, either for a single pricing code or built from SqlParameter
' names, where the column is the parameter name without its '@'. The command runs through a
' SqlDataAdapter with a 30-second timeout. The sorting variants pass their sort text through
' ValidateOrderByClause before appending it. The GetDataRow overloads enlist the command in the
' caller's transaction and keep only the first row. Thread aborts are rethrown as they are, and
' other failures are wrapped in an ApplicationException whose InnerException is the original.
Imports System
Imports System.Data.SqlTypes
Imports System.Data.SqlClient
Imports System.Collections.Generic

Partial Friend NotInheritable Class clsDbPricing

#Region "Methods"
    ''' <summary>
    ''' Column lists and ASC/DESC pass through unchanged, e.g. "fldPricingName DESC, fldPricingCode"
    ''' passes while "fldPricingName;" throws. A Nothing clause skips the check and leaves the rows
    ''' unsorted.
    ''' </summary>
    Private Shared Function ValidateOrderByClause(ByVal strOrderBy As String) As String
        ' Accept only a comma-separated list of column names, each optionally followed by ASC or DESC
        If strOrderBy IsNot Nothing Then
            ' The whole clause is tested against SortListOrBlankPattern before any SQL runs, so a
            ' rejected clause is never sent to the server.
            If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                ' This throw happens inside the callers' Try blocks, so the caller receives it
                ' wrapped. For "fldPricingName;" the caller sees an ApplicationException prefixed
                ' "clsDbPricing.GetDataSet:" whose InnerException carries this message.
                Throw New ApplicationException("Invalid sort clause: " & strOrderBy)
            End If
        End If
        ' Both sorting callers append this return value directly after " ORDER BY ", so whatever
        ' OrderByTerm yields becomes the end of the statement. A Nothing clause is passed on to
        ' OrderByTerm rather than handled here.
        Return OrderByTerm(strOrderBy)
    End Function
    ''' <summary>
    ''' Filters on any number of columns named after the parameters, matching String values with
    ''' LIKE and all other values with equality, then sorts by the validated clause. With an empty
    ''' ParamArray no filter is applied.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsPricing
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            ' Holds one condition per parameter. The conditions are joined with AND, so a row is
            ' returned only when all of them hold.
            Dim lstParams As New List(Of String)

            ' Create SQL command string from parameters
            strSQL = "SELECT [fldPricingCode], [fldPricingName], [fldPricingMinWeight], [fldPricingMaxWeightUnit], [fldPricingMinFat], [fldPricingMinFatPenalty], [fldPricingMinWeightUnit], [fldPricingMSAPenalty], [fldPricingDentureThreshold], [fldPricingDentureThersholdPenalty], [fldPricingDentureThresholdUnit], [fldPricingDentureLevel1], [fldPricingDentureLevel1Penalty], [fldPricingDentureLevel2], [fldPricingDentureLevel2Penalty], [fldPricingMinWeight2], [fldPricingMaxWeight2], [fldPricingMinWeightUnit2], [fldPricingMaxWeightUnit2], [fldPricingFat1Min], [fldPricingFat1Penalty], [fldPricingFat2Penalty], [fldPricingFat1Max], [fldPricingFat2Max], [fldPricingFat2Min], [fldPricingFat3Min], [fldPricingFat3Max], [fldPricingFat3Penalty], [fldPricingFat4Min], [fldPricingFat4Max], [fldPricingFat4Penalty], [fldPricingFat5Min], [fldPricingFat5Max], [fldPricingFat5Penalty], [fldPricingMaxWeight], [fldPricingMinWeight3], [fldPricingMinWeightUnit3], [fldPricingMaxWeight3], [fldPricingMaxWeightUnit3], [fldPricingMinWeight4], [fldPricingMinWeightUnit4], [fldPricingMaxWeightUnit4], [fldPricingMaxWeight4], [fldPricingWeightPenalty], [fldPricingWeightPenalty2], [fldPricingWeightPenalty3], [fldPricingWeightPenalty4], [fldPricingMinWeight5], [fldPricingMinWeightUnit5], [fldPricingWeightPenalty5], [fldPricingMaxWeight5], [fldPricingMaxWeightUnit5], [fldPricingMinWeight6], [fldPricingMinWeightUnit6], [fldPricingWeightPenalty6], [fldPricingMaxWeight6], [fldPricingMaxWeightUnit6], [fldPricingMinWeight7], [fldPricingMinWeightUnit7], [fldPricingWeightPenalty7], [fldPricingMaxWeight7], [fldPricingMaxWeightUnit7] FROM [Pricing]"
            ' Example: @fldPricingName = "Std%" and @fldPricingMinFat = 3 produce WHERE
            ' [fldPricingName] LIKE @fldPricingName AND [fldPricingMinFat] = @fldPricingMinFat.
            For Each spParam In aspParams
                ' Validate parameter
                Dim strName As String = spParam.ParameterName.Trim("@")
                ' Trim removes '@' from both ends, so the bracketed column name is the parameter
                ' name without its '@'. The name must still start with '@', or the whole call
                ' fails before any query runs. A misspelt column name passes this check and fails
                ' only when the server runs the query.
                If Not (spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf TypeOf spParam.Value Is String Then
                    ' Only a String value selects LIKE, so '%' and '_' inside it act as wildcards.
                    ' A value of "Std" with no wildcards matches only that exact text. DBNull and
                    ' Nothing are not String, so they take the equality branch.
                    lstParams.Add("[" & strName & "] LIKE " & spParam.ParameterName)
                Else
                    ' Numbers, dates and every other non-string value are compared with plain
                    ' equality.
                    lstParams.Add("[" & strName & "] = " & spParam.ParameterName)
                End If
            Next
            ' With no parameters no WHERE is added, and every row of Pricing is selected.
            If lstParams.Count > 0 Then
                strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If
            ' Sort validation runs after the filter is built but before the command is created, so
            ' a bad clause throws without using the connection.
            strSQL &= " ORDER BY " & ValidateOrderByClause(strOrderBy)


            ' Create SqlCommand to retrieve records
            Using cmSelect As New SqlCommand(strSQL, scConnection)
                ' Set command timeout
                cmSelect.CommandTimeout = 30

                ' Attach parameters to command
                cmSelect.Parameters.AddRange(aspParams)

                ' Execute query
                Using daTable As New SqlDataAdapter(cmSelect)
                    ' A new dataset is created on every call, so rows are never merged into an
                    ' earlier result.
                    Dim dsDataSet As New clsDsPricing
                    ' If scConnection is closed, Fill opens it and closes it again afterwards. An
                    ' already open connection is left open, so the caller keeps ownership of its
                    ' state.
                    daTable.Fill(dsDataSet, "Pricing")
                    ' Returning from inside the Using blocks still disposes the adapter and the
                    ' command. The dataset is returned to the caller and outlives them.
                    Return dsDataSet
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' This handler comes before the general one so that a thread abort is not wrapped in
            ' an ApplicationException and callers see the original exception.
            Throw
        Catch ex As Exception
            ' Rethrow as ApplicationException
            Throw New ApplicationException("clsDbPricing.GetDataSet: Error retrieving data from table ""Pricing"": " & ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' Fetches the rows whose fldPricingCode equals the given code into a new dataset. The query is
    ''' identical to GetRecord(String); only the error message text differs.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal strfldPricingCode As String) As clsDsPricing
        ' The code is sent as the parameter @fldPricingCode and never placed inside the SQL text.
        ' A Nothing code leaves the parameter value unset, which SqlClient rejects as a parameter
        ' that was not supplied, and that error reaches the caller wrapped by the handler below.
        Try
            Dim strSQL As String


            ' Create SQL command string
            strSQL = "SELECT [fldPricingCode], [fldPricingName], [fldPricingMinWeight], [fldPricingMaxWeightUnit], [fldPricingMinFat], [fldPricingMinFatPenalty], [fldPricingMinWeightUnit], [fldPricingMSAPenalty], [fldPricingDentureThreshold], [fldPricingDentureThersholdPenalty], [fldPricingDentureThresholdUnit], [fldPricingDentureLevel1], [fldPricingDentureLevel1Penalty], [fldPricingDentureLevel2], [fldPricingDentureLevel2Penalty], [fldPricingMinWeight2], [fldPricingMaxWeight2], [fldPricingMinWeightUnit2], [fldPricingMaxWeightUnit2], [fldPricingFat1Min], [fldPricingFat1Penalty], [fldPricingFat2Penalty], [fldPricingFat1Max], [fldPricingFat2Max], [fldPricingFat2Min], [fldPricingFat3Min], [fldPricingFat3Max], [fldPricingFat3Penalty], [fldPricingFat4Min], [fldPricingFat4Max], [fldPricingFat4Penalty], [fldPricingFat5Min], [fldPricingFat5Max], [fldPricingFat5Penalty], [fldPricingMaxWeight], [fldPricingMinWeight3], [fldPricingMinWeightUnit3], [fldPricingMaxWeight3], [fldPricingMaxWeightUnit3], [fldPricingMinWeight4], [fldPricingMinWeightUnit4], [fldPricingMaxWeightUnit4], [fldPricingMaxWeight4], [fldPricingWeightPenalty], [fldPricingWeightPenalty2], [fldPricingWeightPenalty3], [fldPricingWeightPenalty4], [fldPricingMinWeight5], [fldPricingMinWeightUnit5], [fldPricingWeightPenalty5], [fldPricingMaxWeight5], [fldPricingMaxWeightUnit5], [fldPricingMinWeight6], [fldPricingMinWeightUnit6], [fldPricingWeightPenalty6], [fldPricingMaxWeight6], [fldPricingMaxWeightUnit6], [fldPricingMinWeight7], [fldPricingMinWeightUnit7], [fldPricingWeightPenalty7], [fldPricingMaxWeight7], [fldPricingMaxWeightUnit7] FROM [Pricing] WHERE [fldPricingCode] = @fldPricingCode"


            ' Create SqlCommand to retrieve records
            Using cmSelect As New SqlCommand(strSQL, scConnection)
                ' Set command timeout
                cmSelect.CommandTimeout = 30

                ' Attach parameters to command
                cmSelect.Parameters.AddWithValue("@fldPricingCode", strfldPricingCode)

                ' Execute query
                Using daTable As New SqlDataAdapter(cmSelect)
                    Dim dsDataSet As New clsDsPricing
                    ' The command's 30-second timeout covers this call. A query that runs longer
                    ' raises a SqlException, which the general handler wraps.
                    daTable.Fill(dsDataSet, "Pricing")
                    Return dsDataSet
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Rethrow as ApplicationException
            Throw New ApplicationException("clsDbPricing.GetDataSet: Error retrieving data from table ""Pricing"": " & ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' Applies the same code filter as GetDataSet and adds a validated ORDER BY. The clause is
    ''' checked while the SQL string is built, so a rejected sort throws before the command is
    ''' created.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal strfldPricingCode As String) As clsDsPricing
        Try
            Dim strSQL As String


            ' Create SQL command string
            strSQL = "SELECT [fldPricingCode], [fldPricingName], [fldPricingMinWeight], [fldPricingMaxWeightUnit], [fldPricingMinFat], [fldPricingMinFatPenalty], [fldPricingMinWeightUnit], [fldPricingMSAPenalty], [fldPricingDentureThreshold], [fldPricingDentureThersholdPenalty], [fldPricingDentureThresholdUnit], [fldPricingDentureLevel1], [fldPricingDentureLevel1Penalty], [fldPricingDentureLevel2], [fldPricingDentureLevel2Penalty], [fldPricingMinWeight2], [fldPricingMaxWeight2], [fldPricingMinWeightUnit2], [fldPricingMaxWeightUnit2], [fldPricingFat1Min], [fldPricingFat1Penalty], [fldPricingFat2Penalty], [fldPricingFat1Max], [fldPricingFat2Max], [fldPricingFat2Min], [fldPricingFat3Min], [fldPricingFat3Max], [fldPricingFat3Penalty], [fldPricingFat4Min], [fldPricingFat4Max], [fldPricingFat4Penalty], [fldPricingFat5Min], [fldPricingFat5Max], [fldPricingFat5Penalty], [fldPricingMaxWeight], [fldPricingMinWeight3], [fldPricingMinWeightUnit3], [fldPricingMaxWeight3], [fldPricingMaxWeightUnit3], [fldPricingMinWeight4], [fldPricingMinWeightUnit4], [fldPricingMaxWeightUnit4], [fldPricingMaxWeight4], [fldPricingWeightPenalty], [fldPricingWeightPenalty2], [fldPricingWeightPenalty3], [fldPricingWeightPenalty4], [fldPricingMinWeight5], [fldPricingMinWeightUnit5], [fldPricingWeightPenalty5], [fldPricingMaxWeight5], [fldPricingMaxWeightUnit5], [fldPricingMinWeight6], [fldPricingMinWeightUnit6], [fldPricingWeightPenalty6], [fldPricingMaxWeight6], [fldPricingMaxWeightUnit6], [fldPricingMinWeight7], [fldPricingMinWeightUnit7], [fldPricingWeightPenalty7], [fldPricingMaxWeight7], [fldPricingMaxWeightUnit7] FROM [Pricing] WHERE [fldPricingCode] = @fldPricingCode ORDER BY " & ValidateOrderByClause(strOrderBy)


            ' Create SqlCommand to retrieve records
            Using cmSelect As New SqlCommand(strSQL, scConnection)
                ' Set command timeout
                cmSelect.CommandTimeout = 30

                ' Attach parameters to command
                cmSelect.Parameters.AddWithValue("@fldPricingCode", strfldPricingCode)

                ' Execute query
                Using daTable As New SqlDataAdapter(cmSelect)
                    Dim dsDataSet As New clsDsPricing
                    ' The server applies the ordering, and Fill adds the rows to the Pricing table
                    ' in the order they arrive.
                    daTable.Fill(dsDataSet, "Pricing")
                    Return dsDataSet
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Rethrow as ApplicationException
            Throw New ApplicationException("clsDbPricing.GetDataSet: Error retrieving data from table ""Pricing"": " & ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' Returns a whole dataset rather than a row. A code that matches nothing yields a dataset with
    ''' no Pricing rows, not Nothing.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal strfldPricingCode As String) As clsDsPricing
        Try
            Dim strSQL As String


            ' Create SQL command string
            strSQL = "SELECT [fldPricingCode], [fldPricingName], [fldPricingMinWeight], [fldPricingMaxWeightUnit], [fldPricingMinFat], [fldPricingMinFatPenalty], [fldPricingMinWeightUnit], [fldPricingMSAPenalty], [fldPricingDentureThreshold], [fldPricingDentureThersholdPenalty], [fldPricingDentureThresholdUnit], [fldPricingDentureLevel1], [fldPricingDentureLevel1Penalty], [fldPricingDentureLevel2], [fldPricingDentureLevel2Penalty], [fldPricingMinWeight2], [fldPricingMaxWeight2], [fldPricingMinWeightUnit2], [fldPricingMaxWeightUnit2], [fldPricingFat1Min], [fldPricingFat1Penalty], [fldPricingFat2Penalty], [fldPricingFat1Max], [fldPricingFat2Max], [fldPricingFat2Min], [fldPricingFat3Min], [fldPricingFat3Max], [fldPricingFat3Penalty], [fldPricingFat4Min], [fldPricingFat4Max], [fldPricingFat4Penalty], [fldPricingFat5Min], [fldPricingFat5Max], [fldPricingFat5Penalty], [fldPricingMaxWeight], [fldPricingMinWeight3], [fldPricingMinWeightUnit3], [fldPricingMaxWeight3], [fldPricingMaxWeightUnit3], [fldPricingMinWeight4], [fldPricingMinWeightUnit4], [fldPricingMaxWeightUnit4], [fldPricingMaxWeight4], [fldPricingWeightPenalty], [fldPricingWeightPenalty2], [fldPricingWeightPenalty3], [fldPricingWeightPenalty4], [fldPricingMinWeight5], [fldPricingMinWeightUnit5], [fldPricingWeightPenalty5], [fldPricingMaxWeight5], [fldPricingMaxWeightUnit5], [fldPricingMinWeight6], [fldPricingMinWeightUnit6], [fldPricingWeightPenalty6], [fldPricingMaxWeight6], [fldPricingMaxWeightUnit6], [fldPricingMinWeight7], [fldPricingMinWeightUnit7], [fldPricingWeightPenalty7], [fldPricingMaxWeight7], [fldPricingMaxWeightUnit7] FROM [Pricing] WHERE [fldPricingCode] = @fldPricingCode"


            ' Create SqlCommand to retrieve records
            Using cmSelect As New SqlCommand(strSQL, scConnection)
                ' Set command timeout
                cmSelect.CommandTimeout = 30

                ' Attach parameters to command
                cmSelect.Parameters.AddWithValue("@fldPricingCode", strfldPricingCode)

                ' Execute query
                Using daTable As New SqlDataAdapter(cmSelect)
                    Dim dsDataSet As New clsDsPricing
                    daTable.Fill(dsDataSet, "Pricing")
                    Return dsDataSet
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Rethrow as ApplicationException
            Throw New ApplicationException("clsDbPricing.GetRecord: Error retrieving data from table ""Pricing"": " & ex.Message, ex)
        End Try

    End Function
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsPricing
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstParams As New List(Of String)

            ' Create SQL command string from parameters
            strSQL = "SELECT [fldPricingCode], [fldPricingName], [fldPricingMinWeight], [fldPricingMaxWeightUnit], [fldPricingMinFat], [fldPricingMinFatPenalty], [fldPricingMinWeightUnit], [fldPricingMSAPenalty], [fldPricingDentureThreshold], [fldPricingDentureThersholdPenalty], [fldPricingDentureThresholdUnit], [fldPricingDentureLevel1], [fldPricingDentureLevel1Penalty], [fldPricingDentureLevel2], [fldPricingDentureLevel2Penalty], [fldPricingMinWeight2], [fldPricingMaxWeight2], [fldPricingMinWeightUnit2], [fldPricingMaxWeightUnit2], [fldPricingFat1Min], [fldPricingFat1Penalty], [fldPricingFat2Penalty], [fldPricingFat1Max], [fldPricingFat2Max], [fldPricingFat2Min], [fldPricingFat3Min], [fldPricingFat3Max], [fldPricingFat3Penalty], [fldPricingFat4Min], [fldPricingFat4Max], [fldPricingFat4Penalty], [fldPricingFat5Min], [fldPricingFat5Max], [fldPricingFat5Penalty], [fldPricingMaxWeight], [fldPricingMinWeight3], [fldPricingMinWeightUnit3], [fldPricingMaxWeight3], [fldPricingMaxWeightUnit3], [fldPricingMinWeight4], [fldPricingMinWeightUnit4], [fldPricingMaxWeightUnit4], [fldPricingMaxWeight4], [fldPricingWeightPenalty], [fldPricingWeightPenalty2], [fldPricingWeightPenalty3], [fldPricingWeightPenalty4], [fldPricingMinWeight5], [fldPricingMinWeightUnit5], [fldPricingWeightPenalty5], [fldPricingMaxWeight5], [fldPricingMaxWeightUnit5], [fldPricingMinWeight6], [fldPricingMinWeightUnit6], [fldPricingWeightPenalty6], [fldPricingMaxWeight6], [fldPricingMaxWeightUnit6], [fldPricingMinWeight7], [fldPricingMinWeightUnit7], [fldPricingWeightPenalty7], [fldPricingMaxWeight7], [fldPricingMaxWeightUnit7] FROM [Pricing]"
            ' Example: a single @fldPricingCode parameter yields WHERE [fldPricingCode] =
            ' @fldPricingCode, the same query GetRecord(String) builds.
            For Each spParam In aspParams
                ' Validate parameter
                Dim strName As String = spParam.ParameterName.Trim("@")
                ' The name check runs per parameter, in order. The first parameter without a
                ' leading '@' stops the call before the command is created.
                If Not (spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    lstParams.Add("[" & strName & "] = " & spParam.ParameterName)
                End If
            Next
            ' With an empty ParamArray no WHERE is added, and the dataset receives every row of
            ' Pricing.
            If lstParams.Count > 0 Then
                strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            ' Create SqlCommand to retrieve records
            Using cmSelect As New SqlCommand(strSQL, scConnection)
                ' Set command timeout
                cmSelect.CommandTimeout = 30

                ' Attach parameters to command
                cmSelect.Parameters.AddRange(aspParams)

                ' Execute query
                Using daTable As New SqlDataAdapter(cmSelect)
                    ' The SqlParameter objects passed in are now held by this command's
                    ' collection. SqlClient refuses to add a parameter that another collection
                    ' already holds, so each call needs parameter objects that have not been added
                    ' to another command.
                    Dim dsDataSet As New clsDsPricing
                    ' Fill writes into the dataset's table named Pricing, so the rows land where
                    ' the other dataset methods put them.
                    daTable.Fill(dsDataSet, "Pricing")
                    Return dsDataSet
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Rethrow as ApplicationException
            Throw New ApplicationException("clsDbPricing.GetRecord: Error retrieving data from table ""Pricing"": " & ex.Message, ex)
        End Try

    End Function
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsPricing
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstParams As New List(Of String)

            ' Create SQL command string from parameters
            strSQL = "SELECT [fldPricingCode], [fldPricingName], [fldPricingMinWeight], [fldPricingMaxWeightUnit], [fldPricingMinFat], [fldPricingMinFatPenalty], [fldPricingMinWeightUnit], [fldPricingMSAPenalty], [fldPricingDentureThreshold], [fldPricingDentureThersholdPenalty], [fldPricingDentureThresholdUnit], [fldPricingDentureLevel1], [fldPricingDentureLevel1Penalty], [fldPricingDentureLevel2], [fldPricingDentureLevel2Penalty], [fldPricingMinWeight2], [fldPricingMaxWeight2], [fldPricingMinWeightUnit2], [fldPricingMaxWeightUnit2], [fldPricingFat1Min], [fldPricingFat1Penalty], [fldPricingFat2Penalty], [fldPricingFat1Max], [fldPricingFat2Max], [fldPricingFat2Min], [fldPricingFat3Min], [fldPricingFat3Max], [fldPricingFat3Penalty], [fldPricingFat4Min], [fldPricingFat4Max], [fldPricingFat4Penalty], [fldPricingFat5Min], [fldPricingFat5Max], [fldPricingFat5Penalty], [fldPricingMaxWeight], [fldPricingMinWeight3], [fldPricingMinWeightUnit3], [fldPricingMaxWeight3], [fldPricingMaxWeightUnit3], [fldPricingMinWeight4], [fldPricingMinWeightUnit4], [fldPricingMaxWeightUnit4], [fldPricingMaxWeight4], [fldPricingWeightPenalty], [fldPricingWeightPenalty2], [fldPricingWeightPenalty3], [fldPricingWeightPenalty4], [fldPricingMinWeight5], [fldPricingMinWeightUnit5], [fldPricingWeightPenalty5], [fldPricingMaxWeight5], [fldPricingMaxWeightUnit5], [fldPricingMinWeight6], [fldPricingMinWeightUnit6], [fldPricingWeightPenalty6], [fldPricingMaxWeight6], [fldPricingMaxWeightUnit6], [fldPricingMinWeight7], [fldPricingMinWeightUnit7], [fldPricingWeightPenalty7], [fldPricingMaxWeight7], [fldPricingMaxWeightUnit7] FROM [Pricing]"
            ' Each parameter adds exactly one condition. Passing the same name twice adds two
            ' conditions for the same column.
            For Each spParam In aspParams
                ' Validate parameter
                Dim strName As String = spParam.ParameterName.Trim("@")
                If Not (spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf TypeOf spParam.Value Is String Then
                    ' A String value with no '%' or '_' behaves like equality under LIKE, so an
                    ' exact-text search still works through this method.
                    lstParams.Add("[" & strName & "] LIKE " & spParam.ParameterName)
                Else
                    lstParams.Add("[" & strName & "] = " & spParam.ParameterName)
                End If
            Next
            ' Conditions are combined with AND, never OR, so adding parameters can only narrow the
            ' result.
            If lstParams.Count > 0 Then
                strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            ' Create SqlCommand to retrieve records
            Using cmSelect As New SqlCommand(strSQL, scConnection)
                ' Set command timeout
                cmSelect.CommandTimeout = 30

                ' Attach parameters to command
                cmSelect.Parameters.AddRange(aspParams)

                ' Execute query
                Using daTable As New SqlDataAdapter(cmSelect)
                    Dim dsDataSet As New clsDsPricing
                    daTable.Fill(dsDataSet, "Pricing")
                    ' The caller receives a new dataset each time. No state is kept in
                    ' clsDbPricing between calls.
                    Return dsDataSet
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Rethrow as ApplicationException
            Throw New ApplicationException("clsDbPricing.GetRecord: Error retrieving data from table ""Pricing"": " & ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' Reads the whole Pricing table inside the caller's transaction and keeps only the first row.
    ''' With no WHERE or ORDER BY, the server decides which row comes first. Returns Nothing when
    ''' the table is empty.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDrPricing
        ' Stays Nothing unless a row is found. The single Return after the Try hands back either
        ' outcome.
        Dim drPricingRow As clsDrPricing = Nothing

        ' SqlClient requires stTransaction to be the transaction pending on scConnection, or
        ' Nothing when none is pending. A mismatch fails at Fill and is wrapped below.
        Try
            Dim strSQL As String

            ' Create SQL command string
            strSQL = "SELECT [fldPricingCode], [fldPricingName], [fldPricingMinWeight], [fldPricingMaxWeightUnit], [fldPricingMinFat], [fldPricingMinFatPenalty], [fldPricingMinWeightUnit], [fldPricingMSAPenalty], [fldPricingDentureThreshold], [fldPricingDentureThersholdPenalty], [fldPricingDentureThresholdUnit], [fldPricingDentureLevel1], [fldPricingDentureLevel1Penalty], [fldPricingDentureLevel2], [fldPricingDentureLevel2Penalty], [fldPricingMinWeight2], [fldPricingMaxWeight2], [fldPricingMinWeightUnit2], [fldPricingMaxWeightUnit2], [fldPricingFat1Min], [fldPricingFat1Penalty], [fldPricingFat2Penalty], [fldPricingFat1Max], [fldPricingFat2Max], [fldPricingFat2Min], [fldPricingFat3Min], [fldPricingFat3Max], [fldPricingFat3Penalty], [fldPricingFat4Min], [fldPricingFat4Max], [fldPricingFat4Penalty], [fldPricingFat5Min], [fldPricingFat5Max], [fldPricingFat5Penalty], [fldPricingMaxWeight], [fldPricingMinWeight3], [fldPricingMinWeightUnit3], [fldPricingMaxWeight3], [fldPricingMaxWeightUnit3], [fldPricingMinWeight4], [fldPricingMinWeightUnit4], [fldPricingMaxWeightUnit4], [fldPricingMaxWeight4], [fldPricingWeightPenalty], [fldPricingWeightPenalty2], [fldPricingWeightPenalty3], [fldPricingWeightPenalty4], [fldPricingMinWeight5], [fldPricingMinWeightUnit5], [fldPricingWeightPenalty5], [fldPricingMaxWeight5], [fldPricingMaxWeightUnit5], [fldPricingMinWeight6], [fldPricingMinWeightUnit6], [fldPricingWeightPenalty6], [fldPricingMaxWeight6], [fldPricingMaxWeightUnit6], [fldPricingMinWeight7], [fldPricingMinWeightUnit7], [fldPricingWeightPenalty7], [fldPricingMaxWeight7], [fldPricingMaxWeightUnit7] FROM [Pricing]"

            ' Create SqlCommand to retrieve records
            Using cmSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Set command timeout
                cmSelect.CommandTimeout = 30

                ' Execute query
                Using daTable As New SqlDataAdapter(cmSelect)
                    ' Fill is given this table directly rather than a dataset with a table name,
                    ' so the result rows are loaded straight into dtPricing.
                    Using dtPricing As New clsDtPricing
                        daTable.Fill(dtPricing)

                        ' Create return object
                        If dtPricing.Rows.Count > 0 Then
                            ' Only Rows(0) is kept, and any further rows are ignored. The row is
                            ' assigned to a clsDrPricing variable through an implicit conversion
                            ' from the table's row type.
                            drPricingRow = dtPricing.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts skip the wrapping handler so callers see them unchanged.
            Throw
        Catch ex As Exception
            ' Rethrow as ApplicationException
            Throw New ApplicationException("clsDbPricing.GetDataRow: Error retrieving data from table ""Pricing"": " & ex.Message, ex)
        End Try
        ' Reached only on success, because every failure leaves through one of the Throw
        ' statements above.
        Return drPricingRow

    End Function
    ''' <summary>
    ''' Builds the same equality filter as GetRecord(ParamArray) but runs it inside stTransaction.
    ''' Returns only the first matching row, or Nothing when no row matches.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDrPricing
        Dim drPricingRow As clsDrPricing = Nothing

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstParams As New List(Of String)

            ' Create SQL command string from parameters
            strSQL = "SELECT [fldPricingCode], [fldPricingName], [fldPricingMinWeight], [fldPricingMaxWeightUnit], [fldPricingMinFat], [fldPricingMinFatPenalty], [fldPricingMinWeightUnit], [fldPricingMSAPenalty], [fldPricingDentureThreshold], [fldPricingDentureThersholdPenalty], [fldPricingDentureThresholdUnit], [fldPricingDentureLevel1], [fldPricingDentureLevel1Penalty], [fldPricingDentureLevel2], [fldPricingDentureLevel2Penalty], [fldPricingMinWeight2], [fldPricingMaxWeight2], [fldPricingMinWeightUnit2], [fldPricingMaxWeightUnit2], [fldPricingFat1Min], [fldPricingFat1Penalty], [fldPricingFat2Penalty], [fldPricingFat1Max], [fldPricingFat2Max], [fldPricingFat2Min], [fldPricingFat3Min], [fldPricingFat3Max], [fldPricingFat3Penalty], [fldPricingFat4Min], [fldPricingFat4Max], [fldPricingFat4Penalty], [fldPricingFat5Min], [fldPricingFat5Max], [fldPricingFat5Penalty], [fldPricingMaxWeight], [fldPricingMinWeight3], [fldPricingMinWeightUnit3], [fldPricingMaxWeight3], [fldPricingMaxWeightUnit3], [fldPricingMinWeight4], [fldPricingMinWeightUnit4], [fldPricingMaxWeightUnit4], [fldPricingMaxWeight4], [fldPricingWeightPenalty], [fldPricingWeightPenalty2], [fldPricingWeightPenalty3], [fldPricingWeightPenalty4], [fldPricingMinWeight5], [fldPricingMinWeightUnit5], [fldPricingWeightPenalty5], [fldPricingMaxWeight5], [fldPricingMaxWeightUnit5], [fldPricingMinWeight6], [fldPricingMinWeightUnit6], [fldPricingWeightPenalty6], [fldPricingMaxWeight6], [fldPricingMaxWeightUnit6], [fldPricingMinWeight7], [fldPricingMinWeightUnit7], [fldPricingWeightPenalty7], [fldPricingMaxWeight7], [fldPricingMaxWeightUnit7] FROM [Pricing]"
            ' Example: @fldPricingCode = "P1" yields WHERE [fldPricingCode] = @fldPricingCode. At
            ' most the first of the returned rows becomes the result.
            For Each spParam In aspParams
                ' Validate parameter
                Dim strName As String = spParam.ParameterName.Trim("@")
                ' This check runs before the command is created, so a bad name fails without
                ' touching the connection or the transaction.
                If Not (spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    lstParams.Add("[" & strName & "] = " & spParam.ParameterName)
                End If
            Next
            ' With no parameters the query matches the parameterless GetDataRow overload, reading
            ' the whole table and keeping its first row.
            If lstParams.Count > 0 Then
                strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            ' Create SqlCommand to retrieve records
            Using cmSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Set command timeout
                cmSelect.CommandTimeout = 30

                ' Attach parameters to command
                cmSelect.Parameters.AddRange(aspParams)

                ' Execute query
                Using daTable As New SqlDataAdapter(cmSelect)
                    Using dtPricing As New clsDtPricing
                        ' The command is bound to stTransaction, so Fill reads within that
                        ' transaction and can see its uncommitted changes.
                        daTable.Fill(dtPricing)

                        ' Create return object
                        If dtPricing.Rows.Count > 0 Then
                            ' Without an ORDER BY, when several rows match, which one becomes
                            ' Rows(0) depends on the order the server returns them.
                            drPricingRow = dtPricing.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Rethrow as ApplicationException
            Throw New ApplicationException("clsDbPricing.GetDataRow: Error retrieving data from table ""Pricing"": " & ex.Message, ex)
        End Try
        ' The row variable stays Nothing when nothing matched, so callers must test for Nothing
        ' before reading fields.
        Return drPricingRow

    End Function
#End Region

End Class
