Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Partial Friend NotInheritable Class clsDbStockTake
#Region " Select Methods "

    '   Description:    This function queries the database, returning the data in
    '                   a typed DataSet.
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldStockTakeID As Long) As clsDsStockTake

        ' Runs on the caller's connection and transaction and never closes or disposes either;
        ' the caller owns both. stTransaction may be Nothing, but when given it must belong to
        ' scConnection. If the connection is closed, the adapter opens it for the fill and
        ' closes it again. An id with no matching row gives a DataSet whose StockTake table is
        ' empty, not an error.
        Try

            '   SQL statement to retrieve the records from the database
            Const strSQL As String = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], [fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], [fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], [fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], [fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], [fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode] FROM [StockTake] WHERE [fldStockTakeID] = @fldStockTakeID"

            '   Create the command object and parameters
            Using sqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Thirty seconds is the time the query may run before the client stops with a
                ' timeout error, which the handler below wraps.
                sqlCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the .NET Long, so the id is sent as
                ' bigint.
                sqlCommand.Parameters.AddWithValue("@fldStockTakeID", lngfldStockTakeID)

                '   Create the DataAdapter & DataSet
                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                    ' A new DataSet is made for every call and handed to the caller. Only the
                    ' adapter and command are disposed when the Using blocks end.
                    Dim dsDataSet As New clsDsStockTake

                    '   Fill the DataSet.
                    sqlDataAdapter.Fill(dsDataSet, "StockTake")

                    Return dsDataSet
                End Using
            End Using

        Catch err As System.Threading.ThreadAbortException
            ' Rethrown unchanged so that an aborting thread is not reported as a data error by
            ' the wrapping handler below.
            Throw

        Catch err As Exception
            ' The original exception is kept as InnerException, and its message is also copied
            ' into the text. A caller that shows only Message therefore still sees the cause.
            Throw New System.ApplicationException("clsDbStockTake.GetDataSet: Error retrieving data from table ""StockTake"": " & err.Message, err)

        End Try

    End Function

    '   Description:    This function queries the database, returning the data in
    '                   a typed DataSet.
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldStockTakeID As Long) As clsDsStockTake

        ' Same query and behaviour as GetDataSet: one id, the caller's connection and
        ' transaction, and an empty table when nothing matches.
        Try

            '   SQL statement to retrieve the records from the database
            Const strSQL As String = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], [fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], [fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], [fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], [fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], [fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode] FROM [StockTake] WHERE [fldStockTakeID] = @fldStockTakeID"

            '   Create the command object and parameters
            Using sqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlCommand.CommandTimeout = 30
                sqlCommand.Parameters.AddWithValue("@fldStockTakeID", lngfldStockTakeID)

                '   Create the DataAdapter & DataSet
                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                    Dim dsDataSet As New clsDsStockTake

                    '   Fill the DataSet.
                    sqlDataAdapter.Fill(dsDataSet, "StockTake")

                    Return dsDataSet
                End Using
            End Using

        Catch err As System.Threading.ThreadAbortException
            Throw

        Catch err As Exception
            Throw New System.ApplicationException("clsDbStockTake.GetRecord: Error retrieving data from table ""StockTake"": " & err.Message, err)

        End Try

    End Function

    '   Description:    This function queries the database, returning the data in
    '                   a typed DataSet.
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsStockTake

        ' Builds one "column = @param" condition per parameter and runs the query on the
        ' caller's connection and transaction, which stay open and owned by the caller.
        Try

            '   The WHERE clause for the SQL statement will be built
            '   dynamically, based on the parameters passed in.
            Dim astrWhereClause As New System.Collections.Generic.List(Of String)

            '   SQL statement to retrieve the records from the database
            Dim strSql As String = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], [fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], [fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], [fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], [fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], [fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode] FROM [StockTake]"

            '   Loop through each parameter and add it to the WHERE clause
            For Each spParam As SqlParameter In aspParams
                ' This check runs before any SQL is sent. The exception it throws is caught by
                ' the general handler below and reaches the caller wrapped in a second
                ' ApplicationException.
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' The column name is taken from the parameter name itself, so every
                    ' parameter must be named after a StockTake column. For example
                    ' "@fldStockTakeGrade" gives "[fldStockTakeGrade] = @fldStockTakeGrade".
                    ' Trim removes '@' from both ends of the name only for the column part;
                    ' the parameter keeps its full name for binding.
                    astrWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            '   Add the WHERE clause to the sql statement.
            If astrWhereClause.Count > 0 Then
                ' With no parameters no WHERE clause is added and every row of the table is
                ' returned. Conditions are joined with AND, so each extra parameter narrows
                ' the result.
                strSql &= " WHERE " & Join(astrWhereClause.ToArray, " AND ")
            End If

            '   Create the command object and parameters
            Using sqlCommand As New SqlCommand(strSql, scConnection, stTransaction)

                sqlCommand.CommandTimeout = 30
                ' The caller's own SqlParameter objects are added to this command. A
                ' SqlParameter can belong to only one collection, so passing the same objects
                ' to another call raises an error; new parameter objects are needed for each
                ' call.
                sqlCommand.Parameters.AddRange(aspParams)

                '   Create the DataAdapter & DataSet
                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                    Dim dsDataSet As New clsDsStockTake

                    '   Fill the DataSet.
                    sqlDataAdapter.Fill(dsDataSet, "StockTake")

                    Return dsDataSet
                End Using
            End Using

        Catch err As System.Threading.ThreadAbortException
            Throw

        Catch err As Exception
            Throw New System.ApplicationException("clsDbStockTake.GetRecord: Error retrieving data from table ""StockTake"": " & err.Message, err)

        End Try

    End Function

    '   Description:    This function queries the database, returning the data in
    '                   a typed DataSet.
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsStockTake

        ' Works like GetRecord with parameters, except that String values are matched with
        ' LIKE instead of "=".
        Try

            '   The WHERE clause for the SQL statement will be built
            '   dynamically, based on the parameters passed in.
            Dim astrWhereClause As New System.Collections.Generic.List(Of String)

            '   SQL statement to retrieve the records from the database
            Dim strSql As String = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], [fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], [fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], [fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], [fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], [fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode] FROM [StockTake]"

            '   Loop through each parameter and add it to the WHERE clause
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Only String values are matched with LIKE, and the caller supplies any
                    ' wildcards in the value. For example "ABC%" matches every value starting
                    ' with ABC, while "ABC" matches only that text. An underscore or square
                    ' bracket inside the value also acts as a pattern character. Numbers,
                    ' dates and other non-string values are compared with "=".
                    If TypeOf spParam.Value Is String Then
                        astrWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                    Else
                        astrWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next

            '   Add the WHERE clause to the sql statement.
            If astrWhereClause.Count > 0 Then
                strSql &= " WHERE " & Join(astrWhereClause.ToArray, " AND ")
            End If

            '   Create the command object and parameters
            Using sqlCommand As New SqlCommand(strSql, scConnection, stTransaction)

                sqlCommand.CommandTimeout = 30
                ' Every condition built above names a parameter that is in this collection, so
                ' each one is bound.
                sqlCommand.Parameters.AddRange(aspParams)

                '   Create the DataAdapter & DataSet
                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                    Dim dsDataSet As New clsDsStockTake

                    '   Fill the DataSet.
                    sqlDataAdapter.Fill(dsDataSet, "StockTake")

                    Return dsDataSet
                End Using
            End Using

        Catch err As System.Threading.ThreadAbortException
            Throw

        Catch err As Exception
            Throw New System.ApplicationException("clsDbStockTake.GetRecord: Error retrieving data from table ""StockTake"": " & err.Message, err)

        End Try

    End Function

    '   Description:    This function populates a DataSet with all the records of
    '                   the StockTake database table.
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)

        ' Opens its own connection from Connection.PcsConnectionString, so the read runs
        ' outside any transaction the caller may hold. Rows are added to the "StockTake" table
        ' of dsDataSet and rows already there stay. When that table has a primary key, a row
        ' with a matching key is refreshed instead of added twice.
        Try

            '   SQL statement to retrieve records from the database
            Const strSQL As String = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], [fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], [fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], [fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], [fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], [fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode] FROM [StockTake]"

            '   Create a connection object
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                '   Open the connection.
                scConnection.Open()

                '   Create the command object and parameters
                Using sqlCommand As New SqlCommand(strSQL, scConnection)
                    sqlCommand.CommandTimeout = 30

                    '   Create the DataAdapter & DataSet
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)

                        '   Fill the DataSet.
                        sqlDataAdapter.Fill(dsDataSet, "StockTake")
                    End Using
                End Using

                '   Close the connection
                scConnection.Close()
            End Using

        Catch err As System.Threading.ThreadAbortException
            Throw

        Catch err As Exception
            Throw New System.ApplicationException("clsDbStockTake.Fill: Error retrieving data from table ""StockTake"": " & err.Message, err)

        End Try

    End Sub

    '   Description:    This function populates a DataSet with all the records of
    '                   the StockTake database table.
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)

        ' The sort order is checked before the connection is opened, so an invalid sort throws
        ' without touching the database.
        Try

            '   SQL statement to retrieve records from the database
            Dim strSQL As String = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], [fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], [fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], [fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], [fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], [fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode] FROM [StockTake] ORDER BY " & SafeOrderBy(strOrderBy)

            '   Create a connection object
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                '   Open the connection.
                scConnection.Open()

                '   Create the command object and parameters
                Using sqlCommand As New SqlCommand(strSQL, scConnection)
                    sqlCommand.CommandTimeout = 30

                    '   Create the DataAdapter & DataSet
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)

                        '   Fill the DataSet.
                        sqlDataAdapter.Fill(dsDataSet, "StockTake")
                    End Using
                End Using

                '   Close the connection
                scConnection.Close()
            End Using

        Catch err As System.Threading.ThreadAbortException
            Throw

        Catch err As Exception
            Throw New System.ApplicationException("clsDbStockTake.Fill: Error retrieving data from table ""StockTake"": " & err.Message, err)

        End Try

    End Sub

    '   Description:    This function populates a DataSet with all the records of
    '                   the StockTake database table.
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)

        ' Opens its own connection and filters with the same "=" rules as GetRecord with
        ' parameters, filling the caller's DataSet instead of returning a new one.
        Try

            '   The WHERE clause for the SQL statement will be built
            '   dynamically, based on the parameters passed in.
            Dim astrWhereClause As New System.Collections.Generic.List(Of String)

            '   SQL statement to retrieve the records from the database
            Dim strSQL As String = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], [fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], [fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], [fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], [fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], [fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode] FROM [StockTake]"

            ' Loop through each parameter and add it to the WHERE clause
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    astrWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            '   Add the WHERE clause to the sql statement.
            If astrWhereClause.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhereClause.ToArray, " AND ")
            End If

            '   Create a connection object
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                '   Open the connection.
                scConnection.Open()

                '   Create the command object and parameters
                Using sqlCommand As New SqlCommand(strSQL, scConnection)
                    sqlCommand.CommandTimeout = 30
                    ' These are the caller's parameter objects; after this call they belong to
                    ' this command's collection and cannot be passed to another call.
                    sqlCommand.Parameters.AddRange(aspParams)

                    '   Create the DataAdapter & DataSet
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)

                        '   Fill the DataSet.
                        sqlDataAdapter.Fill(dsDataSet, "StockTake")
                    End Using
                End Using

                '   Close the connection
                scConnection.Close()
            End Using

        Catch err As System.Threading.ThreadAbortException
            Throw

        Catch err As Exception
            Throw New System.ApplicationException("clsDbStockTake.Fill: Error retrieving data from table ""StockTake"": " & err.Message, err)

        End Try

    End Sub

    '   Description:    This function populates a DataSet with all the records of
    '                   the StockTake database table.
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)

        ' Combines the equality filter with a checked sort order. The sort check runs after
        ' the filter text is built but before any connection is opened.
        Try

            '   The WHERE clause for the SQL statement will be built
            '   dynamically, based on the parameters passed in.
            Dim astrWhereClause As New System.Collections.Generic.List(Of String)

            '   SQL statement to retrieve the records from the database
            Dim strSQL As String = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], [fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], [fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], [fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], [fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], [fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode] FROM [StockTake]"

            ' Loop through each parameter and add it to the WHERE clause
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    astrWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            '   Add the WHERE clause to the sql statement.
            If astrWhereClause.Count > 0 Then
                ' The WHERE clause has to be appended before ORDER BY, because SQL requires
                ' that order.
                strSQL &= " WHERE " & Join(astrWhereClause.ToArray, " AND ")
            End If

            '   Add the sort order to the SQL statement
            strSQL &= " ORDER BY " & SafeOrderBy(strOrderBy)

            '   Create a connection object
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                '   Open the connection.
                scConnection.Open()

                '   Create the command object and parameters
                Using sqlCommand As New SqlCommand(strSQL, scConnection)
                    sqlCommand.CommandTimeout = 30
                    sqlCommand.Parameters.AddRange(aspParams)

                    '   Create the DataAdapter & DataSet
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)

                        '   Fill the DataSet.
                        sqlDataAdapter.Fill(dsDataSet, "StockTake")
                    End Using
                End Using

                '   Close the connection
                scConnection.Close()
            End Using

        Catch err As System.Threading.ThreadAbortException
            Throw

        Catch err As Exception
            Throw New System.ApplicationException("clsDbStockTake.Fill: Error retrieving data from table ""StockTake"": " & err.Message, err)

        End Try

    End Sub

    '   Description:    This function populates a DataSet with all the records of
    '                   the StockTake database table.
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)

        ' Opens its own connection; String values match with LIKE and other values with "=".
        Try

            '   The WHERE clause for the SQL statement will be built
            '   dynamically, based on the parameters passed in.
            Dim astrWhereClause As New System.Collections.Generic.List(Of String)

            '   SQL statement to retrieve the records from the database
            Dim strSQL As String = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], [fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], [fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], [fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], [fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], [fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode] FROM [StockTake]"

            ' Loop through each parameter and add it to the WHERE clause
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    If TypeOf spParam.Value Is String Then
                        astrWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                    Else
                        astrWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next

            '   Add the WHERE clause to the sql statement.
            If astrWhereClause.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhereClause.ToArray, " AND ")
            End If

            '   Create a connection object
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                '   Open the connection.
                scConnection.Open()

                '   Create the command object and parameters
                Using sqlCommand As New SqlCommand(strSQL, scConnection)
                    sqlCommand.CommandTimeout = 30
                    sqlCommand.Parameters.AddRange(aspParams)

                    '   Create the DataAdapter & DataSet
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)

                        '   Fill the DataSet.
                        sqlDataAdapter.Fill(dsDataSet, "StockTake")
                    End Using
                End Using

                '   Close the connection
                scConnection.Close()
            End Using

        Catch err As System.Threading.ThreadAbortException
            Throw

        Catch err As Exception
            Throw New System.ApplicationException("clsDbStockTake.Fill: Error retrieving data from table ""StockTake"": " & err.Message, err)

        End Try

    End Sub

    '   Description:    This function populates a DataSet with all the records of
    '                   the StockTake database table.
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)

        ' Pattern filter plus checked sort order, following the same rules as FillLike and
        ' SafeOrderBy.
        Try

            '   The WHERE clause for the SQL statement will be built
            '   dynamically, based on the parameters passed in.
            Dim astrWhereClause As New System.Collections.Generic.List(Of String)

            '   SQL statement to retrieve the records from the database
            Dim strSQL As String = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], [fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], [fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], [fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], [fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], [fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode] FROM [StockTake]"

            ' Loop through each parameter and add it to the WHERE clause
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    If TypeOf spParam.Value Is String Then
                        astrWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                    Else
                        astrWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next

            '   Add the WHERE clause to the sql statement.
            If astrWhereClause.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhereClause.ToArray, " AND ")
            End If

            '   Add the sort order to the SQL statement
            strSQL &= " ORDER BY " & SafeOrderBy(strOrderBy)

            '   Create a connection object
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                '   Open the connection.
                scConnection.Open()

                '   Create the command object and parameters
                Using sqlCommand As New SqlCommand(strSQL, scConnection)
                    sqlCommand.CommandTimeout = 30
                    sqlCommand.Parameters.AddRange(aspParams)

                    '   Create the DataAdapter & DataSet
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)

                        '   Fill the DataSet.
                        sqlDataAdapter.Fill(dsDataSet, "StockTake")
                    End Using
                End Using

                '   Close the connection
                scConnection.Close()
            End Using

        Catch err As System.Threading.ThreadAbortException
            Throw

        Catch err As Exception
            Throw New System.ApplicationException("clsDbStockTake.Fill: Error retrieving data from table ""StockTake"": " & err.Message, err)

        End Try

    End Sub

    '   Description:    This function populates a DataSet with all the records of
    '                   the StockTake database table.
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal lngfldStockTakeID As Long)

        ' Fills the rows for one id on a new connection. An id with no match adds nothing to
        ' dsDataSet and raises no error.
        Try

            '   SQL statement to retrieve the records from the database
            Const strSql As String = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], [fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], [fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], [fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], [fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], [fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode] FROM [StockTake] WHERE [fldStockTakeID] = @fldStockTakeID"

            '   Create a connection object
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                '   Open the connection
                scConnection.Open()

                '   Create the command object and parameters
                Using sqlCommand As New SqlCommand(strSql, scConnection)
                    sqlCommand.CommandTimeout = 30
                    sqlCommand.Parameters.AddWithValue("@fldStockTakeID", lngfldStockTakeID)

                    '   Create the DataAdapter & DataSet
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)

                        '   Fill the DataSet.
                        sqlDataAdapter.Fill(dsDataSet, "StockTake")
                    End Using
                End Using

                '   Close the connection
                scConnection.Close()
            End Using

        Catch err As System.Threading.ThreadAbortException
            Throw

        Catch err As Exception
            Throw New System.ApplicationException("clsDbStockTake.Fill: Error retrieving data from table ""StockTake"": " & err.Message, err)

        End Try

    End Sub

    '   Description:    This function populates a DataSet with all the records of
    '                   the StockTake database table.
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal lngfldStockTakeID As Long)

        ' The sort order is checked and applied even for a single-id query. An invalid sort
        ' throws before the connection opens.
        Try

            '   SQL statement to retrieve the records from the database
            Dim strSql As String = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], [fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], [fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], [fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], [fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], [fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode] FROM [StockTake] WHERE [fldStockTakeID] = @fldStockTakeID ORDER BY " & SafeOrderBy(strOrderBy)

            '   Create a connection object
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                '   Open the connection
                scConnection.Open()

                '   Create the command object and parameters
                Using sqlCommand As New SqlCommand(strSql, scConnection)
                    sqlCommand.CommandTimeout = 30
                    sqlCommand.Parameters.AddWithValue("@fldStockTakeID", lngfldStockTakeID)

                    '   Create the DataAdapter & DataSet
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)

                        '   Fill the DataSet.
                        sqlDataAdapter.Fill(dsDataSet, "StockTake")
                    End Using
                End Using

                '   Close the connection
                scConnection.Close()
            End Using

        Catch err As System.Threading.ThreadAbortException
            Throw

        Catch err As Exception
            Throw New System.ApplicationException("clsDbStockTake.Fill: Error retrieving data from table ""StockTake"": " & err.Message, err)

        End Try

    End Sub

#End Region

#Region " Select Methods within a Transaction "

    '   Description:    This function populates a DataSet with all the records of
    '                   the StockTake database table.
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)

        ' Uses the caller's connection, but the command carries no transaction. If that
        ' connection has an active local transaction, SqlClient refuses to run the command, so
        ' this overload suits only connections with none. The connection is left in the state
        ' it was in.
        Try

            '   SQL statement to retrieve records from the database
            Const strSql As String = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], [fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], [fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], [fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], [fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], [fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode] FROM [StockTake]"

            '   Create the command object and parameters
            Using sqlCommand As New SqlCommand(strSql, scConnection)
                ' If the connection is closed, the adapter opens it for the fill and closes it
                ' again; an open connection stays open.
                sqlCommand.CommandTimeout = 30

                '   Create the DataAdapter & DataSet
                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)

                    '   Fill the DataSet.
                    sqlDataAdapter.Fill(dsDataSet, "StockTake")
                End Using
            End Using

        Catch err As System.Threading.ThreadAbortException
            Throw

        Catch err As Exception
            Throw New System.ApplicationException("clsDbStockTake.Fill: Error retrieving data from table ""StockTake"": " & err.Message, err)

        End Try

    End Sub

    '   Description:    This function populates a DataSet with all the records of
    '                   the StockTake database table.
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)

        ' Same as the overload above, with the sort order checked before the command is
        ' created.
        Try

            '   SQL statement to retrieve records from the database
            Dim strSql As String = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], [fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], [fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], [fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], [fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], [fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode] FROM [StockTake] ORDER BY " & SafeOrderBy(strOrderBy)

            '   Create the command object and parameters
            Using sqlCommand As New SqlCommand(strSql, scConnection)
                sqlCommand.CommandTimeout = 30

                '   Create the DataAdapter & DataSet
                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)

                    '   Fill the DataSet.
                    sqlDataAdapter.Fill(dsDataSet, "StockTake")
                End Using
            End Using

        Catch err As System.Threading.ThreadAbortException
            Throw

        Catch err As Exception
            Throw New System.ApplicationException("clsDbStockTake.Fill: Error retrieving data from table ""StockTake"": " & err.Message, err)

        End Try

    End Sub

#End Region

    '   Returns the sort order when it holds only column names, each with an optional direction.
    Private Shared Function SafeOrderBy(ByVal strOrderBy As String) As String
        ' The sort text is spliced straight into the SQL, so it is accepted only as a
        ' comma-separated list of word-character names. Each name may sit in square brackets
        ' and may be followed by ASC or DESC in any case. For example "[fldStockTakeDate]
        ' DESC, fldStockTakeSerial" passes, while "fldStockTakeDate; x" fails. Nothing is
        ' tested first because Regex.IsMatch throws on a null input. An empty or all-blank
        ' string fails because each name needs at least one word character. Whether a name is
        ' a real column is not checked here, so an unknown name only fails once the query
        ' reaches the server.
        If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, "^\s*\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
            ' The rejected text is shown in the message; the calling method's own handler then
            ' wraps this exception a second time.
            Throw New System.ApplicationException("Invalid sort order: " & strOrderBy)
        End If
        ' The text is returned unchanged, including any leading or trailing spaces the pattern
        ' allowed.
        Return strOrderBy
    End Function

End Class
