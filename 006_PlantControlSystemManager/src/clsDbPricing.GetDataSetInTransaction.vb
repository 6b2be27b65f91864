Imports System.Data.SqlTypes
Imports System.Data.SqlClient
Imports System.Threading
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbPricing

#Region "Reading records"

#Region "GetDataTable function"

    ''' <summary>
    '''  Retrieves a DataTable containing selected records from the "Pricing" table,
    '''  sorted according to the supplied ORDER BY constraint.
    '''  Throws an exception if a database-related error occurs.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(strOrderBy As String, _
                                                ByVal scConnection As _
                                                SqlConnection, ByVal stTransaction As SqlTransaction, _
                                                ByVal ParamArray aspParams() As SqlParameter) As clsDtPricing
        ' Filters by column values named by the parameters and sorts by strOrderBy. Every failure
        ' reaches the caller as an ApplicationException whose InnerException holds the cause,
        ' including the name and ORDER BY checks below.
        Try

            Dim strSQL As String
            Dim sp As SqlParameter
            Dim asClauses As New List(Of String)

            ' The same column list is repeated in every method of this class. A column added,
            ' removed or renamed must change in each copy and in clsDtPricing and clsDsPricing.
            ' Column names must match the table exactly as written here.
            strSQL = "SELECT [fldPricingCode], [fldPricingName], " & _
                     "[fldPricingMinWeight], [fldPricingMaxWeightUnit], [fldPricingMinFat], [fldPricingMinFatPenalty], [fldPricingMinWeightUnit], [fldPricingMSAPenalty], [fldPricingDentureThreshold], [fldPricingDentureThersholdPenalty], [fldPricingDentureThresholdUnit], [fldPricingDentureLevel1], [fldPricingDentureLevel1Penalty], [fldPricingDentureLevel2], [fldPricingDentureLevel2Penalty], [fldPricingMinWeight2], [fldPricingMaxWeight2], [fldPricingMinWeightUnit2], [fldPricingMaxWeightUnit2], [fldPricingFat1Min], [fldPricingFat1Penalty], [fldPricingFat2Penalty], [fldPricingFat1Max], [fldPricingFat2Max], [fldPricingFat2Min], [fldPricingFat3Min], [fldPricingFat3Max], [fldPricingFat3Penalty], [fldPricingFat4Min], [fldPricingFat4Max], [fldPricingFat4Penalty], [fldPricingFat5Min], [fldPricingFat5Max], [fldPricingFat5Penalty], [fldPricingMaxWeight], [fldPricingMinWeight3], [fldPricingMinWeightUnit3], [fldPricingMaxWeight3], [fldPricingMaxWeightUnit3], [fldPricingMinWeight4], [fldPricingMinWeightUnit4], [fldPricingMaxWeightUnit4], [fldPricingMaxWeight4], [fldPricingWeightPenalty], [fldPricingWeightPenalty2], [fldPricingWeightPenalty3], [fldPricingWeightPenalty4], [fldPricingMinWeight5], [fldPricingMinWeightUnit5], [fldPricingWeightPenalty5], [fldPricingMaxWeight5], [fldPricingMaxWeightUnit5], [fldPricingMinWeight6], [fldPricingMinWeightUnit6], [fldPricingWeightPenalty6], [fldPricingMaxWeight6], [fldPricingMaxWeightUnit6], [fldPricingMinWeight7], [fldPricingMinWeightUnit7], [fldPricingWeightPenalty7], [fldPricingMaxWeight7], [fldPricingMaxWeightUnit7] " & _
                     "FROM [Pricing]"

            For Each sp In aspParams
                If sp.ParameterName.StartsWith("@") = False Then
                    ' This throw sits inside the Try, so the caller gets it wrapped by the general
                    ' handler below, with this exception as InnerException. The parameter name
                    ' without its '@' is used as the column name, so "@fldPricingMinFat" filters
                    ' [fldPricingMinFat].
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        sp.ParameterName)
                Else
                    If TypeOf sp.Value Is String Then
                        ' String values are compared with LIKE, so the caller supplies any
                        ' wildcards. "Std%" matches every value starting with Std, while "Std"
                        ' alone matches only that text. The characters _ and [ inside the value
                        ' are also read as pattern characters.
                        asClauses.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
                    Else
                        ' Values that are not strings, including DBNull, use equality. Under the
                        ' default ANSI_NULLS setting, "= NULL" matches no rows, so a DBNull value
                        ' returns an empty result rather than the rows holding NULL.
                        asClauses.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
                    End If
                End If
            Next sp

            If asClauses.Count > 0 Then
                ' Conditions are combined with AND. Example: @fldPricingName = "Std%" and
                ' @fldPricingMinFat = 3 give " WHERE [fldPricingName] LIKE @fldPricingName AND
                ' [fldPricingMinFat] = @fldPricingMinFat". With no parameters there is no WHERE,
                ' and every row is returned.
                strSQL &= " WHERE " & Join(asClauses.ToArray, " AND ")
            End If

            ' The sort text cannot be sent as a parameter, so it is limited to column names,
            ' each with an optional ASC or DESC. Quotes, semicolons, dashes and parentheses are
            ' rejected. Callers must pass at least one column, such as "[fldPricingName] DESC".
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause.")
            End If

            ' ORDER BY must follow WHERE in the statement, so this append has to stay after the
            ' conditions are joined.
            strSQL += " ORDER BY " + OrderByTerm(strOrderBy)

            Using scCommand As SqlCommand = New SqlCommand(strSQL, _
                scConnection, stTransaction)

                ' The timeout is in seconds; a slower query fails and reaches the caller as
                ' ApplicationException. The supplied parameters are attached to this command next.
                ' A SqlParameter can belong to only one command's collection, so callers must pass
                ' new parameter objects on each call.
                scCommand.CommandTimeout = 30

                'Add all supplied parameters to the command
                scCommand.Parameters.AddRange(aspParams)

                'Fill a DataTable
                Using sdaAdapter As SqlDataAdapter = _
                    New SqlDataAdapter(scCommand)
                    GetDataTableLikeSort = New clsDtPricing
                    ' Fill maps result columns to the typed table by name, so the SELECT list must
                    ' stay in step with clsDtPricing. No matching rows leaves the table empty
                    ' rather than raising an error.
                    sdaAdapter.Fill(GetDataTableLikeSort)
                End Using

            End Using

        Catch ex As ThreadAbortException

            ' Rethrown unchanged so a thread abort keeps its type instead of being wrapped as an
            ' ApplicationException by the handler below.
            Throw

        Catch ex As Exception
            'An error occurred retrieving the data

            Throw New ApplicationException(
                "clsDbPricing.GetDataTable: " & _
                "Error retrieving data from table " & _
                """Pricing"": " & _
                ex.Message, ex)
        End Try

    End Function

    Friend Shared Function GetDataTable(ByVal scConnection As _
        SqlConnection, ByVal stTransaction As SqlTransaction, strfldPricingCode As String) As clsDtPricing
        ' Returns the rows whose code equals strfldPricingCode. An unknown code gives an empty
        ' table.
        Try

            Dim strSQL As String

            strSQL = "SELECT [fldPricingCode], [fldPricingName], " & _
                     "[fldPricingMinWeight], [fldPricingMaxWeightUnit], [fldPricingMinFat], [fldPricingMinFatPenalty], [fldPricingMinWeightUnit], [fldPricingMSAPenalty], [fldPricingDentureThreshold], [fldPricingDentureThersholdPenalty], [fldPricingDentureThresholdUnit], [fldPricingDentureLevel1], [fldPricingDentureLevel1Penalty], [fldPricingDentureLevel2], [fldPricingDentureLevel2Penalty], [fldPricingMinWeight2], [fldPricingMaxWeight2], [fldPricingMinWeightUnit2], [fldPricingMaxWeightUnit2], [fldPricingFat1Min], [fldPricingFat1Penalty], [fldPricingFat2Penalty], [fldPricingFat1Max], [fldPricingFat2Max], [fldPricingFat2Min], [fldPricingFat3Min], [fldPricingFat3Max], [fldPricingFat3Penalty], [fldPricingFat4Min], [fldPricingFat4Max], [fldPricingFat4Penalty], [fldPricingFat5Min], [fldPricingFat5Max], [fldPricingFat5Penalty], [fldPricingMaxWeight], [fldPricingMinWeight3], [fldPricingMinWeightUnit3], [fldPricingMaxWeight3], [fldPricingMaxWeightUnit3], [fldPricingMinWeight4], [fldPricingMinWeightUnit4], [fldPricingMaxWeightUnit4], [fldPricingMaxWeight4], [fldPricingWeightPenalty], [fldPricingWeightPenalty2], [fldPricingWeightPenalty3], [fldPricingWeightPenalty4], [fldPricingMinWeight5], [fldPricingMinWeightUnit5], [fldPricingWeightPenalty5], [fldPricingMaxWeight5], [fldPricingMaxWeightUnit5], [fldPricingMinWeight6], [fldPricingMinWeightUnit6], [fldPricingWeightPenalty6], [fldPricingMaxWeight6], [fldPricingMaxWeightUnit6], [fldPricingMinWeight7], [fldPricingMinWeightUnit7], [fldPricingWeightPenalty7], [fldPricingMaxWeight7], [fldPricingMaxWeightUnit7] " & _
                     "FROM [Pricing]" & _
                     " WHERE [fldPricingCode] = @fldPricingCode"

            Using scCommand As SqlCommand = New SqlCommand(strSQL, _
                scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                ' AddWithValue takes its type from the String argument. A Nothing code leaves the
                ' parameter without a value, so the server reports it as not supplied and the call
                ' fails with ApplicationException.
                scCommand.Parameters.AddWithValue("@fldPricingCode", strfldPricingCode)

                'Fill a DataTable
                Using sdaAdapter As SqlDataAdapter = _
                    New SqlDataAdapter(scCommand)
                    GetDataTable = New clsDtPricing
                    sdaAdapter.Fill(GetDataTable)

                End Using

            End Using

        Catch ex As ThreadAbortException

            Throw

        Catch ex As Exception
            'An error occurred retrieving the data

            Throw New ApplicationException( _
                "clsDbPricing.GetDataTable: " & _
                "Error retrieving data from table " & _
                """Pricing"": " & _
                ex.Message, ex)
        End Try

    End Function

    Friend Shared Function GetDataTableSort(strOrderBy As String, scConnection As _
        SqlConnection, ByVal stTransaction As SqlTransaction, strfldPricingCode As String) As clsDtPricing
        Try

            Dim strSQL As String

            ' The check runs before the statement is built. It allows the same characters as in
            ' GetDataTableLikeSort, and an empty value leaves the rows unsorted.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause.")
            End If

            ' The code is bound as a parameter, while strOrderBy is concatenated into the text,
            ' which is why only strOrderBy is checked above.
            strSQL = "SELECT [fldPricingCode], [fldPricingName], " & _
                     "[fldPricingMinWeight], [fldPricingMaxWeightUnit], [fldPricingMinFat], [fldPricingMinFatPenalty], [fldPricingMinWeightUnit], [fldPricingMSAPenalty], [fldPricingDentureThreshold], [fldPricingDentureThersholdPenalty], [fldPricingDentureThresholdUnit], [fldPricingDentureLevel1], [fldPricingDentureLevel1Penalty], [fldPricingDentureLevel2], [fldPricingDentureLevel2Penalty], [fldPricingMinWeight2], [fldPricingMaxWeight2], [fldPricingMinWeightUnit2], [fldPricingMaxWeightUnit2], [fldPricingFat1Min], [fldPricingFat1Penalty], [fldPricingFat2Penalty], [fldPricingFat1Max], [fldPricingFat2Max], [fldPricingFat2Min], [fldPricingFat3Min], [fldPricingFat3Max], [fldPricingFat3Penalty], [fldPricingFat4Min], [fldPricingFat4Max], [fldPricingFat4Penalty], [fldPricingFat5Min], [fldPricingFat5Max], [fldPricingFat5Penalty], [fldPricingMaxWeight], [fldPricingMinWeight3], [fldPricingMinWeightUnit3], [fldPricingMaxWeight3], [fldPricingMaxWeightUnit3], [fldPricingMinWeight4], [fldPricingMinWeightUnit4], [fldPricingMaxWeightUnit4], [fldPricingMaxWeight4], [fldPricingWeightPenalty], [fldPricingWeightPenalty2], [fldPricingWeightPenalty3], [fldPricingWeightPenalty4], [fldPricingMinWeight5], [fldPricingMinWeightUnit5], [fldPricingWeightPenalty5], [fldPricingMaxWeight5], [fldPricingMaxWeightUnit5], [fldPricingMinWeight6], [fldPricingMinWeightUnit6], [fldPricingWeightPenalty6], [fldPricingMaxWeight6], [fldPricingMaxWeightUnit6], [fldPricingMinWeight7], [fldPricingMinWeightUnit7], [fldPricingWeightPenalty7], [fldPricingMaxWeight7], [fldPricingMaxWeightUnit7] " & _
                     "FROM [Pricing]" & _
                     " WHERE [fldPricingCode] = @fldPricingCode" & _
                     " ORDER BY " + OrderByTerm(strOrderBy)

            Using scCommand As SqlCommand = New SqlCommand(strSQL, _
                scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddWithValue("@fldPricingCode", strfldPricingCode)

                'Fill a DataTable
                Using sdaAdapter As SqlDataAdapter = _
                    New SqlDataAdapter(scCommand)
                    GetDataTableSort = New clsDtPricing
                    sdaAdapter.Fill(GetDataTableSort)
                End Using

            End Using

        Catch ex As ThreadAbortException

            Throw

        Catch ex As Exception
            'An error occurred retrieving the data

            Throw New ApplicationException( _
                "clsDbPricing.GetDataTable: " & _
                "Error retrieving data from table " & _
                """Pricing"": " & _
                ex.Message, ex)
        End Try

    End Function

#End Region

#Region "GetDataSet function"

    ''' <summary>
    '''  Retrieves a DataSet containing all records from the "Pricing" table.
    '''  Throws an exception if a database-related error occurs.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As _
        SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsPricing
        ' Returns every row with no filter, so the result grows with the table.
        Try

            Dim strSQL As String

            strSQL = "SELECT [fldPricingCode], [fldPricingName], " & _
                     "[fldPricingMinWeight], [fldPricingMaxWeightUnit], [fldPricingMinFat], [fldPricingMinFatPenalty], [fldPricingMinWeightUnit], [fldPricingMSAPenalty], [fldPricingDentureThreshold], [fldPricingDentureThersholdPenalty], [fldPricingDentureThresholdUnit], [fldPricingDentureLevel1], [fldPricingDentureLevel1Penalty], [fldPricingDentureLevel2], [fldPricingDentureLevel2Penalty], [fldPricingMinWeight2], [fldPricingMaxWeight2], [fldPricingMinWeightUnit2], [fldPricingMaxWeightUnit2], [fldPricingFat1Min], [fldPricingFat1Penalty], [fldPricingFat2Penalty], [fldPricingFat1Max], [fldPricingFat2Max], [fldPricingFat2Min], [fldPricingFat3Min], [fldPricingFat3Max], [fldPricingFat3Penalty], [fldPricingFat4Min], [fldPricingFat4Max], [fldPricingFat4Penalty], [fldPricingFat5Min], [fldPricingFat5Max], [fldPricingFat5Penalty], [fldPricingMaxWeight], [fldPricingMinWeight3], [fldPricingMinWeightUnit3], [fldPricingMaxWeight3], [fldPricingMaxWeightUnit3], [fldPricingMinWeight4], [fldPricingMinWeightUnit4], [fldPricingMaxWeightUnit4], [fldPricingMaxWeight4], [fldPricingWeightPenalty], [fldPricingWeightPenalty2], [fldPricingWeightPenalty3], [fldPricingWeightPenalty4], [fldPricingMinWeight5], [fldPricingMinWeightUnit5], [fldPricingWeightPenalty5], [fldPricingMaxWeight5], [fldPricingMaxWeightUnit5], [fldPricingMinWeight6], [fldPricingMinWeightUnit6], [fldPricingWeightPenalty6], [fldPricingMaxWeight6], [fldPricingMaxWeightUnit6], [fldPricingMinWeight7], [fldPricingMinWeightUnit7], [fldPricingWeightPenalty7], [fldPricingMaxWeight7], [fldPricingMaxWeightUnit7] " & _
                     "FROM [Pricing]"

            Using scCommand As SqlCommand = New SqlCommand(strSQL, _
                scConnection, stTransaction)

                ' Timeout in seconds. A slower query fails with ApplicationException.
                scCommand.CommandTimeout = 30

                'Fill a DataSet
                Using sdaAdapter As SqlDataAdapter = _
                    New SqlDataAdapter(scCommand)
                    GetDataSet = New clsDsPricing
                    ' "Pricing" must match the table name inside clsDsPricing. Fill puts the rows
                    ' in the table of that name, and a different name would put them in a new
                    ' untyped table instead.
                    sdaAdapter.Fill(GetDataSet, "Pricing")
                End Using

            End Using

        Catch ex As ThreadAbortException

            Throw

        Catch ex As Exception
            'An error occurred retrieving the data

            Throw New ApplicationException(
                "clsDbPricing.GetDataSet: " & _
                "Error retrieving data from table " & _
                """Pricing"": " & _
                ex.Message, ex)
        End Try

    End Function 'GetDataSet

#End Region

#Region "GetDataSetSort function"
    ''' <summary>
    ''' Retrieves a DataSet containing all records from the "Pricing" table 
    ''' sorted according to the supplied ORDER BY constraint.
    ''' Throws an exception if a database related error occurs.
    ''' </summary>
    Friend Shared Function GetDataSetSort(strOrderBy As String, _
                                          ByVal scConnection As SqlConnection, _
                                          ByVal stTransaction As SqlTransaction) As clsDsPricing
        ' Sorts all rows. strOrderBy is the only caller text placed into the statement, hence the
        ' check below.
        Try

            Dim strSQL As String

            ' Same character check as GetDataTableLikeSort. An empty value leaves the rows unsorted.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause.")
            End If

            strSQL = "SELECT [fldPricingCode], [fldPricingName], " & _
                     "[fldPricingMinWeight], [fldPricingMaxWeightUnit], [fldPricingMinFat], [fldPricingMinFatPenalty], [fldPricingMinWeightUnit], [fldPricingMSAPenalty], [fldPricingDentureThreshold], [fldPricingDentureThersholdPenalty], [fldPricingDentureThresholdUnit], [fldPricingDentureLevel1], [fldPricingDentureLevel1Penalty], [fldPricingDentureLevel2], [fldPricingDentureLevel2Penalty], [fldPricingMinWeight2], [fldPricingMaxWeight2], [fldPricingMinWeightUnit2], [fldPricingMaxWeightUnit2], [fldPricingFat1Min], [fldPricingFat1Penalty], [fldPricingFat2Penalty], [fldPricingFat1Max], [fldPricingFat2Max], [fldPricingFat2Min], [fldPricingFat3Min], [fldPricingFat3Max], [fldPricingFat3Penalty], [fldPricingFat4Min], [fldPricingFat4Max], [fldPricingFat4Penalty], [fldPricingFat5Min], [fldPricingFat5Max], [fldPricingFat5Penalty], [fldPricingMaxWeight], [fldPricingMinWeight3], [fldPricingMinWeightUnit3], [fldPricingMaxWeight3], [fldPricingMaxWeightUnit3], [fldPricingMinWeight4], [fldPricingMinWeightUnit4], [fldPricingMaxWeightUnit4], [fldPricingMaxWeight4], [fldPricingWeightPenalty], [fldPricingWeightPenalty2], [fldPricingWeightPenalty3], [fldPricingWeightPenalty4], [fldPricingMinWeight5], [fldPricingMinWeightUnit5], [fldPricingWeightPenalty5], [fldPricingMaxWeight5], [fldPricingMaxWeightUnit5], [fldPricingMinWeight6], [fldPricingMinWeightUnit6], [fldPricingWeightPenalty6], [fldPricingMaxWeight6], [fldPricingMaxWeightUnit6], [fldPricingMinWeight7], [fldPricingMinWeightUnit7], [fldPricingWeightPenalty7], [fldPricingMaxWeight7], [fldPricingMaxWeightUnit7] " & _
                     "FROM [Pricing]" & _
                   " ORDER BY " + OrderByTerm(strOrderBy)

            Using scCommand As SqlCommand = _
                New SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                'Fill a DataSet
                Using sdaAdapter As SqlDataAdapter = _
                    New SqlDataAdapter(scCommand)
                    GetDataSetSort = New clsDsPricing
                    ' The table name must match the one inside clsDsPricing.
                    sdaAdapter.Fill(GetDataSetSort, "Pricing")
                End Using

            End Using

        Catch ex As ThreadAbortException

            Throw

        Catch ex As Exception
            'An error occurred retrieving the data

            Throw New ApplicationException(
               "clsDbPricing.GetDataSet: " & _
               "Error retrieving data from table " & _
               """Pricing"": " & _
                 ex.Message, ex)
        End Try

    End Function 'GetDataSetSort


#End Region

#Region "GetDataSet function using WHERE clause"

    ''' <summary>
    '''  Retrieves a DataSet containing selected records from the "Pricing" table.
    '''  A parameterized where clause is supplied as an argument to this method.
    '''  Throws an exception if a database related error occurs.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As _
        SqlConnection, ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() _
        As SqlParameter) As clsDsPricing

        ' Unlike GetDataSetLike, every value here, strings included, is compared with "=", so %
        ' and _ in a value are matched literally.
        Try

            Dim strSQL As String        'SQL command to be executed
            Dim sp As SqlParameter      'Used as a single SQL parameter
            Dim asClauses As New List(Of String) 'Holds SQL condition clauses

            'The select statement to be used to retrieve data.
            strSQL = "SELECT [fldPricingCode], [fldPricingName], " & _
                     "[fldPricingMinWeight], [fldPricingMaxWeightUnit], [fldPricingMinFat], [fldPricingMinFatPenalty], [fldPricingMinWeightUnit], [fldPricingMSAPenalty], [fldPricingDentureThreshold], [fldPricingDentureThersholdPenalty], [fldPricingDentureThresholdUnit], [fldPricingDentureLevel1], [fldPricingDentureLevel1Penalty], [fldPricingDentureLevel2], [fldPricingDentureLevel2Penalty], [fldPricingMinWeight2], [fldPricingMaxWeight2], [fldPricingMinWeightUnit2], [fldPricingMaxWeightUnit2], [fldPricingFat1Min], [fldPricingFat1Penalty], [fldPricingFat2Penalty], [fldPricingFat1Max], [fldPricingFat2Max], [fldPricingFat2Min], [fldPricingFat3Min], [fldPricingFat3Max], [fldPricingFat3Penalty], [fldPricingFat4Min], [fldPricingFat4Max], [fldPricingFat4Penalty], [fldPricingFat5Min], [fldPricingFat5Max], [fldPricingFat5Penalty], [fldPricingMaxWeight], [fldPricingMinWeight3], [fldPricingMinWeightUnit3], [fldPricingMaxWeight3], [fldPricingMaxWeightUnit3], [fldPricingMinWeight4], [fldPricingMinWeightUnit4], [fldPricingMaxWeightUnit4], [fldPricingMaxWeight4], [fldPricingWeightPenalty], [fldPricingWeightPenalty2], [fldPricingWeightPenalty3], [fldPricingWeightPenalty4], [fldPricingMinWeight5], [fldPricingMinWeightUnit5], [fldPricingWeightPenalty5], [fldPricingMaxWeight5], [fldPricingMaxWeightUnit5], [fldPricingMinWeight6], [fldPricingMinWeightUnit6], [fldPricingWeightPenalty6], [fldPricingMaxWeight6], [fldPricingMaxWeightUnit6], [fldPricingMinWeight7], [fldPricingMinWeightUnit7], [fldPricingWeightPenalty7], [fldPricingMaxWeight7], [fldPricingMaxWeightUnit7] " & _
                     "FROM [Pricing]"

            'Append a where clause containing parameters supplied to this method
            'to the sql string.
            For Each sp In aspParams

                'Append the condition to the WHERE clause. 
                'Brackets are added in case the column name contains spaces.
                If sp.ParameterName.StartsWith("@") = False Then
                    ' Thrown inside the Try, so the caller receives it wrapped in the
                    ' ApplicationException built by the general handler.
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        sp.ParameterName)
                Else
                    ' The parameter name without its '@' becomes the column name, so each
                    ' parameter must be named after a column of Pricing.
                    asClauses.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)

                End If
            Next sp

            'If one or more conditions have been supplied append them
            'to the SQL command's WHERE clause.
            If asClauses.Count > 0 Then
                ' With no parameters the statement has no WHERE, and every row is returned.
                strSQL &= " WHERE " & Join(asClauses.ToArray, " AND ")
            End If


            'Execute the select statement to fill the DataSet
            Using scCommand As SqlCommand = New SqlCommand( _
               strSQL, scConnection, stTransaction)

                ' Timeout in seconds. The parameters attached below can belong to only one
                ' command's collection, so pass new objects on each call.
                scCommand.CommandTimeout = 30

                'Add all supplied parameters to the command
                scCommand.Parameters.AddRange(aspParams)

                'Fill a DataSet
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    GetDataSet = New clsDsPricing
                    ' The table name must match the one inside clsDsPricing so rows fill the typed
                    ' table.
                    sdaAdapter.Fill(GetDataSet, "Pricing")
                End Using

            End Using

            'Check for all possible errors
        Catch ex As ThreadAbortException

            ' Rethrown unchanged so a thread abort is not wrapped as an ApplicationException.
            Throw

        Catch ex As Exception
            'An error occured retrieving the data
            Throw New ApplicationException(
                "clsDbPricing.GetDataSet: " & _
                "Error retrieving data from table " & _
                """Pricing"": " & ex.Message, ex)

        End Try


    End Function 'GetDataSet

#End Region

#Region "GetDataSetSort function using WHERE clause"

    ''' <summary>
    '''  Retrieves a DataSet containing selected records from the "Pricing" table
    '''  after sorting according to the supplied ORDER BY constraint.
    '''  A parameterized where clause is supplied as an argument to this method.
    '''  Throws an exception if a database related error occurs.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
        ByVal scConnection As _
        SqlConnection, ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() _
        As SqlParameter) As clsDsPricing

        ' Filters with equality on each parameter, then sorts. The WHERE clause is built first
        ' because ORDER BY has to come after it.
        Try

            Dim strSQL As String        'SQL command to be executed
            Dim sp As SqlParameter      'Used as a single SQL parameter
            Dim asClauses As New List(Of String) 'Holds SQL condition clauses

            'The select statement to be used to retrieve data.
            strSQL = "SELECT [fldPricingCode], [fldPricingName], " & _
                     "[fldPricingMinWeight], [fldPricingMaxWeightUnit], [fldPricingMinFat], [fldPricingMinFatPenalty], [fldPricingMinWeightUnit], [fldPricingMSAPenalty], [fldPricingDentureThreshold], [fldPricingDentureThersholdPenalty], [fldPricingDentureThresholdUnit], [fldPricingDentureLevel1], [fldPricingDentureLevel1Penalty], [fldPricingDentureLevel2], [fldPricingDentureLevel2Penalty], [fldPricingMinWeight2], [fldPricingMaxWeight2], [fldPricingMinWeightUnit2], [fldPricingMaxWeightUnit2], [fldPricingFat1Min], [fldPricingFat1Penalty], [fldPricingFat2Penalty], [fldPricingFat1Max], [fldPricingFat2Max], [fldPricingFat2Min], [fldPricingFat3Min], [fldPricingFat3Max], [fldPricingFat3Penalty], [fldPricingFat4Min], [fldPricingFat4Max], [fldPricingFat4Penalty], [fldPricingFat5Min], [fldPricingFat5Max], [fldPricingFat5Penalty], [fldPricingMaxWeight], [fldPricingMinWeight3], [fldPricingMinWeightUnit3], [fldPricingMaxWeight3], [fldPricingMaxWeightUnit3], [fldPricingMinWeight4], [fldPricingMinWeightUnit4], [fldPricingMaxWeightUnit4], [fldPricingMaxWeight4], [fldPricingWeightPenalty], [fldPricingWeightPenalty2], [fldPricingWeightPenalty3], [fldPricingWeightPenalty4], [fldPricingMinWeight5], [fldPricingMinWeightUnit5], [fldPricingWeightPenalty5], [fldPricingMaxWeight5], [fldPricingMaxWeightUnit5], [fldPricingMinWeight6], [fldPricingMinWeightUnit6], [fldPricingWeightPenalty6], [fldPricingMaxWeight6], [fldPricingMaxWeightUnit6], [fldPricingMinWeight7], [fldPricingMinWeightUnit7], [fldPricingWeightPenalty7], [fldPricingMaxWeight7], [fldPricingMaxWeightUnit7] " & _
                     "FROM [Pricing]"

            'Append a where clause containing parameters supplied to this method
            'to the sql string.
            For Each sp In aspParams

                'Append the condition to the WHERE clause. 
                'Brackets are added in case the column name contains spaces.
                If sp.ParameterName.StartsWith("@") = False Then
                    ' Thrown inside the Try, so the caller receives it wrapped by the general
                    ' handler below.
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        sp.ParameterName)
                Else
                    asClauses.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)

                End If
            Next sp

            'If one or more conditions have been supplied append them
            'to the SQL command's WHERE clause.
            If asClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(asClauses.ToArray, " AND ")
            End If

            ' Same character check as the other sort methods.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause.")
            End If

            ' Appended after WHERE, as the statement syntax requires.
            strSQL += " ORDER BY " + OrderByTerm(strOrderBy)
            'Execute the select statement to fill the DataSet
            Using scCommand As SqlCommand = New SqlCommand( _
               strSQL, scConnection, stTransaction)

                ' Timeout in seconds. Parameter objects attached below cannot be reused in another
                ' command.
                scCommand.CommandTimeout = 30

                'Add all supplied parameters to the command
                scCommand.Parameters.AddRange(aspParams)

                'Fill a DataSet
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    GetDataSetSort = New clsDsPricing
                    ' The table name must match the one inside clsDsPricing.
                    sdaAdapter.Fill(GetDataSetSort, "Pricing")
                End Using
            End Using
            'Check for all possible errors
        Catch ex As ThreadAbortException

            Throw

        Catch ex As Exception
            'An error occured retrieving the data
            Throw New ApplicationException(
                "clsDbPricing.GetDataSet: " & _
                "Error retrieving data from table " & _
                """Pricing"": " & ex.Message, ex)

        End Try


    End Function 'GetDataSetSort

#End Region

#Region "GetDataSetLike function using WHERE clause"

    ''' <summary>
    '''  Retrieves a DataSet containing selected records from the "Pricing" table.
    '''  A parameterized where clause is supplied as an argument to this method.
    '''  String values are matched with LIKE, all other values with equality.
    '''  Throws an exception if a database related error occurs.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As _
        SqlConnection, ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() _
        As SqlParameter) As clsDsPricing

        ' String values use LIKE, so callers add their own wildcards. Other values, DBNull
        ' included, use equality, which never matches NULL under default settings.
        Try

            Dim strSQL As String        'SQL command to be executed
            Dim sp As SqlParameter      'Used as a single SQL parameter
            Dim asClauses As New List(Of String) 'Holds SQL condition clauses

            'The select statement to be used to retrieve data.
            strSQL = "SELECT [fldPricingCode], [fldPricingName], " & _
                     "[fldPricingMinWeight], [fldPricingMaxWeightUnit], [fldPricingMinFat], [fldPricingMinFatPenalty], [fldPricingMinWeightUnit], [fldPricingMSAPenalty], [fldPricingDentureThreshold], [fldPricingDentureThersholdPenalty], [fldPricingDentureThresholdUnit], [fldPricingDentureLevel1], [fldPricingDentureLevel1Penalty], [fldPricingDentureLevel2], [fldPricingDentureLevel2Penalty], [fldPricingMinWeight2], [fldPricingMaxWeight2], [fldPricingMinWeightUnit2], [fldPricingMaxWeightUnit2], [fldPricingFat1Min], [fldPricingFat1Penalty], [fldPricingFat2Penalty], [fldPricingFat1Max], [fldPricingFat2Max], [fldPricingFat2Min], [fldPricingFat3Min], [fldPricingFat3Max], [fldPricingFat3Penalty], [fldPricingFat4Min], [fldPricingFat4Max], [fldPricingFat4Penalty], [fldPricingFat5Min], [fldPricingFat5Max], [fldPricingFat5Penalty], [fldPricingMaxWeight], [fldPricingMinWeight3], [fldPricingMinWeightUnit3], [fldPricingMaxWeight3], [fldPricingMaxWeightUnit3], [fldPricingMinWeight4], [fldPricingMinWeightUnit4], [fldPricingMaxWeightUnit4], [fldPricingMaxWeight4], [fldPricingWeightPenalty], [fldPricingWeightPenalty2], [fldPricingWeightPenalty3], [fldPricingWeightPenalty4], [fldPricingMinWeight5], [fldPricingMinWeightUnit5], [fldPricingWeightPenalty5], [fldPricingMaxWeight5], [fldPricingMaxWeightUnit5], [fldPricingMinWeight6], [fldPricingMinWeightUnit6], [fldPricingWeightPenalty6], [fldPricingMaxWeight6], [fldPricingMaxWeightUnit6], [fldPricingMinWeight7], [fldPricingMinWeightUnit7], [fldPricingWeightPenalty7], [fldPricingMaxWeight7], [fldPricingMaxWeightUnit7] " & _
                     "FROM [Pricing]"

            'Append a where clause containing parameters supplied to this method
            'to the sql string.
            For Each sp In aspParams

                'Append the condition to the WHERE clause. 
                'All string values will use the LIKE SQL keyword
                'Brackets are added in case the column name contains spaces.
                If sp.ParameterName.StartsWith("@") = False Then
                    ' Thrown inside the Try, so the caller receives it wrapped by the general
                    ' handler below.
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        sp.ParameterName)
                Else
                    If TypeOf sp.Value Is String Then
                        ' A string without % or _ behaves as an exact match. "Std%" matches every
                        ' value starting with Std.
                        asClauses.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
                    Else
                        asClauses.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
                    End If
                End If

            Next sp

            'If one or more conditions have been supplied append them
            'to the SQL command's WHERE clause.
            If asClauses.Count > 0 Then
                ' Conditions are joined with AND. No parameters means no WHERE and all rows.
                strSQL &= " WHERE " & Join(asClauses.ToArray, " AND ")
            End If


            'Execute the select statement to fill the DataSet
            Using scCommand As SqlCommand = New SqlCommand( _
                        strSQL, scConnection, stTransaction)

                ' Timeout in seconds. Parameter objects attached below cannot be reused in another
                ' command.
                scCommand.CommandTimeout = 30

                'Add all supplied parameters to the command
                scCommand.Parameters.AddRange(aspParams)

                'Fill a DataSet
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    GetDataSetLike = New clsDsPricing
                    ' The table name must match the one inside clsDsPricing.
                    sdaAdapter.Fill(GetDataSetLike, "Pricing")
                End Using

            End Using

            'Check for all possible errors
        Catch ex As ThreadAbortException

            Throw

        Catch ex As Exception
            'An error occured retrieving the data
            Throw New ApplicationException(
                "clsDbPricing.GetDataSet: " & _
                "Error retrieving data from table " & _
                """Pricing"": " & ex.Message, ex)

        End Try


    End Function 'GetDataSetLike

#End Region

#End Region
End Class
