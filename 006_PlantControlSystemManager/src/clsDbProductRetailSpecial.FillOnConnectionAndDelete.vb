Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbProductRetailSpecial

#Region " SELECT "
    ''' --- Fill --- ClsDbDataTable ------------------
    ''' <summary>
    ''' Fills a dataset with data from table ProductRetailSpecial using a SQL SELECT command.
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to fill with data</param>
    ''' <param name="scConnection">SqlConnection object to use while filling the dataset</param>
    ''' <param name="strfldProductCode">Value to select for field fldProductCode</param>
    ''' <param name="lngfldProductRetailSpecialCompanyID">Value to select for field fldProductRetailSpecialCompanyID</param>
    ''' <remarks>Works with an open SqlConnection but will leave it open when done. If an error is encountered an
    ''' ApplicationException is thrown.</remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal strfldProductCode As String, ByVal lngfldProductRetailSpecialCompanyID As Long)
        Try
            ' Both key fields are matched, so this returns the single record addressed by the
            ' primary key used in Delete, or no rows.
            Dim strSql As String = "SELECT [fldProductCode], " & _
                    "[fldProductRetailSpecialCompanyID], " & _
                    "[fldProductRetailSpecialStartDate], " & _
                    "[fldProductRetailSpecialEndDate], " & _
                    "[fldProductRetailSpecialPrice], " & _
                    "[fldProductRetailSpecialDateDependent], " & _
                    "[fldProductRetailSpecialActive], " & _
                    "[fldProductRetailSpecialCost], " & _
                    "[ProductRetailNormalPrice], " & _
                    "[ProductRetailNormalCost], " & _
                    "[ProductRetailSpecialPrice], " & _
                    "[ProductRetailSpecialCost], " & _
                    "[ProductRetailSpecialModified] " & _
                    "FROM [ProductRetailSpecial] " & _
                    "WHERE [fldProductCode] = @fldProductCode AND [fldProductRetailSpecialCompanyID] = @fldProductRetailSpecialCompanyID"
            ' This command has no transaction. SqlClient refuses to run a command on a connection
            ' with a pending transaction unless the command carries it, so use an overload taking
            ' stTransaction in that case.
            Using scCommand As New SqlCommand(strSql, scConnection)
                ' The timeout is 30 seconds. A query running longer raises a SqlException, which
                ' the Catch wraps in an ApplicationException.
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                scCommand.Parameters.AddWithValue("@fldProductRetailSpecialCompanyID", lngfldProductRetailSpecialCompanyID)

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    ' Rows go into a DataTable named "ProductRetailSpecial", which is created on
                    ' first use. If that table already exists, rows are added to it, so a second
                    ' call duplicates rows unless the table is cleared first or has a primary key,
                    ' in which case matching rows are refreshed instead. If the connection is
                    ' closed, the adapter opens it and closes it again afterwards.
                    sdaDataAdapter.Fill(dsDataSet, "ProductRetailSpecial")
                End Using
            End Using
        Catch exc As System.Threading.ThreadAbortException
            ' ThreadAbortException is rethrown unchanged, so an aborting thread is not reported as
            ' a data error. Without this Catch, the general Catch below would wrap it.
            Throw
        Catch exc As Exception
            ' The original exception is kept as InnerException, and its message is also appended
            ' so it shows without unwrapping.
            Throw New System.ApplicationException("clsDbProductRetailSpecial.Fill: Error retrieving data from table ""ProductRetailSpecial"": " & exc.Message, exc)
        End Try
    End Sub

    ''' --- FillSort --- ClsDbDataTable ------------------
    ''' <summary>
    ''' Fills a dataset with data from table ProductRetailSpecial using a SQL SELECT command with ORDER BY.
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to fill with data</param>
    ''' <param name="strOrderBy">Order By SQL phrase</param>
    ''' <param name="scConnection">SqlConnection object to use while filling the dataset</param>
    ''' <param name="strfldProductCode">Value to select for field fldProductCode</param>
    ''' <param name="lngfldProductRetailSpecialCompanyID">Value to select for field fldProductRetailSpecialCompanyID</param>
    ''' <remarks>Works with an open SqlConnection but will leave it open when done. If an error is encountered an
    ''' ApplicationException is thrown.</remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal strfldProductCode As String, ByVal lngfldProductRetailSpecialCompanyID As Long)
        Try
            ' The ORDER BY follows the fixed WHERE, and strOrderBy is appended as given; an empty
            ' value leaves the rows unsorted.
            Dim strSql As String = "SELECT [fldProductCode], " & _
                    "[fldProductRetailSpecialCompanyID], " & _
                    "[fldProductRetailSpecialStartDate], " & _
                    "[fldProductRetailSpecialEndDate], " & _
                    "[fldProductRetailSpecialPrice], " & _
                    "[fldProductRetailSpecialDateDependent], " & _
                    "[fldProductRetailSpecialActive], " & _
                    "[fldProductRetailSpecialCost], " & _
                    "[ProductRetailNormalPrice], " & _
                    "[ProductRetailNormalCost], " & _
                    "[ProductRetailSpecialPrice], " & _
                    "[ProductRetailSpecialCost], " & _
                    "[ProductRetailSpecialModified] " & _
                    "FROM [ProductRetailSpecial] " & _
                    "WHERE [fldProductCode] = @fldProductCode AND [fldProductRetailSpecialCompanyID] = @fldProductRetailSpecialCompanyID ORDER BY " & _
                    OrderByTerm(strOrderBy)
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                scCommand.Parameters.AddWithValue("@fldProductRetailSpecialCompanyID", lngfldProductRetailSpecialCompanyID)

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "ProductRetailSpecial")
                End Using
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New System.ApplicationException("clsDbProductRetailSpecial.Fill: Error retrieving data from table ""ProductRetailSpecial"": " & exc.Message, exc)
        End Try
    End Sub

    ''' --- Fill --- ClsDbDataTable ------------------
    ''' <summary>
    ''' Fills a dataset with data from table ProductRetailSpecial using a SQL SELECT command.
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to fill with data</param>
    ''' <param name="scConnection">SqlConnection object to use while filling the dataset</param>
    ''' <param name="stTransaction">SqlTransaction object to use while filling the dataset</param>
    ''' <remarks>Works with an open SqlConnection but will leave it open when done. If an error is encountered an
    ''' ApplicationException is thrown.</remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction)
        Try
            ' No WHERE is used, so every row of the table is loaded into the dataset.
            Dim strSql As String = "SELECT [fldProductCode], " & _
                    "[fldProductRetailSpecialCompanyID], " & _
                    "[fldProductRetailSpecialStartDate], " & _
                    "[fldProductRetailSpecialEndDate], " & _
                    "[fldProductRetailSpecialPrice], " & _
                    "[fldProductRetailSpecialDateDependent], " & _
                    "[fldProductRetailSpecialActive], " & _
                    "[fldProductRetailSpecialCost], " & _
                    "[ProductRetailNormalPrice], " & _
                    "[ProductRetailNormalCost], " & _
                    "[ProductRetailSpecialPrice], " & _
                    "[ProductRetailSpecialCost], " & _
                    "[ProductRetailSpecialModified] " & _
                    "FROM [ProductRetailSpecial]"
            ' stTransaction must be the connection's active transaction when one exists; otherwise
            ' SqlClient throws before running the query. The rows read are those visible inside
            ' that transaction, including its own uncommitted changes.
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "ProductRetailSpecial")
                End Using
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New System.ApplicationException("clsDbProductRetailSpecial.Fill: Error retrieving data from table ""ProductRetailSpecial"": " & exc.Message, exc)
        End Try
    End Sub

    ''' --- FillSort --- ClsDbDataTable ------------------
    ''' <summary>
    ''' Fills a dataset with data from table ProductRetailSpecial using a SQL SELECT command with ORDER BY.
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to fill with data</param>
    ''' <param name="strOrderBy">Order By SQL phrase</param>
    ''' <param name="scConnection">SqlConnection object to use while filling the dataset</param>
    ''' <param name="stTransaction">SqlTransaction object to use while filling the dataset</param>
    ''' <remarks>Works with an open SqlConnection but will leave it open when done. If an error is encountered an
    ''' ApplicationException is thrown.</remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction)
        Try
            ' With no WHERE, strOrderBy follows FROM directly and must be a complete sort list.
            Dim strSql As String = "SELECT [fldProductCode], " & _
                    "[fldProductRetailSpecialCompanyID], " & _
                    "[fldProductRetailSpecialStartDate], " & _
                    "[fldProductRetailSpecialEndDate], " & _
                    "[fldProductRetailSpecialPrice], " & _
                    "[fldProductRetailSpecialDateDependent], " & _
                    "[fldProductRetailSpecialActive], " & _
                    "[fldProductRetailSpecialCost], " & _
                    "[ProductRetailNormalPrice], " & _
                    "[ProductRetailNormalCost], " & _
                    "[ProductRetailSpecialPrice], " & _
                    "[ProductRetailSpecialCost], " & _
                    "[ProductRetailSpecialModified] " & _
                    "FROM [ProductRetailSpecial] ORDER BY " & _
                    OrderByTerm(strOrderBy)
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "ProductRetailSpecial")
                End Using
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New System.ApplicationException("clsDbProductRetailSpecial.Fill: Error retrieving data from table ""ProductRetailSpecial"": " & exc.Message, exc)
        End Try
    End Sub

    ''' --- Fill --- ClsDbDataTable ------------------
    ''' <summary>
    ''' Fills a dataset with data from table ProductRetailSpecial using a SQL SELECT command.
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to fill with data</param>
    ''' <param name="scConnection">SqlConnection object to use while filling the dataset</param>
    ''' <param name="stTransaction">SqlTransaction object to use while filling the dataset</param>
    ''' <param name="aspParams">SqlParameters of selection criteria. i.e: aspParams("@fldProductCode") = "Abc", aspParams("@fldProductRetailSpecialCompanyID") = 1234.</param>
    ''' <remarks>Works with an open SqlConnection but will leave it open when done. If an error is encountered an
    ''' ApplicationException is thrown.</remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSql As String
            Dim alstrColumnNames As New List(Of String)
            Dim Param As SqlParameter

            strSql = "SELECT [fldProductCode], " & _
                     "[fldProductRetailSpecialCompanyID], " & _
                     "[fldProductRetailSpecialStartDate], " & _
                     "[fldProductRetailSpecialEndDate], " & _
                     "[fldProductRetailSpecialPrice], " & _
                     "[fldProductRetailSpecialDateDependent], " & _
                     "[fldProductRetailSpecialActive], " & _
                     "[fldProductRetailSpecialCost], " & _
                     "[ProductRetailNormalPrice], " & _
                     "[ProductRetailNormalCost], " & _
                     "[ProductRetailSpecialPrice], " & _
                     "[ProductRetailSpecialCost], " & _
                     "[ProductRetailSpecialModified] " & _
                     "FROM [ProductRetailSpecial]"
            For Each Param In aspParams
                If Not Param.ParameterName.StartsWith("@") Then
                    ' This exception is thrown inside the Try, so the Catch below wraps it in a
                    ' second ApplicationException, and callers find this message in
                    ' InnerException. All names are checked before the command is built, so
                    ' nothing reaches the database when one is wrong.
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
                End If
                ' The column name is the parameter name with '@' trimmed from both ends, so every
                ' parameter name must match a column of ProductRetailSpecial. For example,
                ' "@fldProductCode" becomes "[fldProductCode] = @fldProductCode". The same
                ' parameter object then supplies the value, so the condition and its value always
                ' stay paired.
                alstrColumnNames.Add("[" & Param.ParameterName.Trim(New Char() {"@"c}) & "] = " & Param.ParameterName)
            Next
            If alstrColumnNames.Count > 0 Then
                ' Conditions are joined with AND, so every criterion must hold. Two parameters
                ' give "WHERE [fldProductCode] = @fldProductCode AND
                ' [fldProductRetailSpecialCompanyID] = @fldProductRetailSpecialCompanyID". With no
                ' parameters, no WHERE is added and every row of the table is selected.
                strSql &= " WHERE " & Join(alstrColumnNames.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' Each SqlParameter can belong to only one command's parameter collection, so the
                ' objects passed in must not already be attached to another command. Otherwise
                ' AddRange throws, and the Catch below wraps the error.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "ProductRetailSpecial")
                End Using
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New System.ApplicationException("clsDbProductRetailSpecial.Fill: Error retrieving data from table ""ProductRetailSpecial"": " & exc.Message, exc)
        End Try
    End Sub

    ''' --- FillSort --- ClsDbDataTable ------------------
    ''' <summary>
    ''' Fills a dataset with data from table ProductRetailSpecial using a SQL SELECT command with ORDER BY.
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to fill with data</param>
    ''' <param name="strOrderBy">Order By SQL phrase</param>
    ''' <param name="scConnection">SqlConnection object to use while filling the dataset</param>
    ''' <param name="stTransaction">SqlTransaction object to use while filling the dataset</param>
    ''' <param name="aspParams">SqlParameters of selection criteria. i.e: aspParams("@fldProductCode") = "Abc", aspParams("@fldProductRetailSpecialCompanyID") = 1234.</param>
    ''' <remarks>Works with an open SqlConnection but will leave it open when done. If an error is encountered an
    ''' ApplicationException is thrown.</remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSql As String
            Dim alstrColumnNames As New List(Of String)
            Dim Param As SqlParameter

            strSql = "SELECT [fldProductCode], " & _
                     "[fldProductRetailSpecialCompanyID], " & _
                     "[fldProductRetailSpecialStartDate], " & _
                     "[fldProductRetailSpecialEndDate], " & _
                     "[fldProductRetailSpecialPrice], " & _
                     "[fldProductRetailSpecialDateDependent], " & _
                     "[fldProductRetailSpecialActive], " & _
                     "[fldProductRetailSpecialCost], " & _
                     "[ProductRetailNormalPrice], " & _
                     "[ProductRetailNormalCost], " & _
                     "[ProductRetailSpecialPrice], " & _
                     "[ProductRetailSpecialCost], " & _
                     "[ProductRetailSpecialModified] " & _
                     "FROM [ProductRetailSpecial]"
            For Each Param In aspParams
                If Not Param.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
                End If
                ' Each parameter name minus '@' must be a column name; conditions are joined with
                ' AND below.
                alstrColumnNames.Add("[" & Param.ParameterName.Trim(New Char() {"@"c}) & "] = " & Param.ParameterName)
            Next
            If alstrColumnNames.Count > 0 Then
                strSql &= " WHERE " & Join(alstrColumnNames.ToArray, " AND ")
            End If

            ' ORDER BY must follow any WHERE, so it is appended last. strOrderBy is added as given
            ' and must be a complete sort list such as "[fldProductRetailSpecialStartDate] DESC".
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "ProductRetailSpecial")
                End Using
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New System.ApplicationException("clsDbProductRetailSpecial.Fill: Error retrieving data from table ""ProductRetailSpecial"": " & exc.Message, exc)
        End Try
    End Sub

    ''' --- FillLike --- ClsDbDataTable ------------------
    ''' <summary>
    ''' Fills a dataset with data from table ProductRetailSpecial using a SQL SELECT command.
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to fill with data</param>
    ''' <param name="scConnection">SqlConnection object to use while filling the dataset</param>
    ''' <param name="stTransaction">SqlTransaction object to use while filling the dataset</param>
    ''' <param name="aspParams">SqlParameters of selection criteria. i.e: aspParams("@fldProductCode") = "Abc", aspParams("@fldProductRetailSpecialCompanyID") = 1234.</param>
    ''' <remarks>Works with an open SqlConnection but will leave it open when done. If an error is encountered an
    ''' ApplicationException is thrown.</remarks>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSql As String
            Dim alstrColumnNames As New List(Of String)
            Dim Param As SqlParameter

            strSql = "SELECT [fldProductCode], " & _
                     "[fldProductRetailSpecialCompanyID], " & _
                     "[fldProductRetailSpecialStartDate], " & _
                     "[fldProductRetailSpecialEndDate], " & _
                     "[fldProductRetailSpecialPrice], " & _
                     "[fldProductRetailSpecialDateDependent], " & _
                     "[fldProductRetailSpecialActive], " & _
                     "[fldProductRetailSpecialCost], " & _
                     "[ProductRetailNormalPrice], " & _
                     "[ProductRetailNormalCost], " & _
                     "[ProductRetailSpecialPrice], " & _
                     "[ProductRetailSpecialCost], " & _
                     "[ProductRetailSpecialModified] " & _
                     "FROM [ProductRetailSpecial]"
            For Each Param In aspParams
                If Not Param.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
                End If
                ' Only String values are compared with LIKE, so '%' and '_' in them act as
                ' wildcards. A value of "AB%" for "@fldProductCode" matches every code starting
                ' with AB, and a value without wildcards works as a plain comparison. Numbers,
                ' dates, Nothing and DBNull are not String and fall through to "=".
                If TypeOf Param.Value Is String Then
                    alstrColumnNames.Add("[" & Param.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & Param.ParameterName)
                Else
                    ' Non-string values, including Nothing and DBNull, use an exact comparison.
                    alstrColumnNames.Add("[" & Param.ParameterName.Trim(New Char() {"@"c}) & "] = " & Param.ParameterName)
                End If
            Next
            If alstrColumnNames.Count > 0 Then
                strSql &= " WHERE " & Join(alstrColumnNames.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "ProductRetailSpecial")
                End Using
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New System.ApplicationException("clsDbProductRetailSpecial.Fill: Error retrieving data from table ""ProductRetailSpecial"": " & exc.Message, exc)
        End Try
    End Sub

    ''' --- FillLikeSort --- ClsDbDataTable ------------------
    ''' <summary>
    ''' Fills a dataset with data from table ProductRetailSpecial using a SQL SELECT command with ORDER BY.
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to fill with data</param>
    ''' <param name="strOrderBy">Order By SQL phrase</param>
    ''' <param name="scConnection">SqlConnection object to use while filling the dataset</param>
    ''' <param name="stTransaction">SqlTransaction object to use while filling the dataset</param>
    ''' <param name="aspParams">SqlParameters of selection criteria. i.e: aspParams("@fldProductCode") = "Abc", aspParams("@fldProductRetailSpecialCompanyID") = 1234.</param>
    ''' <remarks>Works with an open SqlConnection but will leave it open when done. If an error is encountered an
    ''' ApplicationException is thrown.</remarks>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSql As String
            Dim alstrColumnNames As New List(Of String)
            Dim Param As SqlParameter

            strSql = "SELECT [fldProductCode], " & _
                     "[fldProductRetailSpecialCompanyID], " & _
                     "[fldProductRetailSpecialStartDate], " & _
                     "[fldProductRetailSpecialEndDate], " & _
                     "[fldProductRetailSpecialPrice], " & _
                     "[fldProductRetailSpecialDateDependent], " & _
                     "[fldProductRetailSpecialActive], " & _
                     "[fldProductRetailSpecialCost], " & _
                     "[ProductRetailNormalPrice], " & _
                     "[ProductRetailNormalCost], " & _
                     "[ProductRetailSpecialPrice], " & _
                     "[ProductRetailSpecialCost], " & _
                     "[ProductRetailSpecialModified] " & _
                     "FROM [ProductRetailSpecial]"
            For Each Param In aspParams
                If Not Param.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
                End If
                ' String values use LIKE and all others use "=", the same split as in FillLike.
                If TypeOf Param.Value Is String Then
                    alstrColumnNames.Add("[" & Param.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & Param.ParameterName)
                Else
                    alstrColumnNames.Add("[" & Param.ParameterName.Trim(New Char() {"@"c}) & "] = " & Param.ParameterName)
                End If
            Next
            If alstrColumnNames.Count > 0 Then
                strSql &= " WHERE " & Join(alstrColumnNames.ToArray, " AND ")
            End If

            ' The sort phrase goes after the WHERE; an empty strOrderBy leaves the rows unsorted.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "ProductRetailSpecial")
                End Using
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New System.ApplicationException("clsDbProductRetailSpecial.Fill: Error retrieving data from table ""ProductRetailSpecial"": " & exc.Message, exc)
        End Try
    End Sub

    ''' --- Fill --- ClsDbDataTable ------------------
    ''' <summary>
    ''' Fills a dataset with data from table ProductRetailSpecial using a SQL SELECT command.
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to fill with data</param>
    ''' <param name="scConnection">SqlConnection object to use while filling the dataset</param>
    ''' <param name="stTransaction">SqlTransaction object to use while filling the dataset</param>
    ''' <param name="strfldProductCode">Value to select for field fldProductCode</param>
    ''' <param name="lngfldProductRetailSpecialCompanyID">Value to select for field fldProductRetailSpecialCompanyID</param>
    ''' <remarks>Works with an open SqlConnection but will leave it open when done. If an error is encountered an
    ''' ApplicationException is thrown.</remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal strfldProductCode As String, ByVal lngfldProductRetailSpecialCompanyID As Long)
        Try
            ' This uses the same key selection as the first Fill, but the read runs inside
            ' stTransaction.
            Dim strSql As String = "SELECT [fldProductCode], " & _
                    "[fldProductRetailSpecialCompanyID], " & _
                    "[fldProductRetailSpecialStartDate], " & _
                    "[fldProductRetailSpecialEndDate], " & _
                    "[fldProductRetailSpecialPrice], " & _
                    "[fldProductRetailSpecialDateDependent], " & _
                    "[fldProductRetailSpecialActive], " & _
                    "[fldProductRetailSpecialCost], " & _
                    "[ProductRetailNormalPrice], " & _
                    "[ProductRetailNormalCost], " & _
                    "[ProductRetailSpecialPrice], " & _
                    "[ProductRetailSpecialCost], " & _
                    "[ProductRetailSpecialModified] " & _
                    "FROM [ProductRetailSpecial] " & _
                    "WHERE [fldProductCode] = @fldProductCode AND [fldProductRetailSpecialCompanyID] = @fldProductRetailSpecialCompanyID"
            ' stTransaction must match the connection's pending transaction, or the command is
            ' refused.
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                scCommand.Parameters.AddWithValue("@fldProductRetailSpecialCompanyID", lngfldProductRetailSpecialCompanyID)

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "ProductRetailSpecial")
                End Using
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New System.ApplicationException("clsDbProductRetailSpecial.Fill: Error retrieving data from table ""ProductRetailSpecial"": " & exc.Message, exc)
        End Try
    End Sub

#End Region

#Region "DELETE"
    ''' --- Delete ---
    ''' <summary>
    ''' Deletes one record from ProductRetailSpecial table using primary key to find the record to delete.
    ''' </summary>
    ''' <param name="strfldProductCode">Value for field fldProductCode of the record to be deleted</param>
    ''' <param name="lngfldProductRetailSpecialCompanyID">Value for field fldProductRetailSpecialCompanyID of the record to be deleted</param>
    Friend Shared Sub Delete(ByVal strfldProductCode As String, _
                             ByVal lngfldProductRetailSpecialCompanyID As Long)
        Try
            Dim strSql As String

            strSql = "DELETE FROM [ProductRetailSpecial] " & _
                     "WHERE [fldProductCode] = @fldProductCode " & _
                     "AND [fldProductRetailSpecialCompanyID] = @fldProductRetailSpecialCompanyID"
            ' This opens its own connection from modGlobals.Connection.PcsConnectionString, so the
            ' delete runs outside any transaction the caller holds and takes effect immediately.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                    scCommand.Parameters.AddWithValue("@fldProductRetailSpecialCompanyID", lngfldProductRetailSpecialCompanyID)
                    ' The affected-row count is discarded, so deleting a key that does not exist
                    ' is not an error.
                    scCommand.ExecuteNonQuery()
                End Using
                ' The Using block also closes the connection when an exception leaves it early;
                ' this Close only runs on success.
                scConnection.Close()
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New System.ApplicationException("clsDbProductRetailSpecial.Delete: Error deleting data from table ""ProductRetailSpecial"": " & exc.Message, exc)
        End Try
    End Sub

    ''' --- Delete --- clsDbDataTable ------------------
    ''' <summary>
    ''' Deletes records within the ProductRetailSpecial table using a SQL DELETE command.
    ''' </summary>
    ''' <param name="aspParams">SQLParameters: aspParams("@fldProductCode") = "ABC"</param>
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSql As String
            Dim alstrColumnNames As New List(Of String)
            Dim Param As SqlParameter

            strSql = "DELETE FROM [ProductRetailSpecial]"
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                ' The connection is already open here. If a name is rejected, the Using block
                ' still closes it, and no statement has been run.
                For Each Param In aspParams
                    If Not Param.ParameterName.StartsWith("@") Then
                        Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
                    End If
                    alstrColumnNames.Add("[" & Param.ParameterName.Trim(New Char() {"@"c}) & "] = " & Param.ParameterName)
                Next
                If alstrColumnNames.Count > 0 Then
                    ' With no parameters, no WHERE is added and the DELETE removes every row in
                    ' the table.
                    strSql &= " WHERE " & Join(alstrColumnNames.ToArray, " AND ")
                End If

                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    ' Parameter names were already validated above, so each one here matches a
                    ' column in the WHERE.
                    scCommand.Parameters.AddRange(aspParams)
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New System.ApplicationException("clsDbProductRetailSpecial.Delete: Error deleting data from table ""ProductRetailSpecial"": " & exc.Message, exc)
        End Try
    End Sub

    ''' --- Delete --- ClsDbDataTable ------------------
    ''' <summary>
    ''' Deletes a record from ProductRetailSpecial using the primary key to locate the record.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object to use in the SQL command</param>
    ''' <param name="strfldProductCode">Value for field fldProductCode of the record to be deleted</param>
    ''' <param name="lngfldProductRetailSpecialCompanyID">Value for field fldProductRetailSpecialCompanyID of the record to be deleted</param>
    ''' <remarks>Works with an open SqlConnection but will leave it open when done. If an error is encountered an
    ''' ApplicationException is thrown.</remarks>
    Friend Shared Sub Delete(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal strfldProductCode As String, ByVal lngfldProductRetailSpecialCompanyID As Long)
        Try
            Dim strSql As String = "DELETE FROM [ProductRetailSpecial] " & _
                    "WHERE [fldProductCode] = @fldProductCode AND [fldProductRetailSpecialCompanyID] = @fldProductRetailSpecialCompanyID"
            ' No transaction is set, so this fails if scConnection has a pending transaction; the
            ' overload taking stTransaction covers that case.
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                scCommand.Parameters.AddWithValue("@fldProductRetailSpecialCompanyID", lngfldProductRetailSpecialCompanyID)
                ' scConnection must already be open. ExecuteNonQuery does not open it, and a
                ' closed connection raises InvalidOperationException, which is wrapped below. The
                ' row count is ignored, so a missing key deletes nothing without error.
                scCommand.ExecuteNonQuery()
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New System.ApplicationException("clsDbProductRetailSpecial.Delete: Error deleting data from table ""ProductRetailSpecial"": " & exc.Message, exc)
        End Try
    End Sub
    ''' --- Delete --- clsDbDataTable -------------
    ''' <summary>
    ''' Deletes a record from the ProductRetailSpecial table.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object to use in the DELETE command</param>
    ''' <param name="aspParams">SQLParameters: aspParams("@fldProductCode") = "ABC"</param>
    ''' <remarks>Works with an open SqlConnection but will leave it open when done.  If an error is encountered an
    ''' ApplicationException is thrown.</remarks>
    Friend Shared Sub Delete(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSql As String
            Dim alstrColumnNames As New List(Of String)
            Dim Param As SqlParameter

            strSql = "DELETE FROM [ProductRetailSpecial]"
            For Each Param In aspParams
                If Not Param.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
                End If
                alstrColumnNames.Add("[" & Param.ParameterName.Trim(New Char() {"@"c}) & "] = " & Param.ParameterName)
            Next
            If alstrColumnNames.Count > 0 Then
                ' An empty parameter list leaves the DELETE without a WHERE, so every row in the
                ' table is removed.
                strSql &= " WHERE " & Join(alstrColumnNames.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New System.ApplicationException("clsDbProductRetailSpecial.Delete: Error deleting data from table ""ProductRetailSpecial"": " & exc.Message, exc)
        End Try
    End Sub

    ''' --- Delete --- ClsDbDataTable -----------------
    ''' <summary>
    ''' Deletes a record from ProductRetailSpecial using the primary key to locate the record.
    ''' </summary>
    ''' <param name="scConnection"> SqlConnection object to use in the SQL command</param>
    ''' <param name="stTransaction"> SqlTransaction object to use in the SQL command</param>
    ''' <param name="strfldProductCode">Value for field fldProductCode of the record to be deleted</param>
    ''' <param name="lngfldProductRetailSpecialCompanyID">Value for field fldProductRetailSpecialCompanyID of the record to be deleted</param>
    ''' <remarks>Works with an open SqlConnection and SqlTransaction but will leave the transaction active
    ''' and the connection open when done. If an error is encountered an
    ''' ApplicationException is thrown.</remarks>
    Friend Shared Sub Delete(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal strfldProductCode As String, ByVal lngfldProductRetailSpecialCompanyID As Long)
        Try
            ' Both key fields are matched, so at most the one record with that primary key is
            ' removed.
            Dim strSql As String = "DELETE FROM [ProductRetailSpecial] " & _
                    "WHERE [fldProductCode] = @fldProductCode AND [fldProductRetailSpecialCompanyID] = @fldProductRetailSpecialCompanyID"
            ' The delete becomes part of stTransaction. It becomes permanent only when the caller
            ' commits, and a rollback restores the row.
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                scCommand.Parameters.AddWithValue("@fldProductRetailSpecialCompanyID", lngfldProductRetailSpecialCompanyID)
                scCommand.ExecuteNonQuery()
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New System.ApplicationException("clsDbProductRetailSpecial.Delete: Error deleting data from table ""ProductRetailSpecial"": " & exc.Message, exc)
        End Try
    End Sub

    ''' --- Delete --- clsDbDataTable ------------------
    ''' <summary>
    ''' Deletes records within the ProductRetailSpecial table using a SQL DELETE command.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object to use in the DELETE command</param>
    ''' <param name="stTransaction">SqlTransaction object to use in the DELETE command</param>
    ''' <param name="aspParams">SQLParameters: aspParams("@fldProductCode") = "ABC"</param>
    Friend Shared Sub Delete(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSql As String
            Dim alstrColumnNames As New List(Of String)
            Dim Param As SqlParameter

            strSql = "DELETE FROM [ProductRetailSpecial]"
            For Each Param In aspParams
                If Not Param.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
                End If
                alstrColumnNames.Add("[" & Param.ParameterName.Trim(New Char() {"@"c}) & "] = " & Param.ParameterName)
            Next
            If alstrColumnNames.Count > 0 Then
                ' An empty parameter list leaves the DELETE without a WHERE, so every row is
                ' removed inside stTransaction.
                strSql &= " WHERE " & Join(alstrColumnNames.ToArray, " AND ")
            End If

            ' All deleted rows belong to stTransaction and are restored if the caller rolls it
            ' back.
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New System.ApplicationException("clsDbProductRetailSpecial.Delete: Error deleting data from table ""ProductRetailSpecial"": " & exc.Message, exc)
        End Try
    End Sub
#End Region

End Class
