Imports System.Data.SqlClient
Imports System.Text.RegularExpressions


Partial Friend NotInheritable Class clsDbSaleProductRefunds


#Region " Properties "

#End Region

#Region " Row Functions "


    ''' <summary>
    ''' Returns a single row of data from the database table matching search criteria
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrSaleProductRefunds

        ' Stays Nothing when no row matches, so callers must test the result for Nothing rather
        ' than expect an exception.
        Dim drRow As clsDrSaleProductRefunds = Nothing
        Try

            ' Declare Local Variables
            Dim strSelect As String
            Dim spParam As SqlParameter
            ' Each parameter adds one condition, and the conditions are joined with AND. Two
            ' parameters give "WHERE [SaleID] = @SaleID AND [SaleProductID] = @SaleProductID". An
            ' empty parameter list leaves out WHERE and reads the whole table.
            Dim aspField As New List(Of String)
            ' Fill maps result columns to the table's columns by name, so these four names must
            ' match the columns of clsDtSaleProductRefunds.
            strSelect = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason]" &
             " FROM [SaleProductRefunds]"

            ' Check Parameter Names
            For Each spParam In aspParams
                ' The same name serves as the placeholder in the SQL text, so without the leading
                ' "@" it would not refer to the parameter at all. This exception is raised inside
                ' the Try, so the caller receives it as the InnerException of the wrapping
                ' ApplicationException below.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The column name is the parameter name with every leading and trailing "@"
                ' trimmed, so "@SaleID" becomes "[SaleID] = @SaleID". Each parameter must
                ' therefore be named exactly after a column of SaleProductRefunds.
                aspField.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' Add WHERE Clause to SELECT Statement
            If aspField.Count > 0 Then strSelect = String.Concat(strSelect, " WHERE ", Join(aspField.ToArray, " AND "))

            ' Set Up Command Object
            Using scCommand As New SqlCommand(strSelect, scConnection)
                ' A query that runs longer than 30 seconds fails with a timeout and reaches the
                ' caller through the wrapping ApplicationException.
                scCommand.CommandTimeout = 30

                ' Add Command Parameters
                scCommand.Parameters.AddRange(aspParams)

                ' Set Up Data Adapter
                Using daAdapter As New SqlDataAdapter(scCommand)

                    ' Retrieve Data from DB
                    Using dtTable As New clsDtSaleProductRefunds

                        ' Fill Data Table
                        daAdapter.Fill(dtTable)

                        ' Retrieve Row from Table
                        If dtTable.Rows.Count > 0 Then
                            ' When several rows match, only the first is returned. With no ORDER
                            ' BY, the server decides which row comes first.
                            drRow = dtTable.Rows(0)
                        End If

                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' ThreadAbortException is rethrown as it is, so an aborting thread is not reported as
            ' a data error wrapped in ApplicationException.
            Throw
        Catch ex As Exception
            ' Every other failure is wrapped with the method and table name in the message,
            ' keeping the original as InnerException. This covers a bad parameter name, a timeout
            ' or an SQL error.
            Throw New ApplicationException("clsDbSaleProductRefunds.GetDataRow: Error retrieving data from table ""SaleProductRefunds"": " & ex.Message, ex)
        End Try

        ' Return Row
        Return drRow

    End Function

    ''' <summary>
    ''' Returns a single row of data from the database table matching search criteria,
    ''' using LIKE for string parameter values
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrSaleProductRefunds

        Dim drRow As clsDrSaleProductRefunds = Nothing
        Try

            ' Declare Local Variables
            Dim strSelect As String
            Dim spParam As SqlParameter
            Dim aspField As New List(Of String)
            strSelect = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason]" &
             " FROM [SaleProductRefunds]"

            ' Check Parameter Names
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only String values are compared with LIKE, so the caller supplies any wildcards
                ' inside the value. For example "R%" matches every RefundReason starting with R,
                ' while a value without "%" or "_" acts as an exact match. Values of any other
                ' type, including DBNull and Nothing, use "=".
                If TypeOf spParam.Value Is String Then
                    aspField.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aspField.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Add WHERE Clause to SELECT Statement
            If aspField.Count > 0 Then strSelect = String.Concat(strSelect, " WHERE ", Join(aspField.ToArray, " AND "))

            ' Set Up Command Object
            Using scCommand As New SqlCommand(strSelect, scConnection)
                scCommand.CommandTimeout = 30

                ' Add Command Parameters
                scCommand.Parameters.AddRange(aspParams)

                ' Set Up Data Adapter
                Using daAdapter As New SqlDataAdapter(scCommand)

                    ' Retrieve Data from DB
                    Using dtTable As New clsDtSaleProductRefunds

                        ' Fill Data Table
                        daAdapter.Fill(dtTable)

                        ' Retrieve Row from Table
                        If dtTable.Rows.Count > 0 Then
                            ' Only the first matching row is returned, in whatever order the
                            ' server produced the rows.
                            drRow = dtTable.Rows(0)
                        End If

                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSaleProductRefunds.GetDataRow: Error retrieving data from table ""SaleProductRefunds"": " & ex.Message, ex)
        End Try

        ' Return Row
        Return drRow

    End Function

    ''' <summary>
    ''' Returns a single row of data from the database table using the primary key
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal intSaleProductRefundID As Integer) As clsDrSaleProductRefunds

        ' Stays Nothing when no row has this SaleProductRefundID.
        Dim drRow As clsDrSaleProductRefunds = Nothing
        Try

            ' Define SQL Select Statement
            Dim strSelect As String
            ' The WHERE clause is fixed, so this overload takes no caller-named columns and needs
            ' no parameter name check.
            strSelect = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason]" &
             " FROM [SaleProductRefunds]" &
             " WHERE [SaleProductRefundID] = @SaleProductRefundID"

            ' Set Up Command Object
            Using scCommand As New SqlCommand(strSelect, scConnection)
                ' A query longer than 30 seconds times out and is reported through the wrapping
                ' ApplicationException.
                scCommand.CommandTimeout = 30

                ' Add Command Parameters
                scCommand.Parameters.AddWithValue("@SaleProductRefundID", intSaleProductRefundID)

                ' Set Up Data Adapter
                Using daAdapter As New SqlDataAdapter(scCommand)

                    ' Retrieve Data from DB
                    Using dtTable As New clsDtSaleProductRefunds

                        ' Fill Data Table
                        daAdapter.Fill(dtTable)

                        ' Retrieve Row from Table
                        If dtTable.Rows.Count > 0 Then
                            ' Filtered on SaleProductRefundID alone. If more than one row shared
                            ' the ID, only the first would be returned.
                            drRow = dtTable.Rows(0)
                        End If

                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSaleProductRefunds.GetDataRow: Error retrieving data from table ""SaleProductRefunds"": " & ex.Message, ex)
        End Try

        ' Return Row
        Return drRow

    End Function

#End Region

#Region " Table Functions "

    ''' <summary>
    ''' Returns a table of all rows in the database table
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDtSaleProductRefunds

        ' Any failure throws before the Return, so Nothing is never returned. A table with no rows
        ' comes back empty.
        Dim dtTable As clsDtSaleProductRefunds = Nothing
        Try

            ' Define SQL Select Statement 
            Dim strSelect As String
            strSelect = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason]" &
             " FROM [SaleProductRefunds]"

            ' Set Up Command Object
            Using scCommand As New SqlCommand(strSelect, scConnection)
                ' The connection may be passed open or closed. Fill opens a closed connection and
                ' closes it again afterwards, and leaves an already open connection open.
                scCommand.CommandTimeout = 30

                ' Set Up Data Adapter
                Using daAdapter As New SqlDataAdapter(scCommand)

                    ' Retrieve Data from DB
                    dtTable = New clsDtSaleProductRefunds

                    ' Fill Data Table
                    daAdapter.Fill(dtTable)

                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSaleProductRefunds.GetDataTable: Error retrieving data from table ""SaleProductRefunds"": " & ex.Message, ex)
        End Try

        ' Return Table
        Return dtTable

    End Function

    ''' <summary>
    ''' Returns a sorted table of all rows in the database table
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDtSaleProductRefunds

        Dim dtTable As clsDtSaleProductRefunds = Nothing
        Try

            ' Define SQL Select Statement 
            Dim strSelect As String
            ' CheckOrderBy runs while the statement is built, so an invalid sort expression throws
            ' before any query reaches the server.
            strSelect = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason]" &
             " FROM [SaleProductRefunds]" &
             " ORDER BY " & CheckOrderBy(strOrderBy)

            ' Set Up Command Object
            Using scCommand As New SqlCommand(strSelect, scConnection)
                scCommand.CommandTimeout = 30

                ' Set Up Data Adapter
                Using daAdapter As New SqlDataAdapter(scCommand)

                    ' Retrieve Data from DB
                    dtTable = New clsDtSaleProductRefunds

                    ' Fill Data Table
                    daAdapter.Fill(dtTable)

                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSaleProductRefunds.GetDataTable: Error retrieving data from table ""SaleProductRefunds"": " & ex.Message, ex)
        End Try

        ' Return Table
        Return dtTable

    End Function

    ''' <summary>
    ''' Returns a table of rows matching search criteria
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtSaleProductRefunds

        ' Every path either assigns this before the Return or throws.
        Dim dtTable As clsDtSaleProductRefunds
        Try

            ' Declare Local Variables
            Dim strSelect As String
            Dim spParam As SqlParameter
            Dim aspField As New List(Of String)
            strSelect = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason]" &
             " FROM [SaleProductRefunds]"

            ' Check Parameter Names
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The parameter name, trimmed of "@", is used as the column name, so it must name
                ' a column of SaleProductRefunds.
                aspField.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' Add WHERE Clause to SELECT Statement
            If aspField.Count > 0 Then strSelect = String.Concat(strSelect, " WHERE ", Join(aspField.ToArray, " AND "))

            ' Set Up Command Object
            Using scCommand As New SqlCommand(strSelect, scConnection)
                scCommand.CommandTimeout = 30

                ' Add Command Parameters
                scCommand.Parameters.AddRange(aspParams)

                ' Set Up Data Adapter
                Using daAdapter As New SqlDataAdapter(scCommand)

                    ' Retrieve Data from DB
                    dtTable = New clsDtSaleProductRefunds

                    ' Fill Data Table
                    daAdapter.Fill(dtTable)

                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSaleProductRefunds.GetDataTable: Error retrieving data from table ""SaleProductRefunds"": " & ex.Message, ex)
        End Try

        ' Return Table
        Return dtTable

    End Function

    ''' <summary>
    ''' Returns a sorted table of rows matching search criteria
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtSaleProductRefunds

        Dim dtTable As clsDtSaleProductRefunds
        ' Every path either assigns this before the Return or throws.
        Try

            ' Declare Local Variables
            Dim strSelect As String
            Dim spParam As SqlParameter
            Dim aspField As New List(Of String)
            ' The ORDER BY below must follow the WHERE clause, since SQL Server rejects ORDER BY
            ' placed before WHERE.
            strSelect = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason]" &
             " FROM [SaleProductRefunds]"

            ' Check Parameter Names
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' As with the other overloads, the parameter name must equal the column name once
                ' "@" is trimmed.
                aspField.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' Add WHERE Clause to SELECT Statement
            If aspField.Count > 0 Then strSelect = String.Concat(strSelect, " WHERE ", Join(aspField.ToArray, " AND "))

            ' Add SORT Statement to SELECT Statement
            strSelect = String.Concat(strSelect, " ORDER BY ", CheckOrderBy(strOrderBy))

            ' Set Up Command Object
            Using scCommand As New SqlCommand(strSelect, scConnection)
                scCommand.CommandTimeout = 30

                ' Add Command Parameters
                scCommand.Parameters.AddRange(aspParams)

                ' Set Up Data Adapter
                Using daAdapter As New SqlDataAdapter(scCommand)

                    ' Retrieve Data from DB
                    dtTable = New clsDtSaleProductRefunds

                    ' Fill Data Table
                    daAdapter.Fill(dtTable)

                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSaleProductRefunds.GetDataTable: Error retrieving data from table ""SaleProductRefunds"": " & ex.Message, ex)
        End Try

        ' Return Table
        Return dtTable

    End Function

    ''' <summary>
    ''' Returns a table of rows matching search criteria, using LIKE for string parameter values
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtSaleProductRefunds

        Dim dtTable As clsDtSaleProductRefunds
        Try

            ' Declare Local Variables
            Dim strSelect As String
            Dim spParam As SqlParameter
            Dim aspField As New List(Of String)
            strSelect = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason]" &
             " FROM [SaleProductRefunds]"

            ' Check Parameter Names
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Same rule as GetDataRowLike: only String values use LIKE, with caller-supplied
                ' wildcards, and all other values use "=".
                If TypeOf spParam.Value Is String Then
                    aspField.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aspField.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Add WHERE Clause to SELECT Statement
            If aspField.Count > 0 Then strSelect = String.Concat(strSelect, " WHERE ", Join(aspField.ToArray, " AND "))

            ' Set Up Command Object
            Using scCommand As New SqlCommand(strSelect, scConnection)
                scCommand.CommandTimeout = 30

                ' Add Command Parameters
                scCommand.Parameters.AddRange(aspParams)

                ' Set Up Data Adapter
                Using daAdapter As New SqlDataAdapter(scCommand)

                    ' Retrieve Data from DB
                    dtTable = New clsDtSaleProductRefunds

                    ' Fill Data Table
                    daAdapter.Fill(dtTable)

                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSaleProductRefunds.GetDataTable: Error retrieving data from table ""SaleProductRefunds"": " & ex.Message, ex)
        End Try

        ' Return Table
        Return dtTable

    End Function

    ''' <summary>
    ''' Returns a sorted table of rows matching search criteria, using LIKE for string parameter values
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtSaleProductRefunds

        Dim dtTable As clsDtSaleProductRefunds
        Try

            ' Declare Local Variables
            Dim strSelect As String
            Dim spParam As SqlParameter
            Dim aspField As New List(Of String)
            strSelect = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason]" &
             " FROM [SaleProductRefunds]"

            ' Check Parameter Names
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only String values use LIKE, so wildcards come from the caller. The ORDER BY
                ' below is appended after the WHERE clause.
                If TypeOf spParam.Value Is String Then
                    aspField.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aspField.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Add WHERE Clause to SELECT Statement
            If aspField.Count > 0 Then strSelect = String.Concat(strSelect, " WHERE ", Join(aspField.ToArray, " AND "))

            ' Add SORT Statement to SELECT Statement
            strSelect = String.Concat(strSelect, " ORDER BY ", CheckOrderBy(strOrderBy))

            ' Set Up Command Object
            Using scCommand As New SqlCommand(strSelect, scConnection)
                scCommand.CommandTimeout = 30

                ' Add Command Parameters
                scCommand.Parameters.AddRange(aspParams)

                ' Set Up Data Adapter
                Using daAdapter As New SqlDataAdapter(scCommand)

                    ' Retrieve Data from DB
                    dtTable = New clsDtSaleProductRefunds

                    ' Fill Data Table
                    daAdapter.Fill(dtTable)

                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSaleProductRefunds.GetDataTable: Error retrieving data from table ""SaleProductRefunds"": " & ex.Message, ex)
        End Try

        ' Return Table
        Return dtTable

    End Function

    ''' <summary>
    ''' Returns a table using the primary key for its search
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal intSaleProductRefundID As Integer) As clsDtSaleProductRefunds

        ' When no row has this ID, the table is returned empty rather than as Nothing.
        Dim dtTable As clsDtSaleProductRefunds
        Try

            ' Define SQL Select Statement
            Dim strSelect As String
            strSelect = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason]" &
             " FROM [SaleProductRefunds]" &
             " WHERE [SaleProductRefundID] = @SaleProductRefundID"

            ' Set Up Command Object
            Using scCommand As New SqlCommand(strSelect, scConnection)
                scCommand.CommandTimeout = 30

                ' Add Command Parameters
                scCommand.Parameters.AddWithValue("@SaleProductRefundID", intSaleProductRefundID)

                ' Set Up Data Adapter
                Using daAdapter As New SqlDataAdapter(scCommand)

                    ' Retrieve Data from DB
                    dtTable = New clsDtSaleProductRefunds

                    ' Fill Data Table
                    daAdapter.Fill(dtTable)

                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSaleProductRefunds.GetDataTable: Error retrieving data from table ""SaleProductRefunds"": " & ex.Message, ex)
        End Try

        ' Return Table
        Return dtTable

    End Function

    ''' <summary>
    ''' Returns a sorted table using the primary key for its search
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal intSaleProductRefundID As Integer) As clsDtSaleProductRefunds

        Dim dtTable As clsDtSaleProductRefunds
        Try

            ' Define SQL Select Statement
            Dim strSelect As String
            ' Even though only rows for one ID are read, strOrderBy must still pass CheckOrderBy
            ' or the call throws.
            strSelect = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason]" &
             " FROM [SaleProductRefunds]" &
             " WHERE [SaleProductRefundID] = @SaleProductRefundID" &
             " ORDER BY " & CheckOrderBy(strOrderBy)

            ' Set Up Command Object
            Using scCommand As New SqlCommand(strSelect, scConnection)
                scCommand.CommandTimeout = 30

                ' Add Command Parameters
                scCommand.Parameters.AddWithValue("@SaleProductRefundID", intSaleProductRefundID)

                ' Set Up Data Adapter
                Using daAdapter As New SqlDataAdapter(scCommand)

                    ' Retrieve Data from DB
                    dtTable = New clsDtSaleProductRefunds

                    ' Fill Data Table
                    daAdapter.Fill(dtTable)

                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSaleProductRefunds.GetDataTable: Error retrieving data from table ""SaleProductRefunds"": " & ex.Message, ex)
        End Try

        ' Return Table
        Return dtTable

    End Function

#End Region

#Region " DataSet Functions "

    ''' <summary>
    ''' Returns a dataset of all rows in the database table
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsSaleProductRefunds

        ' Fill loads the rows into the table named "SaleProductRefunds" in the dataset, and
        ' creates that table if the dataset has none of that name.
        Dim dsDataSet As clsDsSaleProductRefunds
        Try

            ' Define SQL Select Statement 
            Dim strSelect As String
            strSelect = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason]" &
             " FROM [SaleProductRefunds]"

            ' Set Up Command Object
            Using scCommand As New SqlCommand(strSelect, scConnection)
                scCommand.CommandTimeout = 30

                ' Set Up Data Adapter
                Using daAdapter As New SqlDataAdapter(scCommand)

                    ' Retrieve Data from DB
                    dsDataSet = New clsDsSaleProductRefunds

                    ' Fill Data Set
                    daAdapter.Fill(dsDataSet, "SaleProductRefunds")

                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSaleProductRefunds.GetDataSet: Error retrieving data from table ""SaleProductRefunds"": " & ex.Message, ex)
        End Try

        ' Return DataSet
        Return dsDataSet

    End Function

    ''' <summary>
    ''' Returns a sorted dataset of all rows in the database table
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDsSaleProductRefunds

        Dim dsDataSet As clsDsSaleProductRefunds
        Try

            ' Define SQL Select Statement 
            Dim strSelect As String
            strSelect = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason]" &
             " FROM [SaleProductRefunds]" &
             " ORDER BY " & CheckOrderBy(strOrderBy)

            ' Set Up Command Object
            Using scCommand As New SqlCommand(strSelect, scConnection)
                scCommand.CommandTimeout = 30

                ' Set Up Data Adapter
                Using daAdapter As New SqlDataAdapter(scCommand)

                    ' Retrieve Data from DB
                    dsDataSet = New clsDsSaleProductRefunds

                    ' Fill Data Set
                    daAdapter.Fill(dsDataSet, "SaleProductRefunds")

                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSaleProductRefunds.GetDataSet: Error retrieving data from table ""SaleProductRefunds"": " & ex.Message, ex)
        End Try

        ' Return DataSet
        Return dsDataSet

    End Function

    ''' <summary>
    ''' Returns a dataset of rows matching search criteria
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsSaleProductRefunds

        ' An empty parameter list gives no WHERE clause, so the dataset holds every row of the
        ' table.
        Dim dsDataSet As clsDsSaleProductRefunds
        Try

            ' Declare Local Variables
            Dim strSelect As String
            Dim spParam As SqlParameter
            Dim aspField As New List(Of String)
            strSelect = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason]" &
             " FROM [SaleProductRefunds]"

            ' Check Parameter Names
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The parameter name, trimmed of "@", doubles as the column name, so "@SaleID"
                ' filters on [SaleID].
                aspField.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' Add WHERE Clause to SELECT Statement
            If aspField.Count > 0 Then strSelect = String.Concat(strSelect, " WHERE ", Join(aspField.ToArray, " AND "))

            ' Set Up Command Object
            Using scCommand As New SqlCommand(strSelect, scConnection)
                scCommand.CommandTimeout = 30

                ' Add Command Parameters
                scCommand.Parameters.AddRange(aspParams)

                ' Set Up Data Adapter
                Using daAdapter As New SqlDataAdapter(scCommand)

                    ' Retrieve Data from DB
                    dsDataSet = New clsDsSaleProductRefunds

                    ' Fill Data Set
                    daAdapter.Fill(dsDataSet, "SaleProductRefunds")

                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSaleProductRefunds.GetDataSet: Error retrieving data from table ""SaleProductRefunds"": " & ex.Message, ex)
        End Try

        ' Return DataSet
        Return dsDataSet

    End Function

    ''' <summary>
    ''' Returns a sorted dataset of rows matching search criteria
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsSaleProductRefunds

        ' Any failure throws, so the dataset is returned only after Fill has completed.
        Dim dsDataSet As clsDsSaleProductRefunds
        Try

            ' Declare Local Variables
            Dim strSelect As String
            Dim spParam As SqlParameter
            Dim aspField As New List(Of String)
            strSelect = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason]" &
             " FROM [SaleProductRefunds]"

            ' Check Parameter Names
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Parameter names must match column names once "@" is trimmed.
                aspField.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' Add WHERE Clause to SELECT Statement
            If aspField.Count > 0 Then strSelect = String.Concat(strSelect, " WHERE ", Join(aspField.ToArray, " AND "))

            ' Add SORT Statement to SELECT Statement
            strSelect = String.Concat(strSelect, " ORDER BY ", CheckOrderBy(strOrderBy))

            ' Set Up Command Object
            Using scCommand As New SqlCommand(strSelect, scConnection)
                scCommand.CommandTimeout = 30

                ' Add Command Parameters
                scCommand.Parameters.AddRange(aspParams)

                ' Set Up Data Adapter
                Using daAdapter As New SqlDataAdapter(scCommand)

                    ' Retrieve Data from DB
                    dsDataSet = New clsDsSaleProductRefunds

                    ' Fill Data Set
                    daAdapter.Fill(dsDataSet, "SaleProductRefunds")

                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSaleProductRefunds.GetDataSet: Error retrieving data from table ""SaleProductRefunds"": " & ex.Message, ex)
        End Try

        ' Return DataSet
        Return dsDataSet

    End Function

#End Region

#Region " Helper Functions "

    ''' <summary>
    ''' Accepts only column names, brackets, commas and sort directions as a sort expression
    ''' </summary>
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        ' An expression passes only when it is non-empty and made solely of column names, each
        ' with an optional ASC or DESC. For example "[SaleID] DESC, [RefundReason]" passes, while
        ' Nothing, an empty string, or anything with a quote, semicolon, hyphen or parenthesis
        ' throws. The expression is returned unchanged and pasted into the SQL text, so every
        ' column it names must exist in SaleProductRefunds or the server rejects the query.
        If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, SortListPattern) Then
            Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
        End If
        Return strOrderBy
    End Function

#End Region

End Class
