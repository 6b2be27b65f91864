' Loads rows of the Pricing table into a caller's DataSet under the table name "Pricing", through
' overloads that differ in how rows are filtered, whether they are sorted, and where the
' connection comes from. The filter overloads turn each SqlParameter's name into a test on the
' column of the same name, join the tests with AND, and send the values as real parameters. The
' LIKE overloads use LIKE for string values and equality for all other values. The sort overloads
' append an ORDER BY list built by OrderByClause, which accepts only bracketed columns of the
' select text, each with an optional ASC or DESC. Every overload except thread aborts rewraps
' failures in an ApplicationException that keeps the original as its inner exception.
Imports System.Data.SqlClient
Partial Friend NotInheritable Class clsDbPricing

#Region "Fill Overload Methods by Code"

#Region "SqlParameter Array SORT"
    ''' Fill a DataSet using the table name "Pricing", filtered according to WHERE clause parameters (aspParams) using SqlParameter array and sorted by strOrderBy
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)

        ' Everything, including the SQL building and the ORDER BY check, runs inside this Try. A
        ' bad parameter name or sort term therefore reaches the caller wrapped in the "Error
        ' retrieving data" exception below, not as a bare exception.
        Try
            Dim strFieldList As String
            Dim strSQLWhere As String

            ' A WHERE clause to limited the returned records
            Dim strWhere As New List(Of String)

            ' Field list for SELECT statement
            strFieldList = "SELECT [fldPricingCode], [fldPricingName], [fldPricingMinWeight], [fldPricingMaxWeightUnit], [fldPricingMinFat], [fldPricingMinFatPenalty], [fldPricingMinWeightUnit], [fldPricingMSAPenalty], [fldPricingDentureThreshold], [fldPricingDentureThersholdPenalty], [fldPricingDentureThresholdUnit], [fldPricingDentureLevel1], [fldPricingDentureLevel1Penalty], [fldPricingDentureLevel2], [fldPricingDentureLevel2Penalty], [fldPricingMinWeight2], [fldPricingMaxWeight2], [fldPricingMinWeightUnit2], [fldPricingMaxWeightUnit2], [fldPricingFat1Min], [fldPricingFat1Penalty], [fldPricingFat2Penalty], [fldPricingFat1Max], [fldPricingFat2Max], [fldPricingFat2Min], [fldPricingFat3Min], [fldPricingFat3Max], [fldPricingFat3Penalty], [fldPricingFat4Min], [fldPricingFat4Max], [fldPricingFat4Penalty], [fldPricingFat5Min], [fldPricingFat5Max], [fldPricingFat5Penalty], [fldPricingMaxWeight], [fldPricingMinWeight3], [fldPricingMinWeightUnit3], [fldPricingMaxWeight3], [fldPricingMaxWeightUnit3], [fldPricingMinWeight4], [fldPricingMinWeightUnit4], [fldPricingMaxWeightUnit4], [fldPricingMaxWeight4], [fldPricingWeightPenalty], [fldPricingWeightPenalty2], [fldPricingWeightPenalty3], [fldPricingWeightPenalty4], [fldPricingMinWeight5], [fldPricingMinWeightUnit5], [fldPricingWeightPenalty5], [fldPricingMaxWeight5], [fldPricingMaxWeightUnit5], [fldPricingMinWeight6], [fldPricingMinWeightUnit6], [fldPricingWeightPenalty6], [fldPricingMaxWeight6], [fldPricingMaxWeightUnit6], [fldPricingMinWeight7], [fldPricingMinWeightUnit7], [fldPricingWeightPenalty7], [fldPricingMaxWeight7], [fldPricingMaxWeightUnit7] FROM [Pricing]"

            ' For each ParamArray element create an AND clause for the WHERE statement
            For Each spParam As SqlParameter In aspParams
                ' Each name must carry the '@' prefix because the same name becomes both the
                ' column reference and the placeholder. A name such as "fldPricingCode" is
                ' rejected here, before any connection is opened.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " _
                        & spParam.ParameterName)
                End If

                ' The name gives both halves of the test. For example, "@fldPricingName" becomes
                ' "[fldPricingName] = @fldPricingName". Trim strips '@' from both ends, so the
                ' parameter name must equal a Pricing column name once its '@' is removed.
                strWhere.Add( _
                    "[" & spParam.ParameterName.Trim(New Char() {"@"c}) _
                    & "] = " & spParam.ParameterName)
            Next

            ' Build WHERE clause
            If strWhere.Count > 0 Then
                ' Two parameters, @fldPricingCode and @fldPricingName, give " WHERE
                ' [fldPricingCode] = @fldPricingCode AND [fldPricingName] = @fldPricingName". With
                ' no parameters this branch is skipped and strSQLWhere stays Nothing. VB's &
                ' treats Nothing as an empty string, so the query then returns every row.
                strSQLWhere = " WHERE " & Join(strWhere.ToArray(), " AND ")
            End If

            ' Final construction of SQL SELECT
            Dim strSQL As String
            strSQL = strFieldList
            strSQL &= strSQLWhere
            ' strFieldList, not the full statement, is passed to OrderByClause, so sort columns
            ' are checked against the select list only. Sorting is applied after filtering, so the
            ' filtered rows arrive in the requested order.
            strSQL &= " ORDER BY " & OrderByClause(strFieldList, strOrderBy)

            ' Get DB connection, execute query and fill dataset
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                ' This overload owns its connection. It opens the connection from
                ' Connection.PcsConnectionString, and the Using block disposes it even when the
                ' fill throws.
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' CommandTimeout is in seconds. A query that runs longer raises a
                    ' SqlException, which the Catch below wraps.
                    scCommand.CommandTimeout = 30
                    ' The same SqlParameter objects that built the WHERE text supply the values.
                    ' Every placeholder in the SQL therefore has a matching parameter, and the
                    ' values never become part of the SQL text.
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        ' Fill creates the "Pricing" table in the DataSet if it is missing, or
                        ' adds to an existing table of that name. Calling it again on the same
                        ' DataSet puts the new rows into that same table.
                        sdaDataAdapter.Fill(dsDataSet, "Pricing")
                    End Using
                End Using
                ' Close ends the connection as soon as the fill is done. The End Using that
                ' follows would dispose it in any case.
                scConnection.Close()
            End Using

        Catch Threadex As System.Threading.ThreadAbortException
            ' A thread abort is passed on as it is, so it is not turned into an ordinary
            ' ApplicationException that a caller might catch and ignore.
            Throw
        Catch ex As Exception
            ' Every other failure is rethrown with a Pricing-specific message. The original
            ' exception is kept as InnerException, so SQL error numbers and stack traces are still
            ' available.
            Throw New ApplicationException( _
                        "clsDbPricing.Fill: Error retrieving data from table ""Pricing"": " _
                        & ex.Message, ex)
        End Try

    End Sub

#End Region


#Region "SqlParameter Array LIKE"
    ''' Fill a DataSet using the table name "Pricing", filtered according to WHERE clause parameters (aspParams) using SqlParameter array - "LIKE"
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)

        ' This does the same as FillSort above, but has no ORDER BY and chooses the comparison
        ' operator from each value's type.
        Try
            Dim strFieldList As String
            Dim strSQLWhere As String

            ' A WHERE clause to limited the returned records
            Dim strWhere As New List(Of String)

            ' Field list for SELECT statement
            strFieldList = "SELECT [fldPricingCode], [fldPricingName], [fldPricingMinWeight], [fldPricingMaxWeightUnit], [fldPricingMinFat], [fldPricingMinFatPenalty], [fldPricingMinWeightUnit], [fldPricingMSAPenalty], [fldPricingDentureThreshold], [fldPricingDentureThersholdPenalty], [fldPricingDentureThresholdUnit], [fldPricingDentureLevel1], [fldPricingDentureLevel1Penalty], [fldPricingDentureLevel2], [fldPricingDentureLevel2Penalty], [fldPricingMinWeight2], [fldPricingMaxWeight2], [fldPricingMinWeightUnit2], [fldPricingMaxWeightUnit2], [fldPricingFat1Min], [fldPricingFat1Penalty], [fldPricingFat2Penalty], [fldPricingFat1Max], [fldPricingFat2Max], [fldPricingFat2Min], [fldPricingFat3Min], [fldPricingFat3Max], [fldPricingFat3Penalty], [fldPricingFat4Min], [fldPricingFat4Max], [fldPricingFat4Penalty], [fldPricingFat5Min], [fldPricingFat5Max], [fldPricingFat5Penalty], [fldPricingMaxWeight], [fldPricingMinWeight3], [fldPricingMinWeightUnit3], [fldPricingMaxWeight3], [fldPricingMaxWeightUnit3], [fldPricingMinWeight4], [fldPricingMinWeightUnit4], [fldPricingMaxWeightUnit4], [fldPricingMaxWeight4], [fldPricingWeightPenalty], [fldPricingWeightPenalty2], [fldPricingWeightPenalty3], [fldPricingWeightPenalty4], [fldPricingMinWeight5], [fldPricingMinWeightUnit5], [fldPricingWeightPenalty5], [fldPricingMaxWeight5], [fldPricingMaxWeightUnit5], [fldPricingMinWeight6], [fldPricingMinWeightUnit6], [fldPricingWeightPenalty6], [fldPricingMaxWeight6], [fldPricingMaxWeightUnit6], [fldPricingMinWeight7], [fldPricingMinWeightUnit7], [fldPricingWeightPenalty7], [fldPricingMaxWeight7], [fldPricingMaxWeightUnit7] FROM [Pricing]"

            ' For each ParamArray element create an AND clause for the WHERE statement
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " _
                        & spParam.ParameterName)
                End If

                ' Only a value that is actually a String at call time gets LIKE. The caller
                ' supplies any wildcards in the value: "AB%" matches codes starting with AB, and a
                ' value with no % or _ behaves much like an equality test.
                If TypeOf spParam.Value Is String Then
                    strWhere.Add( _
                        "[" & spParam.ParameterName.Trim(New Char() {"@"c}) _
                        & "] LIKE " & spParam.ParameterName)
                Else
                    ' Numbers, dates, booleans and a DBNull or Nothing value all use "=". A
                    ' parameter whose value is Nothing or DBNull matches no rows this way.
                    strWhere.Add( _
                        "[" & spParam.ParameterName.Trim(New Char() {"@"c}) _
                        & "] = " & spParam.ParameterName)
                End If
            Next

            ' Build WHERE clause
            If strWhere.Count > 0 Then
                strSQLWhere = " WHERE " & Join(strWhere.ToArray(), " AND ")
            End If

            ' Final construction of SQL SELECT
            Dim strSQL As String
            strSQL = strFieldList
            ' With no parameters strSQLWhere is Nothing and adds nothing, so the statement selects
            ' the whole table in whatever order the server returns it.
            strSQL &= strSQLWhere

            ' Get DB connection, execute query and fill dataset
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        sdaDataAdapter.Fill(dsDataSet, "Pricing")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch Threadex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                        "clsDbPricing.Fill: Error retrieving data from table ""Pricing"": " _
                        & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region "SqlParameter Array LIKE SORT"
    ''' Fill a DataSet using the table name "Pricing", filtered according to WHERE clause parameters (aspParams) using SqlParameter array - "LIKE" - and sorted by strOrderBy
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)

        ' This combines FillLike's per-value choice of LIKE or "=" with FillSort's checked ORDER
        ' BY. Keep these three bodies in step when the field list changes.
        Try
            Dim strFieldList As String
            Dim strSQLWhere As String

            ' A WHERE clause to limited the returned records
            Dim strWhere As New List(Of String)

            ' Field list for SELECT statement
            strFieldList = "SELECT [fldPricingCode], [fldPricingName], [fldPricingMinWeight], [fldPricingMaxWeightUnit], [fldPricingMinFat], [fldPricingMinFatPenalty], [fldPricingMinWeightUnit], [fldPricingMSAPenalty], [fldPricingDentureThreshold], [fldPricingDentureThersholdPenalty], [fldPricingDentureThresholdUnit], [fldPricingDentureLevel1], [fldPricingDentureLevel1Penalty], [fldPricingDentureLevel2], [fldPricingDentureLevel2Penalty], [fldPricingMinWeight2], [fldPricingMaxWeight2], [fldPricingMinWeightUnit2], [fldPricingMaxWeightUnit2], [fldPricingFat1Min], [fldPricingFat1Penalty], [fldPricingFat2Penalty], [fldPricingFat1Max], [fldPricingFat2Max], [fldPricingFat2Min], [fldPricingFat3Min], [fldPricingFat3Max], [fldPricingFat3Penalty], [fldPricingFat4Min], [fldPricingFat4Max], [fldPricingFat4Penalty], [fldPricingFat5Min], [fldPricingFat5Max], [fldPricingFat5Penalty], [fldPricingMaxWeight], [fldPricingMinWeight3], [fldPricingMinWeightUnit3], [fldPricingMaxWeight3], [fldPricingMaxWeightUnit3], [fldPricingMinWeight4], [fldPricingMinWeightUnit4], [fldPricingMaxWeightUnit4], [fldPricingMaxWeight4], [fldPricingWeightPenalty], [fldPricingWeightPenalty2], [fldPricingWeightPenalty3], [fldPricingWeightPenalty4], [fldPricingMinWeight5], [fldPricingMinWeightUnit5], [fldPricingWeightPenalty5], [fldPricingMaxWeight5], [fldPricingMaxWeightUnit5], [fldPricingMinWeight6], [fldPricingMinWeightUnit6], [fldPricingWeightPenalty6], [fldPricingMaxWeight6], [fldPricingMaxWeightUnit6], [fldPricingMinWeight7], [fldPricingMinWeightUnit7], [fldPricingWeightPenalty7], [fldPricingMaxWeight7], [fldPricingMaxWeightUnit7] FROM [Pricing]"

            ' For each ParamArray element create an AND clause for the WHERE statement
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " _
                        & spParam.ParameterName)
                End If

                ' For example, a String "P%" for @fldPricingCode together with an Integer for
                ' another column gives "[fldPricingCode] LIKE @fldPricingCode AND [that column] =
                ' @that column".
                If TypeOf spParam.Value Is String Then
                    strWhere.Add( _
                        "[" & spParam.ParameterName.Trim(New Char() {"@"c}) _
                        & "] LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add( _
                        "[" & spParam.ParameterName.Trim(New Char() {"@"c}) _
                        & "] = " & spParam.ParameterName)
                End If
            Next

            ' Build WHERE clause
            If strWhere.Count > 0 Then
                strSQLWhere = " WHERE " & Join(strWhere.ToArray(), " AND ")
            End If

            ' Final construction of SQL SELECT
            Dim strSQL As String
            strSQL = strFieldList
            strSQL &= strSQLWhere
            ' The ORDER BY is appended after the optional WHERE. An empty or malformed strOrderBy
            ' makes OrderByClause throw before the connection is opened.
            strSQL &= " ORDER BY " & OrderByClause(strFieldList, strOrderBy)

            ' Get DB connection, execute query and fill dataset
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        sdaDataAdapter.Fill(dsDataSet, "Pricing")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch Threadex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                        "clsDbPricing.Fill: Error retrieving data from table ""Pricing"": " _
                        & ex.Message, ex)
        End Try

    End Sub

#End Region


#Region "Primary Key Single Field"
    ''' Fill a DataSet using the table name "Pricing" and the Primary Key field (strfldPricingCode) 
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal strfldPricingCode As String)

        ' This loads the rows whose primary key equals strfldPricingCode. The WHERE clause is
        ' fixed in the text, so only the key value varies from call to call.
        Try
            Dim strSQL As String

            ' SQL SELECT statement
            strSQL = "SELECT [fldPricingCode], [fldPricingName], [fldPricingMinWeight], [fldPricingMaxWeightUnit], [fldPricingMinFat], [fldPricingMinFatPenalty], [fldPricingMinWeightUnit], [fldPricingMSAPenalty], [fldPricingDentureThreshold], [fldPricingDentureThersholdPenalty], [fldPricingDentureThresholdUnit], [fldPricingDentureLevel1], [fldPricingDentureLevel1Penalty], [fldPricingDentureLevel2], [fldPricingDentureLevel2Penalty], [fldPricingMinWeight2], [fldPricingMaxWeight2], [fldPricingMinWeightUnit2], [fldPricingMaxWeightUnit2], [fldPricingFat1Min], [fldPricingFat1Penalty], [fldPricingFat2Penalty], [fldPricingFat1Max], [fldPricingFat2Max], [fldPricingFat2Min], [fldPricingFat3Min], [fldPricingFat3Max], [fldPricingFat3Penalty], [fldPricingFat4Min], [fldPricingFat4Max], [fldPricingFat4Penalty], [fldPricingFat5Min], [fldPricingFat5Max], [fldPricingFat5Penalty], [fldPricingMaxWeight], [fldPricingMinWeight3], [fldPricingMinWeightUnit3], [fldPricingMaxWeight3], [fldPricingMaxWeightUnit3], [fldPricingMinWeight4], [fldPricingMinWeightUnit4], [fldPricingMaxWeightUnit4], [fldPricingMaxWeight4], [fldPricingWeightPenalty], [fldPricingWeightPenalty2], [fldPricingWeightPenalty3], [fldPricingWeightPenalty4], [fldPricingMinWeight5], [fldPricingMinWeightUnit5], [fldPricingWeightPenalty5], [fldPricingMaxWeight5], [fldPricingMaxWeightUnit5], [fldPricingMinWeight6], [fldPricingMinWeightUnit6], [fldPricingWeightPenalty6], [fldPricingMaxWeight6], [fldPricingMaxWeightUnit6], [fldPricingMinWeight7], [fldPricingMinWeightUnit7], [fldPricingWeightPenalty7], [fldPricingMaxWeight7], [fldPricingMaxWeightUnit7] FROM [Pricing] WHERE [fldPricingCode] = @fldPricingCode"

            ' Get DB connection, execute query and fill dataset
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' AddWithValue types the parameter from the .NET value, here a String, which
                    ' becomes nvarchar. Passing Nothing leaves the value unset, and the command
                    ' then fails at execution with a missing-parameter error that the Catch wraps.
                    scCommand.Parameters.AddWithValue("@fldPricingCode", strfldPricingCode)

                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        sdaDataAdapter.Fill(dsDataSet, "Pricing")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch Threadex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                        "clsDbPricing.Fill: Error retrieving data from table ""Pricing"": " _
                        & ex.Message, ex)
        End Try

    End Sub
#End Region

#Region "Primary Key Single Field SORT"
    ''' Fill a DataSet using the table name "Pricing" and the Primary Key field (strfldPricingCode) 
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal strfldPricingCode As String)

        ' This is the same key lookup as Fill above, with a validated ORDER BY added. At most the
        ' rows that share the key are returned, so the sort only affects rows with equal codes.
        Try
            Dim strSQL As String

            ' SQL SELECT statement
            strSQL = "SELECT [fldPricingCode], [fldPricingName], [fldPricingMinWeight], [fldPricingMaxWeightUnit], [fldPricingMinFat], [fldPricingMinFatPenalty], [fldPricingMinWeightUnit], [fldPricingMSAPenalty], [fldPricingDentureThreshold], [fldPricingDentureThersholdPenalty], [fldPricingDentureThresholdUnit], [fldPricingDentureLevel1], [fldPricingDentureLevel1Penalty], [fldPricingDentureLevel2], [fldPricingDentureLevel2Penalty], [fldPricingMinWeight2], [fldPricingMaxWeight2], [fldPricingMinWeightUnit2], [fldPricingMaxWeightUnit2], [fldPricingFat1Min], [fldPricingFat1Penalty], [fldPricingFat2Penalty], [fldPricingFat1Max], [fldPricingFat2Max], [fldPricingFat2Min], [fldPricingFat3Min], [fldPricingFat3Max], [fldPricingFat3Penalty], [fldPricingFat4Min], [fldPricingFat4Max], [fldPricingFat4Penalty], [fldPricingFat5Min], [fldPricingFat5Max], [fldPricingFat5Penalty], [fldPricingMaxWeight], [fldPricingMinWeight3], [fldPricingMinWeightUnit3], [fldPricingMaxWeight3], [fldPricingMaxWeightUnit3], [fldPricingMinWeight4], [fldPricingMinWeightUnit4], [fldPricingMaxWeightUnit4], [fldPricingMaxWeight4], [fldPricingWeightPenalty], [fldPricingWeightPenalty2], [fldPricingWeightPenalty3], [fldPricingWeightPenalty4], [fldPricingMinWeight5], [fldPricingMinWeightUnit5], [fldPricingWeightPenalty5], [fldPricingMaxWeight5], [fldPricingMaxWeightUnit5], [fldPricingMinWeight6], [fldPricingMinWeightUnit6], [fldPricingWeightPenalty6], [fldPricingMaxWeight6], [fldPricingMaxWeightUnit6], [fldPricingMinWeight7], [fldPricingMinWeightUnit7], [fldPricingWeightPenalty7], [fldPricingMaxWeight7], [fldPricingMaxWeightUnit7] FROM [Pricing] WHERE [fldPricingCode] = @fldPricingCode"
            ' The full statement, WHERE clause included, is passed as strSelect. Column validation
            ' still works because every selectable column appears bracketed in the field list.
            strSQL &= " ORDER BY " & OrderByClause(strSQL, strOrderBy)

            ' Get DB connection, execute query and fill dataset
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@fldPricingCode", strfldPricingCode)

                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        sdaDataAdapter.Fill(dsDataSet, "Pricing")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch Threadex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                        "clsDbPricing.Fill: Error retrieving data from table ""Pricing"": " _
                        & ex.Message, ex)
        End Try

    End Sub
#End Region

#Region "No Parameters"
    ''' Fill a DataSet using the table name "Pricing" using SqlConnection object (scConnection)
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)

        ' The caller supplies the connection. No filter is applied, so every Pricing row is
        ' loaded.
        Try
            Dim strSQL As String

            ' SQL SELECT statement
            strSQL = "SELECT [fldPricingCode], [fldPricingName], [fldPricingMinWeight], [fldPricingMaxWeightUnit], [fldPricingMinFat], [fldPricingMinFatPenalty], [fldPricingMinWeightUnit], [fldPricingMSAPenalty], [fldPricingDentureThreshold], [fldPricingDentureThersholdPenalty], [fldPricingDentureThresholdUnit], [fldPricingDentureLevel1], [fldPricingDentureLevel1Penalty], [fldPricingDentureLevel2], [fldPricingDentureLevel2Penalty], [fldPricingMinWeight2], [fldPricingMaxWeight2], [fldPricingMinWeightUnit2], [fldPricingMaxWeightUnit2], [fldPricingFat1Min], [fldPricingFat1Penalty], [fldPricingFat2Penalty], [fldPricingFat1Max], [fldPricingFat2Max], [fldPricingFat2Min], [fldPricingFat3Min], [fldPricingFat3Max], [fldPricingFat3Penalty], [fldPricingFat4Min], [fldPricingFat4Max], [fldPricingFat4Penalty], [fldPricingFat5Min], [fldPricingFat5Max], [fldPricingFat5Penalty], [fldPricingMaxWeight], [fldPricingMinWeight3], [fldPricingMinWeightUnit3], [fldPricingMaxWeight3], [fldPricingMaxWeightUnit3], [fldPricingMinWeight4], [fldPricingMinWeightUnit4], [fldPricingMaxWeightUnit4], [fldPricingMaxWeight4], [fldPricingWeightPenalty], [fldPricingWeightPenalty2], [fldPricingWeightPenalty3], [fldPricingWeightPenalty4], [fldPricingMinWeight5], [fldPricingMinWeightUnit5], [fldPricingWeightPenalty5], [fldPricingMaxWeight5], [fldPricingMaxWeightUnit5], [fldPricingMinWeight6], [fldPricingMinWeightUnit6], [fldPricingWeightPenalty6], [fldPricingMaxWeight6], [fldPricingMaxWeightUnit6], [fldPricingMinWeight7], [fldPricingMinWeightUnit7], [fldPricingWeightPenalty7], [fldPricingMaxWeight7], [fldPricingMaxWeightUnit7] FROM [Pricing]"

            ' Associate connection with the command object
            ' and fill dataset using the SqlDataAdapter object
            Using scCommand As New SqlCommand(strSQL, scConnection)
                ' This overload neither opens nor closes scConnection. SqlDataAdapter.Fill opens a
                ' closed connection and closes it again afterwards, but leaves an already open
                ' connection open, so the connection's state after the call matches its state
                ' before.
                scCommand.CommandTimeout = 30
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "Pricing")
                End Using
            End Using

        Catch Threadex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                        "clsDbPricing.Fill: Error retrieving data from table ""Pricing"": " _
                        & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region "No Parameters SORT"
    ''' Fill a sorted DataSet using the table name "Pricing" using SqlConnection object (scConnection)
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)

        ' This is the caller-connection form of the unfiltered load, with the rows sorted by
        ' strOrderBy.
        Try
            Dim strSQL As String

            ' SQL SELECT statement
            strSQL = "SELECT [fldPricingCode], [fldPricingName], [fldPricingMinWeight], [fldPricingMaxWeightUnit], [fldPricingMinFat], [fldPricingMinFatPenalty], [fldPricingMinWeightUnit], [fldPricingMSAPenalty], [fldPricingDentureThreshold], [fldPricingDentureThersholdPenalty], [fldPricingDentureThresholdUnit], [fldPricingDentureLevel1], [fldPricingDentureLevel1Penalty], [fldPricingDentureLevel2], [fldPricingDentureLevel2Penalty], [fldPricingMinWeight2], [fldPricingMaxWeight2], [fldPricingMinWeightUnit2], [fldPricingMaxWeightUnit2], [fldPricingFat1Min], [fldPricingFat1Penalty], [fldPricingFat2Penalty], [fldPricingFat1Max], [fldPricingFat2Max], [fldPricingFat2Min], [fldPricingFat3Min], [fldPricingFat3Max], [fldPricingFat3Penalty], [fldPricingFat4Min], [fldPricingFat4Max], [fldPricingFat4Penalty], [fldPricingFat5Min], [fldPricingFat5Max], [fldPricingFat5Penalty], [fldPricingMaxWeight], [fldPricingMinWeight3], [fldPricingMinWeightUnit3], [fldPricingMaxWeight3], [fldPricingMaxWeightUnit3], [fldPricingMinWeight4], [fldPricingMinWeightUnit4], [fldPricingMaxWeightUnit4], [fldPricingMaxWeight4], [fldPricingWeightPenalty], [fldPricingWeightPenalty2], [fldPricingWeightPenalty3], [fldPricingWeightPenalty4], [fldPricingMinWeight5], [fldPricingMinWeightUnit5], [fldPricingWeightPenalty5], [fldPricingMaxWeight5], [fldPricingMaxWeightUnit5], [fldPricingMinWeight6], [fldPricingMinWeightUnit6], [fldPricingWeightPenalty6], [fldPricingMaxWeight6], [fldPricingMaxWeightUnit6], [fldPricingMinWeight7], [fldPricingMinWeightUnit7], [fldPricingWeightPenalty7], [fldPricingMaxWeight7], [fldPricingMaxWeightUnit7] FROM [Pricing]"
            ' The sort text is validated before the command is created. An invalid term therefore
            ' leaves the caller's connection untouched.
            strSQL &= " ORDER BY " & OrderByClause(strSQL, strOrderBy)

            ' Associate connection with the command object
            ' and fill dataset using the SqlDataAdapter object
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "Pricing")
                End Using
            End Using

        Catch Threadex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                        "clsDbPricing.Fill: Error retrieving data from table ""Pricing"": " _
                        & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region "SqlParameter Array"
    ''' Fill a DataSet using the table name "Pricing", filtered according to WHERE clause parameters (aspParams) using SqlParameter array and SqlConnection
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        ' This builds the same equality filter as the first FillSort, but runs it on a connection
        ' the caller supplies and without ORDER BY.
        Try
            Dim strFieldList As String
            Dim strSQLWhere As String

            ' A WHERE clause to limited the returned records
            Dim strWhere As New List(Of String)

            ' Field list for SELECT statement
            strFieldList = "SELECT [fldPricingCode], [fldPricingName], [fldPricingMinWeight], [fldPricingMaxWeightUnit], [fldPricingMinFat], [fldPricingMinFatPenalty], [fldPricingMinWeightUnit], [fldPricingMSAPenalty], [fldPricingDentureThreshold], [fldPricingDentureThersholdPenalty], [fldPricingDentureThresholdUnit], [fldPricingDentureLevel1], [fldPricingDentureLevel1Penalty], [fldPricingDentureLevel2], [fldPricingDentureLevel2Penalty], [fldPricingMinWeight2], [fldPricingMaxWeight2], [fldPricingMinWeightUnit2], [fldPricingMaxWeightUnit2], [fldPricingFat1Min], [fldPricingFat1Penalty], [fldPricingFat2Penalty], [fldPricingFat1Max], [fldPricingFat2Max], [fldPricingFat2Min], [fldPricingFat3Min], [fldPricingFat3Max], [fldPricingFat3Penalty], [fldPricingFat4Min], [fldPricingFat4Max], [fldPricingFat4Penalty], [fldPricingFat5Min], [fldPricingFat5Max], [fldPricingFat5Penalty], [fldPricingMaxWeight], [fldPricingMinWeight3], [fldPricingMinWeightUnit3], [fldPricingMaxWeight3], [fldPricingMaxWeightUnit3], [fldPricingMinWeight4], [fldPricingMinWeightUnit4], [fldPricingMaxWeightUnit4], [fldPricingMaxWeight4], [fldPricingWeightPenalty], [fldPricingWeightPenalty2], [fldPricingWeightPenalty3], [fldPricingWeightPenalty4], [fldPricingMinWeight5], [fldPricingMinWeightUnit5], [fldPricingWeightPenalty5], [fldPricingMaxWeight5], [fldPricingMaxWeightUnit5], [fldPricingMinWeight6], [fldPricingMinWeightUnit6], [fldPricingWeightPenalty6], [fldPricingMaxWeight6], [fldPricingMaxWeightUnit6], [fldPricingMinWeight7], [fldPricingMinWeightUnit7], [fldPricingWeightPenalty7], [fldPricingMaxWeight7], [fldPricingMaxWeightUnit7] FROM [Pricing]"

            ' For each ParamArray element create an AND clause for the WHERE statement
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " _
                        & spParam.ParameterName)
                End If

                ' Only "=" is used here, even for strings. A value such as "A%" is therefore
                ' matched literally, not as a wildcard pattern.
                strWhere.Add( _
                    "[" & spParam.ParameterName.Trim(New Char() {"@"c}) _
                    & "] = " & spParam.ParameterName)
            Next

            ' Build WHERE clause
            If strWhere.Count > 0 Then
                strSQLWhere = " WHERE " & Join(strWhere.ToArray(), " AND ")
            End If

            ' Final construction of SQL SELECT
            Dim strSQL As String
            strSQL = strFieldList
            ' With no parameters this is the plain SELECT of the whole table, the same as the "No
            ' Parameters" Fill.
            strSQL &= strSQLWhere

            ' Associate connection with the command object
            ' and fill dataset using the SqlDataAdapter object
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' The parameters are attached to the caller's connection's command. Opening and
                ' closing follows the adapter rule described for the unfiltered Fill, so an open
                ' connection stays open.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "Pricing")
                End Using
            End Using

        Catch Threadex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                        "clsDbPricing.Fill: Error retrieving data from table ""Pricing"": " _
                        & ex.Message, ex)
        End Try

    End Sub

#End Region

#End Region

    ''' Build an ORDER BY list from strOrderBy, accepting only columns of the SELECT statement (strSelect), each optionally followed by ASC or DESC
    Private Shared Function OrderByClause(ByVal strSelect As String, ByVal strOrderBy As String) As String
        ' This collects one checked SQL fragment per comma-separated term. Nothing from strOrderBy
        ' reaches the SQL unless it is a known column name or the words ASC or DESC.
        Dim strTerms As New List(Of String)

        ' The text is split on commas only. An empty strOrderBy yields one empty term, which the
        ' word-count check rejects, and Nothing raises a NullReferenceException, which the
        ' caller's Catch wraps.
        For Each strTerm As String In strOrderBy.Split(","c)
            ' Words are split on spaces, tabs and line breaks, and empty entries are dropped. "
            ' fldPricingName   DESC " gives exactly two words, so extra whitespace is harmless.
            Dim astrWords() As String = strTerm.Split( _
                New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, _
                StringSplitOptions.RemoveEmptyEntries)

            ' Each term must be a column alone or a column followed by one direction word.
            ' "fldPricingName DESC NULLS" (three words) and ", ," (zero words) are both rejected.
            If astrWords.Length < 1 OrElse astrWords.Length > 2 Then
                Throw New ApplicationException("Invalid ORDER BY term: " & strTerm)
            End If

            Dim strColumn As String = astrWords(0)
            ' Accepting an optional pair of brackets lets callers write "[fldPricingCode]" or
            ' "fldPricingCode". Both reduce to the bare name, which is bracketed again below.
            If strColumn.Length >= 2 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then
                strColumn = strColumn.Substring(1, strColumn.Length - 2)
            End If

            ' Only letters, digits and underscores pass. Characters such as ']', quotes, ';' or
            ' '-' make the name invalid, so nothing can close the bracket or add SQL.
            Dim blnValid As Boolean = strColumn.Length > 0
            For Each chChar As Char In strColumn
                If Not (Char.IsLetterOrDigit(chChar) OrElse chChar = "_"c) Then
                    blnValid = False
                End If
            Next
            ' The search uses the bracketed form, so the match is exact on the whole name.
            ' "fldPricingMinWeight" matches "[fldPricingMinWeight]" and not
            ' "[fldPricingMinWeight2]". Case is ignored, so "FLDPRICINGCODE" is accepted. The
            ' error message shows the word as the caller wrote it.
            If Not blnValid OrElse strSelect.IndexOf("[" & strColumn & "]", StringComparison.OrdinalIgnoreCase) < 0 Then
                Throw New ApplicationException("Invalid ORDER BY column: " & astrWords(0))
            End If

            ' The column is always re-bracketed here, whatever form it arrived in.
            Dim strTermSql As String = "[" & strColumn & "]"
            If astrWords.Length = 2 Then
                If String.Equals(astrWords(1), "ASC", StringComparison.OrdinalIgnoreCase) _
                    OrElse String.Equals(astrWords(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
                    ' The direction is normalised, so "desc" becomes "DESC". A term without a
                    ' direction is left to SQL Server's default ascending order.
                    strTermSql &= " " & astrWords(1).ToUpperInvariant()
                Else
                    Throw New ApplicationException("Invalid ORDER BY direction: " & astrWords(1))
                End If
            End If

            strTerms.Add(strTermSql)
        Next

        ' The checked terms are joined in their original order. For example, "fldPricingName desc,
        ' [fldPricingCode]" returns "[fldPricingName] DESC, [fldPricingCode]".
        Return Join(strTerms.ToArray(), ", ")
    End Function

End Class
