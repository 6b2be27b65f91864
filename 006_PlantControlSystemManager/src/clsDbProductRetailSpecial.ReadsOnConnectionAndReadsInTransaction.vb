Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbProductRetailSpecial

    ''' <summary>
    ''' Retrieve records based on a WHERE clause in the SQL Sever table "ProductRetailSpecial".  The
    ''' clause is built of the parameters passed in.
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection to be used.</param>
    ''' <param name="aspParams">SqlParameter array of 0 or more parameters to be "AND"ed together to build the WHERE clause.</param>
    ''' <returns>A dataset containing the records matching the criteria.</returns>
    ''' <remarks>If no parameters are given, the entire table is returned.</remarks>
    Friend Overloads Shared Function GetRecord(ByVal scConnection As SqlConnection, ParamArray aspParams() As SqlParameter) As clsDsProductRetailSpecial
        ' The command gets no transaction. If the connection has an open local transaction,
        ' SqlClient refuses to run a command that does not carry it. This overload therefore works
        ' only on a connection with no pending transaction. The GetDataRow and GetDataTable
        ' overloads take the transaction as a parameter instead.
        Try
            ' Construct the SELECT statement
            Dim strSQLString As String = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], " & _
                "[fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], " & _
                "[fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], " & _
                "[ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial]"

            ' Run through the parameters and create the WHERE clause
            Dim aiParams As New List(Of String)
            Dim prmParam As SqlParameter
            For Each prmParam In aspParams
                ' This check runs before any SQL is built or sent, so a wrongly named parameter
                ' stops the call without touching the database. The '@' also makes the right side
                ' of each condition a variable reference rather than a bare column name.
                If Not prmParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParam.ParameterName)
                Else
                    ' The column name is the parameter name with the '@' removed, so each
                    ' parameter must be named after a column of ProductRetailSpecial. For example
                    ' "@fldProductRetailSpecialCompanyID" becomes
                    ' "[fldProductRetailSpecialCompanyID] = @fldProductRetailSpecialCompanyID".
                    ' Trim removes '@' from both ends of the name. A name with no matching column
                    ' is only rejected when the server runs the query.
                    aiParams.Add("[" & prmParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & prmParam.ParameterName)
                End If
            Next
            ' With no parameters no WHERE is added, and the whole table is returned.
            If aiParams.Count > 0 Then
                ' With two parameters the clause reads "WHERE [fldProductCode] = @fldProductCode
                ' AND [fldProductRetailSpecialCompanyID] = @fldProductRetailSpecialCompanyID".
                ' Conditions are only ever ANDed, never ORed.
                strSQLString &= " WHERE " & Join(aiParams.ToArray, " AND ")
            End If

            ' Create the SqlCommand
            Using cmdToExecute As New SqlCommand(strSQLString, scConnection)
                ' Thirty seconds is also SqlCommand's default. A query that runs longer raises a
                ' SqlException, which the Catch below wraps.
                cmdToExecute.CommandTimeout = 30
                ' The caller's SqlParameter objects go into this command's collection. ADO.NET
                ' refuses a SqlParameter that is still held by another command's collection, so
                ' parameters attached elsewhere cannot be passed in here.
                cmdToExecute.Parameters.AddRange(aspParams)
                ' Execute the command
                Using daAdapter As New SqlDataAdapter(cmdToExecute)
                    ' Fill the DataTable
                    GetRecord = New clsDsProductRetailSpecial
                    ' Rows go into the DataTable named "ProductRetailSpecial" in the returned
                    ' dataset. Fill adds a table of that name if the dataset has none.
                    daAdapter.Fill(GetRecord, "ProductRetailSpecial")
                End Using

            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' The exception is rethrown unchanged so the next Catch does not turn an aborting
            ' thread into an ApplicationException. The runtime would raise it again at the end of
            ' any Catch anyway.
            Throw
        Catch ex As Exception
            ' All other failures come out as an ApplicationException that names the method and
            ' keeps the original as InnerException. This includes the '@' check above, a Nothing
            ' entry in aspParams and a command timeout.
            Throw New ApplicationException("clsDbProductRetailSpecial.GetRecord: Error retrieving data from table ""ProductRetailSpecial"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Retrieve records based on a WHERE clause in the SQL Sever table "ProductRetailSpecial".  The
    ''' clause is built of the parameters passed in.  This method uses SQL LIKE comparisons for
    ''' String comparisions.  This allows the use of wild card characters in the string parameters.
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection to be used.</param>
    ''' <param name="aspParams">SqlParameter array of 0 or more parameters to be "AND"ed together to build the WHERE clause.</param>
    ''' <returns>A dataset containing the records matching the criteria.</returns>
    ''' <remarks>If no parameters are given, the entire table is returned.</remarks>
    Friend Overloads Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ParamArray aspParams() As SqlParameter) As clsDsProductRetailSpecial
        ' As in GetRecord, no transaction is passed, so the connection must have none pending.
        Try
            ' Construct the SELECT statement
            Dim strSQLString As String = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], " & _
                "[fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], " & _
                "[fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], " & _
                "[ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial]"

            ' Run through the parameters and create the WHERE clause
            Dim aiParams As New List(Of String)
            Dim prmParam As SqlParameter
            For Each prmParam In aspParams
                If Not prmParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParam.ParameterName)
                Else
                    ' The choice between LIKE and "=" follows the .NET type of Value, not the
                    ' parameter's SqlDbType. A String value such as "AB%" gives "[fldProductCode]
                    ' LIKE @fldProductCode" and matches every code starting with AB. A Value of
                    ' Nothing or DBNull is not a String, so it gets "=".
                    If TypeOf (prmParam.Value) Is String Then
                        ' A value without '%' or '_' still goes through LIKE. The wild cards are
                        ' entirely the caller's to supply.
                        aiParams.Add("[" & prmParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & prmParam.ParameterName)
                    Else
                        aiParams.Add("[" & prmParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & prmParam.ParameterName)
                    End If
                End If
            Next
            If aiParams.Count > 0 Then
                strSQLString &= " WHERE " & Join(aiParams.ToArray, " AND ")
            End If

            ' Create the SqlCommand
            Using cmdToExecute As New SqlCommand(strSQLString, scConnection)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                ' Execute the command
                Using daAdapter As New SqlDataAdapter(cmdToExecute)
                    ' Fill the DataTable
                    GetRecordLike = New clsDsProductRetailSpecial
                    daAdapter.Fill(GetRecordLike, "ProductRetailSpecial")
                End Using

            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductRetailSpecial.GetRecord: Error retrieving data from table ""ProductRetailSpecial"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Retrieve the first record of the SQL Sever table "ProductRetailSpecial".
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection to be used.</param>
    ''' <param name="stTransaction">SqlTransaction to be used</param>
    ''' <returns>clsDrProductRetailSpecial containing the record retrieved, "Nothing" otherwise.</returns>
    Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDbProductRetailSpecial.clsDrProductRetailSpecial
        Dim drReturn As clsDbProductRetailSpecial.clsDrProductRetailSpecial = Nothing

        Try
            ' Construct the SELECT statement
            Dim strSQLString As String = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], " & _
                "[fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], " & _
                "[fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], " & _
                "[ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial]"

            ' Create the SqlCommand
            Using cmdToExecute As New SqlCommand(strSQLString, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' Execute the command
                Using daAdapter As New SqlDataAdapter(cmdToExecute)
                    ' Fill the DataTable
                    Using dtReturn As New clsDtProductRetailSpecial
                        ' There is no WHERE clause, so every row of the table is read just to
                        ' return one.
                        daAdapter.Fill(dtReturn)
                        ' The query has no ORDER BY, so the server decides which row comes first.
                        ' All rows are read into the table, and every row after the first is
                        ' dropped.
                        If dtReturn.Rows.Count > 0 Then
                            drReturn = CType(dtReturn.Rows(0), clsDbProductRetailSpecial.clsDrProductRetailSpecial)
                        End If
                    End Using
                End Using

            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductRetailSpecial.GetDataRow: Error retrieving data from table ""ProductRetailSpecial"": " & ex.Message, ex)
        End Try

        ' Nothing is returned when no row matched; zero rows is not treated as an error.
        Return drReturn
    End Function


    ''' <summary>
    ''' Retrieve a single records based on a WHERE clause in the SQL Sever table "ProductRetailSpecial".  The
    ''' clause is built of the parameters passed in.
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection to be used.</param>
    ''' <param name="stTransaction">SqlTransaction to be used</param>
    ''' <param name="aspParams">SqlParameter array of 0 or more parameters to be "AND"ed together to build the WHERE clause.</param>
    ''' <returns>clsDrProductRetailSpecial containing the record retrieved, "Nothing" otherwise.</returns>
    ''' <remarks>If more than one record matches the criteria, the first one is returned.</remarks>
    Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDbProductRetailSpecial.clsDrProductRetailSpecial
        Dim drReturn As clsDbProductRetailSpecial.clsDrProductRetailSpecial = Nothing

        ' stTransaction follows the same rule as in GetDataTable. It must be the connection's open
        ' transaction, or Nothing when there is none.
        Try
            ' Construct the SELECT statement
            Dim strSQLString As String = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], " & _
                "[fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], " & _
                "[fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], " & _
                "[ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial]"

            ' Run through the parameters and create the WHERE clause
            Dim aiParams As New List(Of String)
            Dim prmParam As SqlParameter
            For Each prmParam In aspParams
                If Not prmParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParam.ParameterName)
                Else
                    ' As in GetRecord, the column is the parameter name without '@', always
                    ' compared with "=".
                    aiParams.Add("[" & prmParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & prmParam.ParameterName)
                End If
            Next
            If aiParams.Count > 0 Then
                strSQLString &= " WHERE " & Join(aiParams.ToArray, " AND ")
            End If

            ' Create the SqlCommand
            Using cmdToExecute As New SqlCommand(strSQLString, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                ' Execute the command
                Using daAdapter As New SqlDataAdapter(cmdToExecute)
                    ' Fill the DataTable
                    Using dtReturn As New clsDtProductRetailSpecial
                        daAdapter.Fill(dtReturn)
                        ' Without ORDER BY, when several rows match, the server decides which one
                        ' comes first.
                        If dtReturn.Rows.Count > 0 Then
                            drReturn = CType(dtReturn.Rows(0), clsDbProductRetailSpecial.clsDrProductRetailSpecial)
                        End If
                    End Using
                End Using

            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductRetailSpecial.GetDataRow: Error retrieving data from table ""ProductRetailSpecial"": " & ex.Message, ex)
        End Try

        Return drReturn
    End Function


    ''' <summary>
    ''' Retrieve a single records based on a WHERE clause in the SQL Sever table "ProductRetailSpecial".  The
    ''' clause is built of the parameters passed in.  This method uses SQL LIKE comparisons for String
    ''' comparisions.  This allows the use of wild card characters in the string parameters.
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection to be used.</param>
    ''' <param name="stTransaction">SqlTransaction to be used</param>
    ''' <param name="aspParams">SqlParameter array of 0 or more parameters to be "AND"ed together to build the WHERE clause.</param>
    ''' <returns>clsDrProductRetailSpecial containing the record retrieved, "Nothing" otherwise.</returns>
    ''' <remarks>If more than one record matches the criteria, the first one is returned.</remarks>
    Friend Overloads Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDbProductRetailSpecial.clsDrProductRetailSpecial
        Dim drReturn As clsDbProductRetailSpecial.clsDrProductRetailSpecial = Nothing

        Try
            ' Construct the SELECT statement
            Dim strSQLString As String = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], " & _
                "[fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], " & _
                "[fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], " & _
                "[ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial]"
            ' Run through the parameters and create the WHERE clause
            Dim aiParams As New List(Of String)
            Dim prmParam As SqlParameter
            For Each prmParam In aspParams
                If Not prmParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParam.ParameterName)
                Else
                    ' As in GetRecordLike, only parameters whose Value is a String are compared
                    ' with LIKE.
                    If TypeOf (prmParam.Value) Is String Then
                        aiParams.Add("[" & prmParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & prmParam.ParameterName)
                    Else
                        aiParams.Add("[" & prmParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & prmParam.ParameterName)
                    End If
                End If
            Next
            If aiParams.Count > 0 Then
                strSQLString &= " WHERE " & Join(aiParams.ToArray, " AND ")
            End If

            ' Create the SqlCommand
            Using cmdToExecute As New SqlCommand(strSQLString, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                ' Execute the command
                Using daAdapter As New SqlDataAdapter(cmdToExecute)
                    ' Fill the DataTable
                    Using dtReturn As New clsDtProductRetailSpecial
                        daAdapter.Fill(dtReturn)
                        ' Without ORDER BY, when several rows match, the server decides which one
                        ' comes first.
                        If dtReturn.Rows.Count > 0 Then
                            drReturn = CType(dtReturn.Rows(0), clsDbProductRetailSpecial.clsDrProductRetailSpecial)
                        End If
                    End Using
                End Using

            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductRetailSpecial.GetDataRow: Error retrieving data from table ""ProductRetailSpecial"": " & ex.Message, ex)
        End Try

        Return drReturn
    End Function


    ''' <summary>
    ''' Retrieve a single records based on values of the Primary Key of the SQL Sever table "ProductRetailSpecial".
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection to be used.</param>
    ''' <param name="stTransaction">SqlTransaction to be used</param>
    ''' <param name="strfldProductCode">strfldProductCode of the record to retrieve</param>
    ''' <param name="lngfldProductRetailSpecialCompanyID">lngfldProductRetailSpecialCompanyID of the record to retrieve</param>
    ''' <returns>clsDrProductRetailSpecial containing the record retrieved, "Nothing" otherwise.</returns>
    Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
            ByVal strfldProductCode As String, _
            ByVal lngfldProductRetailSpecialCompanyID As Long) As clsDbProductRetailSpecial.clsDrProductRetailSpecial
        Dim drReturn As clsDbProductRetailSpecial.clsDrProductRetailSpecial = Nothing

        ' If strfldProductCode is Nothing, the parameter is left without a value and SqlClient
        ' does not send it. The query then fails, and the error comes back wrapped by the Catch
        ' below.
        Try
            ' Construct the SELECT statement
            Dim strSQLString As String = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], " & _
                "[fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], " & _
                "[fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], " & _
                "[ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] " & _
                "FROM [ProductRetailSpecial] " & _
                "WHERE [fldProductCode] = @fldProductCode AND " & _
                "[fldProductRetailSpecialCompanyID] = @fldProductRetailSpecialCompanyID"

            ' Create the SqlCommand
            Using cmdToExecute As New SqlCommand(strSQLString, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' Add parameters
                cmdToExecute.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                ' AddWithValue infers the SQL type from the value: the Long becomes bigint and the
                ' String becomes nvarchar. Both key columns are matched together, so at most one
                ' row is expected.
                cmdToExecute.Parameters.AddWithValue("@fldProductRetailSpecialCompanyID", lngfldProductRetailSpecialCompanyID)
                ' Execute the command
                Using daAdapter As New SqlDataAdapter(cmdToExecute)
                    ' Fill the DataTable
                    Using dtReturn As New clsDtProductRetailSpecial
                        daAdapter.Fill(dtReturn)
                        ' The first row is taken without checking whether more rows came back.
                        If dtReturn.Rows.Count > 0 Then
                            drReturn = CType(dtReturn.Rows(0), clsDbProductRetailSpecial.clsDrProductRetailSpecial)
                        End If
                    End Using
                End Using

            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductRetailSpecial.GetDataRow: Error retrieving data from table ""ProductRetailSpecial"": " & ex.Message, ex)
        End Try

        Return drReturn
    End Function


    ''' <summary>
    ''' Retrieve all records from the SQL Sever table "ProductRetailSpecial".
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection to be used.</param>
    ''' <param name="stTransaction">SqlTransaction to be used</param>
    ''' <returns>clsDtProductRetailSpecial containing the records of the table.</returns>
    Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDbProductRetailSpecial.clsDtProductRetailSpecial
        ' stTransaction may be Nothing when no transaction is open on the connection. If one is
        ' open, it must be passed here, or SqlClient refuses the command.
        Try
            ' Construct the SELECT statement
            Dim strSQLString As String = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], " & _
                "[fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], " & _
                "[fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], " & _
                "[ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial]"

            ' Create the SqlCommand
            Using cmdToExecute As New SqlCommand(strSQLString, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' Execute the command
                Using daAdapter As New SqlDataAdapter(cmdToExecute)
                    ' Fill the DataTable
                    GetDataTable = New clsDtProductRetailSpecial
                    ' When the table has no rows, the result is an empty table, never Nothing.
                    daAdapter.Fill(GetDataTable)
                End Using

            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductRetailSpecial.GetDataTable: Error retrieving data from table ""ProductRetailSpecial"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Retrieve records sorted by the strings specifed from the SQL Sever table "ProductRetailSpecial".
    ''' The strings make up the ORDER BY clause in the form "fldName [DESC], fldName2 [DESC], etc.".
    ''' </summary>
    ''' <param name="strOrderBy">ORDER BY parameters to be added to the SELECT statement.</param>
    ''' <param name="scConnection">Open SqlConnection to be used.</param>
    ''' <param name="stTransaction">SqlTransaction to be used</param>
    ''' <returns>clsDtProductRetailSpecial containing the records matching the criteria.</returns>
    ''' <remarks>The entire table is returned with the specified ORDER BY.</remarks>
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDbProductRetailSpecial.clsDtProductRetailSpecial
        ' ValidateOrderBy runs while the SQL text is built inside this Try. A rejected sort string
        ' therefore reaches the caller wrapped in the ApplicationException below.
        Try
            ' Construct the SELECT statement
            Dim strSQLString As String = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], " & _
                "[fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], " & _
                "[fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], " & _
                "[ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] " & _
                "FROM [ProductRetailSpecial] ORDER BY " & ValidateOrderBy(strOrderBy)

            ' Create the SqlCommand
            Using cmdToExecute As New SqlCommand(strSQLString, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' Execute the command
                Using daAdapter As New SqlDataAdapter(cmdToExecute)
                    ' Fill the DataTable
                    GetDataTableSort = New clsDtProductRetailSpecial
                    daAdapter.Fill(GetDataTableSort)
                End Using

            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductRetailSpecial.GetDataTable: Error retrieving data from table ""ProductRetailSpecial"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Retrieve records based on a WHERE clause in the SQL Sever table "ProductRetailSpecial".  The
    ''' clause is built of the parameters passed in.
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection to be used.</param>
    ''' <param name="stTransaction">SqlTransaction to be used</param>
    ''' <param name="aspParams">SqlParameter array of 0 or more parameters to be "AND"ed together to build the WHERE clause.</param>
    ''' <returns>clsDtProductRetailSpecial containing the records matching the criteria.</returns>
    ''' <remarks>If no parameters are given, the entire table is returned.</remarks>
    Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDbProductRetailSpecial.clsDtProductRetailSpecial
        Try
            ' Construct the SELECT statement
            Dim strSQLString As String = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], " & _
                "[fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], " & _
                "[fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], " & _
                "[ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial]"

            ' Run through the parameters and create the WHERE clause
            Dim aiParams As New List(Of String)
            Dim prmParam As SqlParameter
            For Each prmParam In aspParams
                If Not prmParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParam.ParameterName)
                Else
                    ' As in GetRecord, the column is the parameter name without '@', always
                    ' compared with "=".
                    aiParams.Add("[" & prmParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & prmParam.ParameterName)
                End If
            Next
            If aiParams.Count > 0 Then
                strSQLString &= " WHERE " & Join(aiParams.ToArray, " AND ")
            End If

            ' Create the SqlCommand
            Using cmdToExecute As New SqlCommand(strSQLString, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                ' Execute the command
                Using daAdapter As New SqlDataAdapter(cmdToExecute)
                    ' Fill the DataTable
                    GetDataTable = New clsDtProductRetailSpecial
                    daAdapter.Fill(GetDataTable)
                End Using

            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductRetailSpecial.GetDataTable: Error retrieving data from table ""ProductRetailSpecial"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Retrieve records sorted by the strings specifed from the SQL Sever table "ProductRetailSpecial".
    ''' The strings make up the ORDER BY clause in the form "fldName [DESC], fldName2 [DESC], etc.".
    ''' </summary>
    ''' <param name="strOrderBy">ORDER BY parameters to be added to the SELECT statement.</param>
    ''' <param name="scConnection">Open SqlConnection to be used.</param>
    ''' <param name="stTransaction">SqlTransaction to be used</param>
    ''' <param name="aspParams">SqlParameter array of 0 or more parameters to be "AND"ed together to build the WHERE clause.</param>
    ''' <returns>clsDtProductRetailSpecial containing the records matching the criteria.</returns>
    ''' <remarks>If no parameters are given, the entire table is returned.</remarks>
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDbProductRetailSpecial.clsDtProductRetailSpecial
        Try
            ' Construct the SELECT statement
            Dim strSQLString As String = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], " & _
                "[fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], " & _
                "[fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], " & _
                "[ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial]"

            ' Run through the parameters and create the WHERE clause
            Dim aiParams As New List(Of String)
            Dim prmParam As SqlParameter
            For Each prmParam In aspParams
                If Not prmParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParam.ParameterName)
                Else
                    ' As in GetRecord, the column is the parameter name without '@', always
                    ' compared with "=".
                    aiParams.Add("[" & prmParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & prmParam.ParameterName)
                End If
            Next
            If aiParams.Count > 0 Then
                strSQLString &= " WHERE " & Join(aiParams.ToArray, " AND ")
            End If

            ' ORDER BY has to come after the WHERE clause, so it is appended only once the
            ' conditions are in place. An invalid sort string throws here, before any SQL is sent.
            strSQLString &= " ORDER BY " & ValidateOrderBy(strOrderBy)

            ' Create the SqlCommand
            Using cmdToExecute As New SqlCommand(strSQLString, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                ' Execute the command
                Using daAdapter As New SqlDataAdapter(cmdToExecute)
                    ' Fill the DataTable
                    GetDataTableSort = New clsDtProductRetailSpecial
                    daAdapter.Fill(GetDataTableSort)
                End Using

            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductRetailSpecial.GetDataTable: Error retrieving data from table ""ProductRetailSpecial"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Retrieve records based on a WHERE clause in the SQL Sever table "ProductRetailSpecial".  The
    ''' clause is built of the parameters passed in.  This method uses SQL LIKE comparisions for parameters
    ''' typed as strings.  This allows the use of wild cards for those parameters.  This is useful for
    ''' search screens.
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection to be used.</param>
    ''' <param name="stTransaction">SqlTransaction to be used</param>
    ''' <param name="aspParams">SqlParameter array of 0 or more parameters to be "AND"ed together to build the WHERE clause.</param>
    ''' <returns>clsDtProductRetailSpecial containing the records matching the criteria.</returns>
    ''' <remarks>If no parameters are given, the entire table is returned.</remarks>
    Friend Overloads Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDbProductRetailSpecial.clsDtProductRetailSpecial
        Try
            ' Construct the SELECT statement
            Dim strSQLString As String = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], " & _
                "[fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], " & _
                "[fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], " & _
                "[ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial]"

            ' Run through the parameters and create the WHERE clause
            Dim aiParams As New List(Of String)
            Dim prmParam As SqlParameter
            For Each prmParam In aspParams
                If Not prmParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParam.ParameterName)
                Else
                    ' As in GetRecordLike, only parameters whose Value is a String are compared
                    ' with LIKE.
                    If TypeOf (prmParam.Value) Is String Then
                        aiParams.Add("[" & prmParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & prmParam.ParameterName)
                    Else
                        aiParams.Add("[" & prmParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & prmParam.ParameterName)
                    End If
                End If
            Next
            If aiParams.Count > 0 Then
                strSQLString &= " WHERE " & Join(aiParams.ToArray, " AND ")
            End If

            ' Create the SqlCommand
            Using cmdToExecute As New SqlCommand(strSQLString, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                ' Execute the command
                Using daAdapter As New SqlDataAdapter(cmdToExecute)
                    ' Fill the DataTable
                    GetDataTableLike = New clsDtProductRetailSpecial
                    daAdapter.Fill(GetDataTableLike)
                End Using

            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductRetailSpecial.GetDataTable: Error retrieving data from table ""ProductRetailSpecial"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Retrieve records sorted by the strings specifed from the SQL Sever table "ProductRetailSpecial".
    ''' This method uses SQL LIKE comparisions for parameters typed as strings.  This allows the use of
    ''' wild cards for those parameters.  This is useful for search screens.
    ''' </summary>
    ''' <param name="strOrderBy">ORDER BY parameters to be added to the SELECT statement.</param>
    ''' <param name="scConnection">Open SqlConnection to be used.</param>
    ''' <param name="stTransaction">SqlTransaction to be used</param>
    ''' <param name="aspParams">SqlParameter array of 0 or more parameters to be "AND"ed together to build the WHERE clause.</param>
    ''' <returns>clsDtProductRetailSpecial containing the records matching the criteria.</returns>
    ''' <remarks>If no parameters are given, the entire table is returned.</remarks>
    Friend Overloads Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDbProductRetailSpecial.clsDtProductRetailSpecial
        Try
            ' Construct the SELECT statement
            Dim strSQLString As String = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], " & _
                "[fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], " & _
                "[fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], " & _
                "[ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial]"

            ' Run through the parameters and create the WHERE clause
            Dim aiParams As New List(Of String)
            Dim prmParam As SqlParameter
            For Each prmParam In aspParams
                If Not prmParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParam.ParameterName)
                Else
                    ' As in GetRecordLike, only parameters whose Value is a String are compared
                    ' with LIKE.
                    If TypeOf (prmParam.Value) Is String Then
                        aiParams.Add("[" & prmParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & prmParam.ParameterName)
                    Else
                        aiParams.Add("[" & prmParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & prmParam.ParameterName)
                    End If
                End If
            Next
            If aiParams.Count > 0 Then
                strSQLString &= " WHERE " & Join(aiParams.ToArray, " AND ")
            End If

            ' ORDER BY follows the WHERE clause here too, and the sort string is checked before
            ' the command is created.
            strSQLString &= " ORDER BY " & ValidateOrderBy(strOrderBy)

            ' Create the SqlCommand
            Using cmdToExecute As New SqlCommand(strSQLString, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                ' Execute the command
                Using daAdapter As New SqlDataAdapter(cmdToExecute)
                    ' Fill the DataTable
                    GetDataTableLikeSort = New clsDtProductRetailSpecial
                    ' The result holds the matching rows in the order given by strOrderBy. It is
                    ' empty, not Nothing, when no row matches.
                    daAdapter.Fill(GetDataTableLikeSort)
                End Using

            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductRetailSpecial.GetDataTable: Error retrieving data from table ""ProductRetailSpecial"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Checks that an ORDER BY clause consists only of column names, each optionally followed by ASC or DESC.
    ''' </summary>
    ''' <param name="strOrderBy">ORDER BY parameters to be checked.</param>
    ''' <returns>The ORDER BY parameters unchanged.</returns>
    Private Shared Function ValidateOrderBy(ByVal strOrderBy As String) As String
        ' One sort term is either a bracketed name (any characters but ']') or a run of word
        ' characters. It may have a single ".name" qualifier and then ASC or DESC.
        ' "[fldProductCode] DESC" and "p.fldProductRetailSpecialStartDate ASC" pass, while
        ' "LEN(fldProductCode)" and "fldProductCode DESC DESC" fail. Names are not checked against
        ' the table's columns, so an unknown name passes here and is rejected by the server.
        Const strTerm As String = "(\[[^\]]+\]|\w+)(\.(\[[^\]]+\]|\w+))?(\s+(ASC|DESC))?"
        ' Terms are separated by commas with any spacing, and the whole string must match.
        ' Nothing, an empty string or a string of spaces is therefore rejected. Every sort method
        ' appends ORDER BY, so at least one term is always required. Case is ignored, so "desc"
        ' passes as well.
        If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, "^\s*" & strTerm & "(\s*,\s*" & strTerm & ")*\s*$", RegexOptions.IgnoreCase) Then
            Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
        End If
        ' The string is returned unchanged and placed into the SQL exactly as written.
        Return strOrderBy
    End Function


End Class
