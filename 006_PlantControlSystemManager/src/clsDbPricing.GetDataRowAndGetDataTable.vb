' Reads rows of the [Pricing] table into the typed table clsDtPricing, returned either whole or as
' its first row cast to clsDrPricing. Each method builds one SELECT over the same column list.
' Some add a WHERE clause built from the caller's SqlParameter names, using equality, or LIKE for
' string values in the Like variants; the sort methods add an ORDER BY built from OrderByTerm. The
' method then opens a connection from Connection.PcsConnectionString, runs the command with a
' 30-second timeout and fills a new table through SqlDataAdapter. The methods share no state,
' since every call opens and disposes its own connection. Failures other than ThreadAbortException
' reach the caller as ApplicationException wrapping the original exception.
Option Strict On
Imports Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPricing

    ' Populates a row from the [Pricing] table in the pcs database.
    ' Parameters:
    '	aspParams: Parameters named after the fields to filter (WHERE, LIKE for strings) on
    ' Returns: A populated data row, or Nothing
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrPricing
        ' Returns the first row the query yields as clsDrPricing, or Nothing when no row matches.
        ' With no parameters there is no WHERE clause, and the query has no ORDER BY, so the
        ' result is whichever row of the whole table the server returns first. Any exception from
        ' building the filter or running the query, including the missing '@' check below, leaves
        ' through the Catch blocks at the end.
        Try
            ' Every method in this class part builds this same column list, so a column change has
            ' to be made in each of them. SqlDataAdapter.Fill places result columns into the typed
            ' table's columns by name.
            Dim strSql As String = _
             "SELECT " & _
             "[fldPricingCode], " & _
             "[fldPricingName], " & _
             "[fldPricingMinWeight], " & _
             "[fldPricingMaxWeightUnit], " & _
             "[fldPricingMinFat], " & _
             "[fldPricingMinFatPenalty], " & _
             "[fldPricingMinWeightUnit], " & _
             "[fldPricingMSAPenalty], " & _
             "[fldPricingDentureThreshold], " & _
             "[fldPricingDentureThersholdPenalty], " & _
             "[fldPricingDentureThresholdUnit], " & _
             "[fldPricingDentureLevel1], " & _
             "[fldPricingDentureLevel1Penalty], " & _
             "[fldPricingDentureLevel2], " & _
             "[fldPricingDentureLevel2Penalty], " & _
             "[fldPricingMinWeight2], " & _
             "[fldPricingMaxWeight2], " & _
             "[fldPricingMinWeightUnit2], " & _
             "[fldPricingMaxWeightUnit2], " & _
             "[fldPricingFat1Min], " & _
             "[fldPricingFat1Penalty], " & _
             "[fldPricingFat2Penalty], " & _
             "[fldPricingFat1Max], " & _
             "[fldPricingFat2Max], " & _
             "[fldPricingFat2Min], " & _
             "[fldPricingFat3Min], " & _
             "[fldPricingFat3Max], " & _
             "[fldPricingFat3Penalty], " & _
             "[fldPricingFat4Min], " & _
             "[fldPricingFat4Max], " & _
             "[fldPricingFat4Penalty], " & _
             "[fldPricingFat5Min], " & _
             "[fldPricingFat5Max], " & _
             "[fldPricingFat5Penalty], " & _
             "[fldPricingMaxWeight], " & _
             "[fldPricingMinWeight3], " & _
             "[fldPricingMinWeightUnit3], " & _
             "[fldPricingMaxWeight3], " & _
             "[fldPricingMaxWeightUnit3], " & _
             "[fldPricingMinWeight4], " & _
             "[fldPricingMinWeightUnit4], " & _
             "[fldPricingMaxWeightUnit4], " & _
             "[fldPricingMaxWeight4], " & _
             "[fldPricingWeightPenalty], " & _
             "[fldPricingWeightPenalty2], " & _
             "[fldPricingWeightPenalty3], " & _
             "[fldPricingWeightPenalty4], " & _
             "[fldPricingMinWeight5], " & _
             "[fldPricingMinWeightUnit5], " & _
             "[fldPricingWeightPenalty5], " & _
             "[fldPricingMaxWeight5], " & _
             "[fldPricingMaxWeightUnit5], " & _
             "[fldPricingMinWeight6], " & _
             "[fldPricingMinWeightUnit6], " & _
             "[fldPricingWeightPenalty6], " & _
             "[fldPricingMaxWeight6], " & _
             "[fldPricingMaxWeightUnit6], " & _
             "[fldPricingMinWeight7], " & _
             "[fldPricingMinWeightUnit7], " & _
             "[fldPricingWeightPenalty7], " & _
             "[fldPricingMaxWeight7], " & _
             "[fldPricingMaxWeightUnit7] " & _
             "FROM [Pricing]" ' If columns are added/removed/re-ordered, change here
            ' Each parameter becomes one condition whose column is the parameter name without its
            ' '@'. For example, @fldPricingMinFat with the value 3 gives [fldPricingMinFat] =
            ' @fldPricingMinFat.
            Dim lstWhere As New List(Of String)
            For Each spmParam As SqlClient.SqlParameter In aspParams
                ' The same name serves both as the column name after trimming and as the
                ' placeholder in the SQL text, so without the '@' the text after the operator
                ' would not name the parameter. This ApplicationException is caught by the Catch
                ' below and wrapped again, so the caller sees the 'Error retrieving data' message
                ' with this text appended.
                If Not spmParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spmParam.ParameterName)
                End If
                ' The operator depends on the runtime type of Value. A String gives LIKE, so
                ' wildcards such as 'Std%' work, while any other value, including Nothing or
                ' DBNull, gives '='. Example: @fldPricingName = 'Std%' and @fldPricingMinFat = 3
                ' yield [fldPricingName] LIKE @fldPricingName AND [fldPricingMinFat] =
                ' @fldPricingMinFat.
                If TypeOf spmParam.Value Is String Then
                    ' Trim removes '@' from both ends of the name, so @fldPricingName maps to the
                    ' column [fldPricingName].
                    lstWhere.Add("[" & spmParam.ParameterName.Trim("@"c) & "] LIKE " & spmParam.ParameterName)
                Else
                    lstWhere.Add("[" & spmParam.ParameterName.Trim("@"c) & "] = " & spmParam.ParameterName)
                End If
            Next
            ' Conditions are joined with AND, so a row must satisfy every parameter. With no
            ' parameters the WHERE keyword is left out entirely rather than written with nothing
            ' after it.
            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' The connection is opened explicitly, and Fill leaves a connection it did not open
            ' still open. The Using block is therefore what closes and disposes it on every path,
            ' including the early Return and exceptions.
            Using cnSql As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnSql.Open()
                Using cmSql As New SqlClient.SqlCommand(strSql, cnSql)
                    ' The timeout is in seconds. A query that runs longer raises SqlException,
                    ' which reaches the caller as ApplicationException.
                    cmSql.CommandTimeout = 30
                    ' The caller's own SqlParameter objects are attached to this command. Their
                    ' names match the placeholders in the WHERE text because that text was built
                    ' from the same array.
                    cmSql.Parameters.AddRange(aspParams)
                    Using daSql As New SqlClient.SqlDataAdapter(cmSql)
                        ' The typed table is disposed when the method leaves, including when it
                        ' returns its first row.
                        Using dtPricing As New clsDtPricing
                            ' Fill adds every matching row to the table, even though only the
                            ' first is used.
                            daSql.Fill(dtPricing)
                            If dtPricing.Rows.Count > 0 Then
                                ' DirectCast relies on clsDtPricing creating its rows as
                                ' clsDrPricing. If it did not, the cast would throw
                                ' InvalidCastException, which the Catch below wraps.
                                Return DirectCast(dtPricing.Rows(0), clsDrPricing)
                            End If
                        End Using
                    End Using
                End Using
                ' Reached only when no row matched, since the Return above leaves through the
                ' Using blocks instead.
                cnSql.Close()
            End Using
        Catch exSQL As System.Threading.ThreadAbortException
            ' ThreadAbortException is rethrown unchanged so that it is not converted into
            ' ApplicationException by the next Catch.
            Throw
        Catch ex As Exception
            ' Every other failure is wrapped with its message appended and the original kept as
            ' InnerException. This covers a connection error, a SQL error from a parameter name
            ' that is not a column, and the '@' check above.
            Throw New ApplicationException("clsDbPricing.GetDataRow: Error retrieving data from table ""Pricing"": " & ex.Message, ex)
        End Try
        ' Reached only when the query returned no rows, so callers must be ready for Nothing.
        Return Nothing
    End Function

    ' Populates a row from the [Pricing] table in the pcs database.
    ' Returns: A populated data row, or Nothing
    Friend Shared Function GetDataRow( _
         ByVal strfldPricingCode As System.String) As clsDrPricing
        ' Looks up rows by exact equality on fldPricingCode and returns the first as clsDrPricing,
        ' or Nothing when none has that code. The WHERE text and its single parameter are fixed
        ' here, so unlike the Like variant no name check is needed.
        Try
            Dim strSql As String = _
             "SELECT " & _
             "[fldPricingCode], " & _
             "[fldPricingName], " & _
             "[fldPricingMinWeight], " & _
             "[fldPricingMaxWeightUnit], " & _
             "[fldPricingMinFat], " & _
             "[fldPricingMinFatPenalty], " & _
             "[fldPricingMinWeightUnit], " & _
             "[fldPricingMSAPenalty], " & _
             "[fldPricingDentureThreshold], " & _
             "[fldPricingDentureThersholdPenalty], " & _
             "[fldPricingDentureThresholdUnit], " & _
             "[fldPricingDentureLevel1], " & _
             "[fldPricingDentureLevel1Penalty], " & _
             "[fldPricingDentureLevel2], " & _
             "[fldPricingDentureLevel2Penalty], " & _
             "[fldPricingMinWeight2], " & _
             "[fldPricingMaxWeight2], " & _
             "[fldPricingMinWeightUnit2], " & _
             "[fldPricingMaxWeightUnit2], " & _
             "[fldPricingFat1Min], " & _
             "[fldPricingFat1Penalty], " & _
             "[fldPricingFat2Penalty], " & _
             "[fldPricingFat1Max], " & _
             "[fldPricingFat2Max], " & _
             "[fldPricingFat2Min], " & _
             "[fldPricingFat3Min], " & _
             "[fldPricingFat3Max], " & _
             "[fldPricingFat3Penalty], " & _
             "[fldPricingFat4Min], " & _
             "[fldPricingFat4Max], " & _
             "[fldPricingFat4Penalty], " & _
             "[fldPricingFat5Min], " & _
             "[fldPricingFat5Max], " & _
             "[fldPricingFat5Penalty], " & _
             "[fldPricingMaxWeight], " & _
             "[fldPricingMinWeight3], " & _
             "[fldPricingMinWeightUnit3], " & _
             "[fldPricingMaxWeight3], " & _
             "[fldPricingMaxWeightUnit3], " & _
             "[fldPricingMinWeight4], " & _
             "[fldPricingMinWeightUnit4], " & _
             "[fldPricingMaxWeightUnit4], " & _
             "[fldPricingMaxWeight4], " & _
             "[fldPricingWeightPenalty], " & _
             "[fldPricingWeightPenalty2], " & _
             "[fldPricingWeightPenalty3], " & _
             "[fldPricingWeightPenalty4], " & _
             "[fldPricingMinWeight5], " & _
             "[fldPricingMinWeightUnit5], " & _
             "[fldPricingWeightPenalty5], " & _
             "[fldPricingMaxWeight5], " & _
             "[fldPricingMaxWeightUnit5], " & _
             "[fldPricingMinWeight6], " & _
             "[fldPricingMinWeightUnit6], " & _
             "[fldPricingWeightPenalty6], " & _
             "[fldPricingMaxWeight6], " & _
             "[fldPricingMaxWeightUnit6], " & _
             "[fldPricingMinWeight7], " & _
             "[fldPricingMinWeightUnit7], " & _
             "[fldPricingWeightPenalty7], " & _
             "[fldPricingMaxWeight7], " & _
             "[fldPricingMaxWeightUnit7] " & _
             "FROM [Pricing]" & _
             " WHERE [fldPricingCode] = @fldPricingCode" ' If columns are added/removed/re-ordered, change here
            Using cnSql As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnSql.Open()
                Using cmSql As New SqlClient.SqlCommand(strSql, cnSql)
                    cmSql.CommandTimeout = 30
                    ' AddWithValue infers the parameter type from the String argument. If
                    ' strfldPricingCode is Nothing, the parameter has no value and the server
                    ' reports it as not supplied, so the call ends in ApplicationException rather
                    ' than returning Nothing.
                    cmSql.Parameters.AddWithValue("@fldPricingCode", strfldPricingCode)
                    Using daSql As New SqlClient.SqlDataAdapter(cmSql)
                        ' As in GetDataRowLike, this table is disposed as the method returns its
                        ' first row.
                        Using dtPricing As New clsDtPricing
                            daSql.Fill(dtPricing)
                            If dtPricing.Rows.Count > 0 Then
                                ' If several rows share the code, only the first one the server
                                ' returns is used.
                                Return DirectCast(dtPricing.Rows(0), clsDrPricing)
                            End If
                        End Using
                    End Using
                End Using
                cnSql.Close()
            End Using
        Catch exSQL As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPricing.GetDataRow: Error retrieving data from table ""Pricing"": " & ex.Message, ex)
        End Try
        ' Reached only when no row has the given code.
        Return Nothing
    End Function

    ' Populates a strongly-typed DataTable with all data from the [Pricing] table in the pcs database.
    ' Returns: DataTable of T-SQL data, or Nothing
    Friend Shared Function GetDataTable() As clsDtPricing
        ' Returns every row of [Pricing] in whatever order the server yields them. An empty table
        ' gives an empty clsDtPricing, not Nothing, because the Try either returns the filled
        ' table or ends in an exception.
        Try
            Dim strSql As String = _
             "SELECT " & _
             "[fldPricingCode], " & _
             "[fldPricingName], " & _
             "[fldPricingMinWeight], " & _
             "[fldPricingMaxWeightUnit], " & _
             "[fldPricingMinFat], " & _
             "[fldPricingMinFatPenalty], " & _
             "[fldPricingMinWeightUnit], " & _
             "[fldPricingMSAPenalty], " & _
             "[fldPricingDentureThreshold], " & _
             "[fldPricingDentureThersholdPenalty], " & _
             "[fldPricingDentureThresholdUnit], " & _
             "[fldPricingDentureLevel1], " & _
             "[fldPricingDentureLevel1Penalty], " & _
             "[fldPricingDentureLevel2], " & _
             "[fldPricingDentureLevel2Penalty], " & _
             "[fldPricingMinWeight2], " & _
             "[fldPricingMaxWeight2], " & _
             "[fldPricingMinWeightUnit2], " & _
             "[fldPricingMaxWeightUnit2], " & _
             "[fldPricingFat1Min], " & _
             "[fldPricingFat1Penalty], " & _
             "[fldPricingFat2Penalty], " & _
             "[fldPricingFat1Max], " & _
             "[fldPricingFat2Max], " & _
             "[fldPricingFat2Min], " & _
             "[fldPricingFat3Min], " & _
             "[fldPricingFat3Max], " & _
             "[fldPricingFat3Penalty], " & _
             "[fldPricingFat4Min], " & _
             "[fldPricingFat4Max], " & _
             "[fldPricingFat4Penalty], " & _
             "[fldPricingFat5Min], " & _
             "[fldPricingFat5Max], " & _
             "[fldPricingFat5Penalty], " & _
             "[fldPricingMaxWeight], " & _
             "[fldPricingMinWeight3], " & _
             "[fldPricingMinWeightUnit3], " & _
             "[fldPricingMaxWeight3], " & _
             "[fldPricingMaxWeightUnit3], " & _
             "[fldPricingMinWeight4], " & _
             "[fldPricingMinWeightUnit4], " & _
             "[fldPricingMaxWeightUnit4], " & _
             "[fldPricingMaxWeight4], " & _
             "[fldPricingWeightPenalty], " & _
             "[fldPricingWeightPenalty2], " & _
             "[fldPricingWeightPenalty3], " & _
             "[fldPricingWeightPenalty4], " & _
             "[fldPricingMinWeight5], " & _
             "[fldPricingMinWeightUnit5], " & _
             "[fldPricingWeightPenalty5], " & _
             "[fldPricingMaxWeight5], " & _
             "[fldPricingMaxWeightUnit5], " & _
             "[fldPricingMinWeight6], " & _
             "[fldPricingMinWeightUnit6], " & _
             "[fldPricingWeightPenalty6], " & _
             "[fldPricingMaxWeight6], " & _
             "[fldPricingMaxWeightUnit6], " & _
             "[fldPricingMinWeight7], " & _
             "[fldPricingMinWeightUnit7], " & _
             "[fldPricingWeightPenalty7], " & _
             "[fldPricingMaxWeight7], " & _
             "[fldPricingMaxWeightUnit7] " & _
             "FROM [Pricing]" ' If columns are added/removed/re-ordered, change here
            Using cnSql As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnSql.Open()
                Using cmSql As New SqlClient.SqlCommand(strSql, cnSql)
                    cmSql.CommandTimeout = 30
                    Using daSql As New SqlClient.SqlDataAdapter(cmSql)
                        ' The table is created outside a Using because it is returned. Ownership
                        ' passes to the caller, who is responsible for disposing it.
                        Dim dtPricing As New clsDtPricing
                        daSql.Fill(dtPricing)
                        Return dtPricing
                    End Using
                End Using
                cnSql.Close()
            End Using
        Catch exSQL As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Connection, timeout and SQL errors all reach the caller as ApplicationException with
            ' the original as InnerException. ThreadAbortException alone passes through as it is.
            Throw New ApplicationException("clsDbPricing.GetDataTable: Error retrieving data from table ""Pricing"": " & ex.Message, ex)
        End Try
        Return Nothing
    End Function

    ' Populates a strongly-typed DataTable with sorted data from the [Pricing] table in the pcs database.
    ' Parameters:
    '	strOrderBy: An ORDER BY clause
    ' Returns: DataTable of T-SQL data, or Nothing
    Friend Shared Function GetDataTableSort( _
         ByVal strOrderBy As System.String) As clsDtPricing
        ' strOrderBy is appended to the SQL text as it stands, not bound as a parameter. It must
        ' be a column list without the ORDER BY keyword, such as "[fldPricingName] DESC,
        ' [fldPricingCode]". An empty value leaves the rows unsorted; a malformed value makes the
        ' query fail, and that surfaces as ApplicationException.
        Try
            ' This overload has no WHERE clause, so every row of [Pricing] is returned, ordered by
            ' the text that OrderByTerm produces from strOrderBy. As in GetDataTable(), a table
            ' with no rows gives an empty clsDtPricing, not Nothing.
            Dim strSql As String = _
             "SELECT " & _
             "[fldPricingCode], " & _
             "[fldPricingName], " & _
             "[fldPricingMinWeight], " & _
             "[fldPricingMaxWeightUnit], " & _
             "[fldPricingMinFat], " & _
             "[fldPricingMinFatPenalty], " & _
             "[fldPricingMinWeightUnit], " & _
             "[fldPricingMSAPenalty], " & _
             "[fldPricingDentureThreshold], " & _
             "[fldPricingDentureThersholdPenalty], " & _
             "[fldPricingDentureThresholdUnit], " & _
             "[fldPricingDentureLevel1], " & _
             "[fldPricingDentureLevel1Penalty], " & _
             "[fldPricingDentureLevel2], " & _
             "[fldPricingDentureLevel2Penalty], " & _
             "[fldPricingMinWeight2], " & _
             "[fldPricingMaxWeight2], " & _
             "[fldPricingMinWeightUnit2], " & _
             "[fldPricingMaxWeightUnit2], " & _
             "[fldPricingFat1Min], " & _
             "[fldPricingFat1Penalty], " & _
             "[fldPricingFat2Penalty], " & _
             "[fldPricingFat1Max], " & _
             "[fldPricingFat2Max], " & _
             "[fldPricingFat2Min], " & _
             "[fldPricingFat3Min], " & _
             "[fldPricingFat3Max], " & _
             "[fldPricingFat3Penalty], " & _
             "[fldPricingFat4Min], " & _
             "[fldPricingFat4Max], " & _
             "[fldPricingFat4Penalty], " & _
             "[fldPricingFat5Min], " & _
             "[fldPricingFat5Max], " & _
             "[fldPricingFat5Penalty], " & _
             "[fldPricingMaxWeight], " & _
             "[fldPricingMinWeight3], " & _
             "[fldPricingMinWeightUnit3], " & _
             "[fldPricingMaxWeight3], " & _
             "[fldPricingMaxWeightUnit3], " & _
             "[fldPricingMinWeight4], " & _
             "[fldPricingMinWeightUnit4], " & _
             "[fldPricingMaxWeightUnit4], " & _
             "[fldPricingMaxWeight4], " & _
             "[fldPricingWeightPenalty], " & _
             "[fldPricingWeightPenalty2], " & _
             "[fldPricingWeightPenalty3], " & _
             "[fldPricingWeightPenalty4], " & _
             "[fldPricingMinWeight5], " & _
             "[fldPricingMinWeightUnit5], " & _
             "[fldPricingWeightPenalty5], " & _
             "[fldPricingMaxWeight5], " & _
             "[fldPricingMaxWeightUnit5], " & _
             "[fldPricingMinWeight6], " & _
             "[fldPricingMinWeightUnit6], " & _
             "[fldPricingWeightPenalty6], " & _
             "[fldPricingMaxWeight6], " & _
             "[fldPricingMaxWeightUnit6], " & _
             "[fldPricingMinWeight7], " & _
             "[fldPricingMinWeightUnit7], " & _
             "[fldPricingWeightPenalty7], " & _
             "[fldPricingMaxWeight7], " & _
             "[fldPricingMaxWeightUnit7] " & _
             "FROM [Pricing]" & _
             " ORDER BY " & OrderByTerm(strOrderBy) ' If columns are added/removed/re-ordered, change here
            Using cnSql As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnSql.Open()
                Using cmSql As New SqlClient.SqlCommand(strSql, cnSql)
                    cmSql.CommandTimeout = 30
                    Using daSql As New SqlClient.SqlDataAdapter(cmSql)
                        ' Returned to the caller, who owns it from then on.
                        Dim dtPricing As New clsDtPricing
                        daSql.Fill(dtPricing)
                        Return dtPricing
                    End Using
                End Using
                cnSql.Close()
            End Using
        Catch exSQL As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPricing.GetDataTable: Error retrieving data from table ""Pricing"": " & ex.Message, ex)
        End Try
        Return Nothing
    End Function

    ' Populates a strongly-typed DataTable with filtered data from the [Pricing] table in the pcs database.
    ' Parameters:
    '	aspParams: Parameters named after the fields to filter (WHERE) on
    ' Returns: DataTable of T-SQL data, or Nothing
    Friend Shared Function GetDataTable(ParamArray aspParams() As SqlClient.SqlParameter) As clsDtPricing
        ' Filters with '=' for every parameter, whatever its value type, unlike GetDataTableLike,
        ' so a String value is matched exactly and '%' has no wildcard meaning. With no parameters
        ' it returns all rows, like GetDataTable().
        Try
            Dim strSql As String = _
             "SELECT " & _
             "[fldPricingCode], " & _
             "[fldPricingName], " & _
             "[fldPricingMinWeight], " & _
             "[fldPricingMaxWeightUnit], " & _
             "[fldPricingMinFat], " & _
             "[fldPricingMinFatPenalty], " & _
             "[fldPricingMinWeightUnit], " & _
             "[fldPricingMSAPenalty], " & _
             "[fldPricingDentureThreshold], " & _
             "[fldPricingDentureThersholdPenalty], " & _
             "[fldPricingDentureThresholdUnit], " & _
             "[fldPricingDentureLevel1], " & _
             "[fldPricingDentureLevel1Penalty], " & _
             "[fldPricingDentureLevel2], " & _
             "[fldPricingDentureLevel2Penalty], " & _
             "[fldPricingMinWeight2], " & _
             "[fldPricingMaxWeight2], " & _
             "[fldPricingMinWeightUnit2], " & _
             "[fldPricingMaxWeightUnit2], " & _
             "[fldPricingFat1Min], " & _
             "[fldPricingFat1Penalty], " & _
             "[fldPricingFat2Penalty], " & _
             "[fldPricingFat1Max], " & _
             "[fldPricingFat2Max], " & _
             "[fldPricingFat2Min], " & _
             "[fldPricingFat3Min], " & _
             "[fldPricingFat3Max], " & _
             "[fldPricingFat3Penalty], " & _
             "[fldPricingFat4Min], " & _
             "[fldPricingFat4Max], " & _
             "[fldPricingFat4Penalty], " & _
             "[fldPricingFat5Min], " & _
             "[fldPricingFat5Max], " & _
             "[fldPricingFat5Penalty], " & _
             "[fldPricingMaxWeight], " & _
             "[fldPricingMinWeight3], " & _
             "[fldPricingMinWeightUnit3], " & _
             "[fldPricingMaxWeight3], " & _
             "[fldPricingMaxWeightUnit3], " & _
             "[fldPricingMinWeight4], " & _
             "[fldPricingMinWeightUnit4], " & _
             "[fldPricingMaxWeightUnit4], " & _
             "[fldPricingMaxWeight4], " & _
             "[fldPricingWeightPenalty], " & _
             "[fldPricingWeightPenalty2], " & _
             "[fldPricingWeightPenalty3], " & _
             "[fldPricingWeightPenalty4], " & _
             "[fldPricingMinWeight5], " & _
             "[fldPricingMinWeightUnit5], " & _
             "[fldPricingWeightPenalty5], " & _
             "[fldPricingMaxWeight5], " & _
             "[fldPricingMaxWeightUnit5], " & _
             "[fldPricingMinWeight6], " & _
             "[fldPricingMinWeightUnit6], " & _
             "[fldPricingWeightPenalty6], " & _
             "[fldPricingMaxWeight6], " & _
             "[fldPricingMaxWeightUnit6], " & _
             "[fldPricingMinWeight7], " & _
             "[fldPricingMinWeightUnit7], " & _
             "[fldPricingWeightPenalty7], " & _
             "[fldPricingMaxWeight7], " & _
             "[fldPricingMaxWeightUnit7] " & _
             "FROM [Pricing]" ' If columns are added/removed/re-ordered, change here

            ' Example: @fldPricingCode = 'A1' and @fldPricingMinFat = 3 produce WHERE
            ' [fldPricingCode] = @fldPricingCode AND [fldPricingMinFat] = @fldPricingMinFat.
            Dim lstWhere As New List(Of String)
            For Each spmParam As SqlClient.SqlParameter In aspParams
                If Not spmParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spmParam.ParameterName)
                End If
                ' A parameter name that does not match a column of [Pricing] is sent to the server
                ' as written. The server rejects it, and the error reaches the caller as
                ' ApplicationException.
                lstWhere.Add("[" & spmParam.ParameterName.Trim("@"c) & "] = " & spmParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using cnSql As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnSql.Open()
                Using cmSql As New SqlClient.SqlCommand(strSql, cnSql)
                    cmSql.CommandTimeout = 30
                    ' The parameters are bound only after the SQL text is complete. Each one has a
                    ' matching placeholder, since the WHERE text was built from this same array.
                    cmSql.Parameters.AddRange(aspParams)
                    Using daSql As New SqlClient.SqlDataAdapter(cmSql)
                        Dim dtPricing As New clsDtPricing
                        daSql.Fill(dtPricing)
                        Return dtPricing
                    End Using
                End Using
                cnSql.Close()
            End Using
        Catch exSQL As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPricing.GetDataTable: Error retrieving data from table ""Pricing"": " & ex.Message, ex)
        End Try
        Return Nothing
    End Function

    ' Populates a strongly-typed DataTable with filtered, sorted data from the [Pricing] table in the pcs database.
    ' Parameters:
    '	strOrderBy: An ORDER BY clause
    '	aspParams: Parameters named after the fields to filter (WHERE) on
    ' Returns: DataTable of T-SQL data, or Nothing
    Friend Shared Function GetDataTableSort( _
         ByVal strOrderBy As System.String, _
         ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtPricing
        ' This combines the "=" filters of GetDataTable(aspParams) with the raw ORDER BY text of
        ' GetDataTableSort(strOrderBy). The same rules for strOrderBy apply: a column list without
        ' the keyword, and an empty one leaves the rows unsorted.
        Try
            Dim strSql As String = _
             "SELECT " & _
             "[fldPricingCode], " & _
             "[fldPricingName], " & _
             "[fldPricingMinWeight], " & _
             "[fldPricingMaxWeightUnit], " & _
             "[fldPricingMinFat], " & _
             "[fldPricingMinFatPenalty], " & _
             "[fldPricingMinWeightUnit], " & _
             "[fldPricingMSAPenalty], " & _
             "[fldPricingDentureThreshold], " & _
             "[fldPricingDentureThersholdPenalty], " & _
             "[fldPricingDentureThresholdUnit], " & _
             "[fldPricingDentureLevel1], " & _
             "[fldPricingDentureLevel1Penalty], " & _
             "[fldPricingDentureLevel2], " & _
             "[fldPricingDentureLevel2Penalty], " & _
             "[fldPricingMinWeight2], " & _
             "[fldPricingMaxWeight2], " & _
             "[fldPricingMinWeightUnit2], " & _
             "[fldPricingMaxWeightUnit2], " & _
             "[fldPricingFat1Min], " & _
             "[fldPricingFat1Penalty], " & _
             "[fldPricingFat2Penalty], " & _
             "[fldPricingFat1Max], " & _
             "[fldPricingFat2Max], " & _
             "[fldPricingFat2Min], " & _
             "[fldPricingFat3Min], " & _
             "[fldPricingFat3Max], " & _
             "[fldPricingFat3Penalty], " & _
             "[fldPricingFat4Min], " & _
             "[fldPricingFat4Max], " & _
             "[fldPricingFat4Penalty], " & _
             "[fldPricingFat5Min], " & _
             "[fldPricingFat5Max], " & _
             "[fldPricingFat5Penalty], " & _
             "[fldPricingMaxWeight], " & _
             "[fldPricingMinWeight3], " & _
             "[fldPricingMinWeightUnit3], " & _
             "[fldPricingMaxWeight3], " & _
             "[fldPricingMaxWeightUnit3], " & _
             "[fldPricingMinWeight4], " & _
             "[fldPricingMinWeightUnit4], " & _
             "[fldPricingMaxWeightUnit4], " & _
             "[fldPricingMaxWeight4], " & _
             "[fldPricingWeightPenalty], " & _
             "[fldPricingWeightPenalty2], " & _
             "[fldPricingWeightPenalty3], " & _
             "[fldPricingWeightPenalty4], " & _
             "[fldPricingMinWeight5], " & _
             "[fldPricingMinWeightUnit5], " & _
             "[fldPricingWeightPenalty5], " & _
             "[fldPricingMaxWeight5], " & _
             "[fldPricingMaxWeightUnit5], " & _
             "[fldPricingMinWeight6], " & _
             "[fldPricingMinWeightUnit6], " & _
             "[fldPricingWeightPenalty6], " & _
             "[fldPricingMaxWeight6], " & _
             "[fldPricingMaxWeightUnit6], " & _
             "[fldPricingMinWeight7], " & _
             "[fldPricingMinWeightUnit7], " & _
             "[fldPricingWeightPenalty7], " & _
             "[fldPricingMaxWeight7], " & _
             "[fldPricingMaxWeightUnit7] " & _
             "FROM [Pricing]" ' If columns are added/removed/re-ordered, change here
            ' The filter is built before the ordering is appended because T-SQL requires WHERE to
            ' come before ORDER BY. For example, @fldPricingCode gives ... WHERE [fldPricingCode]
            ' = @fldPricingCode ORDER BY followed by OrderByTerm's result.
            Dim lstWhere As New List(Of String)
            For Each spmParam As SqlClient.SqlParameter In aspParams
                If Not spmParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spmParam.ParameterName)
                End If
                lstWhere.Add("[" & spmParam.ParameterName.Trim("@"c) & "] = " & spmParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            ' ORDER BY is added even when no filter was, so with no parameters the whole table
            ' comes back in the requested order.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using cnSql As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnSql.Open()
                Using cmSql As New SqlClient.SqlCommand(strSql, cnSql)
                    cmSql.CommandTimeout = 30
                    cmSql.Parameters.AddRange(aspParams)
                    Using daSql As New SqlClient.SqlDataAdapter(cmSql)
                        Dim dtPricing As New clsDtPricing
                        daSql.Fill(dtPricing)
                        ' As in the other table methods, an empty result is an empty table owned
                        ' by the caller, not Nothing.
                        Return dtPricing
                    End Using
                End Using
                cnSql.Close()
            End Using
        Catch exSQL As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPricing.GetDataTable: Error retrieving data from table ""Pricing"": " & ex.Message, ex)
        End Try
        Return Nothing
    End Function

    ' Populates a strongly-typed DataTable with filtered data from the [Pricing] table in the pcs database.
    ' Parameters:
    '	aspParams: Parameters named after the fields to filter (WHERE, LIKE for strings) on
    ' Returns: DataTable of T-SQL data, or Nothing
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtPricing
        ' Follows the same filter rules as GetDataRowLike but returns every matching row instead
        ' of only the first. An empty result is an empty table, not Nothing.
        Try
            Dim strSql As String = _
             "SELECT " & _
             "[fldPricingCode], " & _
             "[fldPricingName], " & _
             "[fldPricingMinWeight], " & _
             "[fldPricingMaxWeightUnit], " & _
             "[fldPricingMinFat], " & _
             "[fldPricingMinFatPenalty], " & _
             "[fldPricingMinWeightUnit], " & _
             "[fldPricingMSAPenalty], " & _
             "[fldPricingDentureThreshold], " & _
             "[fldPricingDentureThersholdPenalty], " & _
             "[fldPricingDentureThresholdUnit], " & _
             "[fldPricingDentureLevel1], " & _
             "[fldPricingDentureLevel1Penalty], " & _
             "[fldPricingDentureLevel2], " & _
             "[fldPricingDentureLevel2Penalty], " & _
             "[fldPricingMinWeight2], " & _
             "[fldPricingMaxWeight2], " & _
             "[fldPricingMinWeightUnit2], " & _
             "[fldPricingMaxWeightUnit2], " & _
             "[fldPricingFat1Min], " & _
             "[fldPricingFat1Penalty], " & _
             "[fldPricingFat2Penalty], " & _
             "[fldPricingFat1Max], " & _
             "[fldPricingFat2Max], " & _
             "[fldPricingFat2Min], " & _
             "[fldPricingFat3Min], " & _
             "[fldPricingFat3Max], " & _
             "[fldPricingFat3Penalty], " & _
             "[fldPricingFat4Min], " & _
             "[fldPricingFat4Max], " & _
             "[fldPricingFat4Penalty], " & _
             "[fldPricingFat5Min], " & _
             "[fldPricingFat5Max], " & _
             "[fldPricingFat5Penalty], " & _
             "[fldPricingMaxWeight], " & _
             "[fldPricingMinWeight3], " & _
             "[fldPricingMinWeightUnit3], " & _
             "[fldPricingMaxWeight3], " & _
             "[fldPricingMaxWeightUnit3], " & _
             "[fldPricingMinWeight4], " & _
             "[fldPricingMinWeightUnit4], " & _
             "[fldPricingMaxWeightUnit4], " & _
             "[fldPricingMaxWeight4], " & _
             "[fldPricingWeightPenalty], " & _
             "[fldPricingWeightPenalty2], " & _
             "[fldPricingWeightPenalty3], " & _
             "[fldPricingWeightPenalty4], " & _
             "[fldPricingMinWeight5], " & _
             "[fldPricingMinWeightUnit5], " & _
             "[fldPricingWeightPenalty5], " & _
             "[fldPricingMaxWeight5], " & _
             "[fldPricingMaxWeightUnit5], " & _
             "[fldPricingMinWeight6], " & _
             "[fldPricingMinWeightUnit6], " & _
             "[fldPricingWeightPenalty6], " & _
             "[fldPricingMaxWeight6], " & _
             "[fldPricingMaxWeightUnit6], " & _
             "[fldPricingMinWeight7], " & _
             "[fldPricingMinWeightUnit7], " & _
             "[fldPricingWeightPenalty7], " & _
             "[fldPricingMaxWeight7], " & _
             "[fldPricingMaxWeightUnit7] " & _
             "FROM [Pricing]" ' If columns are added/removed/re-ordered, change here

            Dim lstWhere As New List(Of String)
            For Each spmParam As SqlClient.SqlParameter In aspParams
                If Not spmParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spmParam.ParameterName)
                End If
                ' A String value is compared with LIKE even when it has no '%'. Since '_' stands
                ' for any single character, a value of 'A_1' also matches 'AB1'. Exact string
                ' matching is what GetDataTable(aspParams) gives instead.
                If TypeOf spmParam.Value Is String Then
                    lstWhere.Add("[" & spmParam.ParameterName.Trim("@"c) & "] LIKE " & spmParam.ParameterName)
                Else
                    lstWhere.Add("[" & spmParam.ParameterName.Trim("@"c) & "] = " & spmParam.ParameterName)
                End If
            Next
            ' No parameters means no WHERE clause, so the whole table is returned.
            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            Using cnSql As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnSql.Open()
                Using cmSql As New SqlClient.SqlCommand(strSql, cnSql)
                    cmSql.CommandTimeout = 30
                    cmSql.Parameters.AddRange(aspParams)
                    Using daSql As New SqlClient.SqlDataAdapter(cmSql)
                        Dim dtPricing As New clsDtPricing
                        daSql.Fill(dtPricing)
                        Return dtPricing
                    End Using
                End Using
                cnSql.Close()
            End Using
        Catch exSQL As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException, so the SqlException details stay
            ' available to callers.
            Throw New ApplicationException("clsDbPricing.GetDataTable: Error retrieving data from table ""Pricing"": " & ex.Message, ex)
        End Try
        Return Nothing
    End Function

End Class
