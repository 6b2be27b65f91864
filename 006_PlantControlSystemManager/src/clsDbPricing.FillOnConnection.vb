' Loads rows from the Pricing table into a caller's DataSet through eight methods that share one
' fixed column list and differ only in how the WHERE and ORDER BY parts are produced and whether a
' transaction is used. Each method builds its SQL text first, wraps it in a SqlCommand on the
' supplied connection with a 30-second timeout, and lets a SqlDataAdapter fill a DataSet table
' named "Pricing". In the filtered variants, each SqlParameter's name supplies both the column and
' the placeholder, so a parameter named "@fldPricingName" becomes the condition [fldPricingName] =
' @fldPricingName. Every failure except a thread abort reaches the caller as an
' ApplicationException that keeps the original as its inner exception.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPricing

#Region "Fill Methods"

    ''' <summary>
    ''' Fills the Pricing table of dsDataSet with the rows where every named column equals its
    ''' parameter's value, sorted by strOrderBy. strOrderBy is appended to the SQL text as given, so
    ''' it must be a valid ORDER BY list such as "[fldPricingName] DESC". An empty string leaves the
    ''' rows unsorted.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        ' strSQL is filled in completely before the command is created, so the command is only
        ' ever built from the finished text.
        Dim strSQL As String
        Try
            ' Collects one condition per parameter, in argument order, to be joined with AND once
            ' the loop ends.
            Dim lstWhereColumns As New List(Of String)
            Dim spParam As SqlParameter
            ' Build the base select statement
            strSQL = "SELECT [fldPricingCode], [fldPricingName], [fldPricingMinWeight], [fldPricingMaxWeightUnit]" & _
                     ", [fldPricingMinFat], [fldPricingMinFatPenalty], [fldPricingMinWeightUnit], [fldPricingMSAPenalty]" & _
                     ", [fldPricingDentureThreshold], [fldPricingDentureThersholdPenalty], [fldPricingDentureThresholdUnit]" & _
                     ", [fldPricingDentureLevel1], [fldPricingDentureLevel1Penalty], [fldPricingDentureLevel2]" & _
                     ", [fldPricingDentureLevel2Penalty], [fldPricingMinWeight2], [fldPricingMaxWeight2], [fldPricingMinWeightUnit2]" & _
                     ", [fldPricingMaxWeightUnit2], [fldPricingFat1Min], [fldPricingFat1Penalty], [fldPricingFat2Penalty]" & _
                     ", [fldPricingFat1Max], [fldPricingFat2Max], [fldPricingFat2Min], [fldPricingFat3Min], [fldPricingFat3Max]" & _
                     ", [fldPricingFat3Penalty], [fldPricingFat4Min], [fldPricingFat4Max], [fldPricingFat4Penalty], [fldPricingFat5Min]" & _
                     ", [fldPricingFat5Max], [fldPricingFat5Penalty]" & _
                     ", [fldPricingMaxWeight], [fldPricingMinWeight3], [fldPricingMinWeightUnit3], [fldPricingMaxWeight3]" & _
                     ", [fldPricingMaxWeightUnit3], [fldPricingMinWeight4], [fldPricingMinWeightUnit4], [fldPricingMaxWeightUnit4]" & _
                     ", [fldPricingMaxWeight4], [fldPricingWeightPenalty], [fldPricingWeightPenalty2], [fldPricingWeightPenalty3], [fldPricingWeightPenalty4]" & _
                     ", [fldPricingMinWeight5], [fldPricingMinWeightUnit5], [fldPricingWeightPenalty5], [fldPricingMaxWeight5], [fldPricingMaxWeightUnit5]" & _
                     ", [fldPricingMinWeight6], [fldPricingMinWeightUnit6], [fldPricingWeightPenalty6], [fldPricingMaxWeight6], [fldPricingMaxWeightUnit6]" & _
                     ", [fldPricingMinWeight7], [fldPricingMinWeightUnit7], [fldPricingWeightPenalty7], [fldPricingMaxWeight7], [fldPricingMaxWeightUnit7] FROM [Pricing]"
            ' Add additional WHERE clause only if parameters were provided.
            For Each spParam In aspParams
                ' The check runs inside the Try, so a name without "@" reaches the caller wrapped
                ' in the outer "clsDbPricing.Fill" ApplicationException, with this message as its
                ' inner exception. It also stops the loop before any query is sent.
                If (spParam.ParameterName.StartsWith("@") = False) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim strips "@" from both ends of the name to give the bracketed column, while
                ' the full name stays as the placeholder; for "@fldPricingCode" this adds
                ' "[fldPricingCode] = @fldPricingCode". A name that matches no Pricing column is
                ' only rejected when the server runs the query.
                lstWhereColumns.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters the list stays empty, no WHERE is added and every row of Pricing
            ' is returned.
            If (lstWhereColumns.Count > 0) Then
                ' Two parameters such as "@fldPricingCode" and "@fldPricingName" give "WHERE
                ' [fldPricingCode] = @fldPricingCode AND [fldPricingName] = @fldPricingName", so a
                ' row must match all of them.
                strSQL += " WHERE " & Join(lstWhereColumns.ToArray(), " AND ")
            End If
            ' Add the order clause
            strSQL += " ORDER BY " & OrderByTerm(strOrderBy)
            ' Using the select statement and a connection to the database, create and fill the data set with a table called Pricing.
            Using cmCommand As New SqlCommand(strSQL, scConnection)
                ' CommandTimeout is measured in seconds; a query that runs longer raises a
                ' SqlException, which the general catch below wraps.
                cmCommand.CommandTimeout = 30
                ' The same parameters that produced the WHERE text are attached here, so every
                ' placeholder in the SQL has a value. SQL Server matches them by name, so their
                ' order in the collection does not matter.
                cmCommand.Parameters.AddRange(aspParams)
                ' The adapter only reads through this select command and is disposed together with
                ' it once the fill ends.
                Using daDataAdaptor As New SqlDataAdapter(cmCommand)
                    ' Fill opens the connection if it is closed and closes it again afterwards,
                    ' but leaves an already open connection open. Rows are added to any existing
                    ' "Pricing" table in the DataSet, or a new table is created from the result
                    ' columns. Calling twice without clearing the table therefore duplicates rows
                    ' unless that table has a primary key.
                    daDataAdaptor.Fill(dsDataSet, "Pricing")
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            ' This clause sits before the general one so that a thread abort passes through
            ' unchanged instead of being wrapped as an ApplicationException.
            Throw
        Catch exError As Exception
            ' Every method in this file uses this same "clsDbPricing.Fill" prefix. The original
            ' exception is kept as InnerException, so SQL error details are still available to the
            ' caller.
            Throw New System.ApplicationException("clsDbPricing.Fill: Error retrieving data from table ""Pricing"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Works like the parameter form of FillSort but adds no ORDER BY, and it compares
    ''' string-valued parameters with LIKE instead of equality.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Dim strSQL As String
        Try
            Dim lstWhereColumns As New List(Of String)
            Dim spParam As SqlParameter
            ' Build the base select statement
            strSQL = "SELECT [fldPricingCode], [fldPricingName], [fldPricingMinWeight], [fldPricingMaxWeightUnit]" & _
                     ", [fldPricingMinFat], [fldPricingMinFatPenalty], [fldPricingMinWeightUnit], [fldPricingMSAPenalty]" & _
                     ", [fldPricingDentureThreshold], [fldPricingDentureThersholdPenalty], [fldPricingDentureThresholdUnit]" & _
                     ", [fldPricingDentureLevel1], [fldPricingDentureLevel1Penalty], [fldPricingDentureLevel2]" & _
                     ", [fldPricingDentureLevel2Penalty], [fldPricingMinWeight2], [fldPricingMaxWeight2], [fldPricingMinWeightUnit2]" & _
                     ", [fldPricingMaxWeightUnit2], [fldPricingFat1Min], [fldPricingFat1Penalty], [fldPricingFat2Penalty]" & _
                     ", [fldPricingFat1Max], [fldPricingFat2Max], [fldPricingFat2Min], [fldPricingFat3Min], [fldPricingFat3Max]" & _
                     ", [fldPricingFat3Penalty], [fldPricingFat4Min], [fldPricingFat4Max], [fldPricingFat4Penalty], [fldPricingFat5Min]" & _
                     ", [fldPricingFat5Max], [fldPricingFat5Penalty]" & _
                     ", [fldPricingMaxWeight], [fldPricingMinWeight3], [fldPricingMinWeightUnit3], [fldPricingMaxWeight3]" & _
                     ", [fldPricingMaxWeightUnit3], [fldPricingMinWeight4], [fldPricingMinWeightUnit4], [fldPricingMaxWeightUnit4]" & _
                     ", [fldPricingMaxWeight4], [fldPricingWeightPenalty], [fldPricingWeightPenalty2], [fldPricingWeightPenalty3], [fldPricingWeightPenalty4]" & _
                     ", [fldPricingMinWeight5], [fldPricingMinWeightUnit5], [fldPricingWeightPenalty5], [fldPricingMaxWeight5], [fldPricingMaxWeightUnit5]" & _
                     ", [fldPricingMinWeight6], [fldPricingMinWeightUnit6], [fldPricingWeightPenalty6], [fldPricingMaxWeight6], [fldPricingMaxWeightUnit6]" & _
                     ", [fldPricingMinWeight7], [fldPricingMinWeightUnit7], [fldPricingWeightPenalty7], [fldPricingMaxWeight7], [fldPricingMaxWeightUnit7] FROM [Pricing]"
            ' Add additional WHERE clause only if parameters were provided.
            For Each spParam In aspParams
                ' As in FillSort, a name without "@" stops the build before any query runs, and
                ' the outer catch wraps the error.
                If (spParam.ParameterName.StartsWith("@") = False) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The choice depends on the runtime type of Value, not on the parameter's
                ' SqlDbType. A String value such as "Lamb%" for "@fldPricingName" gives
                ' "[fldPricingName] LIKE @fldPricingName", so the caller must put any % or _
                ' wildcards into the value itself.
                If TypeOf spParam.Value Is String Then
                    lstWhereColumns.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Numeric, date and DBNull values take this branch and are compared with "=".
                    ' Under SQL Server's default ANSI_NULLS setting, a DBNull value here matches
                    ' no row.
                    lstWhereColumns.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Conditions of both kinds are joined with AND, so a row must satisfy every LIKE and
            ' every equality. With no parameters the whole table is returned.
            If (lstWhereColumns.Count > 0) Then
                strSQL += " WHERE " & Join(lstWhereColumns.ToArray(), " AND ")
            End If
            ' Using the select statement and a connection to the database, create and fill the data set with a table called Pricing.
            Using cmCommand As New SqlCommand(strSQL, scConnection)
                cmCommand.CommandTimeout = 30
                ' Each placeholder written above, whether used with LIKE or with "=", is bound by
                ' name to its parameter here.
                cmCommand.Parameters.AddRange(aspParams)
                Using daDataAdaptor As New SqlDataAdapter(cmCommand)
                    ' No ORDER BY is sent, so the row order is whatever the server returns and
                    ' must not be relied on.
                    daDataAdaptor.Fill(dsDataSet, "Pricing")
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            ' The message still names Fill, so only the outer exception's stack trace shows that
            ' the failure came from FillLike.
            Throw New System.ApplicationException("clsDbPricing.Fill: Error retrieving data from table ""Pricing"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Combines FillLike's condition building with FillSort's ordering: string values use LIKE,
    ''' others use equality, and the ORDER BY term from OrderByTerm follows the WHERE clause.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Dim strSQL As String
        Try
            Dim lstWhereColumns As New List(Of String)
            Dim spParam As SqlParameter
            ' Build the base select statement
            strSQL = "SELECT [fldPricingCode], [fldPricingName], [fldPricingMinWeight], [fldPricingMaxWeightUnit]" & _
                     ", [fldPricingMinFat], [fldPricingMinFatPenalty], [fldPricingMinWeightUnit], [fldPricingMSAPenalty]" & _
                     ", [fldPricingDentureThreshold], [fldPricingDentureThersholdPenalty], [fldPricingDentureThresholdUnit]" & _
                     ", [fldPricingDentureLevel1], [fldPricingDentureLevel1Penalty], [fldPricingDentureLevel2]" & _
                     ", [fldPricingDentureLevel2Penalty], [fldPricingMinWeight2], [fldPricingMaxWeight2], [fldPricingMinWeightUnit2]" & _
                     ", [fldPricingMaxWeightUnit2], [fldPricingFat1Min], [fldPricingFat1Penalty], [fldPricingFat2Penalty]" & _
                     ", [fldPricingFat1Max], [fldPricingFat2Max], [fldPricingFat2Min], [fldPricingFat3Min], [fldPricingFat3Max]" & _
                     ", [fldPricingFat3Penalty], [fldPricingFat4Min], [fldPricingFat4Max], [fldPricingFat4Penalty], [fldPricingFat5Min]" & _
                     ", [fldPricingFat5Max], [fldPricingFat5Penalty]" & _
                     ", [fldPricingMaxWeight], [fldPricingMinWeight3], [fldPricingMinWeightUnit3], [fldPricingMaxWeight3]" & _
                     ", [fldPricingMaxWeightUnit3], [fldPricingMinWeight4], [fldPricingMinWeightUnit4], [fldPricingMaxWeightUnit4]" & _
                     ", [fldPricingMaxWeight4], [fldPricingWeightPenalty], [fldPricingWeightPenalty2], [fldPricingWeightPenalty3], [fldPricingWeightPenalty4]" & _
                     ", [fldPricingMinWeight5], [fldPricingMinWeightUnit5], [fldPricingWeightPenalty5], [fldPricingMaxWeight5], [fldPricingMaxWeightUnit5]" & _
                     ", [fldPricingMinWeight6], [fldPricingMinWeightUnit6], [fldPricingWeightPenalty6], [fldPricingMaxWeight6], [fldPricingMaxWeightUnit6]" & _
                     ", [fldPricingMinWeight7], [fldPricingMinWeightUnit7], [fldPricingWeightPenalty7], [fldPricingMaxWeight7], [fldPricingMaxWeightUnit7] FROM [Pricing]"
            ' Add additional WHERE clause only if parameters were provided.
            For Each spParam In aspParams
                ' A name without "@" aborts here before anything is sent, and the error is wrapped
                ' by the outer catch.
                If (spParam.ParameterName.StartsWith("@") = False) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Same LIKE-or-equality rule as FillLike; if that rule changes, keep the two
                ' methods in step.
                If TypeOf spParam.Value Is String Then
                    lstWhereColumns.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhereColumns.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' With no parameters, no WHERE is added and only the ordering applies, so the whole
            ' table comes back sorted.
            If (lstWhereColumns.Count > 0) Then
                strSQL += " WHERE " & Join(lstWhereColumns.ToArray(), " AND ")
            End If
            ' Add the order clause
            strSQL += " ORDER BY " & OrderByTerm(strOrderBy)
            ' Using the select statement and a connection to the database, create and fill the data set with a table called Pricing.
            Using cmCommand As New SqlCommand(strSQL, scConnection)
                cmCommand.CommandTimeout = 30
                ' The parameters are attached after the text is complete; their names must be the
                ' same ones used as placeholders in the WHERE clause.
                cmCommand.Parameters.AddRange(aspParams)
                Using daDataAdaptor As New SqlDataAdapter(cmCommand)
                    ' The server applies the ORDER BY, so rows are added to the DataSet table in
                    ' sorted order.
                    daDataAdaptor.Fill(dsDataSet, "Pricing")
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            ' Wrapped under the shared "clsDbPricing.Fill" message like every other method here.
            Throw New System.ApplicationException("clsDbPricing.Fill: Error retrieving data from table ""Pricing"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the rows whose fldPricingCode equals the given string. The code is bound as a
    ''' parameter rather than joined into the SQL text.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal strfldPricingCode As String)
        Dim strSQL As String
        Try
            ' Build the select statement
            strSQL = "SELECT [fldPricingCode], [fldPricingName], [fldPricingMinWeight], [fldPricingMaxWeightUnit]" & _
                     ", [fldPricingMinFat], [fldPricingMinFatPenalty], [fldPricingMinWeightUnit], [fldPricingMSAPenalty]" & _
                     ", [fldPricingDentureThreshold], [fldPricingDentureThersholdPenalty], [fldPricingDentureThresholdUnit]" & _
                     ", [fldPricingDentureLevel1], [fldPricingDentureLevel1Penalty], [fldPricingDentureLevel2]" & _
                     ", [fldPricingDentureLevel2Penalty], [fldPricingMinWeight2], [fldPricingMaxWeight2], [fldPricingMinWeightUnit2]" & _
                     ", [fldPricingMaxWeightUnit2], [fldPricingFat1Min], [fldPricingFat1Penalty], [fldPricingFat2Penalty]" & _
                     ", [fldPricingFat1Max], [fldPricingFat2Max], [fldPricingFat2Min], [fldPricingFat3Min], [fldPricingFat3Max]" & _
                     ", [fldPricingFat3Penalty], [fldPricingFat4Min], [fldPricingFat4Max], [fldPricingFat4Penalty], [fldPricingFat5Min]" & _
                     ", [fldPricingFat5Max], [fldPricingFat5Penalty]" & _
                     ", [fldPricingMaxWeight], [fldPricingMinWeight3], [fldPricingMinWeightUnit3], [fldPricingMaxWeight3]" & _
                     ", [fldPricingMaxWeightUnit3], [fldPricingMinWeight4], [fldPricingMinWeightUnit4], [fldPricingMaxWeightUnit4]" & _
                     ", [fldPricingMaxWeight4], [fldPricingWeightPenalty], [fldPricingWeightPenalty2], [fldPricingWeightPenalty3], [fldPricingWeightPenalty4]" & _
                     ", [fldPricingMinWeight5], [fldPricingMinWeightUnit5], [fldPricingWeightPenalty5], [fldPricingMaxWeight5], [fldPricingMaxWeightUnit5]" & _
                     ", [fldPricingMinWeight6], [fldPricingMinWeightUnit6], [fldPricingWeightPenalty6], [fldPricingMaxWeight6], [fldPricingMaxWeightUnit6]" & _
                     ", [fldPricingMinWeight7], [fldPricingMinWeightUnit7], [fldPricingWeightPenalty7], [fldPricingMaxWeight7], [fldPricingMaxWeightUnit7] FROM [Pricing] WHERE [fldPricingCode] = @fldPricingCode"
            ' Using the select statement and a connection to the database, create and fill the data set with a table called Pricing.
            Using cmCommand As New SqlCommand(strSQL, scConnection)
                cmCommand.CommandTimeout = 30
                ' AddWithValue infers the parameter type from the .NET String, so the code is sent
                ' as nvarchar. Passing Nothing leaves the parameter without a value; SQL Server
                ' rejects it as not supplied, and the catch below wraps that error.
                cmCommand.Parameters.AddWithValue("@fldPricingCode", strfldPricingCode)
                Using daDataAdaptor As New SqlDataAdapter(cmCommand)
                    ' When the code matches no row, the "Pricing" table is still created if
                    ' absent, but no rows are added.
                    daDataAdaptor.Fill(dsDataSet, "Pricing")
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            ' Any SqlException from a mismatched code type or a closed connection surfaces through
            ' this wrapper.
            Throw New System.ApplicationException("clsDbPricing.Fill: Error retrieving data from table ""Pricing"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same single-code filter as Fill with a string code, with the ORDER BY term from
    ''' OrderByTerm placed after the WHERE clause.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal strfldPricingCode As String)
        Dim strSQL As String
        Try
            ' Build the select statement
            strSQL = "SELECT [fldPricingCode], [fldPricingName], [fldPricingMinWeight], [fldPricingMaxWeightUnit]" & _
                     ", [fldPricingMinFat], [fldPricingMinFatPenalty], [fldPricingMinWeightUnit], [fldPricingMSAPenalty]" & _
                     ", [fldPricingDentureThreshold], [fldPricingDentureThersholdPenalty], [fldPricingDentureThresholdUnit]" & _
                     ", [fldPricingDentureLevel1], [fldPricingDentureLevel1Penalty], [fldPricingDentureLevel2]" & _
                     ", [fldPricingDentureLevel2Penalty], [fldPricingMinWeight2], [fldPricingMaxWeight2], [fldPricingMinWeightUnit2]" & _
                     ", [fldPricingMaxWeightUnit2], [fldPricingFat1Min], [fldPricingFat1Penalty], [fldPricingFat2Penalty]" & _
                     ", [fldPricingFat1Max], [fldPricingFat2Max], [fldPricingFat2Min], [fldPricingFat3Min], [fldPricingFat3Max]" & _
                     ", [fldPricingFat3Penalty], [fldPricingFat4Min], [fldPricingFat4Max], [fldPricingFat4Penalty], [fldPricingFat5Min]" & _
                     ", [fldPricingFat5Max], [fldPricingFat5Penalty]" & _
                     ", [fldPricingMaxWeight], [fldPricingMinWeight3], [fldPricingMinWeightUnit3], [fldPricingMaxWeight3]" & _
                     ", [fldPricingMaxWeightUnit3], [fldPricingMinWeight4], [fldPricingMinWeightUnit4], [fldPricingMaxWeightUnit4]" & _
                     ", [fldPricingMaxWeight4], [fldPricingWeightPenalty], [fldPricingWeightPenalty2], [fldPricingWeightPenalty3], [fldPricingWeightPenalty4]" & _
                     ", [fldPricingMinWeight5], [fldPricingMinWeightUnit5], [fldPricingWeightPenalty5], [fldPricingMaxWeight5], [fldPricingMaxWeightUnit5]" & _
                     ", [fldPricingMinWeight6], [fldPricingMinWeightUnit6], [fldPricingWeightPenalty6], [fldPricingMaxWeight6], [fldPricingMaxWeightUnit6]" & _
                     ", [fldPricingMinWeight7], [fldPricingMinWeightUnit7], [fldPricingWeightPenalty7], [fldPricingMaxWeight7], [fldPricingMaxWeightUnit7] FROM [Pricing]" & _
                     " WHERE [fldPricingCode] = @fldPricingCode ORDER BY " & OrderByTerm(strOrderBy)
            ' Using the select statement and a connection to the database, create and fill the data set with a table called Pricing.
            Using cmCommand As New SqlCommand(strSQL, scConnection)
                cmCommand.CommandTimeout = 30
                ' The code is bound by value exactly as in the unsorted Fill, so the two methods
                ' select the same rows and differ only in order.
                cmCommand.Parameters.AddWithValue("@fldPricingCode", strfldPricingCode)
                Using daDataAdaptor As New SqlDataAdapter(cmCommand)
                    ' Rows arrive in the order produced by the ORDER BY term, after any rows
                    ' already in the "Pricing" table.
                    daDataAdaptor.Fill(dsDataSet, "Pricing")
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New System.ApplicationException("clsDbPricing.Fill: Error retrieving data from table ""Pricing"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Loads every row of Pricing with no filter or sort, running the select inside stTransaction.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        Dim strSQL As String
        Try
            ' Build the select statement
            strSQL = "SELECT [fldPricingCode], [fldPricingName], [fldPricingMinWeight], [fldPricingMaxWeightUnit]" & _
                     ", [fldPricingMinFat], [fldPricingMinFatPenalty], [fldPricingMinWeightUnit], [fldPricingMSAPenalty]" & _
                     ", [fldPricingDentureThreshold], [fldPricingDentureThersholdPenalty], [fldPricingDentureThresholdUnit]" & _
                     ", [fldPricingDentureLevel1], [fldPricingDentureLevel1Penalty], [fldPricingDentureLevel2]" & _
                     ", [fldPricingDentureLevel2Penalty], [fldPricingMinWeight2], [fldPricingMaxWeight2], [fldPricingMinWeightUnit2]" & _
                     ", [fldPricingMaxWeightUnit2], [fldPricingFat1Min], [fldPricingFat1Penalty], [fldPricingFat2Penalty]" & _
                     ", [fldPricingFat1Max], [fldPricingFat2Max], [fldPricingFat2Min], [fldPricingFat3Min], [fldPricingFat3Max]" & _
                     ", [fldPricingFat3Penalty], [fldPricingFat4Min], [fldPricingFat4Max], [fldPricingFat4Penalty], [fldPricingFat5Min]" & _
                     ", [fldPricingFat5Max], [fldPricingFat5Penalty]" & _
                     ", [fldPricingMaxWeight], [fldPricingMinWeight3], [fldPricingMinWeightUnit3], [fldPricingMaxWeight3]" & _
                     ", [fldPricingMaxWeightUnit3], [fldPricingMinWeight4], [fldPricingMinWeightUnit4], [fldPricingMaxWeightUnit4]" & _
                     ", [fldPricingMaxWeight4], [fldPricingWeightPenalty], [fldPricingWeightPenalty2], [fldPricingWeightPenalty3], [fldPricingWeightPenalty4]" & _
                     ", [fldPricingMinWeight5], [fldPricingMinWeightUnit5], [fldPricingWeightPenalty5], [fldPricingMaxWeight5], [fldPricingMaxWeightUnit5]" & _
                     ", [fldPricingMinWeight6], [fldPricingMinWeightUnit6], [fldPricingWeightPenalty6], [fldPricingMaxWeight6], [fldPricingMaxWeightUnit6]" & _
                     ", [fldPricingMinWeight7], [fldPricingMinWeightUnit7], [fldPricingWeightPenalty7], [fldPricingMaxWeight7], [fldPricingMaxWeightUnit7] FROM [Pricing]"
            ' Using the select statement and a connection to the database, create and fill the data set with a table called Pricing.
            Using cmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' The command was given stTransaction when it was created. SqlClient requires this
                ' when the connection has a pending local transaction, and the transaction must
                ' belong to scConnection.
                cmCommand.CommandTimeout = 30
                Using daDataAdaptor As New SqlDataAdapter(cmCommand)
                    ' Because the read runs inside the transaction, rows written earlier in it but
                    ' not yet committed are visible here.
                    daDataAdaptor.Fill(dsDataSet, "Pricing")
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            ' A transaction that has already been committed or rolled back, or one from another
            ' connection, fails at this point and is wrapped like any other error.
            Throw New System.ApplicationException("clsDbPricing.Fill: Error retrieving data from table ""Pricing"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the whole Pricing table inside stTransaction, ordered by the term OrderByTerm returns
    ''' for strOrderBy.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        Dim strSQL As String
        Try
            ' Build the select statement
            strSQL = "SELECT [fldPricingCode], [fldPricingName], [fldPricingMinWeight], [fldPricingMaxWeightUnit]" & _
                     ", [fldPricingMinFat], [fldPricingMinFatPenalty], [fldPricingMinWeightUnit], [fldPricingMSAPenalty]" & _
                     ", [fldPricingDentureThreshold], [fldPricingDentureThersholdPenalty], [fldPricingDentureThresholdUnit]" & _
                     ", [fldPricingDentureLevel1], [fldPricingDentureLevel1Penalty], [fldPricingDentureLevel2]" & _
                     ", [fldPricingDentureLevel2Penalty], [fldPricingMinWeight2], [fldPricingMaxWeight2], [fldPricingMinWeightUnit2]" & _
                     ", [fldPricingMaxWeightUnit2], [fldPricingFat1Min], [fldPricingFat1Penalty], [fldPricingFat2Penalty]" & _
                     ", [fldPricingFat1Max], [fldPricingFat2Max], [fldPricingFat2Min], [fldPricingFat3Min], [fldPricingFat3Max]" & _
                     ", [fldPricingFat3Penalty], [fldPricingFat4Min], [fldPricingFat4Max], [fldPricingFat4Penalty], [fldPricingFat5Min]" & _
                     ", [fldPricingFat5Max], [fldPricingFat5Penalty]" & _
                     ", [fldPricingMaxWeight], [fldPricingMinWeight3], [fldPricingMinWeightUnit3], [fldPricingMaxWeight3]" & _
                     ", [fldPricingMaxWeightUnit3], [fldPricingMinWeight4], [fldPricingMinWeightUnit4], [fldPricingMaxWeightUnit4]" & _
                     ", [fldPricingMaxWeight4], [fldPricingWeightPenalty], [fldPricingWeightPenalty2], [fldPricingWeightPenalty3], [fldPricingWeightPenalty4]" & _
                     ", [fldPricingMinWeight5], [fldPricingMinWeightUnit5], [fldPricingWeightPenalty5], [fldPricingMaxWeight5], [fldPricingMaxWeightUnit5]" & _
                     ", [fldPricingMinWeight6], [fldPricingMinWeightUnit6], [fldPricingWeightPenalty6], [fldPricingMaxWeight6], [fldPricingMaxWeightUnit6]" & _
                     ", [fldPricingMinWeight7], [fldPricingMinWeightUnit7], [fldPricingWeightPenalty7], [fldPricingMaxWeight7], [fldPricingMaxWeightUnit7] FROM [Pricing] ORDER BY " & OrderByTerm(strOrderBy)
            ' Using the select statement and a connection to the database, create and fill the data set with a table called Pricing.
            Using cmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' The timeout applies to this command only; the transaction itself stays open for
                ' the caller to commit or roll back.
                cmCommand.CommandTimeout = 30
                Using daDataAdaptor As New SqlDataAdapter(cmCommand)
                    ' The connection is expected to be open already, since a transaction exists
                    ' only on an open connection; Fill therefore leaves it open afterwards.
                    daDataAdaptor.Fill(dsDataSet, "Pricing")
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            ' Wrapping the error does not end the transaction; rolling back remains the caller's
            ' job.
            Throw New System.ApplicationException("clsDbPricing.Fill: Error retrieving data from table ""Pricing"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Transactional form of the equality filter used by the parameter form of FillSort, without an
    ''' ORDER BY. Each parameter name becomes both a column and a placeholder.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Dim strSQL As String
        Try
            Dim lstWhereColumns As New List(Of String)
            Dim spParam As SqlParameter
            ' Build the base select statement
            strSQL = "SELECT [fldPricingCode], [fldPricingName], [fldPricingMinWeight], [fldPricingMaxWeightUnit]" & _
                     ", [fldPricingMinFat], [fldPricingMinFatPenalty], [fldPricingMinWeightUnit], [fldPricingMSAPenalty]" & _
                     ", [fldPricingDentureThreshold], [fldPricingDentureThersholdPenalty], [fldPricingDentureThresholdUnit]" & _
                     ", [fldPricingDentureLevel1], [fldPricingDentureLevel1Penalty], [fldPricingDentureLevel2]" & _
                     ", [fldPricingDentureLevel2Penalty], [fldPricingMinWeight2], [fldPricingMaxWeight2], [fldPricingMinWeightUnit2]" & _
                     ", [fldPricingMaxWeightUnit2], [fldPricingFat1Min], [fldPricingFat1Penalty], [fldPricingFat2Penalty]" & _
                     ", [fldPricingFat1Max], [fldPricingFat2Max], [fldPricingFat2Min], [fldPricingFat3Min], [fldPricingFat3Max]" & _
                     ", [fldPricingFat3Penalty], [fldPricingFat4Min], [fldPricingFat4Max], [fldPricingFat4Penalty], [fldPricingFat5Min]" & _
                     ", [fldPricingFat5Max], [fldPricingFat5Penalty]" & _
                     ", [fldPricingMaxWeight], [fldPricingMinWeight3], [fldPricingMinWeightUnit3], [fldPricingMaxWeight3]" & _
                     ", [fldPricingMaxWeightUnit3], [fldPricingMinWeight4], [fldPricingMinWeightUnit4], [fldPricingMaxWeightUnit4]" & _
                     ", [fldPricingMaxWeight4], [fldPricingWeightPenalty], [fldPricingWeightPenalty2], [fldPricingWeightPenalty3], [fldPricingWeightPenalty4]" & _
                     ", [fldPricingMinWeight5], [fldPricingMinWeightUnit5], [fldPricingWeightPenalty5], [fldPricingMaxWeight5], [fldPricingMaxWeightUnit5]" & _
                     ", [fldPricingMinWeight6], [fldPricingMinWeightUnit6], [fldPricingWeightPenalty6], [fldPricingMaxWeight6], [fldPricingMaxWeightUnit6]" & _
                     ", [fldPricingMinWeight7], [fldPricingMinWeightUnit7], [fldPricingWeightPenalty7], [fldPricingMaxWeight7], [fldPricingMaxWeightUnit7] FROM [Pricing]"
            ' Add additional WHERE clause only if parameters were provided.
            For Each spParam In aspParams
                ' A name without "@" aborts before the command exists, so nothing is sent inside
                ' the transaction.
                If (spParam.ParameterName.StartsWith("@") = False) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Only equality is built here; unlike FillLike, a String value such as "Lamb%" is
                ' matched literally, including the % character.
                lstWhereColumns.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters, the statement reads every row of Pricing inside the transaction.
            If (lstWhereColumns.Count > 0) Then
                strSQL += " WHERE " & Join(lstWhereColumns.ToArray(), " AND ")
            End If
            ' Using the select statement and a connection to the database, create and fill the data set with a table called Pricing.
            Using cmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30
                ' The parameters are bound to a command that is already enlisted in stTransaction,
                ' so the filtered read sees the transaction's own uncommitted changes.
                cmCommand.Parameters.AddRange(aspParams)
                Using daDataAdaptor As New SqlDataAdapter(cmCommand)
                    ' Rows are added to the "Pricing" table in the DataSet; a connection that is
                    ' already open, as it must be with a transaction, stays open afterwards.
                    daDataAdaptor.Fill(dsDataSet, "Pricing")
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            ' This catch does not roll back the transaction; the caller decides whether to commit
            ' or roll back after seeing the wrapped error.
            Throw New System.ApplicationException("clsDbPricing.Fill: Error retrieving data from table ""Pricing"": " & exError.Message, exError)
        End Try
    End Sub

#End Region

End Class
