Imports System.Data.SqlClient
Imports System.Threading
Imports Infragistics.Win.UltraWinToolbars
Imports System.Runtime.InteropServices

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Imports CrystalDecisions.ReportSource
Imports System.Linq
Imports System.Collections.Generic

Imports System.Xml.XPath

Partial Friend NotInheritable Class clsRalbetoDbProductType


    ''' <summary>
    ''' Fill a DataSet with data from table "ProductType". Data is filtered with an <b>LIKE</b> statement. The filter is defined with SQL
    ''' parameters and added automatically to the WHERE-clause. Caller is responsible to leave out the leading and trailing wildcard
    ''' character (%). You have to specify all parameters on order to search with the primary- or unique key (if exists). Result rows (SQLdatareader record) are sorted
    ''' by the order clause of the calling function. Caller is responsible to take data from the correct table in the DataSet (tabelname
    ''' is the database tablename). This method is primarily intended to retrieve data for list boxes.
    ''' </summary>
    ''' <param name="dsDataSet">
    ''' The DataSet to be filled with data from "ProductType". Each retrieved record is added to table
    ''' "ProductType" (or updates existing rows if the primary/unique key already exists in the table).
    ''' Data is available in the DataSet after successful completion of this method. DataSet must not be nothing.
    ''' </param>
    ''' <param name="strOrderBy">
    ''' The order in which to add records to DataSet. <b>Nothing</b> leaves the rows unsorted.
    ''' </param>
    ''' <param name="scConnection">
    ''' SQLConnection object.
    ''' </param>
    ''' <param name="aspParams">
    ''' An array of SqlParameter objects to pass to the SELECT statement.
    ''' </param>
    ''' <remarks>
    ''' Generated.
    ''' </remarks>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim lsSql As String
            Dim spParameter As SqlParameter
            Dim lsSqlWhere As New List(Of String) ' List to build the WHERE clause
            lsSql = "SELECT [ProductTypeID], [ProductType] " & _
                "FROM [ProductType]"
            ' Build a WHERE clause
            For Each spParameter In aspParams
                ' The parameter name does double duty. Without the '@' it is the column name, and
                ' with it the placeholder, so "@ProductType" becomes "[ProductType] LIKE
                ' @ProductType". Each name must therefore match a column of ProductType. The check
                ' runs before any SQL is sent, so a bad name fails without touching the database.
                If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                If TypeOf spParameter.Value Is String Then
                    ' Only a String value is compared with LIKE, and it is used as the pattern
                    ' exactly as passed. No % is added here, so "Bolt%" matches every type
                    ' starting with Bolt, while "Bolt" matches only that text. Values of any other
                    ' type, including numbers, take the = branch below.
                    lsSqlWhere.Add("[" & spParameter.ParameterName.Trim("@") & "] LIKE " & spParameter.ParameterName)
                Else
                    lsSqlWhere.Add("[" & spParameter.ParameterName.Trim("@") & "] = " & spParameter.ParameterName)
                End If
            Next
            If lsSqlWhere.Count > 0 Then
                ' Conditions are joined with AND only. Example: "@ProductTypeID" = 5 and
                ' "@ProductType" = "Bolt%" give "... FROM [ProductType] WHERE [ProductTypeID] =
                ' @ProductTypeID AND [ProductType] LIKE @ProductType". With no parameters the
                ' whole table is read.
                lsSql = lsSql & " WHERE " & Join(lsSqlWhere.ToArray, " AND ")
            End If
            ' strOrderBy is inserted as raw SQL text and must be a valid ORDER BY list such as
            ' "[ProductType] DESC".
            lsSql = lsSql & " ORDER BY " & OrderByTerm(strOrderBy)
            Using scmCommand As New SqlCommand(lsSql, scConnection)
                ' This is 15 seconds instead of the SqlClient default of 30. A slower query raises
                ' a timeout SqlException, which is wrapped below.
                scmCommand.CommandTimeout = 15
                ' Add parameters
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    ' Fill the dataset.
                    sdaDataAdapter.Fill(dsDataSet, FieldNameProductType)
                End Using
            End Using
        Catch ex As ThreadAbortException
            ' ThreadAbortException is passed on unwrapped, so callers see the abort itself rather
            ' than an ApplicationException.
            Throw
        Catch ex As Exception
            ' Every other failure, including SqlException and timeouts, is wrapped, with the
            ' original kept as InnerException. The message prefix is the same for all fill
            ' overloads, so the inner exception shows which call failed.
            Throw New ApplicationException("clsRalbetoDbProductType.Fill: Error retrieving data from table ""ProductType"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fill a DataSet with data from table "ProductType". You have to specify all parameters
    ''' in order to search with the primary key (if exists).
    ''' </summary>
    ''' <param name="dsDataSet">
    ''' The DataSet to be filled with data from "ProductType". Each retrieved record is added to table
    ''' "ProductType" (or updates existing rows if the primary/unique key already exists in the table).
    ''' Data is available in the DataSet after successful completion of this method. DataSet must not be nothing.
    ''' </param>
    ''' <param name="scConnection">
    ''' SQLConnection object.
    ''' </param>
    ''' <param name="intProductTypeID">
    ''' Key field of type Int32
    ''' </param>
    ''' <remarks>
    ''' Generated.
    ''' </remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
        ByVal scConnection As SqlConnection, _
        ByVal intProductTypeID As Int32)

        Try
            Dim lsSql As String
            lsSql = "SELECT [ProductTypeID], [ProductType] " & _
                "FROM [ProductType] " & _
                "WHERE [ProductTypeID] = @ProductTypeID"
            ' No transaction is passed. If scConnection has an active local transaction, SqlClient
            ' refuses to execute this command. The adapter opens a closed connection itself and
            ' closes it again after the fill.
            Using scmCommand As New SqlCommand(lsSql, scConnection)
                scmCommand.CommandTimeout = 15
                ' Add parameters to the select statement.
                scmCommand.Parameters.AddWithValue("@ProductTypeID", intProductTypeID)
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    ' Fill the dataset.
                    sdaDataAdapter.Fill(dsDataSet, FieldNameProductType)
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.Fill: Error retrieving data from table ""ProductType"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fill a DataSet with data from table "ProductType". You have to specify all parameters
    ''' in order to search with the primary key (if exists). Result rows (SQLdatareader record) are sorted
    ''' by the order clause of the calling function.
    ''' </summary>
    ''' <param name="dsDataSet">
    ''' The DataSet to be filled with data from "ProductType". Each retrieved record is added to table
    ''' "ProductType" (or updates existing rows if the primary/unique key already exists in the table).
    ''' Data is available in the DataSet after successful completion of this method. DataSet must not be nothing.
    ''' </param>
    ''' <param name="strOrderBy">
    ''' The order in which to add records to DataSet. <b>Nothing</b> leaves the rows unsorted.
    ''' </param>
    ''' <param name="scConnection">
    ''' SQLConnection object.
    ''' </param>
    ''' <param name="intProductTypeID">
    ''' Key field of type Int32
    ''' </param>
    ''' <remarks>
    ''' Generated.
    ''' </remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal intProductTypeID As Int32)

        Try
            Dim lsSql As String
            lsSql = "SELECT [ProductTypeID], [ProductType] " & _
                "FROM [ProductType] " & _
                "WHERE [ProductTypeID] = @ProductTypeID " & _
                "ORDER BY " & OrderByTerm(strOrderBy)
            Using scmCommand As New SqlCommand(lsSql, scConnection)
                scmCommand.CommandTimeout = 15
                ' Add parameters to the select statement.
                scmCommand.Parameters.AddWithValue("@ProductTypeID", intProductTypeID)
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    ' Fill the dataset.
                    sdaDataAdapter.Fill(dsDataSet, FieldNameProductType)
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.Fill: Error retrieving data from table ""ProductType"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fill a DataSet with data from table "ProductType". All records in the table are added
    ''' to the DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">
    ''' The DataSet to be filled with data from "ProductType". Each retrieved record is added to table
    ''' "ProductType" (or updates existing rows if the primary/unique key already exists in the table).
    ''' Data is available in the DataSet after successful completion of this method. DataSet must not be nothing.
    ''' </param>
    ''' <param name="scConnection">
    ''' SQLConnection object.
    ''' </param>
    ''' <param name="stTransaction">
    ''' SqlTransaction object to connect to database.
    ''' </param>
    ''' <remarks>
    ''' Generated.
    ''' </remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction)

        Try
            Dim lsSql As String
            lsSql = "SELECT [ProductTypeID], [ProductType] " & _
                "FROM [ProductType]"
            ' stTransaction must be the active transaction of scConnection. SqlClient refuses to
            ' run a command whose transaction does not match the one pending on its connection.
            Using scmCommand As New SqlCommand(lsSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    ' Fill the dataset.
                    sdaDataAdapter.Fill(dsDataSet, FieldNameProductType)
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.Fill: Error retrieving data from table ""ProductType"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fill a DataSet with data from table "ProductType". All records in the table are added
    ''' to the DataSet. Result rows (SQLdatareader record) are sorted
    ''' by the order clause of the calling function.
    ''' </summary>
    ''' <param name="dsDataSet">
    ''' The DataSet to be filled with data from "ProductType". Each retrieved record is added to table
    ''' "ProductType" (or updates existing rows if the primary/unique key already exists in the table).
    ''' Data is available in the DataSet after successful completion of this method. DataSet must not be nothing.
    ''' </param>
    ''' <param name="strOrderBy">
    ''' The order in which to add records to DataSet. <b>Nothing</b> leaves the rows unsorted.
    ''' </param>
    ''' <param name="scConnection">
    ''' SQLConnection object.
    ''' </param>
    ''' <param name="stTransaction">
    ''' SqlTransaction object to connect to database.
    ''' </param>
    ''' <remarks>
    ''' Generated.
    ''' </remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction)

        Try
            Dim lsSql As String
            lsSql = "SELECT [ProductTypeID], [ProductType] " & _
                "FROM [ProductType] " & _
                "ORDER BY " & OrderByTerm(strOrderBy)
            Using scmCommand As New SqlCommand(lsSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    ' Fill the dataset.
                    sdaDataAdapter.Fill(dsDataSet, FieldNameProductType)
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.Fill: Error retrieving data from table ""ProductType"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fill a DataSet with data from table "ProductType". Data is filtered with an <b>equals (=)</b> statement. The filter is defined with SQL
    ''' parameters and added automatically to the WHERE-clause. You have to specify all parameters on order to search with the primary- or unique key (if exists).
    ''' </summary>
    ''' <param name="dsDataSet">
    ''' The DataSet to be filled with data from "ProductType". Each retrieved record is added to table
    ''' "ProductType" (or updates existing rows if the primary/unique key already exists in the table).
    ''' Data is available in the DataSet after successful completion of this method. DataSet must not be nothing.
    ''' </param>
    ''' <param name="scConnection">
    ''' SQLConnection object.
    ''' </param>
    ''' <param name="stTransaction">
    ''' SqlTransaction object to connect to database.
    ''' </param>
    ''' <param name="aspParams">
    ''' An array of SqlParameter objects to pass to the SELECT statement.
    ''' </param>
    ''' <remarks>
    ''' Generated.
    ''' </remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim lsSql As String
            Dim spParameter As SqlParameter
            Dim lsSqlWhere As New List(Of String) ' List to build the WHERE clause
            lsSql = "SELECT [ProductTypeID], [ProductType] " & _
                "FROM [ProductType]"
            ' Build a WHERE clause
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                ' This overload uses = for every value, strings included, so a % in a string value
                ' is matched literally instead of acting as a wildcard.
                lsSqlWhere.Add("[" & spParameter.ParameterName.Trim("@") & "] = " & spParameter.ParameterName)
            Next
            If lsSqlWhere.Count > 0 Then
                lsSql = lsSql & " WHERE " & Join(lsSqlWhere.ToArray, " AND ")
            End If
            Using scmCommand As New SqlCommand(lsSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                ' Add parameters
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    ' Fill the dataset.
                    sdaDataAdapter.Fill(dsDataSet, FieldNameProductType)
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.Fill: Error retrieving data from table ""ProductType"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fill a DataSet with data from table "ProductType". Data is filtered with an <b>Equal (=)</b> statement. The filter is defined with SQL
    ''' parameters and added automatically to the WHERE-clause. You have to specify all parameters on order to search with the primary- or unique key (if exists). Result rows (SQLdatareader record) are sorted
    ''' by the order clause of the calling function.
    ''' </summary>
    ''' <param name="dsDataSet">
    ''' The DataSet to be filled with data from "ProductType". Each retrieved record is added to table
    ''' "ProductType" (or updates existing rows if the primary/unique key already exists in the table).
    ''' Data is available in the DataSet after successful completion of this method. DataSet must not be nothing.
    ''' </param>
    ''' <param name="strOrderBy">
    ''' The order in which to add records to DataSet. <b>Nothing</b> leaves the rows unsorted.
    ''' </param>
    ''' <param name="scConnection">
    ''' SQLConnection object.
    ''' </param>
    ''' <param name="stTransaction">
    ''' SqlTransaction object to connect to database.
    ''' </param>
    ''' <param name="aspParams">
    ''' An array of SqlParameter objects to pass to the SELECT statement.
    ''' </param>
    ''' <remarks>
    ''' Generated.
    ''' </remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim lsSql As String
            Dim spParameter As SqlParameter
            Dim lsSqlWhere As New List(Of String) ' List to build the WHERE clause
            lsSql = "SELECT [ProductTypeID], [ProductType] " & _
                "FROM [ProductType]"
            ' Build a WHERE clause
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                ' As in the unsorted equality fill, string values are compared with =, so
                ' wildcards in them are matched literally.
                lsSqlWhere.Add("[" & spParameter.ParameterName.Trim("@") & "] = " & spParameter.ParameterName)
            Next
            If lsSqlWhere.Count > 0 Then
                lsSql = lsSql & " WHERE " & Join(lsSqlWhere.ToArray, " AND ")
            End If
            ' The sort text is appended after the WHERE clause, so it applies to the filtered
            ' rows. Nothing or an empty string leaves the rows unsorted.
            lsSql = lsSql & " ORDER BY " & OrderByTerm(strOrderBy)
            Using scmCommand As New SqlCommand(lsSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                ' Add parameters
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    ' Fill the dataset.
                    sdaDataAdapter.Fill(dsDataSet, FieldNameProductType)
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.Fill: Error retrieving data from table ""ProductType"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fill a DataSet with data from table "ProductType". Data is filtered with an <b>LIKE</b> statement. The filter is defined with SQL
    ''' parameters and added automatically to the WHERE-clause. Caller is responsible to leave out the leading and trailing wildcard
    ''' character (%). You have to specify all parameters on order to search with the primary- or unique key (if exists).
    ''' </summary>
    ''' <param name="dsDataSet">
    ''' The DataSet to be filled with data from "ProductType". Each retrieved record is added to table
    ''' "ProductType" (or updates existing rows if the primary/unique key already exists in the table).
    ''' Data is available in the DataSet after successful completion of this method. DataSet must not be nothing.
    ''' </param>
    ''' <param name="scConnection">
    ''' SQLConnection object.
    ''' </param>
    ''' <param name="stTransaction">
    ''' SqlTransaction object to connect to database.
    ''' </param>
    ''' <param name="aspParams">
    ''' An array of SqlParameter objects to pass to the SELECT statement.
    ''' </param>
    ''' <remarks>
    ''' Generated.
    ''' </remarks>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim lsSql As String
            Dim spParameter As SqlParameter
            Dim lsSqlWhere As New List(Of String) ' List to build the WHERE clause
            lsSql = "SELECT [ProductTypeID], [ProductType] " & _
                "FROM [ProductType]"
            ' Build a WHERE clause
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                If TypeOf spParameter.Value Is String Then
                    ' Same rule as in FillLikeSort: String values become LIKE patterns taken
                    ' exactly as passed, and all other types use =.
                    lsSqlWhere.Add("[" & spParameter.ParameterName.Trim("@") & "] LIKE " & spParameter.ParameterName)
                Else
                    lsSqlWhere.Add("[" & spParameter.ParameterName.Trim("@") & "] = " & spParameter.ParameterName)
                End If
            Next
            If lsSqlWhere.Count > 0 Then
                lsSql = lsSql & " WHERE " & Join(lsSqlWhere.ToArray, " AND ")
            End If
            Using scmCommand As New SqlCommand(lsSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                ' Add parameters
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    ' Fill the dataset.
                    sdaDataAdapter.Fill(dsDataSet, FieldNameProductType)
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.Fill: Error retrieving data from table ""ProductType"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fill a DataSet with data from table "ProductType". Data is filtered with an <b>LIKE</b> statement. The filter is defined with SQL
    ''' parameters and added automatically to the WHERE-clause. Caller is responsible to leave out the leading and trailing wildcard
    ''' character (%). You have to specify all parameters on order to search with the primary- or unique key (if exists). Result rows (SQLdatareader record) are sorted
    ''' by the order clause of the calling function.
    ''' </summary>
    ''' <param name="dsDataSet">
    ''' The DataSet to be filled with data from "ProductType". Each retrieved record is added to table
    ''' "ProductType" (or updates existing rows if the primary/unique key already exists in the table).
    ''' Data is available in the DataSet after successful completion of this method. DataSet must not be nothing.
    ''' </param>
    ''' <param name="strOrderBy">
    ''' The order in which to add records to DataSet. <b>Nothing</b> leaves the rows unsorted.
    ''' </param>
    ''' <param name="scConnection">
    ''' SQLConnection object.
    ''' </param>
    ''' <param name="stTransaction">
    ''' SqlTransaction object to connect to database.
    ''' </param>
    ''' <param name="aspParams">
    ''' An array of SqlParameter objects to pass to the SELECT statement.
    ''' </param>
    ''' <remarks>
    ''' Generated.
    ''' </remarks>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim lsSql As String
            Dim spParameter As SqlParameter
            Dim lsSqlWhere As New List(Of String) ' List to build the WHERE clause
            lsSql = "SELECT [ProductTypeID], [ProductType] " & _
                "FROM [ProductType]"
            ' Build a WHERE clause
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                If TypeOf spParameter.Value Is String Then
                    ' String values become LIKE patterns exactly as passed; a value without % or _
                    ' matches only its own text.
                    lsSqlWhere.Add("[" & spParameter.ParameterName.Trim("@") & "] LIKE " & spParameter.ParameterName)
                Else
                    lsSqlWhere.Add("[" & spParameter.ParameterName.Trim("@") & "] = " & spParameter.ParameterName)
                End If
            Next
            If lsSqlWhere.Count > 0 Then
                lsSql = lsSql & " WHERE " & Join(lsSqlWhere.ToArray, " AND ")
            End If
            lsSql = lsSql & " ORDER BY " & OrderByTerm(strOrderBy)
            Using scmCommand As New SqlCommand(lsSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                ' Add parameters
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    ' Fill the dataset.
                    sdaDataAdapter.Fill(dsDataSet, FieldNameProductType)
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.Fill: Error retrieving data from table ""ProductType"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fill a DataSet with data from table "ProductType". You have to specify all parameters
    ''' in order to search with the primary key (if exists).
    ''' </summary>
    ''' <param name="dsDataSet">
    ''' The DataSet to be filled with data from "ProductType". Each retrieved record is added to table
    ''' "ProductType" (or updates existing rows if the primary/unique key already exists in the table).
    ''' Data is available in the DataSet after successful completion of this method. DataSet must not be nothing.
    ''' </param>
    ''' <param name="scConnection">
    ''' SQLConnection object.
    ''' </param>
    ''' <param name="stTransaction">
    ''' SqlTransaction object to connect to database.
    ''' </param>
    ''' <param name="intProductTypeID">
    ''' Key field of type Int32
    ''' </param>
    ''' <remarks>
    ''' Generated.
    ''' </remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal intProductTypeID As Int32)

        Try
            Dim lsSql As String
            lsSql = "SELECT [ProductTypeID], [ProductType] " & _
                "FROM [ProductType] " & _
                "WHERE [ProductTypeID] = @ProductTypeID"
            ' As in the other transaction overloads, stTransaction must be the transaction pending
            ' on scConnection, or the command is refused.
            Using scmCommand As New SqlCommand(lsSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                ' Add parameters to the select statement.
                scmCommand.Parameters.AddWithValue("@ProductTypeID", intProductTypeID)
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    ' Fill the dataset.
                    sdaDataAdapter.Fill(dsDataSet, FieldNameProductType)
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.Fill: Error retrieving data from table ""ProductType"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Delete a record from table "ProductType" by its primary key. A new connection is opened
    ''' with the application's connection string.
    ''' </summary>
    ''' <param name="intProductTypeID">
    ''' Key field of type Int32
    ''' </param>
    ''' <remarks>
    ''' Generated.
    ''' </remarks>
    Friend Shared Sub Delete(ByVal intProductTypeID As Int32)

        Try
            Dim lsSql As String
            lsSql = "DELETE FROM [ProductType] " & _
                "WHERE [ProductTypeID] = @ProductTypeID"
            ' A separate connection built from the application's connection string is used. The
            ' delete therefore takes no part in any transaction the caller holds, and it commits
            ' as soon as it runs. The Using block closes the connection even when the delete
            ' throws.
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scmCommand As New SqlCommand(lsSql, scConnection)
                    scmCommand.CommandTimeout = 15
                    ' Add parameters to the delete statement.
                    scmCommand.Parameters.AddWithValue("@ProductTypeID", intProductTypeID)
                    ' The affected row count is ignored, so deleting an ID that does not exist
                    ' raises no error.
                    scmCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            ' The delete failure, including a foreign key violation reported by the server, is
            ' wrapped with the original kept as InnerException.
            Throw New ApplicationException("clsRalbetoDbProductType.Delete: Error deleting data from table ""ProductType"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Delete records from table "ProductType". Data is filtered with an <b>equals (=)</b> statement. The filter is defined with SQL
    ''' parameters and added automatically to the WHERE-clause. A new connection is opened with the application's connection string.
    ''' </summary>
    ''' <param name="aspParams">
    ''' An array of SqlParameter objects to pass to the DELETE statement.
    ''' </param>
    ''' <remarks>
    ''' Generated.
    ''' </remarks>
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim lsSql As String
            Dim spParameter As SqlParameter
            Dim lsSqlWhere As New List(Of String) ' List to build the WHERE clause
            ' With no parameters no WHERE clause is added, so this statement deletes every row in
            ' ProductType, and it commits at once on its own connection.
            lsSql = "DELETE FROM [ProductType]"
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                ' Build a WHERE clause
                For Each spParameter In aspParams
                    ' This check runs after the connection is opened. If it throws, the Using
                    ' block still closes the connection.
                    If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                    ' Deletes match with = only, so a % in a string value is matched literally and
                    ' cannot widen the delete.
                    lsSqlWhere.Add("[" & spParameter.ParameterName.Trim("@") & "] = " & spParameter.ParameterName)
                Next
                If lsSqlWhere.Count > 0 Then
                    lsSql = lsSql & " WHERE " & Join(lsSqlWhere.ToArray, " AND ")
                End If
                Using scmCommand As New SqlCommand(lsSql, scConnection)
                    scmCommand.CommandTimeout = 15
                    ' Add parameters
                    scmCommand.Parameters.AddRange(aspParams)
                    scmCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.Delete: Error deleting data from table ""ProductType"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Delete a record from table "ProductType" by its primary key.
    ''' </summary>
    ''' <param name="scConnection">
    ''' SQLConnection object.
    ''' </param>
    ''' <param name="intProductTypeID">
    ''' Key field of type Int32
    ''' </param>
    ''' <remarks>
    ''' Generated.
    ''' </remarks>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, _
        ByVal intProductTypeID As Int32)

        Try
            Dim lsSql As String
            lsSql = "DELETE FROM [ProductType] " & _
                "WHERE [ProductTypeID] = @ProductTypeID"
            ' ExecuteNonQuery does not open the connection, so scConnection must already be open.
            ' This differs from the fill overloads, where the adapter opens it.
            Using scmCommand As New SqlCommand(lsSql, scConnection)
                scmCommand.CommandTimeout = 15
                ' Add parameters to the delete statement.
                scmCommand.Parameters.AddWithValue("@ProductTypeID", intProductTypeID)
                ' Zero affected rows is not treated as an error here either.
                scmCommand.ExecuteNonQuery()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.Delete: Error deleting data from table ""ProductType"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Delete records from table "ProductType". Data is filtered with an <b>equals (=)</b> statement. The filter is defined with SQL
    ''' parameters and added automatically to the WHERE-clause.
    ''' </summary>
    ''' <param name="scConnection">
    ''' SQLConnection object.
    ''' </param>
    ''' <param name="aspParams">
    ''' An array of SqlParameter objects to pass to the DELETE statement.
    ''' </param>
    ''' <remarks>
    ''' Generated.
    ''' </remarks>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim lsSql As String
            Dim spParameter As SqlParameter
            Dim lsSqlWhere As New List(Of String) ' List to build the WHERE clause
            ' With no parameters no WHERE clause is added, so this statement deletes every row in
            ' ProductType on the given connection.
            lsSql = "DELETE FROM [ProductType]"
            ' Build a WHERE clause
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                ' Every condition is an equality joined with AND, so adding parameters can only
                ' narrow the set of deleted rows.
                lsSqlWhere.Add("[" & spParameter.ParameterName.Trim("@") & "] = " & spParameter.ParameterName)
            Next
            If lsSqlWhere.Count > 0 Then
                lsSql = lsSql & " WHERE " & Join(lsSqlWhere.ToArray, " AND ")
            End If
            ' As with the delete by key, scConnection must already be open, and no transaction may
            ' be pending on it, because none is given to the command.
            Using scmCommand As New SqlCommand(lsSql, scConnection)
                scmCommand.CommandTimeout = 15
                ' Add parameters
                scmCommand.Parameters.AddRange(aspParams)
                scmCommand.ExecuteNonQuery()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.Delete: Error deleting data from table ""ProductType"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Delete a record from table "ProductType" by its primary key.
    ''' </summary>
    ''' <param name="scConnection">
    ''' SQLConnection object.
    ''' </param>
    ''' <param name="stTransaction">
    ''' SqlTransaction object to connect to database.
    ''' </param>
    ''' <param name="intProductTypeID">
    ''' Key field of type Int32
    ''' </param>
    ''' <remarks>
    ''' Generated.
    ''' </remarks>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal intProductTypeID As Int32)

        Try
            Dim lsSql As String
            lsSql = "DELETE FROM [ProductType] " & _
                "WHERE [ProductTypeID] = @ProductTypeID"
            ' A delete run in the caller's transaction is undone if that transaction is rolled
            ' back. stTransaction must belong to scConnection.
            Using scmCommand As New SqlCommand(lsSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                ' Add parameters to the delete statement.
                scmCommand.Parameters.AddWithValue("@ProductTypeID", intProductTypeID)
                scmCommand.ExecuteNonQuery()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.Delete: Error deleting data from table ""ProductType"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Delete records from table "ProductType". Data is filtered with an <b>equals (=)</b> statement. The filter is defined with SQL
    ''' parameters and added automatically to the WHERE-clause.
    ''' </summary>
    ''' <param name="scConnection">
    ''' SQLConnection object.
    ''' </param>
    ''' <param name="stTransaction">
    ''' SqlTransaction object to connect to database.
    ''' </param>
    ''' <param name="aspParams">
    ''' An array of SqlParameter objects to pass to the DELETE statement.
    ''' </param>
    ''' <remarks>
    ''' Generated.
    ''' </remarks>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim lsSql As String
            Dim spParameter As SqlParameter
            Dim lsSqlWhere As New List(Of String) ' List to build the WHERE clause
            ' With no parameters no WHERE clause is added, so this statement deletes every row in
            ' ProductType within the given transaction.
            lsSql = "DELETE FROM [ProductType]"
            ' Build a WHERE clause
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                ' Same equality-only rule as the other filter deletes. The name check runs before
                ' the command is built.
                lsSqlWhere.Add("[" & spParameter.ParameterName.Trim("@") & "] = " & spParameter.ParameterName)
            Next
            If lsSqlWhere.Count > 0 Then
                lsSql = lsSql & " WHERE " & Join(lsSqlWhere.ToArray, " AND ")
            End If
            Using scmCommand As New SqlCommand(lsSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                ' Add parameters
                scmCommand.Parameters.AddRange(aspParams)
                scmCommand.ExecuteNonQuery()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.Delete: Error deleting data from table ""ProductType"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Look up the first row in a "ProductType" table that matches all given parameters. The parameter names
    ''' (without the leading '@') are the column names; the values are compared with an <b>equals (=)</b> filter.
    ''' </summary>
    ''' <param name="dtTable">
    ''' The table to search.
    ''' </param>
    ''' <param name="aspParams">
    ''' An array of SqlParameter objects that define the filter.
    ''' </param>
    ''' <returns>
    ''' The first matching row, or <b>Nothing</b> if no row matches.
    ''' </returns>
    ''' <remarks>
    ''' Generated.
    ''' </remarks>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsRalbetoDbProductType.clsRalbetoDtProductType, _
        ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbProductType.clsRalbetoDrProductType

        Dim lsFilter As New List(Of String) ' List to build the filter expression
        Try
            Dim spParameter As SqlParameter
            Dim adrRows() As clsRalbetoDbProductType.clsRalbetoDrProductType
            ' Build the filter expression
            For Each spParameter In aspParams
                ' Here the column name is taken with Substring(1), which removes exactly one '@'.
                ' The SQL overloads use Trim, which removes every leading and trailing '@'. For
                ' example, "@@X" gives "@X" here but "X" there.
                If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                If TypeOf spParameter.Value Is String Then
                    ' Single quotes are doubled so the value stays one string literal in the
                    ' filter expression: Men's becomes 'Men''s'.
                    lsFilter.Add(spParameter.ParameterName.Substring(1) & " = '" & CStr(spParameter.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spParameter.Value Is Boolean Then
                    ' CStr gives "True" or "False", which the filter expression syntax reads as
                    ' boolean literals.
                    lsFilter.Add(spParameter.ParameterName.Substring(1) & " = " & CStr(CBool(spParameter.Value)))
                ElseIf TypeOf spParameter.Value Is DateTime Then
                    lsFilter.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParameter.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParameter.Value))
                ElseIf IsNumeric(spParameter.Value) Then
                    ' The invariant culture keeps the decimal point a dot, so 2.5 is written "2.5"
                    ' even where the current culture would write "2,5", which the filter parser
                    ' would misread. Numeric text never gets here, because strings are caught by
                    ' the first branch and compared as quoted strings.
                    lsFilter.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParameter.ParameterName.Substring(1) & " = {0}", spParameter.Value))
                ElseIf TypeOf spParameter.Value Is Guid Then
                    lsFilter.Add(spParameter.ParameterName.Substring(1) & " = '" & spParameter.Value.ToString() & "'")
                Else
                    ' A DBNull value reaches this branch and is rejected. A Nothing value fails on
                    ' GetType instead and ends as the wrapped exception below.
                    Throw New ApplicationException("Cannot select by data type '" & spParameter.Value.GetType().ToString() & "' on field [" & spParameter.ParameterName.Substring(1) & "]")
                End If
            Next
            ' With no parameters the joined filter is an empty string. Select with an empty filter
            ' returns every row, so the first row of the table is returned.
            adrRows = CType(dtTable.Select(String.Join(" AND ", lsFilter.ToArray())), clsRalbetoDbProductType.clsRalbetoDrProductType())
            If adrRows Is Nothing OrElse adrRows.Length = 0 Then
                Return Nothing
            End If
            ' When several rows match, only the first in the order Select returns them is used. No
            ' match returns Nothing rather than throwing.
            Return adrRows(0)
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.LookupDataRowFromTable: Error filtering data in table ""ProductType"": " & ex.Message, ex)
        End Try

    End Function

End Class
