Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbProducer
    ''' <summary>
    ''' Fills the specified <see cref="DataSet" /> with the results returned from 
    ''' <see cref="SqlDataAdapter.Fill(System.Data.DataSet)" /> from the specified 
    ''' connection and from the specified LIKE comparison parameters.</summary>
    ''' <param name="dsDataSet">Specified <see cref="DataSet" /> to fill.</param>
    ''' <param name="strOrderBy">String containing the field name to sort by.</param>
    ''' <param name="scConnection">Specified <see cref="SqlConnection" /> to 
    ''' connect to the source database.</param>
    ''' <param name="aspParams">LIKE comparison parameters containing FieldName/Value 
    ''' pairs.</param>
    ''' <exception cref="System.ApplicationException">An exception will occurred if 
    ''' there is error filling the data set.</exception>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
    ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        ' String values are compared with LIKE exactly as given and no wildcards are added. A
        ' partial match needs '%' or '_' in the value itself. ThreadAbortException is rethrown
        ' unchanged so an abort is not reported as a data error; every other failure is wrapped in
        ' an ApplicationException that keeps the original as its inner exception.
        Try

            Dim strSql As String
            Dim spParam As SqlParameter
            Dim aWhereFragments As New List(Of String)

            strSql = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer]"

            ' Parse parameters
            For Each spParam In aspParams
                ' The same name is both the SQL placeholder and, without its '@', the column name.
                ' A name without the prefix could not be bound, so it is refused. This exception
                ' is caught by the Catch below and wrapped again, so callers find it as the inner
                ' exception.
                If (spParam.ParameterName.StartsWith("@") = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                    "Parameter: " & spParam.ParameterName)
                Else
                    ' Handle the comparison as a field has "LIKE" parameters as ensure it
                    If TypeOf spParam.Value Is String Then
                        ' String fields use 'LIKE' comparisons to ensure case insensitive
                        ' matching. If you will not be dealing with UPPER 8-bit characters
                        ' then you can use the more efficient '=' comparison instead.
                        aWhereFragments.Add("[" & spParam.ParameterName.Trim("@"c) & _
                            "] LIKE " & spParam.ParameterName)
                    Else
                        ' The choice follows the runtime type of Value, not SqlDbType, so DBNull
                        ' and non-string values use '='. Under SQL Server's default ANSI_NULLS
                        ' setting, a DBNull value never matches with '=', so that criterion
                        ' returns no rows.
                        aWhereFragments.Add("[" & spParam.ParameterName.Trim("@"c) & _
                            "] = " & spParam.ParameterName)
                    End If
                End If
            Next

            ' Concatenate all parameters with WHERE and ANDs
            If (aWhereFragments.Count > 0) Then
                ' Criteria are joined with AND, so a row must satisfy every parameter. With no
                ' parameters there is no WHERE, and every Producer row is loaded.
                strSql &= " WHERE " & Join(aWhereFragments.ToArray(), " AND ")
            End If

            ' ORDER BY must come after the WHERE clause. BuildOrderBy throws on an empty sort, so
            ' a sorted overload can't be used unsorted.
            strSql = strSql & " ORDER BY " & BuildOrderBy(strOrderBy)
            ' Define SqlCommand
            Using cmdSelect As New SqlCommand(strSql, scConnection)

                ' Thirty seconds, after which SqlClient cancels the query and the error is wrapped
                ' below.
                cmdSelect.CommandTimeout = 30
                ' The caller's own parameter objects are attached to this command. SqlClient won't
                ' let one SqlParameter sit in two commands' collections at once, so the same
                ' instances can't be passed straight into another call.
                cmdSelect.Parameters.AddRange(aspParams)

                ' Define SqlDataAdapter
                Using daAdapter As New SqlDataAdapter(cmdSelect)

                    ' Fill DataSet with retrieved records
                    daAdapter.Fill(dsDataSet, "Producer")
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException

            ' Do not log exception

            Throw

        Catch ex As Exception

            ' Throw new exception providing detailed information
            Throw New ApplicationException("clsDbProducer.Fill: Error " & _
            "retrieving data from table ""Producer"": " & _
            ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the rows whose ID matches, or none if there is no such ID. No transaction is set, so
    ''' the connection must not have one pending. SqlDataAdapter.Fill opens a closed connection and
    ''' closes it again afterwards, but leaves an already open connection open.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
    ByVal lngfldProducerID As Long)

        ' The catch order matters: ThreadAbortException must be caught before Exception so it is
        ' rethrown as it is and not wrapped.
        Try

            Dim strSql As String

            strSql = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer] WHERE [fldProducerID] = @fldProducerID"

            ' Define SqlCommand
            Using cmdSelect As New SqlCommand(strSql, scConnection)

                cmdSelect.CommandTimeout = 30
                ' The Long value goes to SQL Server as a bigint parameter.
                cmdSelect.Parameters.AddWithValue("@fldProducerID", lngfldProducerID)

                ' Define SqlDataAdapter
                Using daAdapter As New SqlDataAdapter(cmdSelect)

                    ' Fill DataSet with retrieved records
                    daAdapter.Fill(dsDataSet, "Producer")
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException

            ' Do not log exception

            Throw

        Catch ex As Exception

            ' Throw new exception providing detailed information
            Throw New ApplicationException("clsDbProducer.Fill: Error " & _
            "retrieving data from table ""Producer"": " & _
            ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Fills the specified <see cref="DataSet" /> with the results returned from 
    ''' <see cref="SqlDataAdapter.Fill(System.Data.DataSet)" /> from the specified 
    ''' connection and from the specified comparison parameters.</summary>
    ''' <param name="dsDataSet">Specified <see cref="DataSet" /> to fill.</param>
    ''' <param name="strOrderBy">String containing the field name to sort by.</param>
    ''' <param name="scConnection">Specified <see cref="SqlConnection" /> to 
    ''' connect to the source database.</param>
    ''' <exception cref="System.ApplicationException">An exception will occurred if 
    ''' there is error filling the data set.</exception>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
    ByVal scConnection As SqlConnection, ByVal lngfldProducerID As Long)


        ' Sorting by one ID still runs BuildOrderBy, so an empty sort string throws here even
        ' though only rows for that ID can come back.
        Try

            Dim strSql As String

            strSql = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer] WHERE [fldProducerID] = @fldProducerID"

            strSql = strSql & " ORDER BY " & BuildOrderBy(strOrderBy)

            ' Define SqlCommand
            Using cmdSelect As New SqlCommand(strSql, scConnection)

                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddWithValue("@fldProducerID", lngfldProducerID)

                ' Define SqlDataAdapter
                Using daAdapter As New SqlDataAdapter(cmdSelect)

                    ' Fill DataSet with retrieved records
                    daAdapter.Fill(dsDataSet, "Producer")
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException

            ' Do not log exception

            Throw

        Catch ex As Exception

            ' Throw new exception providing detailed information
            Throw New ApplicationException("clsDbProducer.Fill: Error " & _
            "retrieving data from table ""Producer"": " & _
            ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Loads every row in Producer with no filter. Rows are added to the dataset's existing
    ''' "Producer" table rather than replacing it, and rows whose primary key is already present are
    ''' refreshed. While a transaction is pending on the connection, SqlClient requires
    ''' stTransaction to be that transaction. Nothing is accepted only when none is pending.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction)

        Try

            Dim strSql As String

            strSql = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer]"

            ' Define SqlCommand
            Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)

                cmdSelect.CommandTimeout = 30

                ' Define SqlDataAdapter
                Using daAdapter As New SqlDataAdapter(cmdSelect)

                    ' Fill DataSet with retrieved records
                    daAdapter.Fill(dsDataSet, "Producer")
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException

            ' Do not log exception

            Throw

        Catch ex As Exception

            ' Throw new exception providing detailed information
            Throw New ApplicationException("clsDbProducer.Fill: Error " & _
            "retrieving data from table ""Producer"": " & _
            ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the whole table in the order given by strOrderBy, within the caller's transaction if
    ''' one is given.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
    ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)

        Try

            Dim strSql As String

            strSql = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer]"

            strSql = strSql & " ORDER BY " & BuildOrderBy(strOrderBy)

            ' Define SqlCommand
            Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)

                cmdSelect.CommandTimeout = 30

                ' Define SqlDataAdapter
                Using daAdapter As New SqlDataAdapter(cmdSelect)

                    ' Fill DataSet with retrieved records
                    daAdapter.Fill(dsDataSet, "Producer")
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException

            ' Do not log exception

            Throw

        Catch ex As Exception

            ' Throw new exception providing detailed information
            Throw New ApplicationException("clsDbProducer.Fill: Error " & _
            "retrieving data from table ""Producer"": " & _
            ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Every criterion uses '=' whatever the value type, so strings must match whole values and are
    ''' not treated as patterns. With no parameters the whole table is loaded.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strSql As String
            Dim spParam As SqlParameter
            Dim aWhereFragments As New List(Of String)

            strSql = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer]"

            ' Parse parameters
            For Each spParam In aspParams
                If (spParam.ParameterName.StartsWith("@") = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                    "Parameter: " & spParam.ParameterName)
                Else
                    ' Trim removes every leading and trailing '@', so "@fldProducerCode" becomes
                    ' the column [fldProducerCode]. The rest of the name must be an actual
                    ' Producer column or the server rejects the query.
                    aWhereFragments.Add("[" & spParam.ParameterName.Trim("@"c) & _
                    "] = " & spParam.ParameterName)
                End If
            Next

            ' Concatenate all parameters with WHERE and ANDs
            If (aWhereFragments.Count > 0) Then
                strSql &= " WHERE " & Join(aWhereFragments.ToArray(), " AND ")
            End If

            ' Define SqlCommand
            Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)

                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)

                ' Define SqlDataAdapter
                Using daAdapter As New SqlDataAdapter(cmdSelect)

                    ' Fill DataSet with retrieved records
                    daAdapter.Fill(dsDataSet, "Producer")
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException

            ' Do not log exception

            Throw

        Catch ex As Exception

            ' Throw new exception providing detailed information
            Throw New ApplicationException("clsDbProducer.Fill: Error " & _
            "retrieving data from table ""Producer"": " & _
            ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Fills the specified <see cref="DataSet" /> with the results returned from 
    ''' <see cref="SqlDataAdapter.Fill(System.Data.DataSet)" /> from the specified 
    ''' connection and from the specified comparison parameters.</summary>
    ''' <param name="dsDataSet">Specified <see cref="DataSet" /> to fill.</param>
    ''' <param name="strOrderBy">String containing the field name to sort by.</param>
    ''' <param name="scConnection">Specified <see cref="SqlConnection" /> to 
    ''' connect to the source database.</param>
    ''' <param name="stTransaction">Specified <see cref="SqlTransaction" /> to apply for 
    ''' this operation. Specify Nothing/null if this operation is not within a transaction.
    ''' </param>
    ''' <param name="aspParams">Comparison parameters containing FieldName/Value pairs.</param>
    ''' <exception cref="System.ApplicationException">An exception will occurred if 
    ''' there is error filling the data set.</exception>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
    ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)


        ' Same exact-match filter as the unsorted overload, with the ORDER BY added after the
        ' WHERE clause.
        Try

            Dim strSql As String
            Dim spParam As SqlParameter
            Dim aWhereFragments As New List(Of String)

            strSql = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer]"

            ' Parse parameters
            For Each spParam In aspParams
                If (spParam.ParameterName.StartsWith("@") = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                    "Parameter: " & spParam.ParameterName)
                Else
                    aWhereFragments.Add("[" & spParam.ParameterName.Trim("@"c) & _
                    "] = " & spParam.ParameterName)
                End If
            Next

            ' Concatenate all parameters with WHERE and ANDs
            If (aWhereFragments.Count > 0) Then
                strSql &= " WHERE " & Join(aWhereFragments.ToArray(), " AND ")
            End If

            strSql = strSql & " ORDER BY " & BuildOrderBy(strOrderBy)
            ' Define SqlCommand
            Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)

                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)

                ' Define SqlDataAdapter
                Using daAdapter As New SqlDataAdapter(cmdSelect)

                    ' Fill DataSet with retrieved records
                    daAdapter.Fill(dsDataSet, "Producer")
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException

            ' Do not log exception

            Throw

        Catch ex As Exception

            ' Throw new exception providing detailed information
            Throw New ApplicationException("clsDbProducer.Fill: Error " & _
            "retrieving data from table ""Producer"": " & _
            ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Fills the specified <see cref="DataSet" /> with the results returned from 
    ''' <see cref="SqlDataAdapter.Fill(System.Data.DataSet)" /> from the specified 
    ''' connection and from the specified comparison parameters.</summary>
    ''' <param name="dsDataSet">Specified <see cref="DataSet" /> to fill.</param>
    ''' <param name="scConnection">Specified <see cref="SqlConnection" /> to 
    ''' connect to the source database.</param>
    ''' <param name="stTransaction">Specified <see cref="SqlTransaction" /> to apply for 
    ''' this operation. Specify Nothing/null if this operation is not within a transaction.
    ''' </param>
    ''' <param name="aspParams">LIKE comparison parameters containing FieldName/Value pairs.
    ''' </param>
    ''' <exception cref="System.ApplicationException">An exception will occurred if 
    ''' there is error filling the data set.</exception>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        ' String values are matched with LIKE and others with '='. An empty parameter list loads
        ' the whole table.
        Try

            Dim strSql As String
            Dim spParam As SqlParameter
            Dim aWhereFragments As New List(Of String)

            strSql = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer]"

            ' Parse parameters
            For Each spParam In aspParams
                If (spParam.ParameterName.StartsWith("@") = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                    "Parameter: " & spParam.ParameterName)
                Else
                    ' Handle the comparison as a field has "LIKE" parameters as ensure it
                    If TypeOf spParam.Value Is String Then
                        ' String fields use 'LIKE' comparisons to ensure case insensitive
                        ' matching. If you will not be dealing with UPPER 8-bit characters
                        ' then you can use the more efficient '=' comparison instead.
                        aWhereFragments.Add("[" & spParam.ParameterName.Trim("@"c) & _
                            "] LIKE " & spParam.ParameterName)
                    Else
                        aWhereFragments.Add("[" & spParam.ParameterName.Trim("@"c) & _
                            "] = " & spParam.ParameterName)
                    End If
                End If
            Next

            ' Concatenate all parameters with WHERE and ANDs
            If (aWhereFragments.Count > 0) Then
                strSql &= " WHERE " & Join(aWhereFragments.ToArray(), " AND ")
            End If

            ' Define SqlCommand
            Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)

                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)

                ' Define SqlDataAdapter
                Using daAdapter As New SqlDataAdapter(cmdSelect)

                    ' Fill DataSet with retrieved records
                    daAdapter.Fill(dsDataSet, "Producer")
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException

            ' Do not log exception

            Throw

        Catch ex As Exception

            ' Throw new exception providing detailed information
            Throw New ApplicationException("clsDbProducer.Fill: Error " & _
            "retrieving data from table ""Producer"": " & _
            ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Combines LIKE filtering, the caller's transaction and a required sort. Wildcards in string
    ''' values are the caller's to supply.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
    ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)


        Try

            Dim strSql As String
            Dim spParam As SqlParameter
            Dim aWhereFragments As New List(Of String)

            strSql = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer]"

            ' Parse parameters
            For Each spParam In aspParams
                If (spParam.ParameterName.StartsWith("@") = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                    "Parameter: " & spParam.ParameterName)
                Else
                    ' Handle the comparison as a field has "LIKE" parameters as ensure it
                    If TypeOf spParam.Value Is String Then
                        ' String fields use 'LIKE' comparisons to ensure case insensitive
                        ' matching. If you will not be dealing with UPPER 8-bit characters
                        ' then you can use the more efficient '=' comparison instead.
                        aWhereFragments.Add("[" & spParam.ParameterName.Trim("@"c) & _
                            "] LIKE " & spParam.ParameterName)
                    Else
                        aWhereFragments.Add("[" & spParam.ParameterName.Trim("@"c) & _
                            "] = " & spParam.ParameterName)
                    End If
                End If
            Next

            ' Concatenate all parameters with WHERE and ANDs
            If (aWhereFragments.Count > 0) Then
                strSql &= " WHERE " & Join(aWhereFragments.ToArray(), " AND ")
            End If

            strSql = strSql & " ORDER BY " & BuildOrderBy(strOrderBy)
            ' Define SqlCommand
            Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)

                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)

                ' Define SqlDataAdapter
                Using daAdapter As New SqlDataAdapter(cmdSelect)

                    ' Fill DataSet with retrieved records
                    daAdapter.Fill(dsDataSet, "Producer")
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException

            ' Do not log exception

            Throw

        Catch ex As Exception

            ' Throw new exception providing detailed information
            Throw New ApplicationException("clsDbProducer.Fill: Error " & _
            "retrieving data from table ""Producer"": " & _
            ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The ID lookup runs inside the caller's transaction, so it can see rows that transaction has
    ''' changed but not yet committed.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, ByVal lngfldProducerID As Long)

        Try

            Dim strSql As String

            strSql = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer] WHERE [fldProducerID] = @fldProducerID"

            ' Define SqlCommand
            Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)

                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddWithValue("@fldProducerID", lngfldProducerID)
                ' Define SqlDataAdapter
                Using daAdapter As New SqlDataAdapter(cmdSelect)

                    ' Fill DataSet with retrieved records
                    daAdapter.Fill(dsDataSet, "Producer")
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException

            ' Do not log exception

            Throw

        Catch ex As Exception

            ' Throw new exception providing detailed information
            Throw New ApplicationException("clsDbProducer.Fill: Error " & _
            "retrieving data from table ""Producer"": " & _
            ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on its own connection and commits on its own, apart from any transaction the caller
    ''' holds. An ID that doesn't exist raises no error, because the affected-row count is ignored.
    ''' </summary>
    Friend Shared Sub Delete(ByVal lngfldProducerID As Long)

        Try

            Dim strSql As String

            strSql = "DELETE FROM [Producer] WHERE [fldProducerID] = @fldProducerID"

            ' Define SqlConnection
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                ' Open database connection
                scConnection.Open()

                ' Define SqlCommand
                Using cmdDelete As New SqlCommand(strSql, scConnection)

                    ' Insert Command parameters
                    cmdDelete.CommandTimeout = 30
                    cmdDelete.Parameters.AddWithValue("@fldProducerID", lngfldProducerID)

                    ' Execute Command
                    cmdDelete.ExecuteNonQuery()
                End Using

                ' The Using block closes the connection on every exit, including an exception
                ' thrown before this line.
                scConnection.Close()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException

            ' Do not log exception

            Throw

        Catch ex As Exception

            ' Throw new exception providing detailed information
            Throw New ApplicationException("clsDbProducer.Delete: Error " & _
            "deleting data from table ""Producer"": " & _
            ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes rows that match all the criteria exactly, on its own connection. With no parameters
    ''' no WHERE is built, and every row in Producer is deleted.
    ''' </summary>
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strSql As String
            Dim spParam As SqlParameter
            Dim aWhereFragments As New List(Of String)


            strSql = "DELETE FROM [Producer]"

            ' Define SqlConnection
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                ' Open database connection
                scConnection.Open()

                ' Parse parameters
                For Each spParam In aspParams
                    ' The connection is already open when a bad name throws here; the Using block
                    ' still closes it.
                    If (spParam.ParameterName.StartsWith("@") = False) Then
                        Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & spParam.ParameterName)
                    Else
                        aWhereFragments.Add("[" & spParam.ParameterName.Trim("@"c) & _
                        "] = " & spParam.ParameterName)
                    End If
                Next

                ' Concatenate all parameters with WHERE and ANDs
                If (aWhereFragments.Count > 0) Then
                    strSql &= " WHERE " & Join(aWhereFragments.ToArray(), " AND ")
                End If

                ' Define SqlCommand
                Using cmdDelete As New SqlCommand(strSql, scConnection)

                    ' Insert Command parameters
                    cmdDelete.CommandTimeout = 30
                    ' These parameter objects become attached to this command, so they can't be
                    ' added to another command without being removed first.
                    cmdDelete.Parameters.AddRange(aspParams)

                    ' Execute Command
                    cmdDelete.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException

            ' Do not log exception

            Throw

        Catch ex As Exception

            ' Throw new exception providing detailed information
            Throw New ApplicationException("clsDbProducer.Delete: Error " & _
            "deleting data from table ""Producer"": " & _
            ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' ExecuteNonQuery needs the connection already open. Unlike the Fill overloads, a closed
    ''' connection throws, and the error is wrapped below. It also throws if a transaction is
    ''' pending on the connection, because no transaction is set here.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal lngfldProducerID As Long)

        Try

            Dim strSql As String
            strSql = "DELETE FROM [Producer] WHERE [fldProducerID] = @fldProducerID"

            ' Define SqlCommand
            Using cmdDelete As New SqlCommand(strSql, scConnection)

                ' Insert Command parameters
                cmdDelete.CommandTimeout = 30
                cmdDelete.Parameters.AddWithValue("@fldProducerID", lngfldProducerID)

                ' Execute Command
                cmdDelete.ExecuteNonQuery()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException

            ' Do not log exception

            Throw

        Catch ex As Exception

            ' Throw new exception providing detailed information
            Throw New ApplicationException("clsDbProducer.Delete: Error " & _
            "deleting data from table ""Producer"": " & _
            ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes on the caller's connection with no transaction. An empty parameter list deletes
    ''' every row in Producer.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, _
    ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strSql As String
            Dim spParam As SqlParameter
            Dim aWhereFragments As New List(Of String)

            strSql = "DELETE FROM [Producer]"

            ' Parse parameters
            For Each spParam In aspParams
                If (spParam.ParameterName.StartsWith("@") = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                    "Parameter: " & spParam.ParameterName)
                Else
                    aWhereFragments.Add("[" & spParam.ParameterName.Trim("@"c) & _
                    "] = " & spParam.ParameterName)
                End If
            Next

            ' Concatenate all parameters with WHERE and ANDs
            If (aWhereFragments.Count > 0) Then
                strSql &= " WHERE " & Join(aWhereFragments.ToArray(), " AND ")
            End If

            ' Define SqlCommand
            Using cmdDelete As New SqlCommand(strSql, scConnection)

                ' Insert Command parameters
                cmdDelete.CommandTimeout = 30
                cmdDelete.Parameters.AddRange(aspParams)

                ' Execute Command
                cmdDelete.ExecuteNonQuery()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException

            ' Do not log exception

            Throw

        Catch ex As Exception

            ' Throw new exception providing detailed information
            Throw New ApplicationException("clsDbProducer.Delete: Error " & _
            "deleting data from table ""Producer"": " & _
            ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' The delete becomes part of the caller's transaction and is undone if the caller rolls back.
    ''' A missing ID affects no rows and raises no error.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, ByVal lngfldProducerID As Long)

        Try

            Dim strSql As String
            strSql = "DELETE FROM [Producer] WHERE [fldProducerID] = @fldProducerID"

            ' Define SqlCommand
            Using cmdDelete As New SqlCommand(strSql, scConnection, stTransaction)

                ' Insert Command parameters
                cmdDelete.CommandTimeout = 30
                cmdDelete.Parameters.AddWithValue("@fldProducerID", lngfldProducerID)

                ' Execute Command
                cmdDelete.ExecuteNonQuery()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException

            ' Do not log exception

            Throw

        Catch ex As Exception

            ' Throw new exception providing detailed information
            Throw New ApplicationException("clsDbProducer.Delete: Error " & _
            "deleting data from table ""Producer"": " & _
            ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The criteria are joined with AND inside the caller's transaction. No parameters means every
    ''' Producer row is deleted when the transaction commits.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strSql As String
            Dim spParam As SqlParameter
            Dim aWhereFragments As New List(Of String)


            strSql = "DELETE FROM [Producer]"
            ' Parse parameters
            For Each spParam In aspParams
                If (spParam.ParameterName.StartsWith("@") = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                    "Parameter: " & spParam.ParameterName)
                Else
                    aWhereFragments.Add("[" & spParam.ParameterName.Trim("@"c) & _
                    "] = " & spParam.ParameterName)
                End If
            Next

            ' Concatenate all parameters with WHERE and ANDs
            If (aWhereFragments.Count > 0) Then
                ' Without this check, an empty list would give a bare WHERE and the statement
                ' would not run. Instead, the DELETE stays unfiltered.
                strSql &= " WHERE " & Join(aWhereFragments.ToArray(), " AND ")
            End If

            ' Define SqlCommand
            Using cmdDelete As New SqlCommand(strSql, scConnection, stTransaction)

                ' Insert Command parameters
                cmdDelete.CommandTimeout = 30
                cmdDelete.Parameters.AddRange(aspParams)

                ' Execute Command
                cmdDelete.ExecuteNonQuery()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException

            ' Do not log exception

            Throw

        Catch ex As Exception

            ' Throw new exception providing detailed information
            Throw New ApplicationException("clsDbProducer.Delete: Error " & _
            "deleting data from table ""Producer"": " & _
            ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Turns the caller's sort text into an ORDER BY list that can only name columns this class
    ''' selects. Each comma-separated part must be one column name, optionally in square brackets,
    ''' followed by at most one direction word. For example, "fldproducername desc,
    ''' [fldProducerCode]" becomes "[fldProducerName] DESC, [fldProducerCode]". Any part that breaks
    ''' these rules throws, so the query is refused rather than sorted in part.
    ''' </summary>
    Private Shared Function BuildOrderBy(ByVal strOrderBy As String) As String
        ' This list must stay in step with the SELECT column lists above; a column added there
        ' can't be sorted on until it is added here too. Matching ignores case, so callers need
        ' not copy the capital R in fldPRoducerEmail.
        Dim astrColumns() As String = {"fldProducerID", "fldProducerCode", "fldProducerName", "fldProducerAddress", "fldProducerCity", "fldProducerState", "fldProducerTel", "fldProducerFax", "fldPRoducerEmail", "fldProducerWeb", "fldProducerContact1", "fldProducerContact2", "fldProducerActive", "fldProducerABN", "fldProducerAttacheCode", "fldProducerMSALicenseNumber", "fldProducerPostcode", "fldProducerPICCode", "fldProducerTaxExempt", "fldProducerFile", "fldProducerLevyBioExempt"}
        Dim aOrderFragments As New List(Of String)

        ' An empty or all-blank string, or a trailing comma, gives a part with no tokens, which
        ' throws below. A Nothing string fails on Split and reaches the caller wrapped in its
        ' ApplicationException. So every sorted overload needs at least one column.
        For Each strPart As String In strOrderBy.Split(","c)
            Dim astrTokens() As String = strPart.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            ' Three or more tokens, such as a name, a direction and anything after it, are refused
            ' here. This keeps the SQL limited to a name and a direction.
            If (astrTokens.Length < 1 OrElse astrTokens.Length > 2) Then
                Throw New ApplicationException("Invalid sort expression: " & strPart)
            End If

            Dim strColumn As String = astrTokens(0)
            ' The length check leaves "[]" as it is, so it fails the column match below instead of
            ' becoming an empty name.
            If (strColumn.Length > 2 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]")) Then
                strColumn = strColumn.Substring(1, strColumn.Length - 2)
            End If

            Dim strMatch As String = Nothing
            For Each strCandidate As String In astrColumns
                If String.Equals(strCandidate, strColumn, StringComparison.OrdinalIgnoreCase) Then
                    ' The spelling taken from the list is used, not the caller's text, so only
                    ' list entries ever reach the SQL.
                    strMatch = strCandidate
                    Exit For
                End If
            Next
            If (strMatch Is Nothing) Then
                Throw New ApplicationException("Invalid sort field: " & astrTokens(0))
            End If

            Dim strFragment As String = "[" & strMatch & "]"
            ' With no direction word, SQL Server sorts ascending.
            If (astrTokens.Length = 2) Then
                If String.Equals(astrTokens(1), "ASC", StringComparison.OrdinalIgnoreCase) Then
                    strFragment &= " ASC"
                ElseIf String.Equals(astrTokens(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
                    strFragment &= " DESC"
                Else
                    Throw New ApplicationException("Invalid sort direction: " & astrTokens(1))
                End If
            End If

            aOrderFragments.Add(strFragment)
        Next

        ' A single part comes back as just that fragment with no separator.
        Return Join(aOrderFragments.ToArray(), ", ")
    End Function
End Class
