Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbDelivery
#Region "Public Methods"
    ''' <summary>
    ''' Retrieves data from table "Delivery"
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection object</param>
    ''' <param name="stTransaction">SQL Transaction or "Nothing"</param>
    ''' <param name="aspParams">An array of parameters used to match records</param>
    ''' <returns>
    ''' If succsesful, an DataRow object, else Nothing
    ''' </returns>
    ''' <remarks>
    ''' This function uses a single table to retrieve a DataRow of
    ''' data. If more than
    ''' one record matches, only the first occurance is returned. 
    ''' </remarks>
    Friend Shared Function GetDataRow(
        ByVal scConnection As SqlConnection,
        ByVal stTransaction As SqlTransaction,
        ByVal ParamArray aspParams() As SqlParameter) As clsDrDelivery

        ' Initialise data row
        GetDataRow = Nothing

        ' ThreadAbortException is rethrown as it is, so an abort is not reported as a data
        ' error. Every other failure becomes an ApplicationException with the original as
        ' InnerException. That includes a parameter name without '@', an unknown column and a
        ' server timeout. Callers never see a SqlException directly.
        Try

            ' Initialise variables
            Dim strSQL As String
            ' The column name is the parameter name with its '@' trimmed off. Every parameter
            ' name must therefore match a column of Delivery exactly. An unknown name makes
            ' the server reject the statement, and this is reported as an
            ' ApplicationException.
            Dim aspParam As SqlParameter
            ' Each parameter adds one condition, and the conditions are joined with AND. For
            ' example, @fldCustomerID and @fldOperatorCode give "WHERE [fldCustomerID] =
            ' @fldCustomerID AND [fldOperatorCode] = @fldOperatorCode". When no parameters are
            ' passed, the ParamArray is an empty array and no WHERE clause is added.
            Dim astrCommand As New List(Of String)

            ' Prepare SQL command text
            strSQL = "SELECT " & _
                "[fldDeliveryID], " & _
                "[fldDeliveryTruckRegNo], " & _
                "[fldOperatorCode], " & _
                "[fldCustomerID], " & _
                "[fldDeliveryNote], " & _
                "[fldDeliveryDespatchDate] " & _
                "FROM [Delivery]"

            ' Loop through parameters
            For Each aspParam In aspParams

                ' Check parameter name
                If Not aspParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException(
                        "Parameter name missing leading '@'. " &
                        "Parameter: " & aspParam.ParameterName)

                ' Add parameter to WHERE clause
                astrCommand.Add("[" & aspParam.ParameterName.Trim(
                    New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next

            ' Check for parameters
            If astrCommand.Count > 0 Then _
                strSQL &= " WHERE " &
                    Join(astrCommand.ToArray, " AND ")

            ' Open SQL command
            Using scmData As New SqlCommand(strSQL, scConnection,
                stTransaction)

                ' Create command
                scmData.CommandTimeout = 30
                ' The same parameter objects that named the columns above are attached here,
                ' so names and values always line up. A SqlParameter can belong to only one
                ' parameter collection at a time. The objects passed in should not be reused
                ' in another command while this one holds them.
                scmData.Parameters.AddRange(aspParams)

                ' Create adapter
                Using sdaData As New SqlDataAdapter(scmData)

                    ' Create data table
                    Using dtData As New clsDtDelivery

                        ' Fill data table
                        sdaData.Fill(dtData)

                        ' Check for results
                        If dtData.Rows.Count > 0 Then

                            ' Return first data set
                            Return CType(dtData.Rows(0), clsDrDelivery)
                        End If
                    End Using
                End Using
            End Using

        Catch psException As System.Threading.ThreadAbortException
            ' Rethrow exception
            Throw

        Catch ex As Exception
            ' Throw new exception
            Throw New ApplicationException(
                "clsDbDelivery.GetDataRow: Error retrieving " &
                "data from table ""Delivery"": " &
                ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Retrieves data from table "Delivery"
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection object</param>
    ''' <param name="stTransaction">SQL Transaction or "Nothing"</param>
    ''' <param name="aspParams">An array of parameters used to match records</param>
    ''' <returns>
    ''' If succsesful, an DataRow object, else Nothing
    ''' </returns>
    ''' <remarks>
    ''' This function uses a single table to retrieve a DataRow of
    ''' data. If more than
    ''' one record matches, only the first occurance is returned. 
    ''' </remarks>
    Friend Shared Function GetDataRowLike(
        ByVal scConnection As SqlConnection,
        ByVal stTransaction As SqlTransaction,
        ByVal ParamArray aspParams() As SqlParameter) As clsDrDelivery

        ' Initialise data row
        GetDataRowLike = Nothing

        ' There is no ORDER BY here. When several rows match, the row returned is whichever
        ' one the server sends first, and that can change between calls. When nothing matches,
        ' the function returns Nothing rather than throwing.
        Try

            ' Initialise variables
            Dim strSQL As String
            ' As in the other overloads, the parameter name without its '@' is used as the
            ' column name in the WHERE clause.
            Dim aspParam As SqlParameter
            ' Example: @fldDeliveryNote set to "DN%" and @fldCustomerID set to 12 give
            ' "[fldDeliveryNote] LIKE @fldDeliveryNote AND [fldCustomerID] = @fldCustomerID".
            Dim astrCommand As New List(Of String)

            ' Prepare SQL command text
            strSQL = "SELECT " & _
                "[fldDeliveryID], " & _
                "[fldDeliveryTruckRegNo], " & _
                "[fldOperatorCode], " & _
                "[fldCustomerID], " & _
                "[fldDeliveryNote], " & _
                "[fldDeliveryDespatchDate] " & _
                "FROM [Delivery]"

            ' Loop through parameters
            For Each aspParam In aspParams

                ' Check parameter name
                If Not aspParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException(
                        "Parameter name missing leading '@'. " &
                        "Parameter: " & aspParam.ParameterName)

                ' The run-time type of Value chooses the operator, not the parameter's DbType.
                ' Only a String value gets LIKE. The caller must put any % or _ wildcards into
                ' the value itself; without them the whole value is compared. Nothing, DBNull,
                ' numbers and dates take the "=" branch.
                If TypeOf aspParam.Value Is String Then

                    ' Add parameter to WHERE clause
                    astrCommand.Add("[" & aspParam.ParameterName.Trim(
                        New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else

                    ' Add parameter to WHERE clause
                    astrCommand.Add("[" & aspParam.ParameterName.Trim(
                        New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next

            ' Check for parameters
            If astrCommand.Count > 0 Then _
                strSQL &= " WHERE " &
                    Join(astrCommand.ToArray, " AND ")

            ' Open SQL command
            Using scmData As New SqlCommand(strSQL, scConnection,
                stTransaction)

                ' Create command
                scmData.CommandTimeout = 30
                ' The parameters are attached after the WHERE text is built. Both use the same
                ' array, so each placeholder in the text has a matching parameter.
                scmData.Parameters.AddRange(aspParams)

                ' Create adapter
                Using sdaData As New SqlDataAdapter(scmData)

                    ' Create data table
                    Using dtData As New clsDtDelivery

                        ' Fill data table
                        sdaData.Fill(dtData)

                        ' Check for results
                        If dtData.Rows.Count > 0 Then

                            ' Return first data set
                            Return CType(dtData.Rows(0), clsDrDelivery)
                        End If
                    End Using
                End Using
            End Using

        Catch psException As System.Threading.ThreadAbortException
            ' Rethrow exception
            Throw

        Catch ex As Exception
            ' Throw new exception
            Throw New ApplicationException(
                "clsDbDelivery.GetDataRow: Error retrieving " &
                "data from table ""Delivery"": " &
                ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Retrieves data from table "Delivery"
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection object</param>
    ''' <param name="stTransaction">SQL Transaction or "Nothing"</param>
    ''' <param name="lngfldDeliveryID">Primary key of the record to find</param>
    ''' <returns>
    ''' If succsesful, an DataRow object, else Nothing
    ''' </returns>
    Friend Shared Function GetDataRow(
        ByVal scConnection As SqlConnection,
        ByVal stTransaction As SqlTransaction,
        ByVal lngfldDeliveryID As Long) As clsDrDelivery

        ' Initialise data row
        GetDataRow = Nothing

        ' When no row has this ID, the function returns Nothing. A failure is never returned
        ' as Nothing; it is thrown as an ApplicationException.
        Try

            ' Prepare SQL command text
            Dim strSQL As String =
                "SELECT " & _
                "[fldDeliveryID], " & _
                "[fldDeliveryTruckRegNo], " & _
                "[fldOperatorCode], " & _
                "[fldCustomerID], " & _
                "[fldDeliveryNote], " & _
                "[fldDeliveryDespatchDate] " & _
                "FROM [Delivery] " & _
                "WHERE [fldDeliveryID] = @fldDeliveryID"

            ' Open SQL command
            Using scmData As New SqlCommand(strSQL, scConnection,
                stTransaction)

                ' Create command
                scmData.CommandTimeout = 30
                ' AddWithValue takes the SQL type from the Long, so the value is sent as
                ' bigint.
                scmData.Parameters.AddWithValue(
                    "@fldDeliveryID", lngfldDeliveryID)

                ' Create adapter
                Using sdaData As New SqlDataAdapter(scmData)

                    ' Create data table
                    Using dtData As New clsDtDelivery

                        ' Fill data table
                        sdaData.Fill(dtData)

                        ' Check for results
                        If dtData.Rows.Count > 0 Then

                            ' Return first data set
                            Return CType(dtData.Rows(0), clsDrDelivery)
                        End If
                    End Using
                End Using
            End Using

        Catch psException As System.Threading.ThreadAbortException
            ' Rethrow exception
            Throw

        Catch ex As Exception
            ' Throw new exception
            Throw New ApplicationException(
                "clsDbDelivery.GetDataRow: Error retrieving " &
                "data from table ""Delivery"": " &
                ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Retrieves data from table "Delivery"
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection object</param>
    ''' <param name="stTransaction">SQL Transaction or "Nothing"</param>
    ''' <returns>
    ''' If succsesful, an DataTable object, else Nothing
    ''' </returns>
    ''' <remarks>
    ''' This function retrieves all records from a single
    ''' table.
    ''' </remarks>
    Friend Shared Function GetDataTable(
        ByVal scConnection As SqlConnection,
        ByVal stTransaction As SqlTransaction) As clsDtDelivery

        ' With no WHERE and no ORDER BY, every row is returned in whatever order the server
        ' chooses. An empty table gives an empty clsDtDelivery, not Nothing.
        Try

            ' Initialise variables
            Dim strSQL As String

            ' Prepare SQL command text
            strSQL = "SELECT " & _
                "[fldDeliveryID], " & _
                "[fldDeliveryTruckRegNo], " & _
                "[fldOperatorCode], " & _
                "[fldCustomerID], " & _
                "[fldDeliveryNote], " & _
                "[fldDeliveryDespatchDate] " & _
                "FROM [Delivery]"

            ' Open SQL command
            Using scmData As New SqlCommand(strSQL, scConnection,
                stTransaction)

                ' Create command
                scmData.CommandTimeout = 30

                ' Create adapter
                Using sdaData As New SqlDataAdapter(scmData)

                    ' Create data table
                    GetDataTable = New clsDtDelivery

                    ' Fill data table
                    sdaData.Fill(GetDataTable)
                End Using
            End Using

        Catch psException As System.Threading.ThreadAbortException
            ' Rethrow exception
            Throw

        Catch ex As Exception
            ' Throw new exception
            Throw New ApplicationException(
                "clsDbDelivery.GetDataTable: Error retrieving " &
                "data from table ""Delivery"": " &
                ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Retrieves data from table "Delivery"
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection object</param>
    ''' <param name="stTransaction">SQL Transaction or "Nothing"</param>
    ''' <returns>
    ''' If succsesful, an DataTable object, else Nothing
    ''' </returns>
    ''' <remarks>
    ''' This function retrieves all records from a single
    ''' table.
    ''' </remarks>
    Friend Shared Function GetDataTableSort(
        ByVal strOrderBy As String,
        ByVal scConnection As SqlConnection,
        ByVal stTransaction As SqlTransaction) As clsDtDelivery

        ' The sort clause is checked before any SQL is built. A rejected clause never reaches
        ' the server and surfaces as an ApplicationException from the catch below.
        Try

            ' Initialise variables
            Dim strSQL As String

            ' Check sort order clause
            CheckOrderBy(strOrderBy)

            ' Prepare SQL command text
            strSQL = "SELECT " & _
                "[fldDeliveryID], " & _
                "[fldDeliveryTruckRegNo], " & _
                "[fldOperatorCode], " & _
                "[fldCustomerID], " & _
                "[fldDeliveryNote], " & _
                "[fldDeliveryDespatchDate] " & _
                "FROM [Delivery] " & _
                "ORDER BY " & OrderByTerm(strOrderBy)

            ' Open SQL command
            Using scmData As New SqlCommand(strSQL, scConnection,
                stTransaction)

                ' Create command
                scmData.CommandTimeout = 30

                ' Create adapter
                Using sdaData As New SqlDataAdapter(scmData)

                    ' Create data table
                    GetDataTableSort = New clsDtDelivery

                    ' Fill data table
                    sdaData.Fill(GetDataTableSort)
                End Using
            End Using

        Catch psException As System.Threading.ThreadAbortException
            ' Rethrow exception
            Throw

        Catch ex As Exception
            ' Throw new exception
            Throw New ApplicationException(
                "clsDbDelivery.GetDataTable: Error retrieving " &
                "data from table ""Delivery"": " &
                ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Retrieves data from table "Delivery"
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection object</param>
    ''' <param name="stTransaction">SQL Transaction or "Nothing"</param>
    ''' <param name="aspParams">An array of parameters used to match records</param>
    ''' <returns>
    ''' If succsesful, an DataTable object, else Nothing
    ''' </returns>
    ''' <remarks>
    ''' This function retrieves all records, that match 
    ''' the specified search criteria. This function uses a single
    ''' table. 
    ''' </remarks>
    Friend Shared Function GetDataTable(
        ByVal scConnection As SqlConnection,
        ByVal stTransaction As SqlTransaction,
        ByVal ParamArray aspParams() As SqlParameter) As clsDtDelivery

        ' All conditions use "=", even for strings. Under the ANSI_NULLS ON setting that
        ' SqlClient uses by default, a DBNull value matches no rows. With no parameters the
        ' whole table is returned.
        Try

            ' Initialise variables
            Dim strSQL As String
            Dim aspParam As SqlParameter
            ' This holds one "[column] = @name" condition per parameter, in the order the
            ' parameters were passed.
            Dim astrCommand As New List(Of String)

            ' Prepare SQL command text
            strSQL = "SELECT " & _
                "[fldDeliveryID], " & _
                "[fldDeliveryTruckRegNo], " & _
                "[fldOperatorCode], " & _
                "[fldCustomerID], " & _
                "[fldDeliveryNote], " & _
                "[fldDeliveryDespatchDate] " & _
                "FROM [Delivery]"

            ' Loop through parameters
            For Each aspParam In aspParams

                ' Check parameter name
                If Not aspParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException(
                        "Parameter name missing leading '@'. " &
                        "Parameter: " & aspParam.ParameterName)

                ' Add parameter to WHERE clause
                astrCommand.Add("[" & aspParam.ParameterName.Trim(
                    New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next

            ' Check for parameters
            If astrCommand.Count > 0 Then _
                strSQL &= " WHERE " &
                    Join(astrCommand.ToArray, " AND ")

            ' Open SQL command
            Using scmData As New SqlCommand(strSQL, scConnection,
                stTransaction)

                ' Create command
                scmData.CommandTimeout = 30
                ' The returned table holds only the rows matching every condition. When
                ' nothing matches it is empty, not Nothing.
                scmData.Parameters.AddRange(aspParams)

                ' Create adapter
                Using sdaData As New SqlDataAdapter(scmData)

                    ' Create data table
                    GetDataTable = New clsDtDelivery

                    ' Fill data table
                    sdaData.Fill(GetDataTable)
                End Using
            End Using

        Catch psException As System.Threading.ThreadAbortException
            ' Rethrow exception
            Throw

        Catch ex As Exception
            ' Throw new exception
            Throw New ApplicationException(
                "clsDbDelivery.GetDataTable: Error retrieving " &
                "data from table ""Delivery"": " &
                ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Retrieves data from table "Delivery"
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection object</param>
    ''' <param name="stTransaction">SQL Transaction or "Nothing"</param>
    ''' <param name="aspParams">An array of parameters used to match records</param>
    ''' <returns>
    ''' If succsesful, an DataTable object, else Nothing
    ''' </returns>
    ''' <remarks>
    ''' This function retrieves all records, that match 
    ''' the specified search criteria. This function uses a single
    ''' table. 
    ''' </remarks>
    Friend Shared Function GetDataTableSort(
        ByVal strOrderBy As String,
        ByVal scConnection As SqlConnection,
        ByVal stTransaction As SqlTransaction,
        ByVal ParamArray aspParams() As SqlParameter) As clsDtDelivery

        ' The clauses are built in SQL order: the WHERE clause from the parameters first, then
        ' the checked ORDER BY.
        Try

            ' Initialise variables
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim astrCommand As New List(Of String)

            ' Prepare SQL command text
            strSQL = "SELECT " & _
                "[fldDeliveryID], " & _
                "[fldDeliveryTruckRegNo], " & _
                "[fldOperatorCode], " & _
                "[fldCustomerID], " & _
                "[fldDeliveryNote], " & _
                "[fldDeliveryDespatchDate] " & _
                "FROM [Delivery]"

            ' Loop through parameters
            For Each aspParam In aspParams

                ' Check parameter name
                If Not aspParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException(
                        "Parameter name missing leading '@'. " &
                        "Parameter: " & aspParam.ParameterName)

                ' Add parameter to WHERE clause
                astrCommand.Add("[" & aspParam.ParameterName.Trim(
                    New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next

            ' Check for parameters
            If astrCommand.Count > 0 Then _
                strSQL &= " WHERE " &
                    Join(astrCommand.ToArray, " AND ")

            ' Add sort order clause
            CheckOrderBy(strOrderBy)
            ' ORDER BY has to follow the WHERE clause, so this is appended last. The clause is
            ' inserted verbatim, so it may only be added after CheckOrderBy has accepted it.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Open SQL command
            Using scmData As New SqlCommand(strSQL, scConnection,
                stTransaction)

                ' Create command
                scmData.CommandTimeout = 30
                ' Parameters are added only after CheckOrderBy has passed, so a rejected sort
                ' clause leaves the caller's parameters unattached.
                scmData.Parameters.AddRange(aspParams)

                ' Create adapter
                Using sdaData As New SqlDataAdapter(scmData)

                    ' Create data table
                    GetDataTableSort = New clsDtDelivery

                    ' Fill data table
                    sdaData.Fill(GetDataTableSort)
                End Using
            End Using

        Catch psException As System.Threading.ThreadAbortException
            ' Rethrow exception
            Throw

        Catch ex As Exception
            ' Throw new exception
            Throw New ApplicationException(
                "clsDbDelivery.GetDataTable: Error retrieving " &
                "data from table ""Delivery"": " &
                ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Retrieves data from table "Delivery"
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection object</param>
    ''' <param name="stTransaction">SQL Transaction or "Nothing"</param>
    ''' <param name="aspParams">An array of parameters used to match records</param>
    ''' <returns>
    ''' If succsesful, an DataTable object, else Nothing
    ''' </returns>
    ''' <remarks>
    ''' This function retrieves all records, that match 
    ''' the specified search criteria. This function uses a single
    ''' table. Like filters are used where string fields are searched. 
    ''' </remarks>
    Friend Shared Function GetDataTableLike(
        ByVal scConnection As SqlConnection,
        ByVal stTransaction As SqlTransaction,
        ByVal ParamArray aspParams() As SqlParameter) As clsDtDelivery

        ' Strings are matched with LIKE and all other values with "=". A string without
        ' wildcards therefore behaves like an exact match, apart from LIKE's own handling of
        ' trailing spaces.
        Try

            ' Initialise variables
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim astrCommand As New List(Of String)

            ' Prepare SQL command text
            strSQL = "SELECT " & _
                "[fldDeliveryID], " & _
                "[fldDeliveryTruckRegNo], " & _
                "[fldOperatorCode], " & _
                "[fldCustomerID], " & _
                "[fldDeliveryNote], " & _
                "[fldDeliveryDespatchDate] " & _
                "FROM [Delivery]"

            ' Loop through parameters
            For Each aspParam In aspParams

                ' Check parameter name
                If Not aspParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException(
                        "Parameter name missing leading '@'. " &
                        "Parameter: " & aspParam.ParameterName)

                ' A DBNull or Nothing value is not a String, so it gets "=" and matches no
                ' rows under default ANSI_NULLS.
                If TypeOf aspParam.Value Is String Then

                    ' Add parameter to WHERE clause
                    astrCommand.Add("[" & aspParam.ParameterName.Trim(
                        New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else

                    ' Add parameter to WHERE clause
                    astrCommand.Add("[" & aspParam.ParameterName.Trim(
                        New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next

            ' Check for parameters
            If astrCommand.Count > 0 Then _
                strSQL &= " WHERE " &
                    Join(astrCommand.ToArray, " AND ")

            ' Open SQL command
            Using scmData As New SqlCommand(strSQL, scConnection,
                stTransaction)

                ' Create command
                scmData.CommandTimeout = 30
                ' A value such as "%" matches every non-null value in that column. Use an
                ' equality overload when wildcard characters in the data must be taken
                ' literally.
                scmData.Parameters.AddRange(aspParams)

                ' Create adapter
                Using sdaData As New SqlDataAdapter(scmData)

                    ' Create data table
                    GetDataTableLike = New clsDtDelivery

                    ' Fill data table
                    sdaData.Fill(GetDataTableLike)
                End Using
            End Using

        Catch psException As System.Threading.ThreadAbortException
            ' Rethrow exception
            Throw

        Catch ex As Exception
            ' Throw new exception
            Throw New ApplicationException(
                "clsDbDelivery.GetDataTable: Error retrieving " &
                "data from table ""Delivery"": " &
                ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Retrieves data from table "Delivery"
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection object</param>
    ''' <param name="stTransaction">SQL Transaction or "Nothing"</param>
    ''' <param name="aspParams">An array of parameters used to match records</param>
    ''' <returns>
    ''' If succsesful, an DataTable object, else Nothing
    ''' </returns>
    ''' <remarks>
    ''' This function retrieves all records, that match 
    ''' the specified search criteria. This function uses a single
    ''' table. Like filters are used where string fields are searched. 
    ''' </remarks>
    Friend Shared Function GetDataTableLikeSort(
        ByVal strOrderBy As String,
        ByVal scConnection As SqlConnection,
        ByVal stTransaction As SqlTransaction,
        ByVal ParamArray aspParams() As SqlParameter) As clsDtDelivery

        ' This is the same filter as GetDataTableLike, with the checked sort clause appended
        ' after it.
        Try

            ' Initialise variables
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim astrCommand As New List(Of String)

            ' Prepare SQL command text
            strSQL = "SELECT " & _
                "[fldDeliveryID], " & _
                "[fldDeliveryTruckRegNo], " & _
                "[fldOperatorCode], " & _
                "[fldCustomerID], " & _
                "[fldDeliveryNote], " & _
                "[fldDeliveryDespatchDate] " & _
                "FROM [Delivery]"

            ' Loop through parameters
            For Each aspParam In aspParams

                ' Check parameter name
                If Not aspParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException(
                        "Parameter name missing leading '@'. " &
                        "Parameter: " & aspParam.ParameterName)

                ' The operator is chosen per parameter. For example, a String @fldOperatorCode
                ' with a numeric @fldCustomerID gives one LIKE condition and one "="
                ' condition.
                If TypeOf aspParam.Value Is String Then

                    ' Add parameter to WHERE clause
                    astrCommand.Add("[" & aspParam.ParameterName.Trim(
                        New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else

                    ' Add parameter to WHERE clause
                    astrCommand.Add("[" & aspParam.ParameterName.Trim(
                        New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next

            ' Check for parameters
            If astrCommand.Count > 0 Then _
                strSQL &= " WHERE " &
                    Join(astrCommand.ToArray, " AND ")

            ' Add sort order clause
            CheckOrderBy(strOrderBy)
            ' The sort clause comes after the whole WHERE clause. The column names in it need
            ' not be among the filtered columns, but they must exist in Delivery.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Open SQL command
            Using scmData As New SqlCommand(strSQL, scConnection,
                stTransaction)

                ' Create command
                scmData.CommandTimeout = 30
                ' The sort clause contains no parameter placeholders, so only the filter
                ' parameters are added.
                scmData.Parameters.AddRange(aspParams)

                ' Create adapter
                Using sdaData As New SqlDataAdapter(scmData)

                    ' Create data table
                    GetDataTableLikeSort = New clsDtDelivery

                    ' Fill data table
                    sdaData.Fill(GetDataTableLikeSort)
                End Using
            End Using

        Catch psException As System.Threading.ThreadAbortException
            ' Rethrow exception
            Throw

        Catch ex As Exception
            ' Throw new exception
            Throw New ApplicationException(
                "clsDbDelivery.GetDataTable: Error retrieving " &
                "data from table ""Delivery"": " &
                ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Retrieves data from table "Delivery"
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection object</param>
    ''' <param name="stTransaction">SQL Transaction or "Nothing"</param>
    ''' <param name="lngfldDeliveryID">Primary key of the record to find</param>
    ''' <returns>
    ''' If succsesful, an DataTable object, else Nothing
    ''' </returns>
    Friend Shared Function GetDataTable(
        ByVal scConnection As SqlConnection,
        ByVal stTransaction As SqlTransaction,
        ByVal lngfldDeliveryID As Long) As clsDtDelivery

        ' This is the by-ID lookup returning a table. No match gives an empty table rather
        ' than Nothing, and errors are thrown as ApplicationException.
        Try

            ' Prepare SQL command text
            Dim strSQL As String =
                "SELECT " & _
                "[fldDeliveryID], " & _
                "[fldDeliveryTruckRegNo], " & _
                "[fldOperatorCode], " & _
                "[fldCustomerID], " & _
                "[fldDeliveryNote], " & _
                "[fldDeliveryDespatchDate] " & _
                "FROM [Delivery] " & _
                "WHERE [fldDeliveryID] = @fldDeliveryID"

            ' Open SQL command
            Using scmData As New SqlCommand(strSQL, scConnection,
                stTransaction)

                ' Create command
                scmData.CommandTimeout = 30
                ' The ID is sent as bigint, taken from the Long argument.
                scmData.Parameters.AddWithValue(
                    "@fldDeliveryID", lngfldDeliveryID)

                ' Create adapter
                Using sdaData As New SqlDataAdapter(scmData)

                    ' Create data table
                    GetDataTable = New clsDtDelivery

                    ' Fill data table
                    sdaData.Fill(GetDataTable)
                End Using
            End Using

        Catch psException As System.Threading.ThreadAbortException
            ' Rethrow exception
            Throw

        Catch ex As Exception
            ' Throw new exception
            Throw New ApplicationException(
                "clsDbDelivery.GetDataTable: Error retrieving " &
                "data from table ""Delivery"": " &
                ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Retrieves data from table "Delivery"
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection object</param>
    ''' <param name="stTransaction">SQL Transaction or "Nothing"</param>
    ''' <param name="lngfldDeliveryID">Primary key of the record to find</param>
    ''' <returns>
    ''' If succsesful, an DataTable object, else Nothing
    ''' </returns>
    Friend Shared Function GetDataTableSort(
        ByVal strOrderBy As String,
        ByVal scConnection As SqlConnection,
        ByVal stTransaction As SqlTransaction,
        ByVal lngfldDeliveryID As Long) As clsDtDelivery

        ' The sort clause is checked first, even though it only orders the rows that match
        ' this ID.
        Try

            ' Check sort order clause
            CheckOrderBy(strOrderBy)

            ' Prepare SQL command text
            Dim strSQL As String =
                "SELECT " & _
                "[fldDeliveryID], " & _
                "[fldDeliveryTruckRegNo], " & _
                "[fldOperatorCode], " & _
                "[fldCustomerID], " & _
                "[fldDeliveryNote], " & _
                "[fldDeliveryDespatchDate] " & _
                "FROM [Delivery] " & _
                "WHERE [fldDeliveryID] = @fldDeliveryID " & _
                "ORDER BY " & OrderByTerm(strOrderBy)

            ' Open SQL command
            Using scmData As New SqlCommand(strSQL, scConnection,
                stTransaction)

                ' Create command
                scmData.CommandTimeout = 30
                ' The single parameter name matches the fixed placeholder in the WHERE text
                ' above.
                scmData.Parameters.AddWithValue(
                    "@fldDeliveryID", lngfldDeliveryID)

                ' Create adapter
                Using sdaData As New SqlDataAdapter(scmData)

                    ' Create data table
                    GetDataTableSort = New clsDtDelivery

                    ' Fill data table
                    sdaData.Fill(GetDataTableSort)
                End Using
            End Using

        Catch psException As System.Threading.ThreadAbortException
            ' Rethrow exception
            Throw

        Catch ex As Exception
            ' Throw new exception
            Throw New ApplicationException(
                "clsDbDelivery.GetDataTable: Error retrieving " &
                "data from table ""Delivery"": " &
                ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Retrieves data from table "Delivery"
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection object</param>
    ''' <param name="stTransaction">SQL Transaction or "Nothing"</param>
    ''' <returns>
    ''' If succsesful, an DataSet object, else Nothing
    ''' </returns>
    ''' <remarks>
    ''' This function retrieves all records from a single
    ''' table.
    ''' </remarks>
    Friend Shared Function GetDataSet(
        ByVal scConnection As SqlConnection,
        ByVal stTransaction As SqlTransaction) As clsDsDelivery

        ' The rows are filled into the table named "Delivery" in the data set. If
        ' clsDsDelivery has no table with that name, the adapter adds one, and callers reading
        ' a typed table would then find it empty.
        Try

            ' Initialise variables
            Dim strSQL As String

            ' Prepare SQL command text
            strSQL = "SELECT " & _
                "[fldDeliveryID], " & _
                "[fldDeliveryTruckRegNo], " & _
                "[fldOperatorCode], " & _
                "[fldCustomerID], " & _
                "[fldDeliveryNote], " & _
                "[fldDeliveryDespatchDate] " & _
                "FROM [Delivery]"

            ' Open SQL command
            Using scmData As New SqlCommand(strSQL, scConnection,
                stTransaction)

                ' Create command
                scmData.CommandTimeout = 30

                ' Create adapter
                Using sdaData As New SqlDataAdapter(scmData)

                    ' Create data set
                    GetDataSet = New clsDsDelivery

                    ' Fill data set
                    sdaData.Fill(GetDataSet, "Delivery")
                End Using
            End Using

        Catch psException As System.Threading.ThreadAbortException
            ' Rethrow exception
            Throw

        Catch ex As Exception
            ' Throw new exception
            Throw New ApplicationException(
                "clsDbDelivery.GetDataSet: Error retrieving " &
                "data from table ""Delivery"": " &
                ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Retrieves data from table "Delivery"
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection object</param>
    ''' <param name="stTransaction">SQL Transaction or "Nothing"</param>
    ''' <returns>
    ''' If succsesful, an DataSet object, else Nothing
    ''' </returns>
    ''' <remarks>
    ''' This function retrieves all records from a single
    ''' table. 
    ''' </remarks>
    Friend Shared Function GetDataSetSort(
        ByVal strOrderBy As String,
        ByVal scConnection As SqlConnection,
        ByVal stTransaction As SqlTransaction) As clsDsDelivery

        ' The check runs before the SQL is built.
        Try

            ' Initialise variables
            Dim strSQL As String

            ' Check sort order clause
            CheckOrderBy(strOrderBy)

            ' Prepare SQL command text
            strSQL = "SELECT " & _
                "[fldDeliveryID], " & _
                "[fldDeliveryTruckRegNo], " & _
                "[fldOperatorCode], " & _
                "[fldCustomerID], " & _
                "[fldDeliveryNote], " & _
                "[fldDeliveryDespatchDate] " & _
                "FROM [Delivery] " & _
                "ORDER BY " & OrderByTerm(strOrderBy)

            ' Open SQL command
            Using scmData As New SqlCommand(strSQL, scConnection,
                stTransaction)

                ' Create command
                scmData.CommandTimeout = 30

                ' Create adapter
                Using sdaData As New SqlDataAdapter(scmData)

                    ' Create data set
                    GetDataSetSort = New clsDsDelivery

                    ' Fill data set
                    sdaData.Fill(GetDataSetSort, "Delivery")
                End Using
            End Using

        Catch psException As System.Threading.ThreadAbortException
            ' Rethrow exception
            Throw

        Catch ex As Exception
            ' Throw new exception
            Throw New ApplicationException(
                "clsDbDelivery.GetDataSet: Error retrieving " &
                "data from table ""Delivery"": " &
                ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Retrieves data from table "Delivery"
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection object</param>
    ''' <param name="stTransaction">SQL Transaction or "Nothing"</param>
    ''' <param name="aspParams">An array of parameters used to match records</param>
    ''' <returns>
    ''' If succsesful, an DataSet object, else Nothing
    ''' </returns>
    ''' <remarks>
    ''' This function retrieves all records, that match 
    ''' the specified search criteria. This function uses a single
    ''' table. 
    ''' </remarks>
    Friend Shared Function GetDataSet(
        ByVal scConnection As SqlConnection,
        ByVal stTransaction As SqlTransaction,
        ByVal ParamArray aspParams() As SqlParameter) As clsDsDelivery

        ' The filtering follows the GetDataTable rules: equality only, every condition joined
        ' with AND, and no WHERE clause when no parameters are passed.
        Try

            ' Initialise variables
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim astrCommand As New List(Of String)

            ' Prepare SQL command text
            strSQL = "SELECT " & _
                "[fldDeliveryID], " & _
                "[fldDeliveryTruckRegNo], " & _
                "[fldOperatorCode], " & _
                "[fldCustomerID], " & _
                "[fldDeliveryNote], " & _
                "[fldDeliveryDespatchDate] " & _
                "FROM [Delivery]"

            ' Loop through parameters
            For Each aspParam In aspParams

                ' Check parameter name
                If Not aspParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException(
                        "Parameter name missing leading '@'. " &
                        "Parameter: " & aspParam.ParameterName)

                ' Add parameter to WHERE clause
                astrCommand.Add("[" & aspParam.ParameterName.Trim(
                    New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next

            ' Check for parameters
            If astrCommand.Count > 0 Then _
                strSQL &= " WHERE " &
                    Join(astrCommand.ToArray, " AND ")

            ' Open SQL command
            Using scmData As New SqlCommand(strSQL, scConnection,
                stTransaction)

                ' Create command
                scmData.CommandTimeout = 30
                ' Each parameter object joins this command's collection, so the same objects
                ' cannot be added to another command while this one holds them.
                scmData.Parameters.AddRange(aspParams)

                ' Create adapter
                Using sdaData As New SqlDataAdapter(scmData)

                    ' Create data set
                    GetDataSet = New clsDsDelivery

                    ' Fill data set
                    sdaData.Fill(GetDataSet, "Delivery")
                End Using
            End Using

        Catch psException As System.Threading.ThreadAbortException
            ' Rethrow exception
            Throw

        Catch ex As Exception
            ' Throw new exception
            Throw New ApplicationException(
                "clsDbDelivery.GetDataSet: Error retrieving " &
                "data from table ""Delivery"": " &
                ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Retrieves data from table "Delivery"
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection object</param>
    ''' <param name="stTransaction">SQL Transaction or "Nothing"</param>
    ''' <param name="aspParams">An array of parameters used to match records</param>
    ''' <returns>
    ''' If succsesful, an DataSet object, else Nothing
    ''' </returns>
    ''' <remarks>
    ''' This function retrieves all records, that match 
    ''' the specified search criteria. This function uses a single
    ''' table. 
    ''' </remarks>
    Friend Shared Function GetDataSetSort(
        ByVal strOrderBy As String,
        ByVal scConnection As SqlConnection,
        ByVal stTransaction As SqlTransaction,
        ByVal ParamArray aspParams() As SqlParameter) As clsDsDelivery

        ' The filter and sort are built as in GetDataTableSort. The rows are then filled into
        ' the "Delivery" table of a new data set.
        Try

            ' Initialise variables
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim astrCommand As New List(Of String)

            ' Prepare SQL command text
            strSQL = "SELECT " & _
                "[fldDeliveryID], " & _
                "[fldDeliveryTruckRegNo], " & _
                "[fldOperatorCode], " & _
                "[fldCustomerID], " & _
                "[fldDeliveryNote], " & _
                "[fldDeliveryDespatchDate] " & _
                "FROM [Delivery]"

            ' Loop through parameters
            For Each aspParam In aspParams

                ' Check parameter name
                If Not aspParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException(
                        "Parameter name missing leading '@'. " &
                        "Parameter: " & aspParam.ParameterName)

                ' Add parameter to WHERE clause
                astrCommand.Add("[" & aspParam.ParameterName.Trim(
                    New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next

            ' Check for parameters
            If astrCommand.Count > 0 Then _
                strSQL &= " WHERE " &
                    Join(astrCommand.ToArray, " AND ")

            ' Add sort order clause
            CheckOrderBy(strOrderBy)
            ' The clause is appended only after CheckOrderBy has run on the line above. Keep
            ' that order if these lines are moved.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Open SQL command
            Using scmData As New SqlCommand(strSQL, scConnection,
                stTransaction)

                ' Create command
                scmData.CommandTimeout = 30
                ' All filter parameters are attached after the SQL text is complete, so a
                ' failed check leaves them unattached.
                scmData.Parameters.AddRange(aspParams)

                ' Create adapter
                Using sdaData As New SqlDataAdapter(scmData)

                    ' Create data set
                    GetDataSetSort = New clsDsDelivery

                    ' Fill data set
                    sdaData.Fill(GetDataSetSort, "Delivery")
                End Using
            End Using

        Catch psException As System.Threading.ThreadAbortException
            ' Rethrow exception
            Throw

        Catch ex As Exception
            ' Throw new exception
            Throw New ApplicationException(
                "clsDbDelivery.GetDataSet: Error retrieving " &
                "data from table ""Delivery"": " &
                ex.Message, ex)
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Rejects sort order clauses that contain anything other than
    ''' column names, brackets, commas, dots and whitespace
    ''' </summary>
    Private Shared Sub CheckOrderBy(ByVal strOrderBy As String)
        ' An empty clause leaves the rows unsorted. Only column names, each with an optional
        ' ASC or DESC, are allowed. So "[fldDeliveryDespatchDate] DESC, [fldDeliveryID]"
        ' passes, but "LEN(fldDeliveryNote)" fails on its parentheses. A quote, semicolon,
        ' '@' or hyphen also fails, even inside brackets. The ArgumentException thrown here
        ' reaches callers wrapped in an ApplicationException.
        If strOrderBy IsNot Nothing AndAlso
            Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then _
            Throw New ArgumentException(
                "Invalid sort order clause: " & strOrderBy)
    End Sub

End Class
