' Reads rows of the Pricing table into the typed clsDtPricing table or clsDsPricing dataset, using
' a SqlConnection the caller supplies. Every method builds the same SELECT column list. It then
' adds a filter: either a fixed fldPricingCode equality or a WHERE clause built from the caller's
' SqlParameter names. Some methods append an ORDER BY from OrderByTerm, and each runs a
' SqlDataAdapter fill with a 30-second timeout. A parameter's name, minus its '@', doubles as the
' column it filters, so names must match real columns. Any failure other than a thread abort
' reaches the caller as an ApplicationException wrapping the original.
Imports System.Data
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPricing

#Region "GetDataTable"

#Region "With Custom Orderby"

    ''' <summary>
    ''' GetDataTableLikeSort allows specifying the orderby statement
    ''' and one or more parameters to filter the query on.
    ''' The parameters need to match with a field in the Pricing table.
    ''' </summary>
    ''' <returns>clsDtPricing</returns>
    ''' <overloads>
    ''' <summary>
    ''' GetDataTableLikeSort allows specifying the orderby statement
    ''' and one or more parameters to filter the query on.
    ''' The parameters need to match with a field in the Pricing table.
    ''' </summary>
    ''' <param name="strOrderBy">OrderBy field or fields.</param>
    ''' <param name="scConnection">SQLConnection to be used for query.</param>
    ''' <param name="aspParams">One or more SQLParameter(s)</param>
    ''' <returns>clsDtPricing</returns>
    ''' </overloads>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
                                                ByVal scConnection As SqlConnection, _
                                                ByVal ParamArray aspParams As SqlParameter()) As clsDtPricing
        ' dt is assigned only inside the Try, and every failure path ends in a Throw. When the
        ' Return is reached, dt therefore holds the filled table.
        Dim dt As clsDtPricing
        Dim strSQL As String
        Try
            ' Build the SQL statement
            Dim alWhereClause As New List(Of String)
            ' The column list is repeated verbatim in every method here. A column added to one
            ' query and not the others makes the returned tables differ in shape. Every listed
            ' name must exist in Pricing, or the server rejects the whole statement.
            strSQL = "SELECT [fldPricingCode], [fldPricingName], [fldPricingMinWeight]," & _
                " [fldPricingMaxWeightUnit], [fldPricingMinFat], [fldPricingMinFatPenalty]," & _
                " [fldPricingMinWeightUnit], [fldPricingMSAPenalty], [fldPricingDentureThreshold]," & _
                " [fldPricingDentureThersholdPenalty], [fldPricingDentureThresholdUnit]," & _
                " [fldPricingDentureLevel1], [fldPricingDentureLevel1Penalty], [fldPricingDentureLevel2]," & _
                " [fldPricingDentureLevel2Penalty], [fldPricingMinWeight2], [fldPricingMaxWeight2]," & _
                " [fldPricingMinWeightUnit2], [fldPricingMaxWeightUnit2], [fldPricingFat1Min]," & _
                " [fldPricingFat1Penalty], [fldPricingFat2Penalty], [fldPricingFat1Max], [fldPricingFat2Max]," & _
                " [fldPricingFat2Min], [fldPricingFat3Min], [fldPricingFat3Max], [fldPricingFat3Penalty]," & _
                " [fldPricingFat4Min], [fldPricingFat4Max], [fldPricingFat4Penalty], [fldPricingFat5Min]," & _
                " [fldPricingFat5Max], [fldPricingFat5Penalty], [fldPricingMaxWeight], [fldPricingMinWeight3]," & _
                " [fldPricingMinWeightUnit3], [fldPricingMaxWeight3], [fldPricingMaxWeightUnit3]," & _
                " [fldPricingMinWeight4], [fldPricingMinWeightUnit4], [fldPricingMaxWeightUnit4]," & _
                " [fldPricingMaxWeight4], [fldPricingWeightPenalty], [fldPricingWeightPenalty2]," & _
                " [fldPricingWeightPenalty3], [fldPricingWeightPenalty4], [fldPricingMinWeight5]," & _
                " [fldPricingMinWeightUnit5], [fldPricingWeightPenalty5], [fldPricingMaxWeight5]," & _
                " [fldPricingMaxWeightUnit5], [fldPricingMinWeight6], [fldPricingMinWeightUnit6]," & _
                " [fldPricingWeightPenalty6], [fldPricingMaxWeight6], [fldPricingMaxWeightUnit6]," & _
                " [fldPricingMinWeight7], [fldPricingMinWeightUnit7], [fldPricingWeightPenalty7]," & _
                " [fldPricingMaxWeight7], [fldPricingMaxWeightUnit7]" & _
                " FROM [Pricing]"
            ' When the caller passes only the order and the connection, the ParamArray arrives as
            ' an empty array. The loop then does nothing, no WHERE is added, and every row is
            ' returned in the requested order.
            For Each p As SqlParameter In aspParams
                ' The parameter name doubles as the column name, so the '@' is required. This
                ' exception is raised inside the Try, so the general Catch wraps it. The caller
                ' then sees the table error prefix followed by, e.g., "Parameter name missing
                ' leading '@'. Parameter: fldPricingCode".
                If Not p.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                ' Only the runtime type of Value decides the operator. A String gives LIKE;
                ' anything else, including Nothing or DBNull, gives "=".
                If TypeOf p.Value Is String Then 'text = LIKE, other data types "="
                    ' Trim strips '@' from both ends, so "@fldPricingName" produces
                    ' "[fldPricingName] LIKE @fldPricingName". The value stays a bound parameter,
                    ' so any wildcards must be inside it. For example, "Std%" matches every name
                    ' starting with Std.
                    alWhereClause.Add("[" & p.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & p.ParameterName)
                Else
                    ' Non-string values compare exactly. For example, "@fldPricingMinFat" with the
                    ' value 3 produces "[fldPricingMinFat] = @fldPricingMinFat".
                    alWhereClause.Add("[" & p.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & p.ParameterName)
                End If
            Next
            ' Conditions are joined with AND, so a row must satisfy every parameter. Two
            ' parameters give " WHERE [fldPricingName] LIKE @fldPricingName AND [fldPricingMinFat]
            ' = @fldPricingMinFat". The WHERE has to be appended before the ORDER BY, which SQL
            ' requires to come last.
            If alWhereClause.Count > 0 Then strSQL &= " WHERE " & Join(alWhereClause.ToArray, " AND ")
            ' strOrderBy goes into the SQL text unchanged, so it must be a valid column list such
            ' as "[fldPricingName] DESC".
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Run the query
            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                ' The timeout is in seconds. A query that runs longer raises an exception, which
                ' the Catch below wraps like any other error.
                cmdSelect.CommandTimeout = 30
                ' These SqlParameter objects supply the values for the @ names written into the
                ' WHERE text, so names and values stay paired. ADO.NET lets a parameter belong to
                ' only one command's collection at a time.
                cmdSelect.Parameters.AddRange(aspParams)
                Using daData As New SqlDataAdapter(cmdSelect)
                    dt = New clsDtPricing
                    ' Fill opens the connection if it is closed and closes it afterwards. An
                    ' already open connection is left open, so the caller controls its lifetime.
                    ' When nothing matches, the table comes back with zero rows rather than as
                    ' Nothing.
                    daData.Fill(dt)
                End Using
            End Using
        Catch threadEx As System.Threading.ThreadAbortException
            ' The abort is rethrown unchanged so that it is not disguised as a data error by the
            ' wrapper below.
            Throw
        Catch ex As Exception
            ' Every other failure is wrapped with a fixed prefix plus the original message; this
            ' includes SQL errors, timeouts and the missing-'@' check. The original is kept as
            ' InnerException for callers that need SqlException details.
            Throw New ApplicationException("clsDbPricing.GetDataTable: Error retrieving data from table ""Pricing"": " & ex.Message, ex)
        End Try
        ' This line is reached only after a successful Fill, since every Catch path throws.
        Return dt
    End Function

#End Region

#Region "With primary keys"

    ''' <summary>
    ''' GetDataTable returns data from the Pricing Database table where the
    ''' primary key(s) match the given parameters.
    ''' </summary>
    ''' <param name="scConnection">SQLConnection to be used for query.</param>
    ''' <param name="strfldPricingCode">Value to filter the field fldPricingCode on.</param>
    ''' <returns>clsDtPricing</returns>
    ''' <overloads>
    ''' <summary>
    ''' GetDataTable returns data from the Pricing Database table where the
    ''' primary key(s) match the given parameters.
    ''' </summary>
    ''' <param name="strOrderBy">String that contains the fields to ORDER BY (for SQL query).</param>
    ''' <param name="scConnection">SQLConnection to be used for query.</param>
    ''' <param name="strfldPricingCode">Value to filter the field fldPricingCode on.</param>
    ''' <returns>clsDtPricing</returns>
    ''' </overloads>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                                        ByVal strfldPricingCode As String _
                                        ) As clsDtPricing
        ' As in the other readers, dt is set only inside the Try, and failures leave by a Throw
        ' before this variable is used.
        Dim dt As clsDtPricing
        Dim strSQL As String
        Try
            ' The key filter is fixed in the SQL text, and only its value travels as
            ' @fldPricingCode. A code containing quotes, % or _ is therefore compared literally.
            strSQL = "SELECT [fldPricingCode], [fldPricingName], [fldPricingMinWeight]," & _
                " [fldPricingMaxWeightUnit], [fldPricingMinFat], [fldPricingMinFatPenalty]," & _
                " [fldPricingMinWeightUnit], [fldPricingMSAPenalty], [fldPricingDentureThreshold]," & _
                " [fldPricingDentureThersholdPenalty], [fldPricingDentureThresholdUnit]," & _
                " [fldPricingDentureLevel1], [fldPricingDentureLevel1Penalty], [fldPricingDentureLevel2]," & _
                " [fldPricingDentureLevel2Penalty], [fldPricingMinWeight2], [fldPricingMaxWeight2]," & _
                " [fldPricingMinWeightUnit2], [fldPricingMaxWeightUnit2], [fldPricingFat1Min]," & _
                " [fldPricingFat1Penalty], [fldPricingFat2Penalty], [fldPricingFat1Max], [fldPricingFat2Max]," & _
                " [fldPricingFat2Min], [fldPricingFat3Min], [fldPricingFat3Max], [fldPricingFat3Penalty]," & _
                " [fldPricingFat4Min], [fldPricingFat4Max], [fldPricingFat4Penalty], [fldPricingFat5Min]," & _
                " [fldPricingFat5Max], [fldPricingFat5Penalty], [fldPricingMaxWeight], [fldPricingMinWeight3]," & _
                " [fldPricingMinWeightUnit3], [fldPricingMaxWeight3], [fldPricingMaxWeightUnit3]," & _
                " [fldPricingMinWeight4], [fldPricingMinWeightUnit4], [fldPricingMaxWeightUnit4]," & _
                " [fldPricingMaxWeight4], [fldPricingWeightPenalty], [fldPricingWeightPenalty2]," & _
                " [fldPricingWeightPenalty3], [fldPricingWeightPenalty4], [fldPricingMinWeight5]," & _
                " [fldPricingMinWeightUnit5], [fldPricingWeightPenalty5], [fldPricingMaxWeight5]," & _
                " [fldPricingMaxWeightUnit5], [fldPricingMinWeight6], [fldPricingMinWeightUnit6]," & _
                " [fldPricingWeightPenalty6], [fldPricingMaxWeight6], [fldPricingMaxWeightUnit6]," & _
                " [fldPricingMinWeight7], [fldPricingMinWeightUnit7], [fldPricingWeightPenalty7]," & _
                " [fldPricingMaxWeight7], [fldPricingMaxWeightUnit7]" & _
                " FROM [Pricing]" & _
                " WHERE [fldPricingCode] = @fldPricingCode"

            ' Run the query
            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                ' The timeout is 30 seconds, the same as every other query in this class.
                cmdSelect.CommandTimeout = 30
                ' AddWithValue infers the parameter type from the String argument. If
                ' strfldPricingCode is Nothing, the parameter carries no value and SqlClient
                ' refuses to run the query. That failure reaches the caller as the wrapped
                ' ApplicationException.
                cmdSelect.Parameters.AddWithValue("@fldPricingCode", strfldPricingCode)
                Using daData As New SqlDataAdapter(cmdSelect)
                    dt = New clsDtPricing
                    ' Equality on fldPricingCode gives an empty table for an unknown code. A
                    ' missing code therefore shows up as zero rows, not as an exception.
                    daData.Fill(dt)
                End Using
            End Using
        Catch threadEx As System.Threading.ThreadAbortException
            ' The thread abort is passed through untouched rather than wrapped.
            Throw
        Catch ex As Exception
            ' The original exception is preserved as InnerException behind the table-named
            ' message.
            Throw New ApplicationException("clsDbPricing.GetDataTable: Error retrieving data from table ""Pricing"": " & ex.Message, ex)
        End Try
        ' This is reached only when Fill completed, so dt is never returned unassigned.
        Return dt
    End Function

    ''' <summary>
    ''' GetDataTable returns data from the Pricing Database table where the
    ''' primary key(s) match the given parameters.
    ''' </summary>
    ''' <param name="strOrderBy">String that contains the fields to ORDER BY (for SQL query).</param>
    ''' <param name="scConnection">SQLConnection to be used for query.</param>
    ''' <param name="strfldPricingCode">Value to filter the field fldPricingCode on.</param>
    ''' <returns>clsDtPricing</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                            ByVal scConnection As SqlConnection, _
                                            ByVal strfldPricingCode As String _
                                            ) As clsDtPricing
        ' dt is filled only inside the Try; each error path throws before the Return.
        Dim dt As clsDtPricing
        Dim strSQL As String
        Try
            ' This is the same column list and key filter as GetDataTable, with an ORDER BY
            ' appended after the WHERE. The ORDER BY text comes from OrderByTerm and is
            ' concatenated into the statement; only the code value is bound as a parameter.
            strSQL = "SELECT [fldPricingCode], [fldPricingName], [fldPricingMinWeight]," & _
                " [fldPricingMaxWeightUnit], [fldPricingMinFat], [fldPricingMinFatPenalty]," & _
                " [fldPricingMinWeightUnit], [fldPricingMSAPenalty], [fldPricingDentureThreshold]," & _
                " [fldPricingDentureThersholdPenalty], [fldPricingDentureThresholdUnit]," & _
                " [fldPricingDentureLevel1], [fldPricingDentureLevel1Penalty], [fldPricingDentureLevel2]," & _
                " [fldPricingDentureLevel2Penalty], [fldPricingMinWeight2], [fldPricingMaxWeight2]," & _
                " [fldPricingMinWeightUnit2], [fldPricingMaxWeightUnit2], [fldPricingFat1Min]," & _
                " [fldPricingFat1Penalty], [fldPricingFat2Penalty], [fldPricingFat1Max], [fldPricingFat2Max]," & _
                " [fldPricingFat2Min], [fldPricingFat3Min], [fldPricingFat3Max], [fldPricingFat3Penalty]," & _
                " [fldPricingFat4Min], [fldPricingFat4Max], [fldPricingFat4Penalty], [fldPricingFat5Min]," & _
                " [fldPricingFat5Max], [fldPricingFat5Penalty], [fldPricingMaxWeight], [fldPricingMinWeight3]," & _
                " [fldPricingMinWeightUnit3], [fldPricingMaxWeight3], [fldPricingMaxWeightUnit3]," & _
                " [fldPricingMinWeight4], [fldPricingMinWeightUnit4], [fldPricingMaxWeightUnit4]," & _
                " [fldPricingMaxWeight4], [fldPricingWeightPenalty], [fldPricingWeightPenalty2]," & _
                " [fldPricingWeightPenalty3], [fldPricingWeightPenalty4], [fldPricingMinWeight5]," & _
                " [fldPricingMinWeightUnit5], [fldPricingWeightPenalty5], [fldPricingMaxWeight5]," & _
                " [fldPricingMaxWeightUnit5], [fldPricingMinWeight6], [fldPricingMinWeightUnit6]," & _
                " [fldPricingWeightPenalty6], [fldPricingMaxWeight6], [fldPricingMaxWeightUnit6]," & _
                " [fldPricingMinWeight7], [fldPricingMinWeightUnit7], [fldPricingWeightPenalty7]," & _
                " [fldPricingMaxWeight7], [fldPricingMaxWeightUnit7]" & _
                " FROM [Pricing]" & _
                " WHERE [fldPricingCode] = @fldPricingCode" & _
                " ORDER BY " & OrderByTerm(strOrderBy)

            ' Run the query
            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                ' The timeout is 30 seconds, so a long sort on the server can hit this limit.
                cmdSelect.CommandTimeout = 30
                ' The type is inferred from the String argument. A Nothing code leaves the
                ' parameter without a value, and execution fails through the Catch below.
                cmdSelect.Parameters.AddWithValue("@fldPricingCode", strfldPricingCode)
                Using daData As New SqlDataAdapter(cmdSelect)
                    dt = New clsDtPricing
                    ' Rows arrive in the requested order. An unknown code yields an empty table.
                    daData.Fill(dt)
                End Using
            End Using
        Catch threadEx As System.Threading.ThreadAbortException
            ' The abort keeps its own type instead of becoming an ApplicationException.
            Throw
        Catch ex As Exception
            ' Invalid ORDER BY text surfaces here as a server error wrapped with the table name.
            Throw New ApplicationException("clsDbPricing.GetDataTable: Error retrieving data from table ""Pricing"": " & ex.Message, ex)
        End Try
        ' This is reached only after a successful Fill.
        Return dt
    End Function

#End Region

#End Region

#Region "GetDataSet"

#Region "Default"

    ''' <summary>
    ''' GetDataSet returns a strong-typed dataset from the 
    ''' Pricing table.
    ''' </summary>
    ''' <param name="scConnection">Sqlconnection to be used for query.</param>
    ''' <returns>clsDsPricing</returns>
    ''' <overloads>
    ''' <summary>
    ''' GetDataSet returns a strong-typed dataset from the 
    ''' Pricing based on the given parameters or aspParams.
    ''' </summary>
    ''' <param name="scConnection">Sqlconnection to be used for query.</param>
    ''' <returns>clsDsPricing</returns>
    ''' <param name="aspParams">Array of SqlParameter to be added to Select query.</param>
    ''' <returns>clsDsPricing</returns>
    ''' <param name="strOrderBy">Strings that contains the fields to ORDER BY (for SQL query).</param>
    ''' <param name="scConnection">Sqlconnection to be used for query.</param>
    ''' <returns>clsDsPricing</returns>
    ''' <param name="strOrderBy">Strings that contains the fields to ORDER BY (for SQL query).</param>
    ''' <param name="scConnection">Sqlconnection to be used for query.</param>
    ''' <param name="aspParams">Array of SqlParameter to be added to Select query.</param>
    ''' <returns>clsDsPricing</returns>
    ''' </overloads>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsPricing
        ' ds is created only inside the Try; any failure throws before this variable is returned.
        Dim ds As clsDsPricing
        Dim strSQL As String
        Try
            ' With no WHERE or ORDER BY, every row of Pricing is read, in whatever order the
            ' server returns them.
            strSQL = "SELECT [fldPricingCode], [fldPricingName], [fldPricingMinWeight]," & _
                " [fldPricingMaxWeightUnit], [fldPricingMinFat], [fldPricingMinFatPenalty]," & _
                " [fldPricingMinWeightUnit], [fldPricingMSAPenalty], [fldPricingDentureThreshold]," & _
                " [fldPricingDentureThersholdPenalty], [fldPricingDentureThresholdUnit]," & _
                " [fldPricingDentureLevel1], [fldPricingDentureLevel1Penalty], [fldPricingDentureLevel2]," & _
                " [fldPricingDentureLevel2Penalty], [fldPricingMinWeight2], [fldPricingMaxWeight2]," & _
                " [fldPricingMinWeightUnit2], [fldPricingMaxWeightUnit2], [fldPricingFat1Min]," & _
                " [fldPricingFat1Penalty], [fldPricingFat2Penalty], [fldPricingFat1Max], [fldPricingFat2Max]," & _
                " [fldPricingFat2Min], [fldPricingFat3Min], [fldPricingFat3Max], [fldPricingFat3Penalty]," & _
                " [fldPricingFat4Min], [fldPricingFat4Max], [fldPricingFat4Penalty], [fldPricingFat5Min]," & _
                " [fldPricingFat5Max], [fldPricingFat5Penalty], [fldPricingMaxWeight], [fldPricingMinWeight3]," & _
                " [fldPricingMinWeightUnit3], [fldPricingMaxWeight3], [fldPricingMaxWeightUnit3]," & _
                " [fldPricingMinWeight4], [fldPricingMinWeightUnit4], [fldPricingMaxWeightUnit4]," & _
                " [fldPricingMaxWeight4], [fldPricingWeightPenalty], [fldPricingWeightPenalty2]," & _
                " [fldPricingWeightPenalty3], [fldPricingWeightPenalty4], [fldPricingMinWeight5]," & _
                " [fldPricingMinWeightUnit5], [fldPricingWeightPenalty5], [fldPricingMaxWeight5]," & _
                " [fldPricingMaxWeightUnit5], [fldPricingMinWeight6], [fldPricingMinWeightUnit6]," & _
                " [fldPricingWeightPenalty6], [fldPricingMaxWeight6], [fldPricingMaxWeightUnit6]," & _
                " [fldPricingMinWeight7], [fldPricingMinWeightUnit7], [fldPricingWeightPenalty7]," & _
                " [fldPricingMaxWeight7], [fldPricingMaxWeightUnit7]" & _
                " FROM [Pricing]"
            ' Run the query 
            Using cmdSelect As New Data.SqlClient.SqlCommand(strSQL, scConnection)
                ' An unfiltered read of a large table is the query most likely to reach this
                ' 30-second limit.
                cmdSelect.CommandTimeout = 30
                Using daData As New Data.SqlClient.SqlDataAdapter(cmdSelect)
                    ds = New clsDsPricing
                    ' Fill with a table name puts the rows into the dataset table called
                    ' "Pricing", creating it if the dataset has none by that name. Code reading
                    ' the result should use that same name.
                    daData.Fill(ds, "Pricing")
                End Using
            End Using
        Catch threadEx As System.Threading.ThreadAbortException
            ' The abort is rethrown as is, not wrapped.
            Throw
        Catch ex As Exception
            ' The wrapper names the table and keeps the original exception as InnerException.
            Throw New ApplicationException("clsDbPricing.GetDataSet: Error retrieving data from table ""Pricing"": " & ex.Message, ex)
        End Try
        ' This is reached only when Fill succeeded.
        Return ds
    End Function

    ''' <summary>
    ''' GetDataSet returns a strong-typed dataset from the 
    ''' Pricing based on the given parameters.
    ''' </summary>
    ''' <param name="strOrderBy">Strings that contains the fields to ORDER BY (for SQL query).</param>
    ''' <param name="scConnection">Sqlconnection to be used for query.</param>
    ''' <returns>clsDsPricing</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDsPricing
        ' ds is assigned only inside the Try, and the Catch paths all throw.
        Dim ds As clsDsPricing
        Dim strSQL As String
        Try
            ' This is the whole table with no filter, sorted by the text returned from
            ' OrderByTerm. That text is placed directly after ORDER BY.
            strSQL = "SELECT [fldPricingCode], [fldPricingName], [fldPricingMinWeight]," & _
                " [fldPricingMaxWeightUnit], [fldPricingMinFat], [fldPricingMinFatPenalty]," & _
                " [fldPricingMinWeightUnit], [fldPricingMSAPenalty], [fldPricingDentureThreshold]," & _
                " [fldPricingDentureThersholdPenalty], [fldPricingDentureThresholdUnit]," & _
                " [fldPricingDentureLevel1], [fldPricingDentureLevel1Penalty], [fldPricingDentureLevel2]," & _
                " [fldPricingDentureLevel2Penalty], [fldPricingMinWeight2], [fldPricingMaxWeight2]," & _
                " [fldPricingMinWeightUnit2], [fldPricingMaxWeightUnit2], [fldPricingFat1Min]," & _
                " [fldPricingFat1Penalty], [fldPricingFat2Penalty], [fldPricingFat1Max], [fldPricingFat2Max]," & _
                " [fldPricingFat2Min], [fldPricingFat3Min], [fldPricingFat3Max], [fldPricingFat3Penalty]," & _
                " [fldPricingFat4Min], [fldPricingFat4Max], [fldPricingFat4Penalty], [fldPricingFat5Min]," & _
                " [fldPricingFat5Max], [fldPricingFat5Penalty], [fldPricingMaxWeight], [fldPricingMinWeight3]," & _
                " [fldPricingMinWeightUnit3], [fldPricingMaxWeight3], [fldPricingMaxWeightUnit3]," & _
                " [fldPricingMinWeight4], [fldPricingMinWeightUnit4], [fldPricingMaxWeightUnit4]," & _
                " [fldPricingMaxWeight4], [fldPricingWeightPenalty], [fldPricingWeightPenalty2]," & _
                " [fldPricingWeightPenalty3], [fldPricingWeightPenalty4], [fldPricingMinWeight5]," & _
                " [fldPricingMinWeightUnit5], [fldPricingWeightPenalty5], [fldPricingMaxWeight5]," & _
                " [fldPricingMaxWeightUnit5], [fldPricingMinWeight6], [fldPricingMinWeightUnit6]," & _
                " [fldPricingWeightPenalty6], [fldPricingMaxWeight6], [fldPricingMaxWeightUnit6]," & _
                " [fldPricingMinWeight7], [fldPricingMinWeightUnit7], [fldPricingWeightPenalty7]," & _
                " [fldPricingMaxWeight7], [fldPricingMaxWeightUnit7]" & _
                " FROM [Pricing]" & _
                " ORDER BY " & OrderByTerm(strOrderBy)
            ' Run the query 
            Using cmdSelect As New Data.SqlClient.SqlCommand(strSQL, scConnection)
                ' The timeout is 30 seconds for reading and sorting the full table.
                cmdSelect.CommandTimeout = 30
                Using daData As New Data.SqlClient.SqlDataAdapter(cmdSelect)
                    ds = New clsDsPricing
                    ' Rows land in the dataset table named "Pricing", in the order given.
                    daData.Fill(ds, "Pricing")
                End Using
            End Using
        Catch threadEx As System.Threading.ThreadAbortException
            ' The abort is passed through unchanged.
            Throw
        Catch ex As Exception
            ' A bad sort column shows up here as a wrapped server error.
            Throw New ApplicationException("clsDbPricing.GetDataSet: Error retrieving data from table ""Pricing"": " & ex.Message, ex)
        End Try
        ' This is reached only after a successful Fill.
        Return ds
    End Function

    ''' <summary>
    ''' GetDataSet returns a strong-typed dataset from the 
    ''' Pricing based on the given aspParams.
    ''' </summary>
    ''' <param name="scConnection">Sqlconnection to be used for query.</param>
    ''' <param name="aspParams">Array of SqlParameter to be added to Select query.</param>
    ''' <returns>clsDsPricing</returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDsPricing
        ' ds is filled only inside the Try; failures leave by a Throw.
        Dim ds As clsDsPricing
        Dim strSQL As String
        Try
            ' Build the SQL statement
            Dim alWhereClause As New List(Of String)
            ' The column list is identical to the other readers, so this dataset table has the
            ' same shape as theirs.
            strSQL = "SELECT [fldPricingCode], [fldPricingName], [fldPricingMinWeight]," & _
                " [fldPricingMaxWeightUnit], [fldPricingMinFat], [fldPricingMinFatPenalty]," & _
                " [fldPricingMinWeightUnit], [fldPricingMSAPenalty], [fldPricingDentureThreshold]," & _
                " [fldPricingDentureThersholdPenalty], [fldPricingDentureThresholdUnit]," & _
                " [fldPricingDentureLevel1], [fldPricingDentureLevel1Penalty], [fldPricingDentureLevel2]," & _
                " [fldPricingDentureLevel2Penalty], [fldPricingMinWeight2], [fldPricingMaxWeight2]," & _
                " [fldPricingMinWeightUnit2], [fldPricingMaxWeightUnit2], [fldPricingFat1Min]," & _
                " [fldPricingFat1Penalty], [fldPricingFat2Penalty], [fldPricingFat1Max], [fldPricingFat2Max]," & _
                " [fldPricingFat2Min], [fldPricingFat3Min], [fldPricingFat3Max], [fldPricingFat3Penalty]," & _
                " [fldPricingFat4Min], [fldPricingFat4Max], [fldPricingFat4Penalty], [fldPricingFat5Min]," & _
                " [fldPricingFat5Max], [fldPricingFat5Penalty], [fldPricingMaxWeight], [fldPricingMinWeight3]," & _
                " [fldPricingMinWeightUnit3], [fldPricingMaxWeight3], [fldPricingMaxWeightUnit3]," & _
                " [fldPricingMinWeight4], [fldPricingMinWeightUnit4], [fldPricingMaxWeightUnit4]," & _
                " [fldPricingMaxWeight4], [fldPricingWeightPenalty], [fldPricingWeightPenalty2]," & _
                " [fldPricingWeightPenalty3], [fldPricingWeightPenalty4], [fldPricingMinWeight5]," & _
                " [fldPricingMinWeightUnit5], [fldPricingWeightPenalty5], [fldPricingMaxWeight5]," & _
                " [fldPricingMaxWeightUnit5], [fldPricingMinWeight6], [fldPricingMinWeightUnit6]," & _
                " [fldPricingWeightPenalty6], [fldPricingMaxWeight6], [fldPricingMaxWeightUnit6]," & _
                " [fldPricingMinWeight7], [fldPricingMinWeightUnit7], [fldPricingWeightPenalty7]," & _
                " [fldPricingMaxWeight7], [fldPricingMaxWeightUnit7]" & _
                " FROM [Pricing]"
            ' Unlike the Like variants, this loop always writes "=", even for String values. A
            ' value of "Std%" therefore matches only a row whose column literally holds "Std%".
            For Each p As SqlParameter In aspParams
                ' A name without '@' is rejected here. The Catch wraps that rejection, so it
                ' reaches the caller as an ApplicationException with the table-error prefix.
                If Not p.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                ' Trim removes the '@' from both ends of the name. For example, "@fldPricingCode"
                ' produces "[fldPricingCode] = @fldPricingCode".
                alWhereClause.Add("[" & p.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & p.ParameterName)
            Next
            ' With no parameters, no WHERE is added and the whole table is returned. With several,
            ' the AND join requires all of them to match.
            If alWhereClause.Count > 0 Then strSQL &= " WHERE " & Join(alWhereClause.ToArray, " AND ")

            ' Run the query
            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                ' The timeout is 30 seconds.
                cmdSelect.CommandTimeout = 30
                ' The caller's parameter objects supply the bound values for the generated
                ' conditions. A parameter can belong to only one command's collection at a time.
                cmdSelect.Parameters.AddRange(aspParams)
                Using daData As New SqlDataAdapter(cmdSelect)
                    ds = New clsDsPricing
                    ' Matching rows go into the dataset table named "Pricing". No match leaves
                    ' that table empty.
                    daData.Fill(ds, "Pricing")
                End Using
            End Using
        Catch threadEx As System.Threading.ThreadAbortException
            ' The abort is rethrown without wrapping.
            Throw
        Catch ex As Exception
            ' SQL errors and the '@' check both end up here, wrapped with the original exception
            ' as InnerException.
            Throw New ApplicationException("clsDbPricing.GetDataSet: Error retrieving data from table ""Pricing"": " & ex.Message, ex)
        End Try
        ' This is reached only when Fill completed.
        Return ds
    End Function

    ''' <summary>
    ''' GetDataSet returns a strong-typed dataset from the 
    ''' Pricing based on the given parameters or aspParams.
    ''' </summary>
    ''' <param name="strOrderBy">Strings that contains the fields to ORDER BY (for SQL query).</param>
    ''' <param name="scConnection">Sqlconnection to be used for query.</param>
    ''' <param name="aspParams">Array of SqlParameter to be added to Select query.</param>
    ''' <returns>clsDsPricing</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDsPricing
        ' ds is set only inside the Try; each error path throws.
        Dim ds As clsDsPricing
        Dim strSQL As String
        Try
            ' Build the SQL statement
            Dim alWhereClause As New List(Of String)
            ' This uses the same column list as the other readers, so the result has the same
            ' columns.
            strSQL = "SELECT [fldPricingCode], [fldPricingName], [fldPricingMinWeight]," & _
                " [fldPricingMaxWeightUnit], [fldPricingMinFat], [fldPricingMinFatPenalty]," & _
                " [fldPricingMinWeightUnit], [fldPricingMSAPenalty], [fldPricingDentureThreshold]," & _
                " [fldPricingDentureThersholdPenalty], [fldPricingDentureThresholdUnit]," & _
                " [fldPricingDentureLevel1], [fldPricingDentureLevel1Penalty], [fldPricingDentureLevel2]," & _
                " [fldPricingDentureLevel2Penalty], [fldPricingMinWeight2], [fldPricingMaxWeight2]," & _
                " [fldPricingMinWeightUnit2], [fldPricingMaxWeightUnit2], [fldPricingFat1Min]," & _
                " [fldPricingFat1Penalty], [fldPricingFat2Penalty], [fldPricingFat1Max], [fldPricingFat2Max]," & _
                " [fldPricingFat2Min], [fldPricingFat3Min], [fldPricingFat3Max], [fldPricingFat3Penalty]," & _
                " [fldPricingFat4Min], [fldPricingFat4Max], [fldPricingFat4Penalty], [fldPricingFat5Min]," & _
                " [fldPricingFat5Max], [fldPricingFat5Penalty], [fldPricingMaxWeight], [fldPricingMinWeight3]," & _
                " [fldPricingMinWeightUnit3], [fldPricingMaxWeight3], [fldPricingMaxWeightUnit3]," & _
                " [fldPricingMinWeight4], [fldPricingMinWeightUnit4], [fldPricingMaxWeightUnit4]," & _
                " [fldPricingMaxWeight4], [fldPricingWeightPenalty], [fldPricingWeightPenalty2]," & _
                " [fldPricingWeightPenalty3], [fldPricingWeightPenalty4], [fldPricingMinWeight5]," & _
                " [fldPricingMinWeightUnit5], [fldPricingWeightPenalty5], [fldPricingMaxWeight5]," & _
                " [fldPricingMaxWeightUnit5], [fldPricingMinWeight6], [fldPricingMinWeightUnit6]," & _
                " [fldPricingWeightPenalty6], [fldPricingMaxWeight6], [fldPricingMaxWeightUnit6]," & _
                " [fldPricingMinWeight7], [fldPricingMinWeightUnit7], [fldPricingWeightPenalty7]," & _
                " [fldPricingMaxWeight7], [fldPricingMaxWeightUnit7]" & _
                " FROM [Pricing]"
            ' This loop writes "=" for every value, strings included, so wildcard characters in a
            ' value are matched literally.
            For Each p As SqlParameter In aspParams
                ' The '@' check runs before any SQL is sent. A bad name fails the call through the
                ' wrapping Catch.
                If Not p.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                ' The column name is the parameter name with '@' trimmed. For example,
                ' "@fldPricingName" produces "[fldPricingName] = @fldPricingName".
                alWhereClause.Add("[" & p.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & p.ParameterName)
            Next
            ' The WHERE comes first and the ORDER BY after it. An empty ParamArray gives the whole
            ' table, sorted.
            If alWhereClause.Count > 0 Then strSQL &= " WHERE " & Join(alWhereClause.ToArray, " AND ")
            ' The text from OrderByTerm is appended directly after ORDER BY, so it must be a valid
            ' column list.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Run the query
            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                ' The timeout is 30 seconds.
                cmdSelect.CommandTimeout = 30
                ' The bound values for the generated @ names come from the caller's parameter
                ' objects.
                cmdSelect.Parameters.AddRange(aspParams)
                Using daData As New SqlDataAdapter(cmdSelect)
                    ds = New clsDsPricing
                    ' Filtered, sorted rows go into the dataset table named "Pricing".
                    daData.Fill(ds, "Pricing")
                End Using
            End Using
        Catch threadEx As System.Threading.ThreadAbortException
            ' The abort passes through unchanged.
            Throw
        Catch ex As Exception
            ' Every other error is wrapped, keeping the original as InnerException.
            Throw New ApplicationException("clsDbPricing.GetDataSet: Error retrieving data from table ""Pricing"": " & ex.Message, ex)
        End Try
        ' This is reached only after a successful Fill.
        Return ds
    End Function

#End Region

#Region "Dataset Like()"

    ''' <summary>
    ''' GetDataSet returns a strong-typed dataset from the 
    ''' Pricing using the LIKE statement instead of "=".
    ''' </summary>
    ''' <param name="scConnection">Sqlconnection to be used for query.</param>
    ''' <param name="aspParams">Array of SqlParameter to be added to Select query.</param>
    ''' <returns>clsDsPricing</returns>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDsPricing
        ' ds is filled only inside the Try; failures throw before this variable is returned.
        Dim ds As clsDsPricing
        Dim strSQL As String
        Try
            ' Build the SQL statement
            Dim alWhereClause As New List(Of String)
            ' This is the same column list as every other reader here.
            strSQL = "SELECT [fldPricingCode], [fldPricingName], [fldPricingMinWeight]," & _
                " [fldPricingMaxWeightUnit], [fldPricingMinFat], [fldPricingMinFatPenalty]," & _
                " [fldPricingMinWeightUnit], [fldPricingMSAPenalty], [fldPricingDentureThreshold]," & _
                " [fldPricingDentureThersholdPenalty], [fldPricingDentureThresholdUnit]," & _
                " [fldPricingDentureLevel1], [fldPricingDentureLevel1Penalty], [fldPricingDentureLevel2]," & _
                " [fldPricingDentureLevel2Penalty], [fldPricingMinWeight2], [fldPricingMaxWeight2]," & _
                " [fldPricingMinWeightUnit2], [fldPricingMaxWeightUnit2], [fldPricingFat1Min]," & _
                " [fldPricingFat1Penalty], [fldPricingFat2Penalty], [fldPricingFat1Max], [fldPricingFat2Max]," & _
                " [fldPricingFat2Min], [fldPricingFat3Min], [fldPricingFat3Max], [fldPricingFat3Penalty]," & _
                " [fldPricingFat4Min], [fldPricingFat4Max], [fldPricingFat4Penalty], [fldPricingFat5Min]," & _
                " [fldPricingFat5Max], [fldPricingFat5Penalty], [fldPricingMaxWeight], [fldPricingMinWeight3]," & _
                " [fldPricingMinWeightUnit3], [fldPricingMaxWeight3], [fldPricingMaxWeightUnit3]," & _
                " [fldPricingMinWeight4], [fldPricingMinWeightUnit4], [fldPricingMaxWeightUnit4]," & _
                " [fldPricingMaxWeight4], [fldPricingWeightPenalty], [fldPricingWeightPenalty2]," & _
                " [fldPricingWeightPenalty3], [fldPricingWeightPenalty4], [fldPricingMinWeight5]," & _
                " [fldPricingMinWeightUnit5], [fldPricingWeightPenalty5], [fldPricingMaxWeight5]," & _
                " [fldPricingMaxWeightUnit5], [fldPricingMinWeight6], [fldPricingMinWeightUnit6]," & _
                " [fldPricingWeightPenalty6], [fldPricingMaxWeight6], [fldPricingMaxWeightUnit6]," & _
                " [fldPricingMinWeight7], [fldPricingMinWeightUnit7], [fldPricingWeightPenalty7]," & _
                " [fldPricingMaxWeight7], [fldPricingMaxWeightUnit7]" & _
                " FROM [Pricing]"
            ' An empty ParamArray means no conditions, so the whole table is returned in server
            ' order.
            For Each p As SqlParameter In aspParams
                ' A name lacking '@' stops the call before any query runs, and the Catch wraps the
                ' rejection.
                If Not p.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                ' The runtime type of Value chooses the operator. A String gives LIKE; numbers,
                ' dates, Nothing and DBNull give "=".
                If TypeOf p.Value Is String Then 'text = LIKE, other data types "="
                    ' "@fldPricingName" with the value "%Std%" produces "[fldPricingName] LIKE
                    ' @fldPricingName" and matches names containing Std anywhere. The wildcards
                    ' must be in the value itself.
                    alWhereClause.Add("[" & p.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & p.ParameterName)
                Else
                    ' Non-string values compare exactly. For example, "@fldPricingMinFat" with the
                    ' value 3 produces "[fldPricingMinFat] = @fldPricingMinFat".
                    alWhereClause.Add("[" & p.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & p.ParameterName)
                End If
            Next
            ' The conditions are joined with AND, so a row must satisfy every LIKE and every "="
            ' condition. There is no ORDER BY in this method.
            If alWhereClause.Count > 0 Then strSQL &= " WHERE " & Join(alWhereClause.ToArray, " AND ")

            ' Run the query
            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                ' The timeout is 30 seconds. Patterns with a leading % can scan the whole table
                ' and take longer.
                cmdSelect.CommandTimeout = 30
                ' The caller's parameter objects provide the values for the @ names in the WHERE
                ' text.
                cmdSelect.Parameters.AddRange(aspParams)
                Using daData As New SqlDataAdapter(cmdSelect)
                    ds = New clsDsPricing
                    ' Matching rows go into the dataset table named "Pricing". No match leaves it
                    ' empty.
                    daData.Fill(ds, "Pricing")
                End Using
            End Using
        Catch threadEx As System.Threading.ThreadAbortException
            ' The abort is rethrown as is.
            Throw
        Catch ex As Exception
            ' The original exception survives as InnerException behind the table-named message.
            Throw New ApplicationException("clsDbPricing.GetDataSet: Error retrieving data from table ""Pricing"": " & ex.Message, ex)
        End Try
        ' This is reached only when Fill succeeded.
        Return ds
    End Function

#End Region

#End Region

End Class
