Imports System.Data.SqlClient


Partial Friend NotInheritable Class clsDbPalletStockDetails

    ' Query methods
    '--------------
    ''' <summary>
    ''' This method uses the supplied SQL WHERE clause to retrieve the requested
    ''' fields from the "PalletStockDetails" table into a clsDtPalletStockDetails DataTable.
    ''' </summary>
    ''' <param name="strOrderBy">The SQL ORDERBY expression to be appended to the
    ''' SQL WHERE expression to control the order of the returned records.</param>
    ''' <param name="lngfldPalletStockID">Part of unique identifier. [lngfldPalletStockID], [lngfldTransactionID]. The Pallet Stock ID. [fldPalletStockDateTime]. The Pallet Stock Date Time.</param>
    ''' <param name="lngfldTransactionID">Part of unique identifier. [lngfldPalletStockID], [lngfldTransactionID]. The Pallet Stock ID. [fldPalletStockDateTime]. The Pallet Stock Date Time.</param>
    ''' <param name="dtfldPalletStockDateTime">Part of unique identifier.  [lngfldPalletStockID], [lngfldTransactionID]. The Pallet Stock ID. [fldPalletStockDateTime]. The Pallet Stock Date Time.</param>
    ''' <returns>This method returns a clsDtPalletStockDetails DataTable.</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal lngfldPalletStockID As Long, ByVal lngfldTransactionID As Long, ByVal dtfldPalletStockDateTime As Date) As clsDtPalletStockDetails
        ' Create the SQL command string using the supplied information
        Dim sqlSelect As String = "SELECT" & _
                    " [fldPalletStockID]," & _
                    " [fldTransactionID]," & _
                    " [fldPalletStockDetailsCartonSold]," & _
                    " [fldPalletStockDateTime]" & _
                " FROM [PalletStockDetails]" & _
                " WHERE [fldPalletStockID] = @fldPalletStockID" & _
                " AND [fldTransactionID] = @fldTransactionID" & _
                " AND [fldPalletStockDateTime] = @fldPalletStockDateTime" & _
                " ORDER BY " & GetOrderByExpression(strOrderBy)

        Try
            ' Connect to the database, create the SQL command object.
            ' Add each parameter. Then retrieve the data into the DataTable.
            Using sqlConn As New SqlClient.SqlConnection(Connection.PcsConnectionString), _
                sqlComm As New SqlCommand(sqlSelect, sqlConn)
                ' The connection is opened before Fill, which uses an open connection as it finds
                ' it. The Close below and the end of the Using release it, even when Fill fails.
                sqlConn.Open()

                ' A query running longer than 30 seconds fails and reaches the caller wrapped by
                ' the Catch below.
                sqlComm.CommandTimeout = 30

                sqlComm.Parameters.AddWithValue("@fldPalletStockID", lngfldPalletStockID)
                sqlComm.Parameters.AddWithValue("@fldTransactionID", lngfldTransactionID)
                ' AddWithValue infers the SQL types: Long becomes bigint and Date becomes
                ' datetime. The date is part of the key and compared with "=", so it must equal
                ' the stored value down to the fraction of a second, or no row is returned.
                sqlComm.Parameters.AddWithValue("@fldPalletStockDateTime", dtfldPalletStockDateTime)

                Using daPalletStockDetails As New SqlDataAdapter(sqlComm)
                    ' This overload returns a typed DataTable rather than a DataSet, and the rows
                    ' are filled straight into it.
                    GetDataTableSort = New clsDtPalletStockDetails
                    ' When no row matches, the table is returned empty, never Nothing.
                    daPalletStockDetails.Fill(GetDataTableSort)
                End Using

                sqlConn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' ThreadAbortException is rethrown unchanged, so an aborting thread is not reported as
            ' a data error.
            Throw
        Catch ex As Exception
            ' Every other failure, including timeouts, connection errors and SQL errors, is
            ' wrapped with the table name; the original exception stays as InnerException.
            Throw New System.ApplicationException("clsDbPalletStockDetails.GetDataTable: Error retrieving data from table ""PalletStockDetails"": " & ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' This method returns the entire contents of the "PalletStockDetails" 
    ''' table in a clsDsPalletStockDetails DataSet.
    ''' </summary>
    ''' <returns>This method returns a clsDsPalletStockDetails DataSet.</returns>
    Friend Shared Function GetDataSet() As clsDsPalletStockDetails
        ' Create the SQL command string using the supplied information.
        Dim sqlSelect As String = "SELECT" & _
                    " [fldPalletStockID]," & _
                    " [fldTransactionID]," & _
                    " [fldPalletStockDetailsCartonSold]," & _
                    " [fldPalletStockDateTime]" & _
                " FROM [PalletStockDetails]"

        ' This overload has no WHERE clause and loads every row of the table.
        Try
            ' Connect to the database, create the SQL command object,
            ' and retrieve the data into the DataSet.
            Using sqlConn As New SqlClient.SqlConnection(Connection.PcsConnectionString), _
                sqlComm As New SqlCommand(sqlSelect, sqlConn)
                sqlConn.Open()

                sqlComm.CommandTimeout = 30

                Using daPalletStockDetails As New SqlDataAdapter(sqlComm)
                    GetDataSet = New clsDsPalletStockDetails
                    ' Rows go into the DataSet table named "PalletStockDetails"; Fill creates a
                    ' plain table under that name if the DataSet has none.
                    daPalletStockDetails.Fill(GetDataSet, "PalletStockDetails")
                End Using

                sqlConn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown unchanged, as in the other methods, so a thread abort is never wrapped.
            Throw
        Catch ex As Exception
            ' Failures surface as ApplicationException with the original as InnerException.
            Throw New System.ApplicationException("clsDbPalletStockDetails.GetDataSet: Error retrieving data from table ""PalletStockDetails"": " & ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' This method returns the entire contents of the "PalletStockDetails" table
    ''' in a clsDsPalletStockDetails DataSet sorted in the requested order.
    ''' </summary>
    ''' <param name="strOrderBy">The SQL ORDERBY expression to be appended to the
    ''' SQL WHERE expression to control the order of the returned records.</param>
    ''' <returns>This method returns a clsDsPalletStockDetails DataSet.</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsPalletStockDetails
        ' Create the SQL command string using the supplied information.
        Dim sqlSelect As String = "SELECT" & _
                    " [fldPalletStockID]," & _
                    " [fldTransactionID]," & _
                    " [fldPalletStockDetailsCartonSold]," & _
                    " [fldPalletStockDateTime]" & _
                " FROM [PalletStockDetails]" & _
                " ORDER BY " & GetOrderByExpression(strOrderBy)

        ' The ORDER BY expression was checked while building the SQL, so a bad column has already
        ' thrown before this Try.
        Try
            ' Connect to the database, create the SQL command object,
            ' and retrieve the data into the DataSet.
            Using sqlConn As New SqlClient.SqlConnection(Connection.PcsConnectionString), _
                sqlComm As New SqlCommand(sqlSelect, sqlConn)
                sqlConn.Open()

                sqlComm.CommandTimeout = 30

                Using daPalletStockDetails As New SqlDataAdapter(sqlComm)
                    GetDataSetSort = New clsDsPalletStockDetails
                    daPalletStockDetails.Fill(GetDataSetSort, "PalletStockDetails")
                End Using

                sqlConn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPalletStockDetails.GetDataSet: Error retrieving data from table ""PalletStockDetails"": " & ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' This method uses the supplied parameters' values to determine which records
    ''' to retrieve from the "PalletStockDetails" table. The WHERE clause is built
    ''' dynamically using the supplied arguments. If no arguments are supplied,
    ''' this method assumes that all records are to be selected.
    ''' </summary>
    ''' <param name="aspParams">Array containing the SqlParameters to be used in
    ''' the WHERE clause. If no parameters are supplied, the entire contents of
    ''' the table are returned.</param>
    ''' <returns>This method returns a clsDsPalletStockDetails DataSet.</returns>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) _
                As clsDsPalletStockDetails
        ' Declare variables.
        Dim strSqlSelect As String
        ' Holds one condition per parameter. A call with no parameters gives an empty array and no
        ' WHERE clause, so the whole table is returned. Passing Nothing as the array fails in the
        ' loop below.
        Dim lstrNameEqualsValue As New Collections.Generic.List(Of String)

        ' Create the SQL command string using the supplied information.
        strSqlSelect = "SELECT" & _
                    " [fldPalletStockID]," & _
                    " [fldTransactionID]," & _
                    " [fldPalletStockDetailsCartonSold]," & _
                    " [fldPalletStockDateTime]" & _
                " FROM [PalletStockDetails]"

        ' Add the WHERE clause to the SQL.
        ' Build a WHERE clause from the supplied parameters. The parameters
        ' are dynamically generated based upon the parameter names and values
        ' that were passed to this method via the aspParams array.
        For Each spParam As SqlParameter In aspParams
            ' The name check runs before the SQL is built and outside the Try. A name without a
            ' leading '@' therefore reaches the caller as this ApplicationException, not wrapped
            ' by the Catch below.
            If (Not spParam.ParameterName.StartsWith("@")) Then
                Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If

            ' The column is the parameter name with '@' trimmed from both ends, e.g.
            ' "@fldTransactionID" gives "[fldTransactionID] = @fldTransactionID". The parameter
            ' must therefore be named after a column of PalletStockDetails, or the query fails
            ' when executed.
            lstrNameEqualsValue.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        Next spParam

        ' WHERE is added only when there is at least one condition, since " WHERE " followed by an
        ' empty join is not valid SQL.
        If (lstrNameEqualsValue.Count > 0) Then
            ' Conditions are joined with AND, so a row must match every parameter. Two parameters
            ' give "WHERE [fldPalletStockID] = @fldPalletStockID AND [fldTransactionID] =
            ' @fldTransactionID".
            strSqlSelect = strSqlSelect & " WHERE " & Microsoft.VisualBasic.Join(lstrNameEqualsValue.ToArray(), " AND ")
        End If

        ' Only connection, timeout and SQL failures reach the Catch below; parameter-name errors
        ' were raised above.
        Try
            ' Connect to the database, create the SQL command object, and add the
            ' parameters that were passed to this method. Then retrieve the
            ' data into the DataSet.
            Using sqlConn As New SqlClient.SqlConnection(Connection.PcsConnectionString), _
                    sqlComm As New SqlCommand(strSqlSelect, sqlConn)
                sqlConn.Open()

                sqlComm.CommandTimeout = 30
                ' The same SqlParameter objects supply the values for the names written into the
                ' SQL text above. A SqlParameter can sit in only one parameter collection at a
                ' time, so an array still attached to another command makes this throw.
                sqlComm.Parameters.AddRange(aspParams)

                Using daPalletStockDetails As New SqlDataAdapter(sqlComm)
                    GetDataSet = New clsDsPalletStockDetails
                    ' Filled into the "PalletStockDetails" table of the DataSet; no match gives an
                    ' empty table.
                    daPalletStockDetails.Fill(GetDataSet, "PalletStockDetails")
                End Using

                sqlConn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPalletStockDetails.GetDataSet: Error retrieving data from table ""PalletStockDetails"": " & ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' This method uses the supplied parameters' values to determine which records
    ''' to retrieve from the "PalletStockDetails" table and the supplied SQL ORDERBY 
    ''' expression to determine the order of the returned records. 
    ''' The WHERE clause is built dynamically using the supplied arguments. 
    ''' If no arguments are supplied, this method assumes that all records are to be selected.
    ''' </summary>
    ''' <param name="strOrderBy">The SQL ORDERBY expression to be appended to the
    ''' SQL WHERE expression to control the order of the returned records.</param>
    ''' <param name="aspParams">Array containing the SqlParameters to be used in
    ''' the WHERE clause. If no parameters are supplied, the entire contents of
    ''' the table are returned.</param>
    ''' <returns>This method returns a clsDsPalletStockDetails DataSet.</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) _
                As clsDsPalletStockDetails
        ' Declare variables.
        Dim strSqlSelect As String
        Dim lstrNameEqualsValue As New Collections.Generic.List(Of String)

        ' Create the SQL command string using the supplied information.
        strSqlSelect = "SELECT" & _
                    " [fldPalletStockID]," & _
                    " [fldTransactionID]," & _
                    " [fldPalletStockDetailsCartonSold]," & _
                    " [fldPalletStockDateTime]" & _
                " FROM [PalletStockDetails]"

        ' Add the WHERE clause to the SQL.
        ' Build a WHERE clause from the supplied parameters. The parameters
        ' are dynamically generated based upon the parameter names and values
        ' that were passed to this method via the aspParams array.
        For Each spParam As SqlParameter In aspParams
            If (Not spParam.ParameterName.StartsWith("@")) Then
                Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If

            lstrNameEqualsValue.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        Next spParam

        If (lstrNameEqualsValue.Count > 0) Then
            strSqlSelect = strSqlSelect & " WHERE " & Microsoft.VisualBasic.Join(lstrNameEqualsValue.ToArray(), " AND ")
        End If

        ' ORDER BY must follow the optional WHERE clause, so it is appended last. An invalid
        ' expression throws here, before a connection is made.
        strSqlSelect = strSqlSelect & " ORDER BY " & GetOrderByExpression(strOrderBy)

        Try
            ' Connect to the database, create the SQL command object, and add the
            ' parameters that were passed to this method. Then retrieve the
            ' data into the DataSet.
            Using sqlConn As New SqlClient.SqlConnection(Connection.PcsConnectionString), _
                    sqlComm As New SqlCommand(strSqlSelect, sqlConn)
                sqlConn.Open()

                sqlComm.CommandTimeout = 30
                sqlComm.Parameters.AddRange(aspParams)
                Using daPalletStockDetails As New SqlDataAdapter(sqlComm)
                    GetDataSetSort = New clsDsPalletStockDetails
                    daPalletStockDetails.Fill(GetDataSetSort, "PalletStockDetails")
                End Using

                sqlConn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPalletStockDetails.GetDataSet: Error retrieving data from table ""PalletStockDetails"": " & ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' This method uses the supplied parameters' values to determine which records
    ''' to retrieve from the "PalletStockDetails" table. The WHERE clause is built
    ''' dynamically using the supplied arguments. The WHERE clause uses the LIKE
    ''' keyword for any string columns and uses = for all other columns.
    ''' If no arguments are supplied, this method assumes that all records are to be selected.
    ''' </summary>
    ''' <param name="aspParams">Array containing the SqlParameters to be used in
    ''' the WHERE clause. If no parameters are supplied, the entire contents of
    ''' the table are returned.</param>
    ''' <returns>This method returns a clsDsPalletStockDetails DataSet.</returns>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) _
                As clsDsPalletStockDetails
        ' Declare variables.
        Dim strSqlSelect As String
        Dim lstrNameEqualsValue As New Collections.Generic.List(Of String)

        ' Create the SQL command string using the supplied information.
        strSqlSelect = "SELECT" & _
                    " [fldPalletStockID]," & _
                    " [fldTransactionID]," & _
                    " [fldPalletStockDetailsCartonSold]," & _
                    " [fldPalletStockDateTime]" & _
                " FROM [PalletStockDetails]"

        ' Add the WHERE clause to the SQL.
        ' Build a WHERE clause from the supplied parameters. The parameters
        ' are dynamically generated based upon the parameter names and values
        ' that were passed to this method via the aspParams array.
        For Each spParam As SqlParameter In aspParams
            If (Not spParam.ParameterName.StartsWith("@")) Then
                Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If

            ' LIKE is chosen by the .NET type of the value, not by the column's type. A parameter
            ' whose Value is Nothing or DBNull gets "=".
            If (TypeOf spParam.Value Is String) Then
                ' The string is used as the pattern exactly as given, so the caller supplies any %
                ' or _ wildcards. With no wildcard characters it matches only the same text.
                lstrNameEqualsValue.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
            Else
                lstrNameEqualsValue.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            End If
        Next spParam

        If (lstrNameEqualsValue.Count > 0) Then
            strSqlSelect = strSqlSelect & " WHERE " & Microsoft.VisualBasic.Join(lstrNameEqualsValue.ToArray(), " AND ")
        End If

        Try
            ' Connect to the database, create the SQL command object, and add the
            ' parameters that were passed to this method. Then retrieve the
            ' data into the DataSet.
            Using sqlConn As New SqlClient.SqlConnection(Connection.PcsConnectionString), _
                    sqlComm As New SqlCommand(strSqlSelect, sqlConn)
                sqlConn.Open()

                sqlComm.CommandTimeout = 30
                sqlComm.Parameters.AddRange(aspParams)

                Using daPalletStockDetails As New SqlDataAdapter(sqlComm)
                    GetDataSetLike = New clsDsPalletStockDetails
                    daPalletStockDetails.Fill(GetDataSetLike, "PalletStockDetails")
                End Using

                sqlConn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPalletStockDetails.GetDataSet: Error retrieving data from table ""PalletStockDetails"": " & ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' This method uses the supplied parameters' values to determine which records
    ''' to retrieve from the "PalletStockDetails" table and the supplied SQL ORDERBY 
    ''' expression to determine the order of the returned records. 
    ''' The WHERE clause is built dynamically using the supplied arguments. 
    ''' The WHERE clause uses the LIKE keyword for any string columns and 
    ''' uses = for all other columns. If no arguments are supplied, this 
    ''' method assumes that all records are to be selected.
    ''' </summary>
    ''' <param name="strOrderBy">The SQL ORDERBY expression to be appended to the
    ''' SQL WHERE expression to control the order of the returned records.</param>
    ''' <param name="aspParams">Array containing the SqlParameters to be used in
    ''' the WHERE clause. If no parameters are supplied, the entire contents of
    ''' the table are returned.</param>
    ''' <returns>This method returns a clsDsPalletStockDetails DataSet.</returns>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) _
                As clsDsPalletStockDetails
        ' Declare variables.
        Dim strSqlSelect As String
        Dim lstrNameEqualsValue As New Collections.Generic.List(Of String)

        ' Create the SQL command string using the supplied information.
        strSqlSelect = "SELECT" & _
                    " [fldPalletStockID]," & _
                    " [fldTransactionID]," & _
                    " [fldPalletStockDetailsCartonSold]," & _
                    " [fldPalletStockDateTime]" & _
                " FROM [PalletStockDetails]"

        ' Add the WHERE clause to the SQL.
        ' Build a WHERE clause from the supplied parameters. The parameters
        ' are dynamically generated based upon the parameter names and values
        ' that were passed to this method via the aspParams array.
        For Each spParam As SqlParameter In aspParams
            If (Not spParam.ParameterName.StartsWith("@")) Then
                Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If

            ' As in GetDataSetLike, LIKE is chosen only for String values, and the caller's text
            ' is the pattern, wildcards included.
            If (TypeOf spParam.Value Is String) Then
                lstrNameEqualsValue.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
            Else
                lstrNameEqualsValue.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            End If
        Next spParam

        If (lstrNameEqualsValue.Count > 0) Then
            strSqlSelect = strSqlSelect & " WHERE " & Microsoft.VisualBasic.Join(lstrNameEqualsValue.ToArray(), " AND ")
        End If

        ' ORDER BY is appended after the WHERE clause, as SQL requires; GetOrderByExpression
        ' rejects anything but the four known columns.
        strSqlSelect = strSqlSelect & " ORDER BY " & GetOrderByExpression(strOrderBy)

        Try
            ' Connect to the database, create the SQL command object, and add the
            ' parameters that were passed to this method. Then retrieve the
            ' data into the DataSet.
            Using sqlConn As New SqlClient.SqlConnection(Connection.PcsConnectionString), _
                    sqlComm As New SqlCommand(strSqlSelect, sqlConn)
                sqlConn.Open()

                sqlComm.CommandTimeout = 30
                sqlComm.Parameters.AddRange(aspParams)
                Using daPalletStockDetails As New SqlDataAdapter(sqlComm)
                    GetDataSetLikeSort = New clsDsPalletStockDetails
                    daPalletStockDetails.Fill(GetDataSetLikeSort, "PalletStockDetails")
                End Using

                sqlConn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPalletStockDetails.GetDataSet: Error retrieving data from table ""PalletStockDetails"": " & ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' This method uses the supplied parameters' values to determine which record
    ''' to retrieve from the "PalletStockDetails" table into a clsDsPalletStockDetails DataSet.
    ''' </summary>
    ''' <param name="lngfldPalletStockID">Part of unique identifier. [lngfldPalletStockID], [lngfldTransactionID]. The Pallet Stock ID. [fldPalletStockDateTime]. The Pallet Stock Date Time.</param>
    ''' <param name="lngfldTransactionID">Part of unique identifier. [lngfldPalletStockID], [lngfldTransactionID]. The Pallet Stock ID. [fldPalletStockDateTime]. The Pallet Stock Date Time.</param>
    ''' <param name="dtfldPalletStockDateTime">Part of unique identifier.  [lngfldPalletStockID], [lngfldTransactionID]. The Pallet Stock ID. [fldPalletStockDateTime]. The Pallet Stock Date Time.</param>
    ''' <returns>This method returns a clsDsPalletStockDetails DataSet.</returns>
    Friend Shared Function GetDataSet(ByVal lngfldPalletStockID As Long, ByVal lngfldTransactionID As Long, ByVal dtfldPalletStockDateTime As Date) As clsDsPalletStockDetails
        ' Create the SQL command string using the supplied information
        Dim sqlSelect As String = "SELECT" & _
                    " [fldPalletStockID]," & _
                    " [fldTransactionID]," & _
                    " [fldPalletStockDetailsCartonSold]," & _
                    " [fldPalletStockDateTime]" & _
                " FROM [PalletStockDetails]" & _
                " WHERE [fldPalletStockID] = @fldPalletStockID" & _
                " AND [fldTransactionID] = @fldTransactionID" & _
                " AND [fldPalletStockDateTime] = @fldPalletStockDateTime"

        ' All three key parts are compared with "=", so the DataSet holds only rows matching the
        ' exact pallet, transaction and date.
        Try
            ' Connect to the database, create the SQL command object.
            ' Add each parameter. Then retrieve the data into the DataSet.
            Using sqlConn As New SqlClient.SqlConnection(Connection.PcsConnectionString), _
                sqlComm As New SqlCommand(sqlSelect, sqlConn)
                sqlConn.Open()

                sqlComm.CommandTimeout = 30

                sqlComm.Parameters.AddWithValue("@fldPalletStockID", lngfldPalletStockID)
                sqlComm.Parameters.AddWithValue("@fldTransactionID", lngfldTransactionID)
                ' The Date is sent as SQL datetime and must equal the stored value exactly to
                ' match.
                sqlComm.Parameters.AddWithValue("@fldPalletStockDateTime", dtfldPalletStockDateTime)

                Using daPalletStockDetails As New SqlDataAdapter(sqlComm)
                    GetDataSet = New clsDsPalletStockDetails
                    daPalletStockDetails.Fill(GetDataSet, "PalletStockDetails")
                End Using

                sqlConn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPalletStockDetails.GetDataSet: Error retrieving data from table ""PalletStockDetails"": " & ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' This method uses the supplied parameters' values to determine which record
    ''' to retrieve from the "PalletStockDetails" table into a clsDsPalletStockDetails DataSet.
    ''' </summary>
    ''' <param name="strOrderBy">The SQL ORDERBY expression to be appended to the
    ''' SQL WHERE expression to control the order of the returned records.</param>
    ''' <param name="lngfldPalletStockID">Part of unique identifier. [lngfldPalletStockID], [lngfldTransactionID]. The Pallet Stock ID. [fldPalletStockDateTime]. The Pallet Stock Date Time.</param>
    ''' <param name="lngfldTransactionID">Part of unique identifier. [lngfldPalletStockID], [lngfldTransactionID]. The Pallet Stock ID. [fldPalletStockDateTime]. The Pallet Stock Date Time.</param>
    ''' <param name="dtfldPalletStockDateTime">Part of unique identifier.  [lngfldPalletStockID], [lngfldTransactionID]. The Pallet Stock ID. [fldPalletStockDateTime]. The Pallet Stock Date Time.</param>
    ''' <returns>This method returns a clsDsPalletStockDetails DataSet.</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal lngfldPalletStockID As Long, ByVal lngfldTransactionID As Long, ByVal dtfldPalletStockDateTime As Date) As clsDsPalletStockDetails
        ' Create the SQL command string using the supplied information
        Dim sqlSelect As String = "SELECT" & _
                    " [fldPalletStockID]," & _
                    " [fldTransactionID]," & _
                    " [fldPalletStockDetailsCartonSold]," & _
                    " [fldPalletStockDateTime]" & _
                " FROM [PalletStockDetails]" & _
                " WHERE [fldPalletStockID] = @fldPalletStockID" & _
                " AND [fldTransactionID] = @fldTransactionID" & _
                " AND [fldPalletStockDateTime] = @fldPalletStockDateTime" & _
                " ORDER BY " & GetOrderByExpression(strOrderBy)

        ' Filters on the full key and also sorts; the ORDER BY expression has already been
        ' checked.
        Try
            ' Connect to the database, create the SQL command object.
            ' Add each parameter. Then retrieve the data into the DataSet.
            Using sqlConn As New SqlClient.SqlConnection(Connection.PcsConnectionString), _
                sqlComm As New SqlCommand(sqlSelect, sqlConn)
                sqlConn.Open()

                sqlComm.CommandTimeout = 30

                sqlComm.Parameters.AddWithValue("@fldPalletStockID", lngfldPalletStockID)
                sqlComm.Parameters.AddWithValue("@fldTransactionID", lngfldTransactionID)
                sqlComm.Parameters.AddWithValue("@fldPalletStockDateTime", dtfldPalletStockDateTime)

                Using daPalletStockDetails As New SqlDataAdapter(sqlComm)
                    GetDataSetSort = New clsDsPalletStockDetails
                    daPalletStockDetails.Fill(GetDataSetSort, "PalletStockDetails")
                End Using

                sqlConn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPalletStockDetails.GetDataSet: Error retrieving data from table ""PalletStockDetails"": " & ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' This method uses the supplied parameters' values to determine which record
    ''' to retrieve from the "PalletStockDetails" table into a clsDsPalletStockDetails DataSet.
    ''' </summary>
    ''' <param name="lngfldPalletStockID">Part of unique identifier. [lngfldPalletStockID], [lngfldTransactionID]. The Pallet Stock ID. [fldPalletStockDateTime]. The Pallet Stock Date Time.</param>
    ''' <param name="lngfldTransactionID">Part of unique identifier. [lngfldPalletStockID], [lngfldTransactionID]. The Pallet Stock ID. [fldPalletStockDateTime]. The Pallet Stock Date Time.</param>
    ''' <param name="dtfldPalletStockDateTime">Part of unique identifier.  [lngfldPalletStockID], [lngfldTransactionID]. The Pallet Stock ID. [fldPalletStockDateTime]. The Pallet Stock Date Time.</param>
    ''' <returns>This method returns a clsDsPalletStockDetails DataSet.</returns>
    Friend Shared Function GetRecord(ByVal lngfldPalletStockID As Long, ByVal lngfldTransactionID As Long, ByVal dtfldPalletStockDateTime As Date) As clsDsPalletStockDetails
        ' Create the SQL command string using the supplied information
        Dim sqlSelect As String = "SELECT" & _
                    " [fldPalletStockID]," & _
                    " [fldTransactionID]," & _
                    " [fldPalletStockDetailsCartonSold]," & _
                    " [fldPalletStockDateTime]" & _
                " FROM [PalletStockDetails]" & _
                " WHERE [fldPalletStockID] = @fldPalletStockID" & _
                " AND [fldTransactionID] = @fldTransactionID" & _
                " AND [fldPalletStockDateTime] = @fldPalletStockDateTime"

        ' Despite its name, this returns a DataSet rather than a row. The DataSet is empty when no
        ' row has this exact key.
        Try
            ' Connect to the database, create the SQL command object.
            ' Add each parameter. Then retrieve the data into the DataSet.
            Using sqlConn As New SqlClient.SqlConnection(Connection.PcsConnectionString), _
                sqlComm As New SqlCommand(sqlSelect, sqlConn)
                sqlConn.Open()

                sqlComm.CommandTimeout = 30

                sqlComm.Parameters.AddWithValue("@fldPalletStockID", lngfldPalletStockID)
                sqlComm.Parameters.AddWithValue("@fldTransactionID", lngfldTransactionID)
                ' The date key is matched exactly, including fractions of a second, as in the
                ' other key lookups.
                sqlComm.Parameters.AddWithValue("@fldPalletStockDateTime", dtfldPalletStockDateTime)

                Using daPalletStockDetails As New SqlDataAdapter(sqlComm)
                    GetRecord = New clsDsPalletStockDetails
                    daPalletStockDetails.Fill(GetRecord, "PalletStockDetails")
                End Using

                sqlConn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPalletStockDetails.GetRecord: Error retrieving data from table ""PalletStockDetails"": " & ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' This method uses the supplied parameters' values to determine which record
    ''' to retrieve from the "PalletStockDetails" table. The WHERE clause is built
    ''' dynamically using the supplied arguments.
    ''' </summary>
    ''' <param name="aspParams">Array containing the SqlParameters to be used in
    ''' the WHERE clause. If no parameters are supplied, all records will be selected.</param>
    ''' <returns>This method returns a clsDsPalletStockDetails DataSet.</returns>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) _
                As clsDsPalletStockDetails
        ' Declare variables.
        Dim strSqlSelect As String
        ' Every row matching all parameters is returned, not just one; with no parameters the
        ' whole table is returned.
        Dim lstrNameEqualsValue As New Collections.Generic.List(Of String)

        ' Create the SQL command string using the supplied information.
        strSqlSelect = "SELECT" & _
                    " [fldPalletStockID]," & _
                    " [fldTransactionID]," & _
                    " [fldPalletStockDetailsCartonSold]," & _
                    " [fldPalletStockDateTime]" & _
                " FROM [PalletStockDetails]"

        ' Add the WHERE clause to the SQL.
        ' Build a WHERE clause from the supplied parameters. The parameters
        ' are dynamically generated based upon the parameter names and values
        ' that were passed to this method via the aspParams array.
        For Each spParam As SqlParameter In aspParams
            If (Not spParam.ParameterName.StartsWith("@")) Then
                Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If

            ' The column is taken from the parameter name with '@' trimmed, so the name must match
            ' a column of PalletStockDetails.
            lstrNameEqualsValue.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        Next spParam

        If (lstrNameEqualsValue.Count > 0) Then
            strSqlSelect = strSqlSelect & " WHERE " & Microsoft.VisualBasic.Join(lstrNameEqualsValue.ToArray(), " AND ")
        End If

        Try
            ' Connect to the database, create the SQL command object, and add the
            ' parameters that were passed to this method. Then retrieve the
            ' data into the DataSet.
            Using sqlConn As New SqlClient.SqlConnection(Connection.PcsConnectionString), _
                    sqlComm As New SqlCommand(strSqlSelect, sqlConn)
                sqlConn.Open()

                sqlComm.CommandTimeout = 30
                ' The parameters must not already belong to another command's collection, or
                ' AddRange throws.
                sqlComm.Parameters.AddRange(aspParams)

                Using daPalletStockDetails As New SqlDataAdapter(sqlComm)
                    GetRecord = New clsDsPalletStockDetails
                    daPalletStockDetails.Fill(GetRecord, "PalletStockDetails")
                End Using

                sqlConn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPalletStockDetails.GetRecord: Error retrieving data from table ""PalletStockDetails"": " & ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' This method uses the supplied parameters' values to determine which record
    ''' to retrieve from the "PalletStockDetails" table. The WHERE clause is built
    ''' dynamically using the supplied arguments.
    ''' The WHERE clause uses the LIKE keyword for any string columns and 
    ''' uses = for all other columns.
    ''' </summary>
    ''' <param name="aspParams">Array containing the SqlParameters to be used in
    ''' the WHERE clause. If no parameters are supplied, all records will be selected.</param>
    ''' <returns>This method returns a clsDsPalletStockDetails DataSet.</returns>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) _
                As clsDsPalletStockDetails
        ' Declare variables.
        Dim strSqlSelect As String
        Dim lstrNameEqualsValue As New Collections.Generic.List(Of String)

        ' Create the SQL command string using the supplied information.
        strSqlSelect = "SELECT" & _
                    " [fldPalletStockID]," & _
                    " [fldTransactionID]," & _
                    " [fldPalletStockDetailsCartonSold]," & _
                    " [fldPalletStockDateTime]" & _
                " FROM [PalletStockDetails]"

        ' Add the WHERE clause to the SQL.
        ' Build a WHERE clause from the supplied SqlParameters. The parameters
        ' are dynamically generated based upon the parameter names and values
        ' that were passed to this method via the aspParams array.
        For Each spParam As SqlParameter In aspParams
            If (Not spParam.ParameterName.StartsWith("@")) Then
                Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If

            ' LIKE is used only when the value is a .NET String, and the caller provides any
            ' wildcards in it.
            If (TypeOf spParam.Value Is String) Then
                lstrNameEqualsValue.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
            Else
                lstrNameEqualsValue.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            End If
        Next spParam

        If (lstrNameEqualsValue.Count > 0) Then
            strSqlSelect = strSqlSelect & " WHERE " & Microsoft.VisualBasic.Join(lstrNameEqualsValue.ToArray(), " AND ")
        End If

        Try
            ' Connect to the database, create the SQL command object, and add the
            ' parameters that were passed to this method. Then retrieve the
            ' data into the DataSet.
            Using sqlConn As New SqlClient.SqlConnection(Connection.PcsConnectionString), _
                    sqlComm As New SqlCommand(strSqlSelect, sqlConn)
                sqlConn.Open()

                sqlComm.CommandTimeout = 30
                ' The parameter names written into the WHERE clause above are resolved against
                ' these same objects.
                sqlComm.Parameters.AddRange(aspParams)

                Using daPalletStockDetails As New SqlDataAdapter(sqlComm)
                    GetRecordLike = New clsDsPalletStockDetails
                    daPalletStockDetails.Fill(GetRecordLike, "PalletStockDetails")
                End Using

                sqlConn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPalletStockDetails.GetRecord: Error retrieving data from table ""PalletStockDetails"": " & ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' Returns the first row of PalletStockDetails read over the caller's connection, or Nothing
    ''' when the table is empty.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection) As clsDrPalletStockDetails
        ' Initialise the output variable
        GetDataRow = Nothing

        ' Create the SQL command string using the supplied information.
        Dim strSelectSQL As String = "SELECT" & _
                    " [fldPalletStockID]," & _
                    " [fldTransactionID]," & _
                    " [fldPalletStockDetailsCartonSold]," & _
                    " [fldPalletStockDateTime]" & _
                " FROM [PalletStockDetails]"

        Try
            ' The connection belongs to the caller and is not opened, closed or disposed here. If
            ' it is closed, Fill opens it and closes it again; if it is open, it stays open.
            Using sqlComm As New SqlCommand(strSelectSQL, scConnection)
                sqlComm.CommandTimeout = 30

                Using taAdapter As New SqlDataAdapter(sqlComm)
                    Using dtTable As New clsDtPalletStockDetails
                        ' Every row of the table is read into dtTable, although only the first is
                        ' kept.
                        taAdapter.Fill(dtTable)

                        ' Without an ORDER BY the server decides which row comes first. With
                        ' several rows, the one returned is not fixed, and an empty result leaves
                        ' GetDataRow as Nothing.
                        If dtTable.Rows.Count > 0 Then
                            ' The DirectCast requires clsDtPalletStockDetails to create its rows
                            ' as clsDrPalletStockDetails; otherwise it throws and the error is
                            ' wrapped below.
                            GetDataRow = DirectCast(dtTable.Rows(0), clsDrPalletStockDetails)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPalletStockDetails.GetDataRow: Error retrieving data from table ""PalletStockDetails"": " & ex.Message, ex)
        End Try

    End Function ' GetDataRow
    ''' <summary>
    ''' This method uses the supplied parameters' values to determine which record
    ''' to retrieve from the "PalletStockDetails" table. The WHERE clause is built
    ''' dynamically using the supplied arguments. If no arguments are supplied,
    ''' this method assumes that all records are to be selected.
    ''' </summary>
    ''' <param name="scConnection">An active SQL connections</param>
    ''' <param name="aspParams">Array containing the SqlParameters to be used in
    ''' the WHERE clause. If no parameters are supplied, all records will be selected.</param>
    ''' <returns>This method returns a DataRow containing the record</returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
                ByVal ParamArray aspParams() As SqlParameter) As clsDrPalletStockDetails

        ' Initialise the output variable
        GetDataRow = Nothing

        ' In this overload the parameter checks run inside the Try. A name without '@' therefore
        ' reaches the caller wrapped in a second ApplicationException with the GetDataRow prefix.
        Try
            ' Create the SQL command string using the supplied information.
            Dim strSelectSQL As String = "SELECT" & _
                                      " [fldPalletStockID]," & _
                                      " [fldTransactionID]," & _
                                      " [fldPalletStockDetailsCartonSold]," & _
                                      " [fldPalletStockDateTime]" & _
                                  " FROM [PalletStockDetails]"

            ' Add the WHERE clause to the SELECT statement.
            ' Build a WHERE clause from the supplied parameters. The parameters
            ' are dynamically generated based upon the parameter names and values
            ' that were passed to this method via the aspParams array.
            Dim lstrNameEqualsValue As New Collections.Generic.List(Of String)

            For Each spParam As SqlParameter In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                lstrNameEqualsValue.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam

            If (lstrNameEqualsValue.Count > 0) Then
                strSelectSQL = strSelectSQL & " WHERE " & Microsoft.VisualBasic.Join(lstrNameEqualsValue.ToArray(), " AND ")
            End If

            ' The command runs on the caller's connection, which is left in the state it was found
            ' in.
            Using sqlComm As New SqlCommand(strSelectSQL, scConnection)
                sqlComm.CommandTimeout = 30
                sqlComm.Parameters.AddRange(aspParams)

                Using taAdapter As New SqlDataAdapter(sqlComm)
                    Using dtTable As New clsDtPalletStockDetails
                        ' All rows matching every parameter are read; no parameters read the whole
                        ' table.
                        taAdapter.Fill(dtTable)

                        If dtTable.Rows.Count > 0 Then
                            ' Only the first matching row is returned, and with no ORDER BY which
                            ' one that is is up to the server.
                            GetDataRow = DirectCast(dtTable.Rows(0), clsDrPalletStockDetails)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPalletStockDetails.GetDataRow: Error retrieving data from table ""PalletStockDetails"": " & ex.Message, ex)
        End Try

    End Function ' GetDataRow

    ' Columns of the "PalletStockDetails" table that may appear in an ORDER BY expression.
    Private Shared ReadOnly astrOrderByColumns() As String = New String() { _
                "fldPalletStockID", _
                "fldTransactionID", _
                "fldPalletStockDetailsCartonSold", _
                "fldPalletStockDateTime"}

    ''' <summary>
    ''' Builds the ORDER BY expression from a comma separated list of columns of the
    ''' "PalletStockDetails" table, each optionally followed by ASC or DESC.
    ''' </summary>
    ''' <param name="strOrderBy">The requested ORDER BY expression.</param>
    ''' <returns>The ORDER BY expression with bracketed column names.</returns>
    Private Shared Function GetOrderByExpression(ByVal strOrderBy As String) As String
        Dim lstrTerms As New Collections.Generic.List(Of String)

        ' A Nothing or blank strOrderBy still splits into one empty term, and that term fails the
        ' check below. Every sort method therefore needs at least one column, and a trailing comma
        ' such as "fldPalletStockID," also throws.
        For Each strTerm As String In If(strOrderBy, String.Empty).Split(","c)
            Dim astrParts() As String = strTerm.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            ' Each term must be a column, optionally followed by one direction word, split on
            ' spaces, tabs and line breaks. An empty term or a term of three or more tokens is
            ' rejected, and the whole requested expression is echoed in the message.
            If astrParts.Length < 1 OrElse astrParts.Length > 2 Then
                Throw New System.ApplicationException("Invalid ORDER BY expression: " & strOrderBy)
            End If

            ' Any qualifier up to the last dot is dropped, so "p.fldTransactionID" becomes
            ' "fldTransactionID". With no dot, LastIndexOf gives -1 and the whole token is kept.
            Dim strColumn As String = astrParts(0).Substring(astrParts(0).LastIndexOf("."c) + 1)
            ' Brackets are removed only when both are present around at least one character. "[]"
            ' or "[fldPalletStockID" are left as they are and then fail the column match.
            If strColumn.Length > 2 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then
                strColumn = strColumn.Substring(1, strColumn.Length - 2)
            End If

            Dim strMatch As String = Nothing
            ' The match ignores case, but the name written into the SQL is the spelling from
            ' astrOrderByColumns. Only these four columns can appear in the ORDER BY text, and
            ' none of the caller's text is copied into it.
            For Each strName As String In astrOrderByColumns
                If String.Equals(strName, strColumn, StringComparison.OrdinalIgnoreCase) Then
                    strMatch = strName
                    Exit For
                End If
            Next strName

            ' An unknown column throws here, before any connection is opened. Callers build their
            ' SQL outside their Try, so this exception reaches them without the table-name prefix.
            If strMatch Is Nothing Then
                Throw New System.ApplicationException("Invalid ORDER BY expression: " & strOrderBy)
            End If

            Dim strTermSql As String = "[" & strMatch & "]"
            ' The direction is optional; a term without one is written as the bare column and SQL
            ' Server sorts it ascending.
            If astrParts.Length = 2 Then
                If String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse _
                        String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
                    ' Only ASC or DESC, in any letter case, is accepted, and it is written in
                    ' upper case, e.g. "desc" becomes "DESC".
                    strTermSql = strTermSql & " " & astrParts(1).ToUpperInvariant()
                Else
                    Throw New System.ApplicationException("Invalid ORDER BY expression: " & strOrderBy)
                End If
            End If

            lstrTerms.Add(strTermSql)
        Next strTerm

        ' Example: "p.[fldPalletStockID] desc, fldTransactionID" returns "[fldPalletStockID] DESC,
        ' [fldTransactionID]". Terms keep the caller's order, so the first one is the primary sort
        ' key.
        Return String.Join(", ", lstrTerms.ToArray())
    End Function


End Class
