' Builds and runs SELECT queries over the four columns of the PalletDetails table and returns the
' rows as a typed dataset (clsDsPalletDetails), a typed table (clsDtPalletDetails) or a single
' typed row (clsDrPalletDetails). The filtered variants turn the names of caller-supplied
' SqlParameters into column comparisons joined with AND. Each parameter name serves as the column
' name, and its value is sent as a real query parameter; the "Like" variants compare string values
' with LIKE instead of "=". The dataset methods open and close their own connection from
' modGlobals.Connection.PcsConnectionString, while the row and table methods run on a connection
' the caller passes in. Every ORDER BY text goes through CheckPalletDetailsOrderBy before it is
' appended, and every failure except a thread abort is rethrown as an ApplicationException that
' keeps the original as its inner exception.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports PlantControlSystemManager.modGlobals


Partial Friend NotInheritable Class clsDbPalletDetails

    #Region " Retrieve methods returning a clsDsTableName "
        ''' <summary>
        ''' Queries the database and returns a clsDsPalletDetails containing the
        ''' retrieved data. The search criteria are given in the aspParams restriction
        ''' parameter array.
        ''' </summary>
        ''' <param name="aspParams">Array with parameters defining the restriction of the query (WHERE clause)</param>
        Friend Shared Overloads Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsPalletDetails
            ' The whole body sits inside one Try, so a failure while building the text, connecting
            ' or filling is reported through the same wrapped ApplicationException at the end.
            Try
                ' Collects one "[column] = @name" condition per parameter. It stays empty when no
                ' parameters are passed, and the query then returns every row of the table.
                Dim astrSql As New List(Of String)

                ' Define query string
                Dim strSql As String = "SELECT " & _
                    "[fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] " & _
                    "FROM [PalletDetails]"

                ' Parse parameter array, and construct SQL command line using the names
                ' of given parameters
                For Each spParam As SqlParameter In aspParams
                    ' Each name must begin with "@", because the same name is used both as the
                    ' placeholder in the SQL text and, with the "@" removed, as the column name. A
                    ' bad name stops the call before any connection is opened.
                    If Not spParam.ParameterName.StartsWith("@") Then
                        ' This exception is raised inside the Try, so the catch at the end wraps
                        ' it again, and the caller sees the method prefix followed by this
                        ' message.
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                       spParam.ParameterName)
                    End If
                    ' Trim removes "@" from both ends of the name, so "@fldPalletID" yields the
                    ' condition "[fldPalletID] = @fldPalletID". The parameter therefore has to be
                    ' named after a column of PalletDetails for the query to run.
                    astrSql.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                                spParam.ParameterName)
                Next
        
                ' Add WHERE clause if required
                If astrSql.Count > 0 Then
                    ' With parameters @fldPalletID and @fldTransactionID the text becomes "...
                    ' FROM [PalletDetails] WHERE [fldPalletID] = @fldPalletID AND
                    ' [fldTransactionID] = @fldTransactionID", so a row must match every given
                    ' value.
                    strSql &= " WHERE " & Join(astrSql.ToArray, " AND ")
                End If
 
                ' Open database connection
                Using cnSql As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                    ' The connection is opened explicitly before the command is built. The Using
                    ' block closes and disposes it when the Return leaves the block, and also when
                    ' an exception passes through.
                    cnSql.Open()
                    ' Define SQL command object to select records
                    Using cmSql As New SqlCommand(cmdText:=strSql, connection:=cnSql)
                        ' Timeout in seconds for the SELECT. A slower query raises a SqlException,
                        ' which the catch below wraps.
                        cmSql.CommandTimeout = 30
                        ' Associate parameters with SQL command
                        cmSql.Parameters.AddRange(aspParams)
                        ' Define an Adapter and datasource, and load the dataset
                        Using daSql As New SqlDataAdapter(selectCommand:=cmSql)
                            ' A new typed dataset is created on each call, so callers never share
                            ' rows. By this point the SqlParameter objects passed in belong to
                            ' this command's Parameters collection, and a SqlParameter can belong
                            ' to only one collection at a time.
                            Dim oDataSet As New clsDsPalletDetails
                            ' Fill runs the SELECT and loads the rows into the dataset's table
                            ' named "PalletDetails". The returned dataset is never Nothing; when
                            ' no row matches, it simply holds no rows.
                            daSql.Fill(dataSet:=oDataSet, srcTable:="PalletDetails")
                            ' Returning from inside the nested Using blocks disposes the adapter,
                            ' the command and then the connection before the caller receives the
                            ' dataset.
                            Return oDataSet
                        End Using
                    End Using
                    cnSql.Close()
                End Using
        
            Catch exThreadAbort As System.Threading.ThreadAbortException
                ' A ThreadAbortException is rethrown unchanged rather than wrapped, so code that
                ' aborts the thread still sees its own exception type.
                Throw
            Catch ex As Exception
                ' All other failures, including the missing-"@" check above, arrive as an
                ' ApplicationException with the original kept as InnerException and its message
                ' appended.
                Throw New ApplicationException("clsDbPalletDetails.GetDataSet: Error retrieving data from table ""PalletDetails"": " & ex.Message, ex)
            End Try
        End Function

        ''' <summary>
        ''' Uses the same filter building as the ParamArray GetDataSet, then adds an ORDER BY taken
        ''' from strOrderBy. A sort text is required, because CheckPalletDetailsOrderBy rejects both
        ''' Nothing and empty text.
        ''' </summary>
        Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsPalletDetails
            Try
                Dim astrSql As New List(Of String)

                ' Define query string
                Dim strSql As String = "SELECT " & _
                    "[fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] " & _
                    "FROM [PalletDetails]"

                ' Parse parameter array, and construct SQL command line using the names
                ' of given parameters
                For Each spParam As SqlParameter In aspParams
                    ' Same "@" rule as in GetDataSet: a parameter named "fldPalletID" without the
                    ' prefix stops the call here.
                    If Not spParam.ParameterName.StartsWith("@") Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                       spParam.ParameterName)
                    End If
                    ' The condition is built from the parameter name only; the value stays in the
                    ' parameter and is never pasted into the text.
                    astrSql.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                                spParam.ParameterName)
                Next
        
                ' Add WHERE clause if required
                If astrSql.Count > 0 Then
                    ' The filter must come before the sort text appended next. For example, one
                    ' parameter plus a sort gives "... WHERE [fldTransactionID] =
                    ' @fldTransactionID ORDER BY PalletDetailDatetime DESC".
                    strSql &= " WHERE " & Join(astrSql.ToArray, " AND ")
                End If
 
                ' Add ORDER BY 
                strSql &= " ORDER BY " & CheckPalletDetailsOrderBy(strOrderBy)

                ' Open database connection
                Using cnSql As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                    ' The connection is opened only after the SQL text is complete, so an invalid
                    ' ORDER BY or parameter name fails without reaching the database.
                    cnSql.Open()
                    ' Define SQL command object to select records
                    Using cmSql As New SqlCommand(cmdText:=strSql, connection:=cnSql)
                        cmSql.CommandTimeout = 30
                        ' Associate parameters with SQL command
                        cmSql.Parameters.AddRange(aspParams)
                        ' Define an Adapter and datasource, and load the dataset
                        Using daSql As New SqlDataAdapter(selectCommand:=cmSql)
                            Dim oDataSet As New clsDsPalletDetails
                            ' Rows are added to the table in the order the server returns them, so
                            ' the table keeps the requested sort.
                            daSql.Fill(dataSet:=oDataSet, srcTable:="PalletDetails")
                            Return oDataSet
                        End Using
                    End Using
                    cnSql.Close()
                End Using
        
            Catch exThreadAbort As System.Threading.ThreadAbortException
                Throw
            Catch ex As Exception
                Throw New ApplicationException("clsDbPalletDetails.GetDataSet: Error retrieving data from table ""PalletDetails"": " & ex.Message, ex)
            End Try
        End Function

        ''' <summary>
        ''' This variant of the ParamArray GetDataSet matches string parameter values with LIKE, so
        ''' the caller puts any wildcards, such as "%" or "_", into the value itself.
        ''' </summary>
        Friend Shared Overloads Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsPalletDetails
            Try
                Dim astrSql As New List(Of String)

                ' Define query string
                Dim strSql As String = "SELECT " & _
                    "[fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] " & _
                    "FROM [PalletDetails]"

                ' Parse parameter array, and construct SQL command line using the names
                ' of given parameters
                For Each spParam As SqlParameter In aspParams
                    If Not spParam.ParameterName.StartsWith("@") Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                       spParam.ParameterName)
                    End If
                    ' The choice depends on the run-time type of Value, not on DbType. A value of
                    ' "12%" gives "[fldPalletID] LIKE @fldPalletID", while a Long 12, DBNull or a
                    ' Value of Nothing gives "=".
                    If TypeOf spParam.Value Is String Then
                        astrSql.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                                    spParam.ParameterName)
                    Else
                        ' Non-string values keep the exact "=" comparison used by GetDataSet.
                        astrSql.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                                    spParam.ParameterName)
                    End If
                Next
        
                ' Add WHERE clause if required
                If astrSql.Count > 0 Then
                    ' Conditions of both kinds are joined with AND, for example "WHERE
                    ' [fldTransactionID] = @fldTransactionID AND [PalletDetailDatetime] LIKE
                    ' @PalletDetailDatetime" when only the second value is a string.
                    strSql &= " WHERE " & Join(astrSql.ToArray, " AND ")
                End If
 
                ' Open database connection
                Using cnSql As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                    cnSql.Open()
                    ' Define SQL command object to select records
                    Using cmSql As New SqlCommand(cmdText:=strSql, connection:=cnSql)
                        cmSql.CommandTimeout = 30
                        ' Associate parameters with SQL command
                        cmSql.Parameters.AddRange(aspParams)
                        ' Define an Adapter and datasource, and load the dataset
                        Using daSql As New SqlDataAdapter(selectCommand:=cmSql)
                            Dim oDataSet As New clsDsPalletDetails
                            ' Fill works exactly as in GetDataSet. A LIKE pattern that matches
                            ' nothing leaves the table without rows.
                            daSql.Fill(dataSet:=oDataSet, srcTable:="PalletDetails")
                            Return oDataSet
                        End Using
                    End Using
                    cnSql.Close()
                End Using
        
            Catch exThreadAbort As System.Threading.ThreadAbortException
                Throw
            Catch ex As Exception
                Throw New ApplicationException("clsDbPalletDetails.GetDataSet: Error retrieving data from table ""PalletDetails"": " & ex.Message, ex)
            End Try
        End Function

        ''' <summary>
        ''' Combines both variants: string values use LIKE, other values use "=", and the validated
        ''' ORDER BY follows. For example, strOrderBy "fldPalletID, PalletDetailDatetime DESC" sorts
        ''' by pallet ascending and, within a pallet, newest first.
        ''' </summary>
        Friend Shared Overloads Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsPalletDetails
            Try
                Dim astrSql As New List(Of String)

                ' Define query string
                Dim strSql As String = "SELECT " & _
                    "[fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] " & _
                    "FROM [PalletDetails]"

                ' Parse parameter array, and construct SQL command line using the names
                ' of given parameters
                For Each spParam As SqlParameter In aspParams
                    If Not spParam.ParameterName.StartsWith("@") Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                       spParam.ParameterName)
                    End If
                    ' The string test is made per parameter, so one call can mix LIKE and "="
                    ' conditions.
                    If TypeOf spParam.Value Is String Then
                        astrSql.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                                    spParam.ParameterName)
                    Else
                        astrSql.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                                    spParam.ParameterName)
                    End If
                Next
        
                ' Add WHERE clause if required
                If astrSql.Count > 0 Then
                    strSql &= " WHERE " & Join(astrSql.ToArray, " AND ")
                End If
 
                ' Add ORDER BY 
                strSql &= " ORDER BY " & CheckPalletDetailsOrderBy(strOrderBy)

                ' Open database connection
                Using cnSql As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                    cnSql.Open()
                    ' Define SQL command object to select records
                    Using cmSql As New SqlCommand(cmdText:=strSql, connection:=cnSql)
                        cmSql.CommandTimeout = 30
                        ' Associate parameters with SQL command
                        cmSql.Parameters.AddRange(aspParams)
                        ' Define an Adapter and datasource, and load the dataset
                        Using daSql As New SqlDataAdapter(selectCommand:=cmSql)
                            Dim oDataSet As New clsDsPalletDetails
                            ' The rows arrive already filtered and sorted by the server; nothing
                            ' is re-sorted on the client.
                            daSql.Fill(dataSet:=oDataSet, srcTable:="PalletDetails")
                            Return oDataSet
                        End Using
                    End Using
                    cnSql.Close()
                End Using
        
            Catch exThreadAbort As System.Threading.ThreadAbortException
                Throw
            Catch ex As Exception
                Throw New ApplicationException("clsDbPalletDetails.GetDataSet: Error retrieving data from table ""PalletDetails"": " & ex.Message, ex)
            End Try
        End Function

        #End Region

        #Region " Retrieve methods returning a clsDsTableName for a single record "

        ''' <summary>
        ''' Looks up rows by the pair fldPalletID and fldTransactionID, comparing both with "=". The
        ''' result is still a dataset and holds every row matching both values, or none.
        ''' </summary>
        Friend Shared Overloads Function GetDataSet(ByVal lngfldPalletID As Long, ByVal lngfldTransactionID As Long) As clsDsPalletDetails
            Try
                ' Define query string
                Dim strSql As String = "SELECT " & _
                    "[fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] " & _
                    "FROM [PalletDetails] " & _
                    "WHERE [fldPalletID] = @fldPalletID AND [fldTransactionID] = @fldTransactionID"

                ' Open database connection
                Using cnSql As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                    ' This overload needs no "@" checks, because its placeholders are fixed in the
                    ' text above.
                    cnSql.Open()
                    ' Define SQL command object to select records
                    Using cmSql As New SqlCommand(cmdText:=strSql, connection:=cnSql)
                        cmSql.CommandTimeout = 30
                        ' Associate parameters with SQL command
                        cmSql.Parameters.AddWithValue("@fldPalletID", lngfldPalletID)
                        ' AddWithValue infers the parameter type from the Long arguments, so both
                        ' values are sent as bigint.
                        cmSql.Parameters.AddWithValue("@fldTransactionID", lngfldTransactionID)
                        ' Define an Adapter and datasource, and load the dataset
                        Using daSql As New SqlDataAdapter(selectCommand:=cmSql)
                            Dim oDataSet As New clsDsPalletDetails
                            ' An unknown pair of IDs returns a dataset whose table has no rows, so
                            ' callers check the row count rather than testing for Nothing.
                            daSql.Fill(dataSet:=oDataSet, srcTable:="PalletDetails")
                            Return oDataSet
                        End Using
                    End Using
                    cnSql.Close()
                End Using
        
            Catch exThreadAbort As System.Threading.ThreadAbortException
                Throw
            Catch ex As Exception
                Throw New ApplicationException("clsDbPalletDetails.GetDataSet: Error retrieving data from table ""PalletDetails"": " & ex.Message, ex)
            End Try
        End Function

        ''' <summary>
        ''' The same lookup by both IDs, with the validated ORDER BY appended to the fixed WHERE
        ''' text. CheckPalletDetailsOrderBy runs while the string is built, so a bad sort text
        ''' throws before any connection opens.
        ''' </summary>
        Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String, ByVal lngfldPalletID As Long, ByVal lngfldTransactionID As Long) As clsDsPalletDetails
            Try
                ' Define query string
                Dim strSql As String = "SELECT " & _
                    "[fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] " & _
                    "FROM [PalletDetails] " & _
                    "WHERE [fldPalletID] = @fldPalletID AND [fldTransactionID] = @fldTransactionID " & _
                    "ORDER BY " & CheckPalletDetailsOrderBy(strOrderBy)

                ' Open database connection
                Using cnSql As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                    cnSql.Open()
                    ' Define SQL command object to select records
                    Using cmSql As New SqlCommand(cmdText:=strSql, connection:=cnSql)
                        cmSql.CommandTimeout = 30
                        ' Associate parameters with SQL command
                        cmSql.Parameters.AddWithValue("@fldPalletID", lngfldPalletID)
                        cmSql.Parameters.AddWithValue("@fldTransactionID", lngfldTransactionID)
                        ' Define an Adapter and datasource, and load the dataset
                        Using daSql As New SqlDataAdapter(selectCommand:=cmSql)
                            Dim oDataSet As New clsDsPalletDetails
                            ' With both IDs fixed, the sort only matters if more than one row
                            ' shares the pair.
                            daSql.Fill(dataSet:=oDataSet, srcTable:="PalletDetails")
                            Return oDataSet
                        End Using
                    End Using
                    cnSql.Close()
                End Using
        
            Catch exThreadAbort As System.Threading.ThreadAbortException
                Throw
            Catch ex As Exception
                Throw New ApplicationException("clsDbPalletDetails.GetDataSet: Error retrieving data from table ""PalletDetails"": " & ex.Message, ex)
            End Try
        End Function

        #End Region

        #Region " Retrieve record methods returning a clsDsTableName "

        ''' <summary>
        ''' Same query and parameters as GetDataSet(Long, Long); only the method name in the wrapped
        ''' error message differs.
        ''' </summary>
        Friend Shared Overloads Function GetRecord(ByVal lngfldPalletID As Long, ByVal lngfldTransactionID As Long) As clsDsPalletDetails
            Try
                ' Define query string
                Dim strSql As String = "SELECT " & _
                    "[fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] " & _
                    "FROM [PalletDetails] " & _
                    "WHERE [fldPalletID] = @fldPalletID AND [fldTransactionID] = @fldTransactionID"

                ' Open database connection
                Using cnSql As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                    cnSql.Open()
                    ' Define SQL command object to select records
                    Using cmSql As New SqlCommand(cmdText:=strSql, connection:=cnSql)
                        cmSql.CommandTimeout = 30
                        ' Associate parameters with SQL command
                        cmSql.Parameters.AddWithValue("@fldPalletID", lngfldPalletID)
                        cmSql.Parameters.AddWithValue("@fldTransactionID", lngfldTransactionID)
                        ' Define an Adapter and datasource, and load the dataset
                        Using daSql As New SqlDataAdapter(selectCommand:=cmSql)
                            Dim oDataSet As New clsDsPalletDetails
                            daSql.Fill(dataSet:=oDataSet, srcTable:="PalletDetails")
                            ' The dataset is returned even when it is empty; a missing record is
                            ' not reported as an error.
                            Return oDataSet
                        End Using
                    End Using
                    cnSql.Close()
                End Using
        
            Catch exThreadAbort As System.Threading.ThreadAbortException
                Throw
            Catch ex As Exception
                Throw New ApplicationException("clsDbPalletDetails.GetRecord: Error retrieving data from table ""PalletDetails"": " & ex.Message, ex)
            End Try
        End Function

        ''' <summary>
        ''' Uses the same WHERE construction as the ParamArray GetDataSet and returns a dataset.
        ''' With no parameters it returns the whole table, not one record.
        ''' </summary>
        Friend Shared Overloads Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsPalletDetails
            Try
                Dim astrSql As New List(Of String)

                ' Define query string
                Dim strSql As String = "SELECT " & _
                    "[fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] " & _
                    "FROM [PalletDetails]"

                ' Parse parameter array, and construct SQL command line using the names
                ' of given parameters
                For Each spParam As SqlParameter In aspParams
                    If Not spParam.ParameterName.StartsWith("@") Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                       spParam.ParameterName)
                    End If
                    ' For example, a parameter named "@fldPalletCartonSold" adds
                    ' "[fldPalletCartonSold] = @fldPalletCartonSold".
                    astrSql.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                                spParam.ParameterName)
                Next
        
                ' Add WHERE clause if required
                If astrSql.Count > 0 Then
                    strSql &= " WHERE " & Join(astrSql.ToArray, " AND ")
                End If
 
                ' Open database connection
                Using cnSql As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                    cnSql.Open()
                    ' Define SQL command object to select records
                    Using cmSql As New SqlCommand(cmdText:=strSql, connection:=cnSql)
                        cmSql.CommandTimeout = 30
                        ' Associate parameters with SQL command
                        cmSql.Parameters.AddRange(aspParams)
                        ' Define an Adapter and datasource, and load the dataset
                        Using daSql As New SqlDataAdapter(selectCommand:=cmSql)
                            Dim oDataSet As New clsDsPalletDetails
                            daSql.Fill(dataSet:=oDataSet, srcTable:="PalletDetails")
                            Return oDataSet
                        End Using
                    End Using
                    cnSql.Close()
                End Using
        
            Catch exThreadAbort As System.Threading.ThreadAbortException
                Throw
            Catch ex As Exception
                Throw New ApplicationException("clsDbPalletDetails.GetRecord: Error retrieving data from table ""PalletDetails"": " & ex.Message, ex)
            End Try
        End Function

        ''' <summary>
        ''' LIKE form of the ParamArray GetRecord: string values are matched with LIKE, and all
        ''' other values with "=".
        ''' </summary>
        Friend Shared Overloads Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsPalletDetails
            Try
                Dim astrSql As New List(Of String)

                ' Define query string
                Dim strSql As String = "SELECT " & _
                    "[fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] " & _
                    "FROM [PalletDetails]"

                ' Parse parameter array, and construct SQL command line using the names
                ' of given parameters
                For Each spParam As SqlParameter In aspParams
                    If Not spParam.ParameterName.StartsWith("@") Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                       spParam.ParameterName)
                    End If
                    ' As in GetDataSetLike, only a Value whose run-time type is String switches to
                    ' LIKE.
                    If TypeOf spParam.Value Is String Then
                        astrSql.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                                    spParam.ParameterName)
                    Else
                        astrSql.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                                    spParam.ParameterName)
                    End If
                Next
        
                ' Add WHERE clause if required
                If astrSql.Count > 0 Then
                    strSql &= " WHERE " & Join(astrSql.ToArray, " AND ")
                End If
 
                ' Open database connection
                Using cnSql As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                    cnSql.Open()
                    ' Define SQL command object to select records
                    Using cmSql As New SqlCommand(cmdText:=strSql, connection:=cnSql)
                        cmSql.CommandTimeout = 30
                        ' Associate parameters with SQL command
                        cmSql.Parameters.AddRange(aspParams)
                        ' Define an Adapter and datasource, and load the dataset
                        Using daSql As New SqlDataAdapter(selectCommand:=cmSql)
                            Dim oDataSet As New clsDsPalletDetails
                            daSql.Fill(dataSet:=oDataSet, srcTable:="PalletDetails")
                            Return oDataSet
                        End Using
                    End Using
                    cnSql.Close()
                End Using
        
            Catch exThreadAbort As System.Threading.ThreadAbortException
                Throw
            Catch ex As Exception
                Throw New ApplicationException("clsDbPalletDetails.GetRecord: Error retrieving data from table ""PalletDetails"": " & ex.Message, ex)
            End Try
        End Function

        #End Region

        #Region " Retrieve typed datarow "

        ''' <summary>
        ''' Runs the unfiltered SELECT on the caller's connection and returns only the first row
        ''' read, or Nothing when the table is empty. Without an ORDER BY, the server decides which
        ''' row comes first.
        ''' </summary>
        Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrPalletDetails
            Try
                Dim drReturn As clsDrPalletDetails = Nothing
                Dim strSql As String = "SELECT " & _
                    "[fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] " & _
                    "FROM [PalletDetails]"

                ' The connection belongs to the caller and is not disposed here.
                ' SqlDataAdapter.Fill opens it if it is closed and closes it again afterwards, and
                ' it leaves an already open connection open.
                Using cmSql As New SqlCommand(strSql, scConnection)
                    cmSql.CommandTimeout = 30
                    Using daSql As New SqlDataAdapter(cmSql)
                        Using dtReturn As New clsDtPalletDetails
                            ' Fill loads straight into the typed table, so the selected columns
                            ' map by name onto its typed columns.
                            daSql.Fill(dtReturn)
                            If dtReturn.Rows.Count > 0 Then
                                ' Rows(0) is cast to the typed row class. If the table's rows were
                                ' not clsDrPalletDetails, the InvalidCastException would be
                                ' wrapped by the catch below.
                                drReturn = CType(dtReturn.Rows(0), clsDrPalletDetails)
                            End If
                        End Using
                    End Using
                End Using

                ' drReturn is still Nothing when no row was read, so callers have to test for
                ' Nothing before use.
                Return drReturn

            Catch exThreadAbort As System.Threading.ThreadAbortException
                Throw
            Catch ex As Exception
                Throw New ApplicationException("clsDbPalletDetails.GetDataRow: Error retrieving data from table ""PalletDetails"": " & ex.Message, ex)
            End Try
        End Function

        ''' <summary>
        ''' Filtered form of GetDataRow: builds the same "=" conditions as GetDataSet from the
        ''' parameters and returns the first matching row, or Nothing.
        ''' </summary>
        Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDrPalletDetails
            Try
                Dim drReturn As clsDrPalletDetails = Nothing
                Dim astrSql As New List(Of String)

                Dim strSql As String = "SELECT " & _
                    "[fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] " & _
                    "FROM [PalletDetails]"

                ' Parse parameter array, and construct SQL command line using the names
                ' of given parameters
                For Each spParam As SqlParameter In aspParams
                    If Not spParam.ParameterName.StartsWith("@") Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                       spParam.ParameterName)
                    End If
                    ' The same name-to-column mapping applies: "@fldTransactionID" compares the
                    ' column fldTransactionID.
                    astrSql.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                                spParam.ParameterName)
                Next
        
                ' Add WHERE clause if required
                If astrSql.Count > 0 Then
                    strSql &= " WHERE " & Join(astrSql.ToArray, " AND ")
                End If
 
                Using cmSql As New SqlCommand(strSql, scConnection)
                    cmSql.CommandTimeout = 30
                    ' The parameters are attached after the command exists and before Fill, so
                    ' each placeholder in the WHERE text finds its value by name.
                    cmSql.Parameters.AddRange(aspParams)
                    Using daSql As New SqlDataAdapter(cmSql)
                        Using dtReturn As New clsDtPalletDetails
                            daSql.Fill(dtReturn)
                            If dtReturn.Rows.Count > 0 Then
                                ' Only the first matching row is kept, even when several rows
                                ' satisfy all conditions.
                                drReturn = CType(dtReturn.Rows(0), clsDrPalletDetails)
                            End If
                        End Using
                    End Using
                End Using

                Return drReturn

            Catch exThreadAbort As System.Threading.ThreadAbortException
                Throw
            Catch ex As Exception
                Throw New ApplicationException("clsDbPalletDetails.GetDataRow: Error retrieving data from table ""PalletDetails"": " & ex.Message, ex)
            End Try
        End Function

        Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDrPalletDetails
            Try
                Dim drReturn As clsDrPalletDetails = Nothing
                Dim astrSql As New List(Of String)

                Dim strSql As String = "SELECT " & _
                    "[fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] " & _
                    "FROM [PalletDetails]"

                ' Parse parameter array, and construct SQL command line using the names
                ' of given parameters
                For Each spParam As SqlParameter In aspParams
                    If Not spParam.ParameterName.StartsWith("@") Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                       spParam.ParameterName)
                    End If
                    ' The decision rests on the value's run-time type alone, just as in the
                    ' dataset variants.
                    If TypeOf spParam.Value Is String Then
                        astrSql.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                                    spParam.ParameterName)
                    Else
                        astrSql.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                                    spParam.ParameterName)
                    End If
                Next
        
                ' Add WHERE clause if required
                If astrSql.Count > 0 Then
                    strSql &= " WHERE " & Join(astrSql.ToArray, " AND ")
                End If
 
                Using cmSql As New SqlCommand(strSql, scConnection)
                    cmSql.CommandTimeout = 30
                    cmSql.Parameters.AddRange(aspParams)
                    Using daSql As New SqlDataAdapter(cmSql)
                        Using dtReturn As New clsDtPalletDetails
                            daSql.Fill(dtReturn)
                            If dtReturn.Rows.Count > 0 Then
                                ' A LIKE pattern may match several rows. Only the first one read
                                ' is returned, and the rest are discarded with the table.
                                drReturn = CType(dtReturn.Rows(0), clsDrPalletDetails)
                            End If
                        End Using
                    End Using
                End Using

                Return drReturn

            Catch exThreadAbort As System.Threading.ThreadAbortException
                Throw
            Catch ex As Exception
                Throw New ApplicationException("clsDbPalletDetails.GetDataRow: Error retrieving data from table ""PalletDetails"": " & ex.Message, ex)
            End Try
        End Function

        ''' <summary>
        ''' Reads the row for one fldPalletID and fldTransactionID pair on the caller's connection,
        ''' returning Nothing when that pair is absent.
        ''' </summary>
        Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal lngfldPalletID As Long, ByVal lngfldTransactionID As Long) As clsDrPalletDetails
            Try
                Dim drReturn As clsDrPalletDetails = Nothing
                Dim strSql As String = "SELECT " & _
                    "[fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] " & _
                    "FROM [PalletDetails] " & _
                    "WHERE [fldPalletID] = @fldPalletID AND [fldTransactionID] = @fldTransactionID"

                Using cmSql As New SqlCommand(strSql, scConnection)
                    cmSql.CommandTimeout = 30
                    cmSql.Parameters.AddWithValue("@fldPalletID", lngfldPalletID)
                    ' Both values are sent as bigint parameters, inferred by AddWithValue from the
                    ' Long arguments.
                    cmSql.Parameters.AddWithValue("@fldTransactionID", lngfldTransactionID)
                    Using daSql As New SqlDataAdapter(cmSql)
                        Using dtReturn As New clsDtPalletDetails
                            daSql.Fill(dtReturn)
                            If dtReturn.Rows.Count > 0 Then
                                ' When several rows share the pair, only the first one read is
                                ' returned.
                                drReturn = CType(dtReturn.Rows(0), clsDrPalletDetails)
                            End If
                        End Using
                    End Using
                End Using

                Return drReturn

            Catch exThreadAbort As System.Threading.ThreadAbortException
                Throw
            Catch ex As Exception
                Throw New ApplicationException("clsDbPalletDetails.GetDataRow: Error retrieving data from table ""PalletDetails"": " & ex.Message, ex)
            End Try
        End Function

        #End Region

        #Region " Retrieve methods returning a typed datatable "

        ''' <summary>
        ''' Returns every PalletDetails row as a typed table, using the caller's connection. Unlike
        ''' in GetDataRow, the table is not inside a Using block here; it is handed to the caller.
        ''' </summary>
        Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDtPalletDetails
            Try
                ' Starts as Nothing, but every path that reaches the Return has already assigned a
                ' new table.
                Dim dtReturn As clsDtPalletDetails = Nothing

                Dim strSql As String = "SELECT " & _
                    "[fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] " & _
                    "FROM [PalletDetails]"

                Using cmSql As New SqlCommand(strSql, scConnection)
                    cmSql.CommandTimeout = 30
                    Using daSql As New SqlDataAdapter(cmSql)
                        dtReturn = New clsDtPalletDetails
                        ' An empty PalletDetails table yields a typed table with no rows, not
                        ' Nothing.
                        daSql.Fill(dtReturn)
                    End Using
                End Using

                Return dtReturn

            Catch exThreadAbort As System.Threading.ThreadAbortException
                Throw
            Catch ex As Exception
                Throw New ApplicationException("clsDbPalletDetails.GetDataTable: Error retrieving data from table ""PalletDetails"": " & ex.Message, ex)
            End Try
        End Function

        ''' <summary>
        ''' Sorted form of GetDataTable. It takes the sort text before the connection, the reverse
        ''' of the order GetDataRow uses for its connection and parameters.
        ''' </summary>
        Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDtPalletDetails
            Try
                Dim dtReturn As clsDtPalletDetails = Nothing

                ' The sort text is validated while this string is built, so an invalid value
                ' throws before the command is created.
                Dim strSql As String = "SELECT " & _
                    "[fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] " & _
                    "FROM [PalletDetails] " & _
                    "ORDER BY " & CheckPalletDetailsOrderBy(strOrderBy)

                Using cmSql As New SqlCommand(strSql, scConnection)
                    cmSql.CommandTimeout = 30
                    Using daSql As New SqlDataAdapter(cmSql)
                        dtReturn = New clsDtPalletDetails
                        daSql.Fill(dtReturn)
                    End Using
                End Using

                ' Rows keep the order set by the ORDER BY, because Fill appends them as they are
                ' read.
                Return dtReturn

            Catch exThreadAbort As System.Threading.ThreadAbortException
                Throw
            Catch ex As Exception
                Throw New ApplicationException("clsDbPalletDetails.GetDataTable: Error retrieving data from table ""PalletDetails"": " & ex.Message, ex)
            End Try
        End Function

        #End Region

        ' Accepts only column names, optionally qualified and followed by ASC or DESC
        Private Shared Function CheckPalletDetailsOrderBy(ByVal strOrderBy As String) As String
            ' Nothing fails the test immediately through OrElse, so Regex.IsMatch never receives a
            ' null. The pattern allows one or more comma-separated items, each made of letters,
            ' digits, underscores, dots and square brackets, optionally followed by whitespace and
            ' ASC or DESC in any case.
            If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, _
                "^\s*[\w\.\[\]]+(\s+(ASC|DESC))?(\s*,\s*[\w\.\[\]]+(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
                ' For example, "[PalletDetailDatetime] desc, fldPalletID" passes, while
                ' "fldPalletID DESC NULLS" and "fldPalletID + 1" fail because extra words and
                ' operator characters match neither an item nor the ASC/DESC part. An empty string
                ' also fails, since each item needs at least one character.
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            ' The text is returned unchanged, keeping the caller's spacing and case, and each
            ' caller appends it straight after "ORDER BY ".
            Return strOrderBy
        End Function

    End Class
