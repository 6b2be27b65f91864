Imports System.Data.SqlClient
Imports System.Threading


'******************************************************************************
'
' Purpose: Handles database calls for table named "PricingOtherData"
'
'******************************************************************************
Partial Friend NotInheritable Class clsDbPricingOtherData

	''' <summary>
	''' Fills a dataset using command text which hard-codes the table and columns, runs
	''' the query with a specified sort order, and parameters from the provided array.
	''' Only parameters in the array are included in the WHERE clause; multiple parameters
	''' are joined with AND.
	''' </summary>
	''' <param name="dsDataSet">The DataSet to fill; the table is named "PricingOtherData".</param>
    ''' <param name="strOrderBy">Holds the results order by clause e.g. [ColumnExpression] DESC</param>
    ''' <param name="aspParams">The parameter names and values used to filter which rows are included.</param>
    ''' <remarks>The parameter name must match the column name with which it is to be compared,
    ''' and include a leading @. Only the SqlParameter.ParameterName and .Value property
    ''' are needed. Example: New SqlParameter("@Region", "NY")</remarks>
	Friend Shared Sub FillLikeSort( _
			ByVal dsDataSet As DataSet, _
			ByVal strOrderBy As String, _
			ByVal ParamArray aspParams() As SqlParameter)
		Try
            Dim strSql As String
            ' Hard-code the SQL command text for good performance.
        strSql = "SELECT [fldPricingOtherCode], [fldPricingOtherMinFat], [fldPricingOtherMaxFat], [fldPricingOtherMinWeight], [fldPricingOtherMaxWeight], [fldPricingOtherPenalty] FROM [PricingOtherData]"

            Dim alParamNames As New System.Collections.Generic.List(Of String)
            For Each spParam As SqlParameter In aspParams
                ' Ensure leading @.
                If Not spParam.ParameterName.StartsWith("@") Then _
                        Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Strings are compared with LIKE, all other values with =.
                If TypeOf spParam.Value Is String Then
                    alParamNames.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & _
                            spParam.ParameterName)
                Else
                    alParamNames.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & _
                            spParam.ParameterName)
                End If
            Next spParam
            If alParamNames.Count > 0 Then
				strSql &= " WHERE " & Join(alParamNames.ToArray, " AND ")
			End If

			strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 30

					' Add parameters and values.
					scCommand.Parameters.AddRange(aspParams)

					Using daAdapter As New SqlDataAdapter(scCommand)
						daAdapter.Fill(dsDataSet, "PricingOtherData")
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch exError As ThreadAbortException
			' Do not log this common exception which occurs when closing windows when you use
			' Response.Redirect() or Server.Transfer(). These and other Response methods are
			' used for in-program processing, not for a real error.
			Throw

		Catch exError As Exception
			Throw New ApplicationException( _
					"clsDbPricingOtherData.Fill: Error retrieving data from table ""PricingOtherData"": " & _
					exError.Message, exError)

		End Try
	End Sub

    ''' <summary>
    ''' Fills a dataset using a command which hard-codes the table, columns and parameters.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to fill; the table is named "PricingOtherData".</param>
    ''' <param name="strfldPricingOtherCode">String</param>
    ''' <param name="intfldPricingOtherMinFat">Integer</param>
    ''' <param name="intfldPricingOtherMaxFat">Integer</param>
    ''' <param name="decfldPricingOtherMinWeight">Decimal</param>
    ''' <param name="decfldPricingOtherMaxWeight">Decimal</param>
    ''' <remarks></remarks>
    Friend Shared Sub Fill(
            ByVal dsDataSet As DataSet, _
            ByVal strfldPricingOtherCode As String, _
            ByVal intfldPricingOtherMinFat As Integer, _
            ByVal intfldPricingOtherMaxFat As Integer, _
            ByVal decfldPricingOtherMinWeight As Decimal, _
            ByVal decfldPricingOtherMaxWeight As Decimal)
        Try
            Dim strSql As String
            ' Hard-code the SQL command text for good performance.
            strSql = "SELECT [fldPricingOtherCode], [fldPricingOtherMinFat], [fldPricingOtherMaxFat], [fldPricingOtherMinWeight], [fldPricingOtherMaxWeight], [fldPricingOtherPenalty] FROM [PricingOtherData] " & _
                    "WHERE [fldPricingOtherCode] = @fldPricingOtherCode AND " & _
                    "[fldPricingOtherMinFat] = @fldPricingOtherMinFat AND " & _
                    "[fldPricingOtherMaxFat] = @fldPricingOtherMaxFat AND " & _
                    "[fldPricingOtherMinWeight] = @fldPricingOtherMinWeight AND " & _
                    "[fldPricingOtherMaxWeight] = @fldPricingOtherMaxWeight"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    ' Create and add parameters and values.
                    scCommand.Parameters.AddWithValue("@fldPricingOtherCode", strfldPricingOtherCode)
                    scCommand.Parameters.AddWithValue("@fldPricingOtherMinFat", intfldPricingOtherMinFat)
                    scCommand.Parameters.AddWithValue("@fldPricingOtherMaxFat", intfldPricingOtherMaxFat)
                    scCommand.Parameters.AddWithValue("@fldPricingOtherMinWeight", decfldPricingOtherMinWeight)
                    scCommand.Parameters.AddWithValue("@fldPricingOtherMaxWeight", decfldPricingOtherMaxWeight)

                    Using daAdapter As New SqlDataAdapter(scCommand)
                        daAdapter.Fill(dsDataSet, "PricingOtherData")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exError As ThreadAbortException
            ' Do not log this common exception which occurs when closing windows when you use
            ' Response.Redirect() or Server.Transfer(). These and other Response methods are
            ' used for in-program processing, not for a real error.
            Throw

        Catch exError As Exception
            Throw New ApplicationException( _
                "clsDbPricingOtherData.Fill: Error retrieving data from table ""PricingOtherData"": " & _
                exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Fills a dataset using a command which hard-codes the table, columns and parameters,
    ''' and allows specifying the sort order.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to fill; the table is named "PricingOtherData".</param>
    ''' <param name="strOrderBy">Holds the results order by clause e.g. [ColumnExpression] DESC</param>
    ''' <param name="strfldPricingOtherCode">String</param>
    ''' <param name="intfldPricingOtherMinFat">Integer</param>
    ''' <param name="intfldPricingOtherMaxFat">Integer</param>
    ''' <param name="decfldPricingOtherMinWeight">Decimal</param>
    ''' <param name="decfldPricingOtherMaxWeight">Decimal</param>
    ''' <remarks></remarks>
    Friend Shared Sub FillSort( _
            ByVal dsDataSet As DataSet, _
            ByVal strOrderBy As String, _
            ByVal strfldPricingOtherCode As String, _
            ByVal intfldPricingOtherMinFat As Integer, _
            ByVal intfldPricingOtherMaxFat As Integer, _
            ByVal decfldPricingOtherMinWeight As Decimal, _
            ByVal decfldPricingOtherMaxWeight As Decimal)
        Try
            Dim strSql As String
            ' Hard-code the SQL command text for good performance.
            strSql = "SELECT [fldPricingOtherCode], [fldPricingOtherMinFat], [fldPricingOtherMaxFat], [fldPricingOtherMinWeight], [fldPricingOtherMaxWeight], [fldPricingOtherPenalty] FROM [PricingOtherData] " & _
                    "WHERE [fldPricingOtherCode] = @fldPricingOtherCode AND " & _
                    "[fldPricingOtherMinFat] = @fldPricingOtherMinFat AND " & _
                    "[fldPricingOtherMaxFat] = @fldPricingOtherMaxFat AND " & _
                    "[fldPricingOtherMinWeight] = @fldPricingOtherMinWeight AND " & _
                    "[fldPricingOtherMaxWeight] = @fldPricingOtherMaxWeight ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30

                    ' Create and add parameters and values.
                    scCommand.Parameters.AddWithValue("@fldPricingOtherCode", strfldPricingOtherCode)
                    scCommand.Parameters.AddWithValue("@fldPricingOtherMinFat", intfldPricingOtherMinFat)
                    scCommand.Parameters.AddWithValue("@fldPricingOtherMaxFat", intfldPricingOtherMaxFat)
                    scCommand.Parameters.AddWithValue("@fldPricingOtherMinWeight", decfldPricingOtherMinWeight)
                    scCommand.Parameters.AddWithValue("@fldPricingOtherMaxWeight", decfldPricingOtherMaxWeight)

                    Using daAdapter As New SqlDataAdapter(scCommand)
                        daAdapter.Fill(dsDataSet, "PricingOtherData")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exError As ThreadAbortException
            ' Do not log this common exception which occurs when closing windows when you use
            ' Response.Redirect() or Server.Transfer(). These and other Response methods are
            ' used for in-program processing, not for a real error.
            Throw

        Catch exError As Exception
            Throw New ApplicationException( _
                "clsDbPricingOtherData.Fill: Error retrieving data from table ""PricingOtherData"": " & _
                exError.Message, exError)
        End Try
    End Sub

    ' This procedure uses the passed-in connection and has no transaction.

    ''' <summary>
    ''' Fills a dataset using caller-provided connection, no transaction, and
    ''' the command which hard-codes the table, columns, no parameters and no sort order.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to fill; the table is named "PricingOtherData".</param>
    ''' <param name="scConnection">Connection to use; already open, not opened or closed here.</param>
    ''' <remarks></remarks>
    Friend Shared Sub Fill( _
                ByVal dsDataSet As DataSet, _
                ByVal scConnection As SqlConnection)
        Try
            Dim strSql As String
            ' Hard-code the SQL command text for good performance.
        strSql = "SELECT [fldPricingOtherCode], [fldPricingOtherMinFat], [fldPricingOtherMaxFat], [fldPricingOtherMinWeight], [fldPricingOtherMaxWeight], [fldPricingOtherPenalty] FROM [PricingOtherData]"

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(scCommand)
                    daAdapter.Fill(dsDataSet, "PricingOtherData")
                End Using
            End Using

        Catch exError As ThreadAbortException
            ' Do not log this common exception which occurs when closing windows when you use
            ' Response.Redirect() or Server.Transfer(). These and other Response methods are
            ' used for in-program processing, not for a real error.
            Throw

        Catch exError As Exception
            Throw New ApplicationException( _
                    "clsDbPricingOtherData.Fill: Error retrieving data from table ""PricingOtherData"": " & _
                exError.Message, exError)
            
        End Try
    End Sub

    ' This procedure uses the passed-in connection and has no transaction.

    ''' <summary>
    ''' Fills a dataset using caller-provided connection, no transaction, the command
    ''' hard-codes the table, columns, no parameters and allows specifying the sort order.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to fill; the table is named "PricingOtherData".</param>
    ''' <param name="strOrderBy">Holds the results order by clause e.g. [ColumnExpression] DESC</param>
    ''' <param name="scConnection">Connection to use; already open, not opened or closed here.</param>
    ''' <remarks></remarks>
    Friend Shared Sub FillSort( _
                ByVal dsDataSet As DataSet, _
                ByVal strOrderBy As String, _
                ByVal scConnection As SqlConnection)


        Try
            Dim strSql As String
            ' Hard-code the SQL command text for good performance.
            strSql = "SELECT [fldPricingOtherCode], [fldPricingOtherMinFat], [fldPricingOtherMaxFat], [fldPricingOtherMinWeight], [fldPricingOtherMaxWeight], [fldPricingOtherPenalty] FROM [PricingOtherData] " & _
                    "ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(scCommand)
                    daAdapter.Fill(dsDataSet, "PricingOtherData")
                End Using
            End Using
        Catch exError As ThreadAbortException
            ' Do not log this common exception which occurs when closing windows when you use
            ' Response.Redirect() or Server.Transfer(). These and other Response methods are
            ' used for in-program processing, not for a real error.
            Throw

        Catch exError As Exception
            Throw New ApplicationException( _
                    "clsDbPricingOtherData.Fill: Error retrieving data from table ""PricingOtherData"": " & _
                exError.Message, exError)

        End Try

    End Sub


    ' This procedure uses the passed-in connection and has no transaction.

    ''' <summary>
    ''' Fills a dataset using caller-provided connection, no transaction, a command
    ''' which hard-codes the table, columns, and allows specifying parameters.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to fill; the table is named "PricingOtherData".</param>
    ''' <param name="scConnection">Connection to use; already open, not opened or closed here.</param>
    ''' <param name="aspParams">The parameter names and values used to filter which rows are included.</param>
    ''' <remarks>The parameter name must match the column name with which it is to be compared,
    ''' and include a leading @. Only the SqlParameter.ParameterName and .Value property
    ''' are needed. Example: New SqlParameter("@Region", "NY")</remarks>
    Friend Shared Sub Fill( _
                ByVal dsDataSet As DataSet, _
                ByVal scConnection As SqlConnection, _
                ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSql As String
            ' Hard-code the SQL command text for good performance.
            strSql = "SELECT [fldPricingOtherCode], [fldPricingOtherMinFat], [fldPricingOtherMaxFat], [fldPricingOtherMinWeight], [fldPricingOtherMaxWeight], [fldPricingOtherPenalty] FROM [PricingOtherData]"

            Dim alParamNames As New System.Collections.Generic.List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                        Throw New ApplicationException( _
                                "Parameter name missing leading '@'. Parameter: " & _
                                spParam.ParameterName)
                alParamNames.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & _
                        spParam.ParameterName)
            Next spParam
            If alParamNames.Count > 0 Then
                strSql &= " WHERE " & Join(alParamNames.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    daAdapter.Fill(dsDataSet, "PricingOtherData")
                End Using
            End Using

        Catch exError As ThreadAbortException
            ' Do not log this common exception which occurs when closing windows when you use
            ' Response.Redirect() or Server.Transfer(). These and other Response methods are
            ' used for in-program processing, not for a real error.
            Throw

        Catch exError As Exception
            Throw New ApplicationException( _
                    "clsDbPricingOtherData.Fill: Error retrieving data from table ""PricingOtherData"": " & _
                exError.Message, exError)

        End Try
    End Sub


    ' This procedure uses the passed-in connection and has no transaction.

    ''' <summary>
    ''' Fills a dataset using caller-provided connection, no transaction, a command
    ''' which hard-codes the table, columns, and allows specifying the sort order and
    ''' parameters.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to fill; the table is named "PricingOtherData".</param>
    ''' <param name="strOrderBy">Holds the results order by clause e.g. [ColumnExpression] DESC</param>
    ''' <param name="scConnection">Connection to use; already open, not opened or closed here.</param>
    ''' <param name="aspParams">The parameter names and values used to filter which rows are included.</param>
    ''' <remarks>The parameter name must match the column name with which it is to be compared,
    ''' and include a leading @. Only the SqlParameter.ParameterName and .Value property
    ''' are needed. Example: New SqlParameter("@Region", "NY")</remarks>
    Friend Shared Sub FillSort( _
                ByVal dsDataSet As DataSet, _
                ByVal strOrderBy As String, _
                ByVal scConnection As SqlConnection, _
                ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSql As String
            ' Hard-code the SQL command text for good performance.
            strSql = "SELECT [fldPricingOtherCode], [fldPricingOtherMinFat], [fldPricingOtherMaxFat], [fldPricingOtherMinWeight], [fldPricingOtherMaxWeight], [fldPricingOtherPenalty] FROM [PricingOtherData]"

            Dim alParamNames As New System.Collections.Generic.List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                        Throw New ApplicationException( _
                                "Parameter name missing leading '@'. Parameter: " & _
                                spParam.ParameterName)
                alParamNames.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & _
                        spParam.ParameterName)
            Next spParam
            If alParamNames.Count > 0 Then
                strSql &= " WHERE " & Join(alParamNames.ToArray, " AND ")
            End If

            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    daAdapter.Fill(dsDataSet, "PricingOtherData")
                End Using
            End Using

        Catch exError As ThreadAbortException
            ' Do not log this common exception which occurs when closing windows when you use
            ' Response.Redirect() or Server.Transfer(). These and other Response methods are
            ' used for in-program processing, not for a real error.
            Throw

        Catch exError As Exception
            Throw New ApplicationException( _
                    "clsDbPricingOtherData.Fill: Error retrieving data from table ""PricingOtherData"": " & _
                exError.Message, exError)

        End Try
    End Sub


    ' This procedure uses the passed-in connection and has no transaction.

    ''' <summary>
    ''' Fills a dataset using caller-provided connection, no transaction, a command
    ''' which hard-codes the table, columns, and allows specifying the parameters; only
    ''' parameters in the array are included in the WHERE clause; multiple parameters
    ''' are joined with AND.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to fill; the table is named "PricingOtherData".</param>
    ''' <param name="scConnection">Connection to use; already open, not opened or closed here.</param>
    ''' <param name="aspParams">The parameter names and values used to filter which rows are included.</param>
    ''' <remarks>The parameter name must match the column name with which it is to be compared,
    ''' and include a leading @. Only the SqlParameter.ParameterName and .Value property
    ''' are needed. Example: New SqlParameter("@Region", "NY")</remarks>
    Friend Shared Sub FillLike( _
                ByVal dsDataSet As DataSet, _
                ByVal scConnection As SqlConnection, _
                ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSql As String
            ' Hard-code the SQL command text for good performance.
            strSql = "SELECT [fldPricingOtherCode], [fldPricingOtherMinFat], [fldPricingOtherMaxFat], [fldPricingOtherMinWeight], [fldPricingOtherMaxWeight], [fldPricingOtherPenalty] FROM [PricingOtherData]"

            Dim alParamNames As New System.Collections.Generic.List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                        Throw New ApplicationException( _
                                "Parameter name missing leading '@'. Parameter: " & _
                                spParam.ParameterName)
                ' Strings are compared with LIKE, all other values with =.
                If TypeOf spParam.Value Is String Then
                    alParamNames.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & _
                            spParam.ParameterName)
                Else
                    alParamNames.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & _
                            spParam.ParameterName)
                End If
            Next spParam
            If alParamNames.Count > 0 Then
				strSql &= " WHERE " & Join(alParamNames.ToArray, " AND ")
			End If

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30

                ' Add parameters and values.
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    daAdapter.Fill(dsDataSet, "PricingOtherData")
                End Using
            End Using

        Catch exError As ThreadAbortException
            ' Do not log this common exception which occurs when closing windows when you use
            ' Response.Redirect() or Server.Transfer(). These and other Response methods are
            ' used for in-program processing, not for a real error.
            Throw

        Catch exError As Exception
            Throw New ApplicationException( _
                    "clsDbPricingOtherData.Fill: Error retrieving data from table ""PricingOtherData"": " & _
                exError.Message, exError)

        End Try

    End Sub

    ''' <summary>
    ''' Fills a dataset using caller-provided connection, no transaction, a command
    ''' which hard-codes the table, columns, and allows specifying the parameters and 
    ''' sort order; only parameters in the array are included in the WHERE clause;
    ''' multiple parameters are joined with AND.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to fill; the table is named "PricingOtherData".</param>
    ''' <param name="strOrderBy">Holds the results order by clause e.g. [ColumnExpression] DESC</param>
    ''' <param name="scConnection">Connection to use; already open, not opened or closed here.</param>
    ''' <param name="aspParams">The parameter names and values used to filter which rows are included.</param>
    ''' <remarks>The parameter name must match the column name with which it is to be compared,
    ''' and include a leading @. Only the SqlParameter.ParameterName and .Value property
    ''' are needed. Example: New SqlParameter("@Region", "NY")</remarks>
    Friend Shared Sub FillLikeSort( _
                ByVal dsDataSet As DataSet, _
                ByVal strOrderBy As String, _
                ByVal scConnection As SqlConnection, _
                ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSql As String
            ' Hard-code the SQL command text for good performance.
            strSql = "SELECT [fldPricingOtherCode], [fldPricingOtherMinFat], [fldPricingOtherMaxFat], [fldPricingOtherMinWeight], [fldPricingOtherMaxWeight], [fldPricingOtherPenalty] FROM [PricingOtherData]"

            Dim alParamNames As New System.Collections.Generic.List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                        Throw New ApplicationException( _
                                "Parameter name missing leading '@'. Parameter: " & _
                                spParam.ParameterName)
                ' Strings are compared with LIKE, all other values with =.
                If TypeOf spParam.Value Is String Then
                    alParamNames.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & _
                            spParam.ParameterName)
                Else
                    alParamNames.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & _
                            spParam.ParameterName)
                End If
            Next spParam
            If alParamNames.Count > 0 Then
                strSql &= " WHERE " & Join(alParamNames.ToArray, " AND ")
            End If

            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30

                ' Add parameters and values.
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    daAdapter.Fill(dsDataSet, "PricingOtherData")
                End Using
            End Using

        Catch exError As ThreadAbortException
            ' Do not log this common exception which occurs when closing windows when you use
            ' Response.Redirect() or Server.Transfer(). These and other Response methods are
            ' used for in-program processing, not for a real error.
            Throw

        Catch exError As Exception
            Throw New ApplicationException( _
                    "clsDbPricingOtherData.Fill: Error retrieving data from table ""PricingOtherData"": " & _
                exError.Message, exError)

        End Try
    End Sub

    ' This procedure uses the passed-in connection and has no transaction.

    ''' <summary>
    ''' Fills a dataset using caller-provided connection, no transaction, a command
    ''' which hard-codes the table, columns, parameters.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to fill; the table is named "PricingOtherData".</param>
    ''' <param name="scConnection">Connection to use; already open, not opened or closed here.</param>
    ''' <param name="strfldPricingOtherCode">String</param>
    ''' <param name="intfldPricingOtherMinFat">Integer</param>
    ''' <param name="intfldPricingOtherMaxFat">Integer</param>
    ''' <param name="decfldPricingOtherMinWeight">Decimal</param>
    ''' <param name="decfldPricingOtherMaxWeight">Decimal</param>
    ''' <remarks></remarks>
    Friend Shared Sub Fill( _
            ByVal dsDataSet As DataSet, _
            ByVal scConnection As SqlConnection, _
            ByVal strfldPricingOtherCode As String, _
            ByVal intfldPricingOtherMinFat As Integer, _
            ByVal intfldPricingOtherMaxFat As Integer, _
            ByVal decfldPricingOtherMinWeight As Decimal, _
            ByVal decfldPricingOtherMaxWeight As Decimal)
        Try
            Dim strSql As String
            ' Hard-code the SQL command text for good performance.
            strSql = "SELECT [fldPricingOtherCode], [fldPricingOtherMinFat], [fldPricingOtherMaxFat], [fldPricingOtherMinWeight], [fldPricingOtherMaxWeight], [fldPricingOtherPenalty] FROM [PricingOtherData] " & _
                    "WHERE [fldPricingOtherCode] = @fldPricingOtherCode AND " & _
                    "[fldPricingOtherMinFat] = @fldPricingOtherMinFat AND " & _
                    "[fldPricingOtherMaxFat] = @fldPricingOtherMaxFat AND " & _
                    "[fldPricingOtherMinWeight] = @fldPricingOtherMinWeight AND " & _
                    "[fldPricingOtherMaxWeight] = @fldPricingOtherMaxWeight"

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30

                ' Create and add parameters and values.
                scCommand.Parameters.AddWithValue("@fldPricingOtherCode", strfldPricingOtherCode)
                scCommand.Parameters.AddWithValue("@fldPricingOtherMinFat", intfldPricingOtherMinFat)
                scCommand.Parameters.AddWithValue("@fldPricingOtherMaxFat", intfldPricingOtherMaxFat)
                scCommand.Parameters.AddWithValue("@fldPricingOtherMinWeight", decfldPricingOtherMinWeight)
                scCommand.Parameters.AddWithValue("@fldPricingOtherMaxWeight", decfldPricingOtherMaxWeight)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    daAdapter.Fill(dsDataSet, "PricingOtherData")
                End Using
            End Using

        Catch exError As ThreadAbortException
            ' Do not log this common exception which occurs when closing windows when you use
            ' Response.Redirect() or Server.Transfer(). These and other Response methods are
            ' used for in-program processing, not for a real error.
            Throw

        Catch exError As Exception
            Throw New ApplicationException( _
                    "clsDbPricingOtherData.Fill: Error retrieving data from table ""PricingOtherData"": " & _
                exError.Message, exError)

        End Try
    End Sub

    ' This procedure uses the passed-in connection and has no transaction.

    ''' <summary>
    ''' Fills a dataset using caller-provided connection, no transaction, a command
    ''' which hard-codes the table, columns, parameters and allows specifying the sort order.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to fill; the table is named "PricingOtherData".</param>
    ''' <param name="strOrderBy">Holds the results order by clause e.g. [ColumnExpression] DESC</param>
    ''' <param name="scConnection">Connection to use; already open, not opened or closed here.</param>
    ''' <param name="strfldPricingOtherCode">String</param>
    ''' <param name="intfldPricingOtherMinFat">Integer</param>
    ''' <param name="intfldPricingOtherMaxFat">Integer</param>
    ''' <param name="decfldPricingOtherMinWeight">Decimal</param>
    ''' <param name="decfldPricingOtherMaxWeight">Decimal</param>
    ''' <remarks></remarks>
    Friend Shared Sub FillSort( _
            ByVal dsDataSet As DataSet, _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal strfldPricingOtherCode As String, _
            ByVal intfldPricingOtherMinFat As Integer, _
            ByVal intfldPricingOtherMaxFat As Integer, _
            ByVal decfldPricingOtherMinWeight As Decimal, _
            ByVal decfldPricingOtherMaxWeight As Decimal)
        Try
            Dim strSql As String
            ' Hard-code the SQL command text for good performance.
            strSql = "SELECT [fldPricingOtherCode], [fldPricingOtherMinFat], [fldPricingOtherMaxFat], [fldPricingOtherMinWeight], [fldPricingOtherMaxWeight], [fldPricingOtherPenalty] FROM [PricingOtherData] " & _
                    "WHERE [fldPricingOtherCode] = @fldPricingOtherCode AND " & _
                    "[fldPricingOtherMinFat] = @fldPricingOtherMinFat AND " & _
                    "[fldPricingOtherMaxFat] = @fldPricingOtherMaxFat AND " & _
                    "[fldPricingOtherMinWeight] = @fldPricingOtherMinWeight AND " & _
                    "[fldPricingOtherMaxWeight] = @fldPricingOtherMaxWeight ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30

                ' Create and add parameters and values.
                scCommand.Parameters.AddWithValue("@fldPricingOtherCode", strfldPricingOtherCode)
                scCommand.Parameters.AddWithValue("@fldPricingOtherMinFat", intfldPricingOtherMinFat)
                scCommand.Parameters.AddWithValue("@fldPricingOtherMaxFat", intfldPricingOtherMaxFat)
                scCommand.Parameters.AddWithValue("@fldPricingOtherMinWeight", decfldPricingOtherMinWeight)
                scCommand.Parameters.AddWithValue("@fldPricingOtherMaxWeight", decfldPricingOtherMaxWeight)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    daAdapter.Fill(dsDataSet, "PricingOtherData")
                End Using
            End Using

        Catch exError As ThreadAbortException
            ' Do not log this common exception which occurs when closing windows when you use
            ' Response.Redirect() or Server.Transfer(). These and other Response methods are
            ' used for in-program processing, not for a real error.
            Throw

        Catch exError As Exception
            Throw New ApplicationException( _
                "clsDbPricingOtherData.Fill: Error retrieving data from table ""PricingOtherData"": " & _
                exError.Message, exError)

        End Try
    End Sub

    ' This procedure uses the passed-in connection and transaction.

    ''' <summary>
    ''' Fills a dataset using a caller-provided connection and transaction, and the
    ''' command hard-codes the table, columns, no parameters and no sort order.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to fill; the table is named "PricingOtherData".</param>
    ''' <param name="scConnection">Connection to use; already open, not opened or closed here.</param>
    ''' <param name="stTransaction">Transaction to use; can be Nothing for no transaction.</param>
    ''' <remarks></remarks>
    Friend Shared Sub Fill( _
                ByVal dsDataSet As DataSet, _
                ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        Try
            Dim strSql As String
            ' Hard-code the SQL command text for good performance.
        strSql = "SELECT [fldPricingOtherCode], [fldPricingOtherMinFat], [fldPricingOtherMaxFat], [fldPricingOtherMinWeight], [fldPricingOtherMaxWeight], [fldPricingOtherPenalty] FROM [PricingOtherData]"

            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(scCommand)
                    daAdapter.Fill(dsDataSet, "PricingOtherData")
                End Using
            End Using

        Catch exError As ThreadAbortException
            ' Do not log this common exception which occurs when closing windows when you use
            ' Response.Redirect() or Server.Transfer(). These and other Response methods are
            ' used for in-program processing, not for a real error.
            Throw

        Catch exError As Exception
            Throw New ApplicationException( _
                    "clsDbPricingOtherData.Fill: Error retrieving data from table ""PricingOtherData"": " & _
                exError.Message, exError)

        End Try
    End Sub

    ' This procedure uses the passed-in connection and transaction.

    ''' <summary>
    ''' Fills a dataset using caller-provided connection and transaction, no parameters,
    ''' a command which hard-codes the table, columns and allows specifying the sort order.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to fill; the table is named "PricingOtherData".</param>
    ''' <param name="strOrderBy">Holds the results order by clause e.g. [ColumnExpression] DESC</param>
    ''' <param name="scConnection">Connection to use; already open, not opened or closed here.</param>
    ''' <param name="stTransaction">Transaction to use; can be Nothing for no transaction.</param>
    ''' <remarks></remarks>
    Friend Shared Sub FillSort( _
                ByVal dsDataSet As DataSet, _
                ByVal strOrderBy As String, _
                ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        Try
            Dim strSql As String
            ' Hard-code the SQL command text for good performance.
            strSql = "SELECT [fldPricingOtherCode], [fldPricingOtherMinFat], [fldPricingOtherMaxFat], [fldPricingOtherMinWeight], [fldPricingOtherMaxWeight], [fldPricingOtherPenalty] FROM [PricingOtherData] " & _
                    "ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(scCommand)
                    daAdapter.Fill(dsDataSet, "PricingOtherData")
                End Using
            End Using

        Catch exError As ThreadAbortException
            ' Do not log this common exception which occurs when closing windows when you use
            ' Response.Redirect() or Server.Transfer(). These and other Response methods are
            ' used for in-program processing, not for a real error.
            Throw

        Catch exError As Exception
            Throw New ApplicationException( _
                    "clsDbPricingOtherData.Fill: Error retrieving data from table ""PricingOtherData"": " & _
                exError.Message, exError)

        End Try
    End Sub

	' This procedure uses the passed-in connection and transaction.

	''' <summary>
	''' Fills a dataset using caller-provided connection and transaction, a command
	''' which hard-codes the table, columns and allows specifying the parameters.
	''' </summary>
	''' <param name="dsDataSet">The DataSet to fill; the table is named "PricingOtherData".</param>
	''' <param name="scConnection">Connection to use; already open, not opened or closed here.</param>
	''' <param name="stTransaction">Transaction to use; can be Nothing for no transaction.</param>
	''' <param name="aspParams">The parameter names and values used to filter which rows are included.</param>
	''' <remarks>The parameter name must match the column name with which it is to be compared,
	''' and include a leading @. Only the SqlParameter.ParameterName and .Value property
	''' are needed. Example: New SqlParameter("@Region", "NY")</remarks>
	Friend Shared Sub Fill( _
			ByVal dsDataSet As DataSet, _
			ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
			ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim strSql As String
			' Hard-code the SQL command text for good performance.
            strSql = "SELECT [fldPricingOtherCode], [fldPricingOtherMinFat], [fldPricingOtherMaxFat], [fldPricingOtherMinWeight], [fldPricingOtherMaxWeight], [fldPricingOtherPenalty] FROM [PricingOtherData]"

			Dim alParamNames As New System.Collections.Generic.List(Of String)
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then _
						Throw New ApplicationException( _
								"Parameter name missing leading '@'. Parameter: " & _
								spParam.ParameterName)
				alParamNames.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & _
						spParam.ParameterName)
			Next spParam
			If alParamNames.Count > 0 Then
				strSql &= " WHERE " & Join(alParamNames.ToArray, " AND ")
			End If

			Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlDataAdapter(scCommand)
					daAdapter.Fill(dsDataSet, "PricingOtherData")
				End Using
			End Using

		Catch exError As ThreadAbortException
			' Do not log this common exception which occurs when closing windows when you use
			' Response.Redirect() or Server.Transfer(). These and other Response methods are
			' used for in-program processing, not for a real error.
			Throw

		Catch exError As Exception
			Throw New ApplicationException( _
					"clsDbPricingOtherData.Fill: Error retrieving data from table ""PricingOtherData"": " & _
				exError.Message, exError)

		End Try
	End Sub

    ' This procedure uses the passed-in connection and transaction.

    ''' <summary>
    ''' Fills a dataset using caller-provided connection and transaction, a command
    ''' which hard-codes the table, columns, parameters and allows specifying the sort order.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to fill; the table is named "PricingOtherData".</param>
    ''' <param name="strOrderBy">Holds the results order by clause e.g. [ColumnExpression] DESC</param>
    ''' <param name="scConnection">Connection to use; already open, not opened or closed here.</param>
    ''' <param name="stTransaction">Transaction to use; can be Nothing for no transaction.</param>
    ''' <param name="aspParams">The parameter names and values used to filter which rows are included.</param>
    ''' <remarks>The parameter name must match the column name with which it is to be compared,
    ''' and include a leading @. Only the SqlParameter.ParameterName and .Value property
    ''' are needed. Example: New SqlParameter("@Region", "NY")</remarks>
    Friend Shared Sub FillSort( _
            ByVal dsDataSet As DataSet, _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSql As String
            ' Hard-code the SQL command text for good performance.
        strSql = "SELECT [fldPricingOtherCode], [fldPricingOtherMinFat], [fldPricingOtherMaxFat], [fldPricingOtherMinWeight], [fldPricingOtherMaxWeight], [fldPricingOtherPenalty] FROM [PricingOtherData]"

            Dim alParamNames As New System.Collections.Generic.List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                        Throw New ApplicationException( _
                                "Parameter name missing leading '@'. Parameter: " & _
                                spParam.ParameterName)
                alParamNames.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & _
                        spParam.ParameterName)
            Next spParam
            If alParamNames.Count > 0 Then
                strSql &= " WHERE " & Join(alParamNames.ToArray, " AND ")
            End If

            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    daAdapter.Fill(dsDataSet, "PricingOtherData")
                End Using
            End Using

        Catch exError As ThreadAbortException
            ' Do not log this common exception which occurs when closing windows when you use
            ' Response.Redirect() or Server.Transfer(). These and other Response methods are
            ' used for in-program processing, not for a real error.
            Throw

        Catch exError As Exception
            Throw New ApplicationException( _
                    "clsDbPricingOtherData.Fill: Error retrieving data from table ""PricingOtherData"": " & _
                exError.Message, exError)

        End Try
    End Sub

End Class
