Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports System.Threading

Partial Friend NotInheritable Class clsDbCustomerOEMProduct

#Region " Shared Methods - Database access for the 'CustomerOEMProduct' table"

#Region " Get Data Rows - Parameters"

    ''' <summary>
    ''' Returns a matching typed data row for the specified Parameters.
    ''' </summary>
    ''' <param name="scConnection">Database connection to use</param>
    ''' <param name="aspParams">Key fields to select on</param>
    ''' <returns>Matching data row, or Nothing if not found</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrCustomerOEMProduct

        ' Reads with one equality filter per parameter and returns the first matching row. Stays
        ' Nothing when no row matches.
        Dim drData As clsDrCustomerOEMProduct = Nothing

        ' The connection may be open or closed: Fill opens a closed connection for the query and
        ' closes it again, and leaves an open one open.
        Try
            Dim strSQL As String
            Dim alstrFilters As New List(Of String)

            ' ** Build the SQL statement: **

            ' Build SELECT clause
            strSQL = _
                "SELECT [fldCustomerOEMID], [fldProductCode], [fldCustomerOEMProductPrice], " & _
                "[fldCustomerOEMProductITemsPack], [fldCustomerOEMProductLabel1], " & _
                "[fldCustomerOEMProductLabel1Name], [fldCustomerOEMProductLabel2], " & _
                "[fldCustomerOEMProductLabel2Name], [fldCustomerOEMProductLabel3], " & _
                "[fldCustomerOEMProductLabel3Name], [fldCustomerOEMProductAltDescription] FROM [CustomerOEMProduct]"

            For Each spParam As SqlParameter In aspParams
                ' Without the leading '@', "fldProductCode" would give "[fldProductCode] =
                ' fldProductCode", which compares the column with itself. The ApplicationException
                ' thrown here is caught by the handler below and arrives wrapped in a second one.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The parameter name without its '@' is used as the column name, so names must
                ' match columns exactly: "@fldProductCode" gives "[fldProductCode] =
                ' @fldProductCode". Trim strips every '@' at either end of the name.
                alstrFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' Build WHERE clause if there are filters
            If alstrFilters.Count > 0 Then
                ' Filters are joined with AND. For example, two parameters give "WHERE
                ' [fldCustomerOEMID] = @fldCustomerOEMID AND [fldProductCode] = @fldProductCode".
                ' With no parameters there is no WHERE clause and every row is read.
                strSQL &= " WHERE " & Join(alstrFilters.ToArray, " AND ")
            End If

            ' ** Execute query: **

            ' Create a command object
            Using scmdTemp As New SqlCommand(strSQL, scConnection)
                ' The timeout is in seconds. The caller's own parameter objects are attached to
                ' this command below, so the same objects cannot be added to another command
                ' afterwards.
                scmdTemp.CommandTimeout = 30

                ' Create parameter objects using values passed in
                scmdTemp.Parameters.AddRange(aspParams)

                ' Create adapter to run query and fill table
                Using sdaTemp As New SqlDataAdapter(scmdTemp)

                    ' Create table to hold data
                    Using dtTemp As New clsDtCustomerOEMProduct

                        ' Run query and fill data table
                        sdaTemp.Fill(dtTemp)

                        ' Only the first row is kept. The query has no ORDER BY, so when several
                        ' rows match, which one comes first is not defined.
                        If dtTemp.Rows.Count > 0 Then
                            ' Return reference to data row
                            drData = CType(dtTemp.Rows(0), clsDrCustomerOEMProduct)
                        End If
                    End Using
                End Using
            End Using

        Catch tae As ThreadAbortException
            ' Rethrown unchanged so that a thread abort is not turned into the
            ' ApplicationException below.
            Throw

        Catch ex As Exception
            ' Every other failure, including connection and SQL errors, is wrapped here with the
            ' original kept as InnerException.
            Throw New ApplicationException(String.Concat( _
                "clsDbCustomerOEMProduct.GetDataRow: ", _
                "Error retrieving data from table ""CustomerOEMProduct"": ", ex.Message), ex)
        End Try

        ' Nothing means no match; any failure has already thrown.
        Return drData

    End Function

    ''' <summary>
    ''' Returns a matching typed data row for the specified Parameters using 'LIKE', not '=', for string comparisons.
    ''' </summary>
    ''' <param name="scConnection">Database connection to use</param>
    ''' <param name="aspParams">Key fields to select on</param>
    ''' <returns>Matching data row, or Nothing if not found</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrCustomerOEMProduct

        ' Works like GetDataRow, but string values are compared with LIKE. The caller puts any '%'
        ' or '_' wildcards in the value itself. A value without them matches much as '=' would.
        Dim drData As clsDrCustomerOEMProduct = Nothing

        Try
            Dim strSQL As String
            Dim alstrFilters As New List(Of String)

            ' ** Build the SQL statement: **

            ' Build SELECT clause
            strSQL = _
                "SELECT [fldCustomerOEMID], [fldProductCode], [fldCustomerOEMProductPrice], " & _
                "[fldCustomerOEMProductITemsPack], [fldCustomerOEMProductLabel1], " & _
                "[fldCustomerOEMProductLabel1Name], [fldCustomerOEMProductLabel2], " & _
                "[fldCustomerOEMProductLabel2Name], [fldCustomerOEMProductLabel3], " & _
                "[fldCustomerOEMProductLabel3Name], [fldCustomerOEMProductAltDescription] FROM [CustomerOEMProduct]"

            ' Each parameter adds one filter. Two parameters with the same name make the query
            ' fail, because that name would be declared twice.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The choice depends on the runtime type of Value: a string gives LIKE, and
                ' anything else, including DBNull, gives '='. A DBNull value therefore matches no
                ' rows under the default ANSI_NULLS setting.
                If TypeOf spParam.Value Is String Then
                    alstrFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    alstrFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Build WHERE clause if there are filters
            If alstrFilters.Count > 0 Then
                strSQL &= " WHERE " & Join(alstrFilters.ToArray, " AND ")
            End If

            ' ** Execute query: **

            ' Create a command object
            Using scmdTemp As New SqlCommand(strSQL, scConnection)
                scmdTemp.CommandTimeout = 30

                ' Create parameter objects using values passed in
                scmdTemp.Parameters.AddRange(aspParams)

                ' Create adapter to run query and fill table
                Using sdaTemp As New SqlDataAdapter(scmdTemp)

                    ' Create table to hold data
                    Using dtTemp As New clsDtCustomerOEMProduct

                        ' Run query and fill data table
                        sdaTemp.Fill(dtTemp)

                        ' Only the first match is returned. Patterns often match several rows, and
                        ' with no ORDER BY their order is not defined.
                        If dtTemp.Rows.Count > 0 Then
                            ' Return reference to data row
                            drData = CType(dtTemp.Rows(0), clsDrCustomerOEMProduct)
                        End If
                    End Using
                End Using
            End Using

        Catch tae As ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException(String.Concat( _
                "clsDbCustomerOEMProduct.GetDataRow: ", _
                "Error retrieving data from table ""CustomerOEMProduct"": ", ex.Message), ex)
        End Try

        Return drData

    End Function

#End Region

#Region " Get Data Rows - Primary Key"

    ''' <summary>
    ''' Returns a matching typed data row for the specified primary key.
    ''' </summary>
    ''' <param name="scConnection">Database connection to use</param>
    ''' <returns>Matching data row, or Nothing if not found</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataRow( _
        ByVal scConnection As SqlConnection, _
        ByVal lngfldCustomerOEMID As Int64, _
        ByVal strfldProductCode As String) _
        As clsDrCustomerOEMProduct

        ' Both key parts must match exactly. Stays Nothing when no row has this pair.
        Dim drData As clsDrCustomerOEMProduct = Nothing

        Try
            Dim strSQL As String

            ' ** Build the SQL statement: **

            strSQL = _
                "SELECT [fldCustomerOEMID], [fldProductCode], [fldCustomerOEMProductPrice], " & _
                "[fldCustomerOEMProductITemsPack], [fldCustomerOEMProductLabel1], " & _
                "[fldCustomerOEMProductLabel1Name], [fldCustomerOEMProductLabel2], " & _
                "[fldCustomerOEMProductLabel2Name], [fldCustomerOEMProductLabel3], " & _
                "[fldCustomerOEMProductLabel3Name], [fldCustomerOEMProductAltDescription] " & _
                "FROM [CustomerOEMProduct] " & _
                "WHERE [fldCustomerOEMID] = @fldCustomerOEMID " & _
                "AND [fldProductCode] = @fldProductCode"

            ' ** Execute query: **

            ' Create a command object
            Using scmdTemp As New SqlCommand(strSQL, scConnection)
                scmdTemp.CommandTimeout = 30

                ' Create parameter objects using values passed in
                scmdTemp.Parameters.AddWithValue("@fldCustomerOEMID", lngfldCustomerOEMID)
                ' AddWithValue infers bigint for the Int64 and nvarchar for the string. A Nothing
                ' product code leaves that parameter without a value, and the query then fails
                ' with an error that arrives wrapped below.
                scmdTemp.Parameters.AddWithValue("@fldProductCode", strfldProductCode)

                ' Create adapter to run query and fill table
                Using sdaTemp As New SqlDataAdapter(scmdTemp)

                    ' Create table to hold data
                    Using dtTemp As New clsDtCustomerOEMProduct

                        ' Run query and fill data table
                        sdaTemp.Fill(dtTemp)

                        ' The WHERE clause names both key columns, so at most one row is expected
                        ' here.
                        If dtTemp.Rows.Count > 0 Then
                            ' Return reference to data row
                            drData = CType(dtTemp.Rows(0), clsDrCustomerOEMProduct)
                        End If
                    End Using
                End Using
            End Using

        Catch tae As ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException(String.Concat( _
                "clsDbCustomerOEMProduct.GetDataRow: ", _
                "Error retrieving data from table ""CustomerOEMProduct"": ", ex.Message), ex)
        End Try

        Return drData

    End Function

#End Region

#Region " Get Data Tables - No parameters"

    ''' <summary>
    ''' Returns a typed data table for all matching records.
    ''' </summary>
    ''' <param name="scConnection">Database connection to use</param>
    ''' <returns>Matching data table</returns>
    ''' <remarks></remarks>
    Friend Overloads Shared Function GetDataTable( _
        ByVal scConnection As SqlConnection) _
        As clsDtCustomerOEMProduct

        ' Reads the whole table, unfiltered and in no defined order.
        Dim dtData As clsDtCustomerOEMProduct

        Try
            Dim strSQL As String

            ' ** Build the SQL statement: **

            strSQL = _
                "SELECT [fldCustomerOEMID], [fldProductCode], [fldCustomerOEMProductPrice], " & _
                "[fldCustomerOEMProductITemsPack], [fldCustomerOEMProductLabel1], " & _
                "[fldCustomerOEMProductLabel1Name], [fldCustomerOEMProductLabel2], " & _
                "[fldCustomerOEMProductLabel2Name], [fldCustomerOEMProductLabel3], " & _
                "[fldCustomerOEMProductLabel3Name], [fldCustomerOEMProductAltDescription] " & _
                "FROM [CustomerOEMProduct]"

            ' ** Execute query: **

            ' Create a command object
            Using scmdTemp As New SqlCommand(strSQL, scConnection)
                scmdTemp.CommandTimeout = 30

                ' Create adapter to run query and fill table
                Using sdaTemp As New SqlDataAdapter(scmdTemp)

                    ' Create table to hold data
                    dtData = New clsDtCustomerOEMProduct

                    ' Run query and fill data table
                    sdaTemp.Fill(dtData)

                End Using
            End Using

        Catch tae As ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException(String.Concat( _
                "clsDbCustomerOEMProduct.GetDataTable: ", _
                "Error retrieving data from table ""CustomerOEMProduct"": ", ex.Message), ex)
        End Try

        ' Never Nothing: any failure throws, and an empty table means no rows.
        Return dtData

    End Function

    ''' <summary>
    ''' Returns a typed data table for all matching records, sorted by the specified fields.
    ''' </summary>
    ''' <param name="strOrderBy">Field list to sort by (i.e. "Field1 ASC, Field2 DESC")</param>
    ''' <param name="scConnection">Database connection to use</param>
    ''' <returns>Matching data table</returns>
    ''' <remarks></remarks>
    Friend Overloads Shared Function GetDataTableSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection) _
        As clsDtCustomerOEMProduct

        ' The sort list is checked by CheckOrderByClause before it is concatenated. An empty list
        ' leaves the rows unsorted.
        Dim dtData As clsDtCustomerOEMProduct

        Try
            Dim strSQL As String

            ' ** Build the SQL statement: **

            strSQL = _
                "SELECT [fldCustomerOEMID], [fldProductCode], [fldCustomerOEMProductPrice], " & _
                "[fldCustomerOEMProductITemsPack], [fldCustomerOEMProductLabel1], " & _
                "[fldCustomerOEMProductLabel1Name], [fldCustomerOEMProductLabel2], " & _
                "[fldCustomerOEMProductLabel2Name], [fldCustomerOEMProductLabel3], " & _
                "[fldCustomerOEMProductLabel3Name], [fldCustomerOEMProductAltDescription] " & _
                "FROM [CustomerOEMProduct] " & _
                "ORDER BY " & CheckOrderByClause(strOrderBy)

            ' ** Execute query: **

            ' Create a command object
            Using scmdTemp As New SqlCommand(strSQL, scConnection)
                scmdTemp.CommandTimeout = 30

                ' Create adapter to run query and fill table
                Using sdaTemp As New SqlDataAdapter(scmdTemp)

                    ' Create table to hold data
                    dtData = New clsDtCustomerOEMProduct

                    ' Run query and fill data table
                    sdaTemp.Fill(dtData)

                End Using
            End Using

        Catch tae As ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException(String.Concat( _
                "clsDbCustomerOEMProduct.GetDataTable: ", _
                "Error retrieving data from table ""CustomerOEMProduct"": ", ex.Message), ex)
        End Try

        ' Never Nothing; an empty table means no rows.
        Return dtData

    End Function

#End Region

#Region " Get Data Tables - Parameters"

    ''' <summary>
    ''' Returns a typed data table for the specified Parameters.
    ''' </summary>
    ''' <param name="scConnection">Database connection to use</param>
    ''' <param name="aspParams">Key fields to select on</param>
    ''' <returns>Matching data table</returns>
    ''' <remarks></remarks>
    Friend Overloads Shared Function GetDataTable( _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) _
        As clsDtCustomerOEMProduct

        ' Uses the same filter building as GetDataRow, but returns every matching row. With no
        ' parameters the whole table is returned.
        Dim dtData As clsDtCustomerOEMProduct

        Try
            Dim strSQL As String
            Dim alstrFilters As New List(Of String)

            ' ** Build the SQL statement: **

            ' Build SELECT clause
            strSQL = _
                "SELECT [fldCustomerOEMID], [fldProductCode], [fldCustomerOEMProductPrice], " & _
                "[fldCustomerOEMProductITemsPack], [fldCustomerOEMProductLabel1], " & _
                "[fldCustomerOEMProductLabel1Name], [fldCustomerOEMProductLabel2], " & _
                "[fldCustomerOEMProductLabel2Name], [fldCustomerOEMProductLabel3], " & _
                "[fldCustomerOEMProductLabel3Name], [fldCustomerOEMProductAltDescription] FROM [CustomerOEMProduct]"

            ' Each parameter adds one '=' filter, so parameter names must be column names with a
            ' leading '@'.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                alstrFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' Build WHERE clause if there are filters
            If alstrFilters.Count > 0 Then
                strSQL &= " WHERE " & Join(alstrFilters.ToArray, " AND ")
            End If

            ' ** Execute query: **

            ' Create a command object
            Using scmdTemp As New SqlCommand(strSQL, scConnection)
                scmdTemp.CommandTimeout = 30

                ' Create parameter objects using values passed in
                scmdTemp.Parameters.AddRange(aspParams)

                ' Create adapter to run query and fill table
                Using sdaTemp As New SqlDataAdapter(scmdTemp)

                    ' Create table to hold data
                    dtData = New clsDtCustomerOEMProduct

                    ' Run query and fill data table
                    sdaTemp.Fill(dtData)

                End Using
            End Using

        Catch tae As ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException(String.Concat( _
                "clsDbCustomerOEMProduct.GetDataTable: ", _
                "Error retrieving data from table ""CustomerOEMProduct"": ", ex.Message), ex)
        End Try

        ' Never Nothing; an empty table means no row matched every filter.
        Return dtData

    End Function

    ''' <summary>
    ''' Returns a typed data table for the specified Parameters, sorted by the specified fields.
    ''' </summary>
    ''' <param name="strOrderBy">Field list to sort by (i.e. "Field1 ASC, Field2 DESC")</param>
    ''' <param name="scConnection">Database connection to use</param>
    ''' <param name="aspParams">Key fields to select on</param>
    ''' <returns>Matching data table</returns>
    ''' <remarks></remarks>
    Friend Overloads Shared Function GetDataTableSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) _
        As clsDtCustomerOEMProduct

        ' Combines the parameter filters with a checked sort list.
        Dim dtData As clsDtCustomerOEMProduct

        Try
            Dim strSQL As String
            Dim alstrFilters As New List(Of String)

            ' ** Build the SQL statement: **

            ' Build SELECT clause
            strSQL = _
                "SELECT [fldCustomerOEMID], [fldProductCode], [fldCustomerOEMProductPrice], " & _
                "[fldCustomerOEMProductITemsPack], [fldCustomerOEMProductLabel1], " & _
                "[fldCustomerOEMProductLabel1Name], [fldCustomerOEMProductLabel2], " & _
                "[fldCustomerOEMProductLabel2Name], [fldCustomerOEMProductLabel3], " & _
                "[fldCustomerOEMProductLabel3Name], [fldCustomerOEMProductAltDescription] FROM [CustomerOEMProduct]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                alstrFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' Build WHERE clause if there are filters
            If alstrFilters.Count > 0 Then
                strSQL &= " WHERE " & Join(alstrFilters.ToArray, " AND ")
            End If

            ' ORDER BY must come after the WHERE clause. The checked list may name only columns
            ' and directions.
            strSQL &= " ORDER BY " & CheckOrderByClause(strOrderBy)

            ' ** Execute query: **

            ' Create a command object
            Using scmdTemp As New SqlCommand(strSQL, scConnection)
                scmdTemp.CommandTimeout = 30

                ' Create parameter objects using values passed in
                scmdTemp.Parameters.AddRange(aspParams)

                ' Create adapter to run query and fill table
                Using sdaTemp As New SqlDataAdapter(scmdTemp)

                    ' Create table to hold data
                    dtData = New clsDtCustomerOEMProduct

                    ' Run query and fill data table
                    sdaTemp.Fill(dtData)

                End Using
            End Using

        Catch tae As ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException(String.Concat( _
                "clsDbCustomerOEMProduct.GetDataTable: ", _
                "Error retrieving data from table ""CustomerOEMProduct"": ", ex.Message), ex)
        End Try

        Return dtData

    End Function

    ''' <summary>
    ''' Returns a typed data table for the specified Parameters using 'LIKE', not '=', for string comparisons.
    ''' </summary>
    ''' <param name="scConnection">Database connection to use</param>
    ''' <param name="aspParams">Key fields to select on</param>
    ''' <returns>Matching data table</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableLike( _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) _
        As clsDtCustomerOEMProduct

        ' Returns every row whose string columns match their LIKE patterns and whose other columns
        ' equal their values.
        Dim dtData As clsDtCustomerOEMProduct

        Try
            Dim strSQL As String
            Dim alstrFilters As New List(Of String)

            ' ** Build the SQL statement: **

            ' Build SELECT clause
            strSQL = _
                "SELECT [fldCustomerOEMID], [fldProductCode], [fldCustomerOEMProductPrice], " & _
                "[fldCustomerOEMProductITemsPack], [fldCustomerOEMProductLabel1], " & _
                "[fldCustomerOEMProductLabel1Name], [fldCustomerOEMProductLabel2], " & _
                "[fldCustomerOEMProductLabel2Name], [fldCustomerOEMProductLabel3], " & _
                "[fldCustomerOEMProductLabel3Name], [fldCustomerOEMProductAltDescription] FROM [CustomerOEMProduct]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The runtime type of Value decides the operator, so a number passed as a string
                ' gets LIKE and is compared as text.
                If TypeOf spParam.Value Is String Then
                    alstrFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    alstrFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Build WHERE clause if there are filters
            If alstrFilters.Count > 0 Then
                strSQL &= " WHERE " & Join(alstrFilters.ToArray, " AND ")
            End If

            ' ** Execute query: **

            ' Create a command object
            Using scmdTemp As New SqlCommand(strSQL, scConnection)
                scmdTemp.CommandTimeout = 30

                ' Create parameter objects using values passed in
                scmdTemp.Parameters.AddRange(aspParams)

                ' Create adapter to run query and fill table
                Using sdaTemp As New SqlDataAdapter(scmdTemp)

                    ' Create table to hold data
                    dtData = New clsDtCustomerOEMProduct

                    ' Run query and fill data table
                    sdaTemp.Fill(dtData)

                End Using
            End Using

        Catch tae As ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException(String.Concat( _
                "clsDbCustomerOEMProduct.GetDataTable: ", _
                "Error retrieving data from table ""CustomerOEMProduct"": ", ex.Message), ex)
        End Try

        ' Never Nothing; an empty table means nothing matched.
        Return dtData

    End Function

    ''' <summary>
    ''' Returns a typed data table for the specified Parameters using 'LIKE', not '=', for string comparisons, sorted by the specified fields.
    ''' </summary>
    ''' <param name="strOrderBy">Field list to sort by (i.e. "Field1 ASC, Field2 DESC")</param>
    ''' <param name="scConnection">Database connection to use</param>
    ''' <param name="aspParams">Key fields to select on</param>
    ''' <returns>Matching data table</returns>
    ''' <remarks></remarks>
    Friend Overloads Shared Function GetDataTableLikeSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) _
        As clsDtCustomerOEMProduct

        ' Like GetDataTableLike, with a checked sort list appended after the filters.
        Dim dtData As clsDtCustomerOEMProduct

        Try
            Dim strSQL As String
            Dim alstrFilters As New List(Of String)

            ' ** Build the SQL statement: **

            ' Build SELECT clause
            strSQL = _
                "SELECT [fldCustomerOEMID], [fldProductCode], [fldCustomerOEMProductPrice], " & _
                "[fldCustomerOEMProductITemsPack], [fldCustomerOEMProductLabel1], " & _
                "[fldCustomerOEMProductLabel1Name], [fldCustomerOEMProductLabel2], " & _
                "[fldCustomerOEMProductLabel2Name], [fldCustomerOEMProductLabel3], " & _
                "[fldCustomerOEMProductLabel3Name], [fldCustomerOEMProductAltDescription] FROM [CustomerOEMProduct]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    alstrFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    alstrFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Build WHERE clause if there are filters
            If alstrFilters.Count > 0 Then
                strSQL &= " WHERE " & Join(alstrFilters.ToArray, " AND ")
            End If

            ' Appended after the WHERE clause. A null or empty list leaves the rows unsorted.
            strSQL &= " ORDER BY " & CheckOrderByClause(strOrderBy)

            ' ** Execute query: **

            ' Create a command object
            Using scmdTemp As New SqlCommand(strSQL, scConnection)
                scmdTemp.CommandTimeout = 30

                ' Create parameter objects using values passed in
                scmdTemp.Parameters.AddRange(aspParams)

                ' Create adapter to run query and fill table
                Using sdaTemp As New SqlDataAdapter(scmdTemp)

                    ' Create table to hold data
                    dtData = New clsDtCustomerOEMProduct

                    ' Run query and fill data table
                    sdaTemp.Fill(dtData)

                End Using
            End Using

        Catch tae As ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException(String.Concat( _
                "clsDbCustomerOEMProduct.GetDataTable: ", _
                "Error retrieving data from table ""CustomerOEMProduct"": ", ex.Message), ex)
        End Try

        Return dtData

    End Function

#End Region

#Region " Get Data Tables - Primary Key"

    ''' <summary>
    ''' Returns a typed data table for the specified primary key.
    ''' </summary>
    ''' <param name="scConnection">Database connection to use</param>
    ''' <param name="lngfldCustomerOEMID">fldCustomerOEMID key value</param>
    ''' <param name="strfldProductCode">fldProductCode key value</param>
    ''' <returns>Matching records</returns>
    ''' <remarks></remarks>
    Friend Overloads Shared Function GetDataTable( _
        ByVal scConnection As SqlConnection, _
        ByVal lngfldCustomerOEMID As Int64, _
        ByVal strfldProductCode As String) _
        As clsDtCustomerOEMProduct

        ' Performs the same key lookup as the row version but returns a table. The table is empty
        ' when the key pair is absent.
        Dim dtData As clsDtCustomerOEMProduct

        Try
            Dim strSQL As String

            ' ** Build the SQL statement: **

            strSQL = _
                "SELECT [fldCustomerOEMID], [fldProductCode], [fldCustomerOEMProductPrice], " & _
                "[fldCustomerOEMProductITemsPack], [fldCustomerOEMProductLabel1], " & _
                "[fldCustomerOEMProductLabel1Name], [fldCustomerOEMProductLabel2], " & _
                "[fldCustomerOEMProductLabel2Name], [fldCustomerOEMProductLabel3], " & _
                "[fldCustomerOEMProductLabel3Name], [fldCustomerOEMProductAltDescription] " & _
                "FROM [CustomerOEMProduct] " & _
                "WHERE [fldCustomerOEMID] = @fldCustomerOEMID " & _
                "AND [fldProductCode] = @fldProductCode"

            ' ** Execute query: **

            ' Create a command object
            Using scmdTemp As New SqlCommand(strSQL, scConnection)
                scmdTemp.CommandTimeout = 30

                ' Create parameter objects using values passed in
                scmdTemp.Parameters.AddWithValue("@fldCustomerOEMID", lngfldCustomerOEMID)
                ' Types are inferred from the values, as in the row lookup. A Nothing product code
                ' makes the query fail.
                scmdTemp.Parameters.AddWithValue("@fldProductCode", strfldProductCode)

                ' Create adapter to run query and fill table
                Using sdaTemp As New SqlDataAdapter(scmdTemp)

                    ' Create table to hold data
                    dtData = New clsDtCustomerOEMProduct

                    ' Run query and fill data table
                    sdaTemp.Fill(dtData)

                End Using
            End Using

        Catch tae As ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException(String.Concat( _
                "clsDbCustomerOEMProduct.GetDataTable: ", _
                "Error retrieving data from table ""CustomerOEMProduct"": ", ex.Message), ex)
        End Try

        Return dtData

    End Function

    ''' <summary>
    ''' Returns a typed data table for the specified primary key, sorted by the specified fields.
    ''' </summary>
    ''' <param name="strOrderBy">Field list to sort by (i.e. "Field1 ASC, Field2 DESC")</param>
    ''' <param name="scConnection">Database connection to use</param>
    ''' <param name="lngfldCustomerOEMID">fldCustomerOEMID key value</param>
    ''' <param name="strfldProductCode">fldProductCode key value</param>
    ''' <returns>Matching records</returns>
    ''' <remarks></remarks>
    Friend Overloads Shared Function GetDataTableSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal lngfldCustomerOEMID As Int64, _
        ByVal strfldProductCode As String) _
        As clsDtCustomerOEMProduct

        ' Performs the key lookup with a checked sort list. The list must hold only column names
        ' and directions; an empty one leaves the rows unsorted.
        Dim dtData As clsDtCustomerOEMProduct

        Try
            Dim strSQL As String

            ' ** Build the SQL statement: **

            strSQL = _
                "SELECT [fldCustomerOEMID], [fldProductCode], [fldCustomerOEMProductPrice], " & _
                "[fldCustomerOEMProductITemsPack], [fldCustomerOEMProductLabel1], " & _
                "[fldCustomerOEMProductLabel1Name], [fldCustomerOEMProductLabel2], " & _
                "[fldCustomerOEMProductLabel2Name], [fldCustomerOEMProductLabel3], " & _
                "[fldCustomerOEMProductLabel3Name], [fldCustomerOEMProductAltDescription] " & _
                "FROM [CustomerOEMProduct] " & _
                "WHERE [fldCustomerOEMID] = @fldCustomerOEMID " & _
                "AND [fldProductCode] = @fldProductCode " & _
                "ORDER BY " & CheckOrderByClause(strOrderBy)

            ' ** Execute query: **

            ' Create a command object
            Using scmdTemp As New SqlCommand(strSQL, scConnection)
                scmdTemp.CommandTimeout = 30

                ' Create parameter objects using values passed in
                scmdTemp.Parameters.AddWithValue("@fldCustomerOEMID", lngfldCustomerOEMID)
                ' Both parameters must be added before Fill runs the query, since the SQL text
                ' already refers to them.
                scmdTemp.Parameters.AddWithValue("@fldProductCode", strfldProductCode)

                ' Create adapter to run query and fill table
                Using sdaTemp As New SqlDataAdapter(scmdTemp)

                    ' Create table to hold data
                    dtData = New clsDtCustomerOEMProduct

                    ' Run query and fill data table
                    sdaTemp.Fill(dtData)

                End Using
            End Using

        Catch tae As ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException(String.Concat( _
                "clsDbCustomerOEMProduct.GetDataTable: ", _
                "Error retrieving data from table ""CustomerOEMProduct"": ", ex.Message), ex)
        End Try

        Return dtData

    End Function

#End Region

#Region " Get Data Sets"

    ''' <summary>
    ''' Returns a typed data set for all matching records.
    ''' </summary>
    ''' <param name="scConnection">Database connection to use</param>
    ''' <returns>Matching data set</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsCustomerOEMProduct

        ' Reads the whole table into a typed data set.
        Dim dsData As clsDsCustomerOEMProduct

        Try
            Dim strSQL As String

            ' ** Build the SQL statement: **

            strSQL = _
                "SELECT [fldCustomerOEMID], [fldProductCode], [fldCustomerOEMProductPrice], " & _
                "[fldCustomerOEMProductITemsPack], [fldCustomerOEMProductLabel1], " & _
                "[fldCustomerOEMProductLabel1Name], [fldCustomerOEMProductLabel2], " & _
                "[fldCustomerOEMProductLabel2Name], [fldCustomerOEMProductLabel3], " & _
                "[fldCustomerOEMProductLabel3Name], [fldCustomerOEMProductAltDescription] FROM [CustomerOEMProduct]"

            ' ** Execute query: **

            ' Create a command object
            Using scmdTemp As New SqlCommand(strSQL, scConnection)
                scmdTemp.CommandTimeout = 30

                ' Create adapter to run query and fill table
                Using sdaTemp As New SqlDataAdapter(scmdTemp)

                    ' Create data set and fill with tables
                    dsData = New clsDsCustomerOEMProduct
                    ' The source table name maps the results onto the typed set's table of that
                    ' name. A different name would make Fill add a separate table instead.
                    sdaTemp.Fill(dsData, "CustomerOEMProduct")

                End Using
            End Using

        Catch tae As ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException(String.Concat( _
                "clsDbCustomerOEMProduct.GetDataSet: ", _
                "Error retrieving data from table ""CustomerOEMProduct"": ", ex.Message), ex)
        End Try

        ' Never Nothing; any failure throws before this point.
        Return dsData

    End Function

    ''' <summary>
    ''' Returns a typed data set for all matching records, sorted by the specified fields.
    ''' </summary>
    ''' <param name="strOrderBy">Field list to sort by (i.e. "Field1 ASC, Field2 DESC")</param>
    ''' <param name="scConnection">Database connection to use</param>
    ''' <returns>Matching data set</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection) As clsDsCustomerOEMProduct

        ' Reads the whole table into a typed data set, sorted by the checked field list.
        Dim dsData As clsDsCustomerOEMProduct

        Try
            Dim strSQL As String

            ' ** Build the SQL statement: **

            strSQL = _
                "SELECT [fldCustomerOEMID], [fldProductCode], [fldCustomerOEMProductPrice], " & _
                "[fldCustomerOEMProductITemsPack], [fldCustomerOEMProductLabel1], " & _
                "[fldCustomerOEMProductLabel1Name], [fldCustomerOEMProductLabel2], " & _
                "[fldCustomerOEMProductLabel2Name], [fldCustomerOEMProductLabel3], " & _
                "[fldCustomerOEMProductLabel3Name], [fldCustomerOEMProductAltDescription] FROM [CustomerOEMProduct] " & _
                "ORDER BY " & CheckOrderByClause(strOrderBy)

            ' ** Execute query: **

            ' Create a command object
            Using scmdTemp As New SqlCommand(strSQL, scConnection)
                scmdTemp.CommandTimeout = 30

                ' Create adapter to run query and fill table
                Using sdaTemp As New SqlDataAdapter(scmdTemp)

                    ' Create data set and fill with tables
                    dsData = New clsDsCustomerOEMProduct
                    ' The results are filled into the typed table named "CustomerOEMProduct", as
                    ' in GetDataSet.
                    sdaTemp.Fill(dsData, "CustomerOEMProduct")

                End Using
            End Using

        Catch tae As ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException(String.Concat( _
                "clsDbCustomerOEMProduct.GetDataSet: ", _
                "Error retrieving data from table ""CustomerOEMProduct"": ", ex.Message), ex)
        End Try

        ' Never Nothing. An empty table in the set means no rows.
        Return dsData

    End Function

#End Region

#Region " Sort Clause Check"

    ' One sort item: a plain or bracketed (optionally dotted) column name with an optional direction
    Private Const strOrderByItemPattern As String = _
        "\s*(\[[^\]]+\]|\w+)(\.(\[[^\]]+\]|\w+))*(\s+(ASC|DESC))?\s*"

    ''' <summary>
    ''' Returns the sort field list unchanged if it holds only column names and sort directions.
    ''' </summary>
    ''' <param name="strOrderBy">Field list to sort by (i.e. "Field1 ASC, Field2 DESC")</param>
    ''' <returns>The checked field list</returns>
    ''' <remarks></remarks>
    Private Shared Function CheckOrderByClause(ByVal strOrderBy As String) As String

        ' That failure, like the ArgumentException below, is thrown inside the caller's Try and
        ' reaches its caller wrapped in an ApplicationException.
        If Not String.IsNullOrEmpty(strOrderBy) Then
            ' Each comma-separated item must be a column name, plain or in brackets and optionally
            ' dotted, with an optional ASC or DESC in any case. For example "Field1 ASC,
            ' [Table].[Field 2] desc" passes, while "Field1; DROP" or "LEN(Field1)" fails.
            If Not Regex.IsMatch(strOrderBy, _
                "^" & strOrderByItemPattern & "(," & strOrderByItemPattern & ")*$", _
                RegexOptions.IgnoreCase) Then
                Throw New ArgumentException("Invalid sort field list: " & strOrderBy)
            End If
        End If

        ' The list is returned exactly as given, spaces included, and is concatenated straight
        ' into the SQL text.
        Return OrderByTerm(strOrderBy)

    End Function

#End Region

#End Region

End Class
