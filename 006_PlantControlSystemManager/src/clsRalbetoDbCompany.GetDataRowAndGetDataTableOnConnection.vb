' Reads rows of the Company table into the typed table clsRalbetoDtCompany and returns either the
' first row of the result (GetDataRow, GetDataRowLike) or the whole filled table (GetDataTable,
' GetDataTableSort, GetDataTableLike). Each query method runs one SELECT of the same column list
' through a SqlDataAdapter on a connection the caller supplies, with a 15-second command timeout.
' The ParamArray overloads turn each SqlParameter into a WHERE condition on the column named by
' that parameter and join the conditions with AND. The Sort overloads append an ORDER BY clause
' that BuildOrderBy rebuilds from the names in astrSortColumns. Failures other than thread aborts
' reach the caller as ApplicationException, with the original exception as InnerException.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbCompany

#Region "Company Methods GetDataRow"

    ''' <summary>
    ''' Returns the first row of the unfiltered Company table, or Nothing when the table is empty.
    ''' The query has no WHERE or ORDER BY, so SQL Server decides which row comes first, and two
    ''' calls need not return the same company.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsRalbetoDrCompany
        Dim drReturn As clsRalbetoDrCompany = Nothing

        Try

            ' The same column list appears in every query method and in astrSortColumns, so a
            ' change to the table's columns has to be made in each copy.
            Dim strSql As String =
            "SELECT " &
            "[CompanyID], [SuburbID], [CompanyName], [CompanyAddress], [StateID], " &
                 "[CompanyPricingLevel], [CompanyInactive], [CompanyWebsite], " &
                 "[CompanyTruckRunNo], [CompanyDeliveryPriority], [CompanyTerminalNo], " &
                 "[CompanyTypeID], [CompanyCode], [CompanyPostalAddress], [CompanyStatus], " &
                 "[CompanyEditDate], [CompanyRebate], [GroupID], [CompanyCreditDays], " &
                 "[CompanyRequiresOrderNo], [CompanyEmailAddress], [CompanyFax], [CompanyTel], " &
                 "[CompanyCustomText3], [CompanyCustomText2], [CompanyCustomText1], " &
                 "[CompanyCustomText5], [CompanyCustomText4], [CompanyStandingOrderNoDate], " &
                 "[CompanyStandingOrderNo], [CompanyNote], [CompanyIsSynch], " &
                 "[CompanyIsEnableCarton], [HQID], [CompanyReferenceCode], [HooksOnLoan], " &
                 "[CompanyDiscount], [CompanyOrderNote], [CompanySalesNote], [CompanyEntity], " &
                 "[CompanyPostcode], [CompanyContact], [CountryID], [ExcludeExport], " &
                 "[CompanyNotifyBackOrder], [CompanyReqCtnPacking], [SiteID], [CompanyModified], " &
                 "[CompanyEmailOnExport], [CompanyMargin], [CompanyExoAccNo], " &
                 "[CompanyConsumerKey], [CompanyConsumerSecret], [CompanyABN] " &
            "FROM [Company]"


            Using scCommand As New SqlCommand(strSql, scConnection)
                ' CommandTimeout is in seconds. A query that runs longer raises a SqlException,
                ' which the general catch below wraps.
                scCommand.CommandTimeout = 15

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    Using dtTable As New clsRalbetoDtCompany
                        ' Fill opens scConnection itself when it is closed and closes it again
                        ' afterwards. An already open connection is left open, so the caller keeps
                        ' control of the connection's state.
                        sdaAdapter.Fill(dtTable)
                        ' Only Rows(0) is returned and any other rows the query produced are
                        ' ignored. An empty result leaves drReturn as Nothing.
                        If dtTable.Rows.Count > 0 Then
                            ' The cast only succeeds if clsRalbetoDtCompany creates its rows as
                            ' clsRalbetoDrCompany. Otherwise it raises InvalidCastException, which
                            ' the catch turns into ApplicationException.
                            drReturn = CType(dtTable.Rows(0), clsRalbetoDrCompany)
                        End If
                    End Using
                End Using
            End Using

        Catch thrEx As System.Threading.ThreadAbortException
            ' A ThreadAbortException is rethrown unchanged so that it is not wrapped in
            ' ApplicationException, which would hide the abort from code that checks for it.
            Throw
        Catch ex As Exception
            ' Any other failure (connection, SQL error, timeout, cast) is wrapped with the method
            ' and table name in the message. The original exception remains available as
            ' InnerException.
            Throw New ApplicationException("clsRalbetoDbCompany.GetDataRow: " & _
                "Error retrieving data from table ""Company"": " & ex.Message, ex)
        End Try

        ' Nothing here means the query ran and matched no rows. Errors never reach this line
        ' because they are thrown above.
        Return drReturn
    End Function

    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrCompany
        Dim drReturn As clsRalbetoDrCompany = Nothing

        Try

            Dim strSql As String
            Dim strWhere As New List(Of String)
            Dim spCur As SqlParameter

            strSql = _
            "SELECT " & _
                "[CompanyID], [SuburbID], [CompanyName], [CompanyAddress], [StateID], " & _
                     "[CompanyPricingLevel], [CompanyInactive], [CompanyWebsite], " & _
                     "[CompanyTruckRunNo], [CompanyDeliveryPriority], [CompanyTerminalNo], " & _
                     "[CompanyTypeID], [CompanyCode], [CompanyPostalAddress], [CompanyStatus], " & _
                     "[CompanyEditDate], [CompanyRebate], [GroupID], [CompanyCreditDays], " & _
                     "[CompanyRequiresOrderNo], [CompanyEmailAddress], [CompanyFax], [CompanyTel], " & _
                     "[CompanyCustomText3], [CompanyCustomText2], [CompanyCustomText1], " & _
                     "[CompanyCustomText5], [CompanyCustomText4], [CompanyStandingOrderNoDate], " & _
                     "[CompanyStandingOrderNo], [CompanyNote], [CompanyIsSynch], " & _
                     "[CompanyIsEnableCarton], [HQID], [CompanyReferenceCode], [HooksOnLoan], " & _
                     "[CompanyDiscount], [CompanyOrderNote], [CompanySalesNote], [CompanyEntity], " & _
                     "[CompanyPostcode], [CompanyContact], [CountryID], [ExcludeExport], " & _
                     "[CompanyNotifyBackOrder], [CompanyReqCtnPacking], [SiteID], [CompanyModified], " & _
                     "[CompanyEmailOnExport], [CompanyMargin], [CompanyExoAccNo], " & _
                     "[CompanyConsumerKey], [CompanyConsumerSecret], [CompanyABN] " & _
                "FROM [Company]"

            For Each spCur In aspParams
                ' Each name must begin with '@' because the rest of the name becomes the column
                ' name. This exception is thrown inside the Try, so callers receive it wrapped
                ' again in the outer ApplicationException.
                If Not spCur.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCur.ParameterName)
                Else
                    ' Trim strips '@' from both ends, so "@CompanyID" yields [CompanyID] =
                    ' @CompanyID, and the name must match a Company column or SQL Server rejects
                    ' the query. The value travels only as a parameter, never as SQL text. A
                    ' DBNull value gives "= NULL", which matches no rows under SQL Server's
                    ' default ANSI_NULLS setting.
                    strWhere.Add("[" & spCur.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCur.ParameterName)
                End If
            Next

            If strWhere.Count > 0 Then
                ' Conditions are joined with AND, so "@StateID" and "@SiteID" give WHERE [StateID]
                ' = @StateID AND [SiteID] = @SiteID, and a row must satisfy every one.
                strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15

                ' These are the same parameter objects whose names built the WHERE text, so every
                ' placeholder has a matching parameter. ADO.NET refuses a SqlParameter that
                ' already belongs to another command's collection, so callers should pass new
                ' parameter objects on each call.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtTable As New clsRalbetoDtCompany
                        sdaAdapter.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then
                            drReturn = CType(dtTable.Rows(0), clsRalbetoDrCompany)
                        End If

                    End Using
                End Using
            End Using

        Catch thrEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompany.GetDataRow: " & _
                    "Error retrieving data from table ""Company"": " & ex.Message, ex)
        End Try

        Return drReturn
    End Function

    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrCompany
        Dim drReturn As clsRalbetoDrCompany = Nothing

        Try

            Dim strSql As String
            Dim strWhere As New List(Of String)
            Dim spCur As SqlParameter

            strSql = _
            "SELECT " & _
                "[CompanyID], [SuburbID], [CompanyName], [CompanyAddress], [StateID], " & _
                     "[CompanyPricingLevel], [CompanyInactive], [CompanyWebsite], " & _
                     "[CompanyTruckRunNo], [CompanyDeliveryPriority], [CompanyTerminalNo], " & _
                     "[CompanyTypeID], [CompanyCode], [CompanyPostalAddress], [CompanyStatus], " & _
                     "[CompanyEditDate], [CompanyRebate], [GroupID], [CompanyCreditDays], " & _
                     "[CompanyRequiresOrderNo], [CompanyEmailAddress], [CompanyFax], [CompanyTel], " & _
                     "[CompanyCustomText3], [CompanyCustomText2], [CompanyCustomText1], " & _
                     "[CompanyCustomText5], [CompanyCustomText4], [CompanyStandingOrderNoDate], " & _
                     "[CompanyStandingOrderNo], [CompanyNote], [CompanyIsSynch], " & _
                     "[CompanyIsEnableCarton], [HQID], [CompanyReferenceCode], [HooksOnLoan], " & _
                     "[CompanyDiscount], [CompanyOrderNote], [CompanySalesNote], [CompanyEntity], " & _
                     "[CompanyPostcode], [CompanyContact], [CountryID], [ExcludeExport], " & _
                     "[CompanyNotifyBackOrder], [CompanyReqCtnPacking], [SiteID], [CompanyModified], " & _
                     "[CompanyEmailOnExport], [CompanyMargin], [CompanyExoAccNo], " & _
                     "[CompanyConsumerKey], [CompanyConsumerSecret], [CompanyABN] " & _
                "FROM [Company]"

            For Each spCur In aspParams
                If Not spCur.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCur.ParameterName)
                Else
                    ' The choice depends on the runtime type of Value: only a String selects LIKE.
                    ' Numbers, dates, Nothing and DBNull use '=', even when the parameter targets
                    ' a text column.
                    If TypeOf spCur.Value Is String Then
                        strWhere.Add("[" & spCur.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spCur.ParameterName)
                    Else
                        strWhere.Add("[" & spCur.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCur.ParameterName)
                    End If
                End If
            Next

            If strWhere.Count > 0 Then
                strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15

                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtTable As New clsRalbetoDtCompany
                        sdaAdapter.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then
                            drReturn = CType(dtTable.Rows(0), clsRalbetoDrCompany)
                        End If

                    End Using
                End Using
            End Using

        Catch thrEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompany.GetDataRow: " & _
                    "Error retrieving data from table ""Company"": " & ex.Message, ex)
        End Try

        Return drReturn
    End Function

    ''' <summary>
    ''' Looks up one company by CompanyID and returns Nothing when no row has that ID. The WHERE
    ''' clause is fixed here, so unlike the ParamArray overloads no column name comes from the
    ''' caller.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
        ByVal intCompanyID As Integer) As clsRalbetoDrCompany
        Dim drReturn As clsRalbetoDrCompany = Nothing

        Try

            Dim strSql As String =
            "SELECT " &
                "[CompanyID], [SuburbID], [CompanyName], [CompanyAddress], [StateID], " &
                     "[CompanyPricingLevel], [CompanyInactive], [CompanyWebsite], " &
                     "[CompanyTruckRunNo], [CompanyDeliveryPriority], [CompanyTerminalNo], " &
                     "[CompanyTypeID], [CompanyCode], [CompanyPostalAddress], [CompanyStatus], " &
                     "[CompanyEditDate], [CompanyRebate], [GroupID], [CompanyCreditDays], " &
                     "[CompanyRequiresOrderNo], [CompanyEmailAddress], [CompanyFax], [CompanyTel], " &
                     "[CompanyCustomText3], [CompanyCustomText2], [CompanyCustomText1], " &
                     "[CompanyCustomText5], [CompanyCustomText4], [CompanyStandingOrderNoDate], " &
                     "[CompanyStandingOrderNo], [CompanyNote], [CompanyIsSynch], " &
                     "[CompanyIsEnableCarton], [HQID], [CompanyReferenceCode], [HooksOnLoan], " &
                     "[CompanyDiscount], [CompanyOrderNote], [CompanySalesNote], [CompanyEntity], " &
                     "[CompanyPostcode], [CompanyContact], [CountryID], [ExcludeExport], " &
                     "[CompanyNotifyBackOrder], [CompanyReqCtnPacking], [SiteID], [CompanyModified], " &
                     "[CompanyEmailOnExport], [CompanyMargin], [CompanyExoAccNo], " &
                     "[CompanyConsumerKey], [CompanyConsumerSecret], [CompanyABN] " &
                "FROM [Company] " &
                "WHERE [CompanyID] = @CompanyID"

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15

                ' AddWithValue infers the SQL type from the Integer argument and sends it as int.
                scCommand.Parameters.AddWithValue("@CompanyID", intCompanyID)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    Using dtTable As New clsRalbetoDtCompany
                        sdaAdapter.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then
                            drReturn = CType(dtTable.Rows(0), clsRalbetoDrCompany)
                        End If
                    End Using
                End Using
            End Using

        Catch thrEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompany.GetDataRow: " & _
                "Error retrieving data from table ""Company"": " & ex.Message, ex)
        End Try

        Return drReturn
    End Function

#End Region

#Region "Company Methods GetDataTable"

    ''' <summary>
    ''' Returns every Company row in a new clsRalbetoDtCompany. When Company has no rows the result
    ''' is an empty table, not Nothing. The table is not disposed here, so the caller owns it.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsRalbetoDtCompany
        Dim dtReturn As clsRalbetoDtCompany

        Try

            Dim strSql As String =
            "SELECT " &
                "[CompanyID], [SuburbID], [CompanyName], [CompanyAddress], [StateID], " &
                     "[CompanyPricingLevel], [CompanyInactive], [CompanyWebsite], " &
                     "[CompanyTruckRunNo], [CompanyDeliveryPriority], [CompanyTerminalNo], " &
                     "[CompanyTypeID], [CompanyCode], [CompanyPostalAddress], [CompanyStatus], " &
                     "[CompanyEditDate], [CompanyRebate], [GroupID], [CompanyCreditDays], " &
                     "[CompanyRequiresOrderNo], [CompanyEmailAddress], [CompanyFax], [CompanyTel], " &
                     "[CompanyCustomText3], [CompanyCustomText2], [CompanyCustomText1], " &
                     "[CompanyCustomText5], [CompanyCustomText4], [CompanyStandingOrderNoDate], " &
                     "[CompanyStandingOrderNo], [CompanyNote], [CompanyIsSynch], " &
                     "[CompanyIsEnableCarton], [HQID], [CompanyReferenceCode], [HooksOnLoan], " &
                     "[CompanyDiscount], [CompanyOrderNote], [CompanySalesNote], [CompanyEntity], " &
                     "[CompanyPostcode], [CompanyContact], [CountryID], [ExcludeExport], " &
                     "[CompanyNotifyBackOrder], [CompanyReqCtnPacking], [SiteID], [CompanyModified], " &
                     "[CompanyEmailOnExport], [CompanyMargin], [CompanyExoAccNo], " &
                     "[CompanyConsumerKey], [CompanyConsumerSecret], [CompanyABN] " &
                "FROM [Company]"


            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' dtReturn is assigned only here. If anything fails, the catch throws, so the
                    ' Return below runs only after a successful Fill.
                    dtReturn = New clsRalbetoDtCompany
                    sdaAdapter.Fill(dtReturn)
                End Using
            End Using

        Catch thrEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompany.GetDataTable: " & _
                "Error retrieving data from table ""Company"": " & ex.Message, ex)
        End Try

        Return dtReturn
    End Function

    ''' <summary>
    ''' Returns every Company row ordered by strOrderBy, a comma-separated list of column names,
    ''' each optionally bracketed and followed by ASC or DESC. The caller's text is not inserted as
    ''' given; BuildOrderBy rebuilds it. Because that call sits inside the Try, its exceptions,
    ''' including a NullReferenceException for Nothing, surface wrapped in ApplicationException.
    ''' </summary>
    Friend Shared Function GetDataTableSort(strOrderBy As String, ByVal scConnection As SqlConnection) As clsRalbetoDtCompany
        Dim dtReturn As clsRalbetoDtCompany

        Try

            Dim strSql As String =
            "SELECT " &
                "[CompanyID], [SuburbID], [CompanyName], [CompanyAddress], [StateID], " &
                     "[CompanyPricingLevel], [CompanyInactive], [CompanyWebsite], " &
                     "[CompanyTruckRunNo], [CompanyDeliveryPriority], [CompanyTerminalNo], " &
                     "[CompanyTypeID], [CompanyCode], [CompanyPostalAddress], [CompanyStatus], " &
                     "[CompanyEditDate], [CompanyRebate], [GroupID], [CompanyCreditDays], " &
                     "[CompanyRequiresOrderNo], [CompanyEmailAddress], [CompanyFax], [CompanyTel], " &
                     "[CompanyCustomText3], [CompanyCustomText2], [CompanyCustomText1], " &
                     "[CompanyCustomText5], [CompanyCustomText4], [CompanyStandingOrderNoDate], " &
                     "[CompanyStandingOrderNo], [CompanyNote], [CompanyIsSynch], " &
                     "[CompanyIsEnableCarton], [HQID], [CompanyReferenceCode], [HooksOnLoan], " &
                     "[CompanyDiscount], [CompanyOrderNote], [CompanySalesNote], [CompanyEntity], " &
                     "[CompanyPostcode], [CompanyContact], [CountryID], [ExcludeExport], " &
                     "[CompanyNotifyBackOrder], [CompanyReqCtnPacking], [SiteID], [CompanyModified], " &
                     "[CompanyEmailOnExport], [CompanyMargin], [CompanyExoAccNo], " &
                     "[CompanyConsumerKey], [CompanyConsumerSecret], [CompanyABN] " &
                "FROM [Company] " &
                "ORDER BY " & BuildOrderBy(strOrderBy)


            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtReturn = New clsRalbetoDtCompany
                    sdaAdapter.Fill(dtReturn)
                End Using
            End Using

        Catch thrEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompany.GetDataTable: " & _
                "Error retrieving data from table ""Company"": " & ex.Message, ex)
        End Try

        Return dtReturn
    End Function

    ''' <summary>
    ''' Returns all rows that equal every parameter, with the WHERE clause built as in the
    ''' ParamArray GetDataRow. With no parameters it returns the whole table.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
         ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtCompany
        Dim dtReturn As clsRalbetoDtCompany

        Try

            Dim strSql As String
            Dim strWhere As New List(Of String)
            Dim spCur As SqlParameter

            strSql = _
            "SELECT " & _
                "[CompanyID], [SuburbID], [CompanyName], [CompanyAddress], [StateID], " & _
                     "[CompanyPricingLevel], [CompanyInactive], [CompanyWebsite], " & _
                     "[CompanyTruckRunNo], [CompanyDeliveryPriority], [CompanyTerminalNo], " & _
                     "[CompanyTypeID], [CompanyCode], [CompanyPostalAddress], [CompanyStatus], " & _
                     "[CompanyEditDate], [CompanyRebate], [GroupID], [CompanyCreditDays], " & _
                     "[CompanyRequiresOrderNo], [CompanyEmailAddress], [CompanyFax], [CompanyTel], " & _
                     "[CompanyCustomText3], [CompanyCustomText2], [CompanyCustomText1], " & _
                     "[CompanyCustomText5], [CompanyCustomText4], [CompanyStandingOrderNoDate], " & _
                     "[CompanyStandingOrderNo], [CompanyNote], [CompanyIsSynch], " & _
                     "[CompanyIsEnableCarton], [HQID], [CompanyReferenceCode], [HooksOnLoan], " & _
                     "[CompanyDiscount], [CompanyOrderNote], [CompanySalesNote], [CompanyEntity], " & _
                     "[CompanyPostcode], [CompanyContact], [CountryID], [ExcludeExport], " & _
                     "[CompanyNotifyBackOrder], [CompanyReqCtnPacking], [SiteID], [CompanyModified], " & _
                     "[CompanyEmailOnExport], [CompanyMargin], [CompanyExoAccNo], " & _
                     "[CompanyConsumerKey], [CompanyConsumerSecret], [CompanyABN] " & _
                "FROM [Company]"

            For Each spCur In aspParams
                If Not spCur.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCur.ParameterName)
                Else
                    ' As in GetDataRow, the parameter name without '@' becomes the bracketed
                    ' column name.
                    strWhere.Add("[" & spCur.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCur.ParameterName)
                End If
            Next

            If strWhere.Count > 0 Then
                strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15

                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtReturn = New clsRalbetoDtCompany

                    sdaAdapter.Fill(dtReturn)
                End Using
            End Using

        Catch thrEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompany.GetDataTable: " & _
                    "Error retrieving data from table ""Company"": " & ex.Message, ex)
        End Try

        Return dtReturn
    End Function

    ''' <summary>
    ''' Combines the equality filter of the ParamArray GetDataTable with the ordering of
    ''' GetDataTableSort. strOrderBy comes first because a ParamArray must be the last parameter.
    ''' </summary>
    Friend Shared Function GetDataTableSort(strOrderBy As String, ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtCompany
        Dim dtReturn As clsRalbetoDtCompany

        Try

            Dim strSql As String
            Dim strWhere As New List(Of String)
            Dim spCur As SqlParameter

            strSql = _
            "SELECT " & _
                "[CompanyID], [SuburbID], [CompanyName], [CompanyAddress], [StateID], " & _
                     "[CompanyPricingLevel], [CompanyInactive], [CompanyWebsite], " & _
                     "[CompanyTruckRunNo], [CompanyDeliveryPriority], [CompanyTerminalNo], " & _
                     "[CompanyTypeID], [CompanyCode], [CompanyPostalAddress], [CompanyStatus], " & _
                     "[CompanyEditDate], [CompanyRebate], [GroupID], [CompanyCreditDays], " & _
                     "[CompanyRequiresOrderNo], [CompanyEmailAddress], [CompanyFax], [CompanyTel], " & _
                     "[CompanyCustomText3], [CompanyCustomText2], [CompanyCustomText1], " & _
                     "[CompanyCustomText5], [CompanyCustomText4], [CompanyStandingOrderNoDate], " & _
                     "[CompanyStandingOrderNo], [CompanyNote], [CompanyIsSynch], " & _
                     "[CompanyIsEnableCarton], [HQID], [CompanyReferenceCode], [HooksOnLoan], " & _
                     "[CompanyDiscount], [CompanyOrderNote], [CompanySalesNote], [CompanyEntity], " & _
                     "[CompanyPostcode], [CompanyContact], [CountryID], [ExcludeExport], " & _
                     "[CompanyNotifyBackOrder], [CompanyReqCtnPacking], [SiteID], [CompanyModified], " & _
                     "[CompanyEmailOnExport], [CompanyMargin], [CompanyExoAccNo], " & _
                     "[CompanyConsumerKey], [CompanyConsumerSecret], [CompanyABN] " & _
                "FROM [Company]"

            For Each spCur In aspParams
                If Not spCur.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCur.ParameterName)
                Else
                    strWhere.Add("[" & spCur.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCur.ParameterName)
                End If
            Next

            If strWhere.Count > 0 Then
                strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            ' ORDER BY has to follow WHERE in SQL Server syntax, so it is appended last.
            ' BuildOrderBy runs before the command is created, so an invalid sort expression fails
            ' before any query is sent.
            strSql &= " ORDER BY " & BuildOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15

                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtReturn = New clsRalbetoDtCompany

                    sdaAdapter.Fill(dtReturn)
                End Using
            End Using

        Catch thrEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompany.GetDataTable: " & _
                    "Error retrieving data from table ""Company"": " & ex.Message, ex)
        End Try

        Return dtReturn
    End Function

    ''' <summary>
    ''' Returns all rows matching the parameters, comparing String values with LIKE and other values
    ''' with '=', as in GetDataRowLike. With no parameters it returns the whole table.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, _
         ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtCompany
        Dim dtReturn As clsRalbetoDtCompany

        Try

            Dim strSql As String
            Dim strWhere As New List(Of String)
            Dim spCur As SqlParameter

            strSql = _
            "SELECT " & _
                "[CompanyID], [SuburbID], [CompanyName], [CompanyAddress], [StateID], " & _
                     "[CompanyPricingLevel], [CompanyInactive], [CompanyWebsite], " & _
                     "[CompanyTruckRunNo], [CompanyDeliveryPriority], [CompanyTerminalNo], " & _
                     "[CompanyTypeID], [CompanyCode], [CompanyPostalAddress], [CompanyStatus], " & _
                     "[CompanyEditDate], [CompanyRebate], [GroupID], [CompanyCreditDays], " & _
                     "[CompanyRequiresOrderNo], [CompanyEmailAddress], [CompanyFax], [CompanyTel], " & _
                     "[CompanyCustomText3], [CompanyCustomText2], [CompanyCustomText1], " & _
                     "[CompanyCustomText5], [CompanyCustomText4], [CompanyStandingOrderNoDate], " & _
                     "[CompanyStandingOrderNo], [CompanyNote], [CompanyIsSynch], " & _
                     "[CompanyIsEnableCarton], [HQID], [CompanyReferenceCode], [HooksOnLoan], " & _
                     "[CompanyDiscount], [CompanyOrderNote], [CompanySalesNote], [CompanyEntity], " & _
                     "[CompanyPostcode], [CompanyContact], [CountryID], [ExcludeExport], " & _
                     "[CompanyNotifyBackOrder], [CompanyReqCtnPacking], [SiteID], [CompanyModified], " & _
                     "[CompanyEmailOnExport], [CompanyMargin], [CompanyExoAccNo], " & _
                     "[CompanyConsumerKey], [CompanyConsumerSecret], [CompanyABN] " & _
                "FROM [Company]"

            For Each spCur In aspParams
                If Not spCur.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCur.ParameterName)
                Else
                    If TypeOf spCur.Value Is String Then
                        strWhere.Add("[" & spCur.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spCur.ParameterName)
                    Else
                        strWhere.Add("[" & spCur.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCur.ParameterName)
                    End If
                End If
            Next

            If strWhere.Count > 0 Then
                strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15

                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtReturn = New clsRalbetoDtCompany

                    sdaAdapter.Fill(dtReturn)
                End Using
            End Using

        Catch thrEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompany.GetDataTable: " & _
                    "Error retrieving data from table ""Company"": " & ex.Message, ex)
        End Try

        Return dtReturn
    End Function

    ''' <summary>
    ''' Column names accepted by BuildOrderBy, spelled as in the SELECT list. The matched entry, not
    ''' the caller's text, is what goes into the SQL, so a column added to the SELECT must be added
    ''' here before it can be sorted on.
    ''' </summary>
    Private Shared ReadOnly astrSortColumns() As String = {
        "CompanyID", "SuburbID", "CompanyName", "CompanyAddress", "StateID",
        "CompanyPricingLevel", "CompanyInactive", "CompanyWebsite",
        "CompanyTruckRunNo", "CompanyDeliveryPriority", "CompanyTerminalNo",
        "CompanyTypeID", "CompanyCode", "CompanyPostalAddress", "CompanyStatus",
        "CompanyEditDate", "CompanyRebate", "GroupID", "CompanyCreditDays",
        "CompanyRequiresOrderNo", "CompanyEmailAddress", "CompanyFax", "CompanyTel",
        "CompanyCustomText3", "CompanyCustomText2", "CompanyCustomText1",
        "CompanyCustomText5", "CompanyCustomText4", "CompanyStandingOrderNoDate",
        "CompanyStandingOrderNo", "CompanyNote", "CompanyIsSynch",
        "CompanyIsEnableCarton", "HQID", "CompanyReferenceCode", "HooksOnLoan",
        "CompanyDiscount", "CompanyOrderNote", "CompanySalesNote", "CompanyEntity",
        "CompanyPostcode", "CompanyContact", "CountryID", "ExcludeExport",
        "CompanyNotifyBackOrder", "CompanyReqCtnPacking", "SiteID", "CompanyModified",
        "CompanyEmailOnExport", "CompanyMargin", "CompanyExoAccNo",
        "CompanyConsumerKey", "CompanyConsumerSecret", "CompanyABN"}

    ''' <summary>
    ''' Checks a sort expression and returns it in normalized form. For example, "companyname desc,
    ''' [SiteID]" becomes "[CompanyName] DESC, [SiteID]". Any term that fails a check throws
    ''' ApplicationException, so the whole expression is either accepted or rejected.
    ''' </summary>
    Private Shared Function BuildOrderBy(ByVal strOrderBy As String) As String
        Dim lstTerms As New List(Of String)

        ' Splitting on commas keeps empty terms. An empty string, or a trailing comma as in
        ' "CompanyName,", therefore yields a term with no parts, which is rejected below. A
        ' Nothing argument raises NullReferenceException at this point.
        For Each strTerm As String In strOrderBy.Split(","c)
            ' Spaces, tabs and line breaks all separate the column from the direction, and runs of
            ' them count once, so "SiteID   ASC" gives two parts.
            Dim astrParts() As String = strTerm.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            ' One part means a column alone; two parts mean a column and a direction. Three or
            ' more, as in "Company Name ASC", are refused.
            If astrParts.Length < 1 OrElse astrParts.Length > 2 Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            Dim strColumn As String = astrParts(0)
            ' Brackets around the name are removed before lookup, so "[SiteID]" and "SiteID" are
            ' equivalent. The Length > 2 test leaves "[]" unchanged, and it then fails the lookup.
            If strColumn.Length > 2 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then
                strColumn = strColumn.Substring(1, strColumn.Length - 2)
            End If

            ' Matching is ordinal and case-insensitive, and the entry from astrSortColumns
            ' replaces the caller's spelling, so "siteid" becomes [SiteID].
            Dim strMatch As String = Array.Find(astrSortColumns, Function(s As String) String.Equals(s, strColumn, StringComparison.OrdinalIgnoreCase))
            If strMatch Is Nothing Then
                Throw New ApplicationException("Invalid sort column: " & astrParts(0))
            End If

            Dim strOut As String = "[" & strMatch & "]"
            ' Only ASC or DESC, in any letter case, are accepted, and they are written in upper
            ' case. A term without a direction leaves SQL Server's default ascending order.
            If astrParts.Length = 2 Then
                If String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse _
                    String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
                    strOut &= " " & astrParts(1).ToUpperInvariant()
                Else
                    Throw New ApplicationException("Invalid sort direction: " & astrParts(1))
                End If
            End If

            lstTerms.Add(strOut)
        Next

        ' Terms keep the caller's order, which sets sort priority: the first term sorts first and
        ' later terms break ties.
        Return String.Join(", ", lstTerms.ToArray())
    End Function

#End Region

End Class
