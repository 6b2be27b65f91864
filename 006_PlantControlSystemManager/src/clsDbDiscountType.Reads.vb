Partial Friend NotInheritable Class clsDbDiscountType

#Region " SELECT "
    ''' <summary>
    ''' This will return a datatable in the order you desire.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtDiscountType
        ' Every failure below, including the missing '@' check, is rethrown as an
        ' ApplicationException wrapping the original, so callers get one exception type with the
        ' cause in InnerException. The ThreadAbortException branch comes first so that exception
        ' keeps its own type.
        Try
            Dim strSelect As String
            Dim asWhere As New List(Of String)
            ' With no parameters asWhere stays empty, the WHERE clause is left off, and every row
            ' of DiscountType comes back in the requested order.
            Dim dtReturn As clsDtDiscountType
            ' Build select statement.
            strSelect = "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], " & _
                    "[fldDiscountTypePercentage] " & _
                    "FROM [DiscountType]"

            ' Parse parameters into a where statement.
            For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
                ' Each parameter name is also the column name: "@fldDiscountTypeActive" filters on
                ' [fldDiscountTypeActive]. A name without the '@' is rejected before any
                ' connection is opened.
                If Not spParam.ParameterName.StartsWith("@") Then _
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                ' Trim removes '@' from both ends of the name. Only the placeholder goes into the
                ' text, never the value. Several parameters are joined with AND, so each one
                ' narrows the result.
                asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' Put where clause into select statement.
            If asWhere.Count > 0 Then strSelect &= " WHERE " & Join(asWhere.ToArray, " AND ")

            'append order by
            strSelect &= " ORDER BY " & CheckOrderBy(strOrderBy)

            ' Execute the Sql (best to pass parameters in order to avoid Sql Injection attacks).
            Using cnn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' CheckOrderBy has already run by this point, so an empty, Nothing or malformed
                ' order list fails before the connection opens.
                cnn.Open()
                Using cmd As New SqlClient.SqlCommand(strSelect, cnn)
                    ' This is 30 seconds, and a slower query raises a timeout that the catch
                    ' wraps. After AddRange the parameter objects belong to this command's
                    ' collection, so passing the same SqlParameter instances to a later call
                    ' raises an error.
                    cmd.CommandTimeout = 30
                    ' Add parameters to command object.
                    cmd.Parameters.AddRange(aspParams)
                    Using dad As New SqlClient.SqlDataAdapter(cmd)
                        ' Fill a row
                        dtReturn = New clsDtDiscountType()
                        ' A filter that matches nothing fills no rows, and the method returns an
                        ' empty table, not Nothing.
                        dad.Fill(dtReturn)
                    End Using
                End Using
                cnn.Close()
            End Using
            Return dtReturn
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountType.GetDataTable: Error retrieving data from table ""DiscountType"": " & ex.Message, ex)
        End Try
    End Function
#Region "GetDataTableLike"
    ''' <summary>
    ''' String values are matched with LIKE, so callers supply their own wildcards. "%Staff%" finds
    ''' any value containing Staff, while "Staff" alone only matches the whole value. Other value
    ''' types, including DBNull, use equality. With no parameters every row is returned.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDtDiscountType
        Try
            'Using detects when objects leave memory and closes connection.
            Dim strSelect As String
            Dim asWhere As New List(Of String)
            Dim dtReturn As clsDtDiscountType
            ' Build select statement.
            strSelect = "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], " & _
                    "[fldDiscountTypePercentage] " & _
                    "FROM [DiscountType]"

            ' Parse parameters into a where statement.
            For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                        Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                ' The test is on the runtime type of Value, not on SqlDbType, so a numeric column
                ' given a string value still gets LIKE.
                If TypeOf spParam.Value Is String Then
                    asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Put where clause into select statement.
            If asWhere.Count > 0 Then strSelect &= " WHERE " & Join(asWhere.ToArray, " AND ")

            ' Execute the Sql (best to pass parameters in order to avoid Sql Injection attacks).
            Using cnn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' The filter is built entirely before the connection opens, so a bad parameter
                ' name never costs a round trip.
                cnn.Open()
                Using cmd As New SqlClient.SqlCommand(strSelect, cnn)
                    cmd.CommandTimeout = 30
                    ' Add parameters to command object.
                    cmd.Parameters.AddRange(aspParams)
                    Using dad As New SqlClient.SqlDataAdapter(cmd)
                        ' Fill a row
                        dtReturn = New clsDtDiscountType()
                        ' No match gives an empty table, not Nothing.
                        dad.Fill(dtReturn)
                    End Using
                End Using
                cnn.Close()
            End Using
            Return dtReturn
        Catch ex As System.Threading.ThreadAbortException
            ' On ExitApplication from a menu, do not show end-user this error.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountType.GetDataTable: Error retrieving data from table ""DiscountType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' This will return a datatable in the order you desire.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtDiscountType
        ' This combines the LIKE rule of GetDataTableLike with a required order list. An empty or
        ' invalid order list throws, wrapped by the catch below, even when the filter alone would
        ' succeed.
        Try
            Dim strSelect As String
            Dim asWhere As New List(Of String)
            Dim dtReturn As clsDtDiscountType
            ' Build select statement.
            strSelect = "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], " & _
                    "[fldDiscountTypePercentage] " & _
                    "FROM [DiscountType]"

            ' Parse parameters into a where statement.
            For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                ' String values go through LIKE with caller-supplied wildcards. Other types, and
                ' DBNull, are compared with equality.
                If TypeOf spParam.Value Is String Then
                    asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Put where clause into select statement.
            If asWhere.Count > 0 Then strSelect &= " WHERE " & Join(asWhere.ToArray, " AND ")

            'append order by
            strSelect &= " ORDER BY " & CheckOrderBy(strOrderBy)

            ' Execute the Sql (best to pass parameters in order to avoid Sql Injection attacks).
            Using cnn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' The order list was validated while the text was built, so a bad one fails before
                ' this point.
                cnn.Open()
                Using cmd As New SqlClient.SqlCommand(strSelect, cnn)
                    cmd.CommandTimeout = 30
                    ' Add parameters to command object.
                    cmd.Parameters.AddRange(aspParams)
                    Using dad As New SqlClient.SqlDataAdapter(cmd)
                        ' Fill a row
                        dtReturn = New clsDtDiscountType()
                        ' No match gives an empty table, not Nothing.
                        dad.Fill(dtReturn)
                    End Using
                End Using
                cnn.Close()
            End Using
            Return dtReturn
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountType.GetDataTable: Error retrieving data from table ""DiscountType"": " & ex.Message, ex)
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Selects a single row from the DiscountType table.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal lngfldDiscountTypeID As Int64) As clsDtDiscountType
        ' The ID is passed as an Int64 value, so it is sent as a bigint parameter. An unknown ID
        ' gives an empty table rather than an error.
        Try
            'Using detects when objects leave memory and closes connection.
            Dim strSelect As String = "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], " & _
                    "[fldDiscountTypePercentage] " & _
                    "FROM [DiscountType] " & _
                    "WHERE [fldDiscountTypeID] = @fldDiscountTypeID"
            Dim dtReturn As clsDtDiscountType
            Using cnn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnn.Open()
                Using cmd As New SqlClient.SqlCommand(strSelect, cnn)
                    cmd.CommandTimeout = 30
                    ' Add parameters to command object.
                    cmd.Parameters.AddWithValue("@fldDiscountTypeID", lngfldDiscountTypeID)
                    Using dad As New SqlClient.SqlDataAdapter(cmd)
                        ' Fill a row
                        dtReturn = New clsDtDiscountType()
                        ' Fill adds whatever rows match. Zero rows is a normal result here, and
                        ' callers check Rows.Count.
                        dad.Fill(dtReturn)
                    End Using
                End Using
                cnn.Close()
            End Using
            Return dtReturn
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountType.GetDataTable: Error retrieving data from table ""DiscountType"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Selects a single row from the DiscountType table.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, lngfldDiscountTypeID As Int64) As clsDtDiscountType
        ' The order list is validated even though the result is filtered on one ID. An empty or
        ' invalid list throws before the query runs.
        Try
            'Using detects when objects leave memory and closes connection.
            Dim strSelect As String = "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], " & _
                    "[fldDiscountTypePercentage] " & _
                    "FROM [DiscountType] " & _
                    "WHERE [fldDiscountTypeID] = @fldDiscountTypeID" & _
                    " ORDER BY " & CheckOrderBy(strOrderBy)
            Dim dtReturn As clsDtDiscountType
            Using cnn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnn.Open()
                Using cmd As New SqlClient.SqlCommand(strSelect, cnn)
                    cmd.CommandTimeout = 30
                    ' Add parameters to command object.
                    cmd.Parameters.AddWithValue("@fldDiscountTypeID", lngfldDiscountTypeID)
                    Using dad As New SqlClient.SqlDataAdapter(cmd)
                        ' Fill a row
                        dtReturn = New clsDtDiscountType()
                        ' An unknown ID gives an empty table, not Nothing.
                        dad.Fill(dtReturn)
                    End Using
                End Using
                cnn.Close()
            End Using
            Return dtReturn
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountType.GetDataTable: Error retrieving data from table ""DiscountType"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Returns a DataSet of all records from the DiscountType table.
    ''' </summary>
    Friend Shared Function GetDataSet() As clsDsDiscountType
        ' There is no filter and no ORDER BY, so every row is returned in whatever order the
        ' server picks.
        Try
            'Using detects when objects leave memory and closes connection.
            Dim strSelect As String = "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], " & _
                    "[fldDiscountTypePercentage] " & _
                    "FROM [DiscountType]"
            Dim dsReturn As clsDsDiscountType
            Using cnn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnn.Open()
                Using cmd As New SqlClient.SqlCommand(strSelect, cnn)
                    cmd.CommandTimeout = 30
                    Using dad As New SqlClient.SqlDataAdapter(cmd)
                        ' Fill a row
                        dsReturn = New clsDsDiscountType()
                        ' Fill puts the rows in the dataset table named "DiscountType" and creates
                        ' a new table if none has that name. This name has to match the typed
                        ' table for the rows to land in it.
                        dad.Fill(dsReturn, "DiscountType")
                    End Using
                End Using
                cnn.Close()
            End Using
            Return dsReturn
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountType.GetDataSet: Error retrieving data from table ""DiscountType"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Returns a DataSet of all records from the DiscountType table in the order you desire.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsDiscountType
        ' The order list is required. Nothing, an empty string or anything CheckOrderBy rejects
        ' makes the call throw instead of returning unsorted rows.
        Try
            'Using detects when objects leave memory and closes connection.
            Dim strSelect As String = "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], " & _
                    "[fldDiscountTypePercentage] " & _
                    "FROM [DiscountType]" & _
                    " ORDER BY " & CheckOrderBy(strOrderBy)
            Dim dsReturn As clsDsDiscountType
            Using cnn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnn.Open()
                Using cmd As New SqlClient.SqlCommand(strSelect, cnn)
                    cmd.CommandTimeout = 30
                    Using dad As New SqlClient.SqlDataAdapter(cmd)
                        ' Fill a row
                        dsReturn = New clsDsDiscountType()
                        ' The table name must match the typed table here too, or Fill adds a
                        ' separate one.
                        dad.Fill(dsReturn, "DiscountType")
                    End Using
                End Using
                cnn.Close()
            End Using
            Return dsReturn
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountType.GetDataSet: Error retrieving data from table ""DiscountType"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Returns a DataSet of records from the DiscountType table.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsDiscountType
        ' Every filter, strings included, is an exact equality match. Use GetDataSetLike for
        ' patterns. With no parameters all rows are returned.
        Try
            Dim strSelect As String
            Dim asWhere As New List(Of String)
            Dim dsReturn As clsDsDiscountType
            ' Build select statement.
            strSelect = "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], " & _
                    "[fldDiscountTypePercentage] " & _
                    "FROM [DiscountType]"
            ' Parse parameters into a where statement.
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' The name is the column: "@fldDiscountTypeID" filters on [fldDiscountTypeID].
                If Not spParam.ParameterName.StartsWith("@") Then _
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' Put where clause into select statement.
            If asWhere.Count > 0 Then strSelect &= " WHERE " & Join(asWhere.ToArray, " AND ")

            ' Execute the Sql (best to pass parameters in order to avoid Sql Injection attacks).
            Using cnn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnn.Open()
                Using cmd As New SqlClient.SqlCommand(strSelect, cnn)
                    cmd.CommandTimeout = 30
                    ' Add parameters to command object.
                    cmd.Parameters.AddRange(aspParams)
                    Using dad As New SqlClient.SqlDataAdapter(cmd)
                        ' Fill a row
                        dsReturn = New clsDsDiscountType()
                        ' After AddRange the parameter objects stay owned by this command's
                        ' collection, so the same instances can't be passed to another call.
                        dad.Fill(dsReturn, "DiscountType")
                    End Using
                End Using
                cnn.Close()
            End Using
            Return dsReturn
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountType.GetDataSet: Error retrieving data from table ""DiscountType"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Returns a DataSet of records from the DiscountType table.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsDiscountType
        ' Equality filters as in GetDataSet, plus a required order list that is checked before the
        ' query is sent.
        Try
            Dim strSelect As String
            Dim asWhere As New List(Of String)
            Dim dsReturn As clsDsDiscountType
            ' Build select statement.
            strSelect = "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], " & _
                    "[fldDiscountTypePercentage] " & _
                    "FROM [DiscountType]"
            ' Parse parameters into a where statement.
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                ' Trim strips '@' from both ends, and the remaining text is used as the bracketed
                ' column name.
                asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' Put where clause into select statement.
            If asWhere.Count > 0 Then strSelect &= " WHERE " & Join(asWhere.ToArray, " AND ")

            'append order by
            strSelect &= " ORDER BY " & CheckOrderBy(strOrderBy)

            ' Execute the Sql (best to pass parameters in order to avoid Sql Injection attacks).
            Using cnn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnn.Open()
                Using cmd As New SqlClient.SqlCommand(strSelect, cnn)
                    cmd.CommandTimeout = 30
                    ' Add parameters to command object.
                    cmd.Parameters.AddRange(aspParams)
                    Using dad As New SqlClient.SqlDataAdapter(cmd)
                        ' Fill a row
                        dsReturn = New clsDsDiscountType()
                        ' A filter that matches nothing leaves the DiscountType table empty. The
                        ' dataset itself is still returned.
                        dad.Fill(dsReturn, "DiscountType")
                    End Using
                End Using
                cnn.Close()
            End Using
            Return dsReturn
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountType.GetDataSet: Error retrieving data from table ""DiscountType"": " & ex.Message, ex)
        End Try
    End Function

#Region "GetDataSetLike"
    ''' <summary>
    ''' String values use LIKE with caller-supplied wildcards, for example "A%" for values starting
    ''' with A. Other types, and DBNull, use equality. With no parameters every row is returned.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsDiscountType
        Try
            'Using detects when objects leave memory and closes connection.
            Dim strSelect As String
            Dim asWhere As New List(Of String)
            Dim dsReturn As clsDsDiscountType
            ' Build select statement.
            strSelect = "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], " & _
                    "[fldDiscountTypePercentage] " & _
                    "FROM [DiscountType]"

            ' Parse parameters into a where statement.
            For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                        Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                ' This branches on the runtime type of Value, so a parameter whose value is a
                ' string gets LIKE whatever its SqlDbType says.
                If TypeOf spParam.Value Is String Then
                    asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Put where clause into select statement.
            If asWhere.Count > 0 Then strSelect &= " WHERE " & Join(asWhere.ToArray, " AND ")

            ' Execute the Sql (best to pass parameters in order to avoid Sql Injection attacks).
            Using cnn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnn.Open()
                Using cmd As New SqlClient.SqlCommand(strSelect, cnn)
                    cmd.CommandTimeout = 30
                    ' Add parameters to command object.
                    cmd.Parameters.AddRange(aspParams)
                    Using dad As New SqlClient.SqlDataAdapter(cmd)
                        ' Fill a row
                        dsReturn = New clsDsDiscountType()
                        ' The rows land in the table named "DiscountType", and that name must
                        ' match the typed table.
                        dad.Fill(dsReturn, "DiscountType")
                    End Using
                End Using
                cnn.Close()
            End Using
            Return dsReturn
        Catch ex As System.Threading.ThreadAbortException
            ' On ExitApplication from a menu, do not show end-user this error.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountType.GetDataSet: Error retrieving data from table ""DiscountType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' This has the LIKE rule of GetDataSetLike plus a required order list. An empty or invalid
    ''' list throws even when the filter alone would succeed.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
            ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsDiscountType
        Try
            'Using detects when objects leave memory and closes connection.
            Dim strSelect As String
            Dim asWhere As New List(Of String)
            Dim dsReturn As clsDsDiscountType
            ' Build select statement.
            strSelect = "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], " & _
                    "[fldDiscountTypePercentage] " & _
                    "FROM [DiscountType]"

            ' Parse parameters into a where statement.
            For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                        Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                ' Only string values get LIKE. Every other value type is compared with equality.
                If TypeOf spParam.Value Is String Then
                    asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Put where clause into select statement.
            If asWhere.Count > 0 Then strSelect &= " WHERE " & Join(asWhere.ToArray, " AND ")

            'append order by
            strSelect &= " ORDER BY " & CheckOrderBy(strOrderBy)

            ' Execute the Sql (best to pass parameters in order to avoid Sql Injection attacks).
            Using cnn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnn.Open()
                Using cmd As New SqlClient.SqlCommand(strSelect, cnn)
                    cmd.CommandTimeout = 30
                    ' Add parameters to command object.
                    cmd.Parameters.AddRange(aspParams)
                    Using dad As New SqlClient.SqlDataAdapter(cmd)
                        ' Fill a row
                        dsReturn = New clsDsDiscountType()
                        ' A filter that matches nothing leaves the table empty but still returns
                        ' the dataset.
                        dad.Fill(dsReturn, "DiscountType")
                    End Using
                End Using
                cnn.Close()
            End Using
            Return dsReturn
        Catch ex As System.Threading.ThreadAbortException
            ' On ExitApplication from a menu, do not show end-user this error.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountType.GetDataSet: Error retrieving data from table ""DiscountType"": " & ex.Message, ex)
        End Try
    End Function

#End Region

    ''' <summary>
    ''' This will return a dataset of one row
    ''' </summary>
    Friend Shared Function GetDataSet(lngfldDiscountTypeID As Int64) As clsDsDiscountType
        ' The ID is sent as a bigint parameter. An unknown ID returns the dataset with an empty
        ' DiscountType table, not Nothing.
        Try
            'Using detects when objects leave memory and closes connection.
            Dim strSelect As String = "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], " & _
                    "[fldDiscountTypePercentage] " & _
                    "FROM [DiscountType] " & _
                    "WHERE [fldDiscountTypeID] = @fldDiscountTypeID"
            Dim dsReturn As clsDsDiscountType
            Using cnn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnn.Open()
                Using cmd As New SqlClient.SqlCommand(strSelect, cnn)
                    cmd.CommandTimeout = 30
                    ' Add parameters to command object.
                    cmd.Parameters.AddWithValue("@fldDiscountTypeID", lngfldDiscountTypeID)
                    Using dad As New SqlClient.SqlDataAdapter(cmd)
                        ' Fill a row
                        dsReturn = New clsDsDiscountType()
                        ' The rows land in the table named "DiscountType", and that name must
                        ' match the typed table.
                        dad.Fill(dsReturn, "DiscountType")
                    End Using
                End Using
                cnn.Close()
            End Using
            Return dsReturn
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountType.GetDataSet: Error retrieving data from table ""DiscountType"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' The order list is validated even though the result is filtered on one ID, and an invalid or
    ''' empty list throws.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, lngfldDiscountTypeID As Int64) As clsDsDiscountType
        Try
            'Using detects when objects leave memory and closes connection.
            Dim strSelect As String = "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], " & _
                    "[fldDiscountTypePercentage] " & _
                    "FROM [DiscountType] " & _
                    "WHERE [fldDiscountTypeID] = @fldDiscountTypeID" & _
                    " ORDER BY " & CheckOrderBy(strOrderBy)
            Dim dsReturn As clsDsDiscountType
            Using cnn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnn.Open()
                Using cmd As New SqlClient.SqlCommand(strSelect, cnn)
                    cmd.CommandTimeout = 30
                    ' Add parameters to command object.
                    cmd.Parameters.AddWithValue("@fldDiscountTypeID", lngfldDiscountTypeID)
                    Using dad As New SqlClient.SqlDataAdapter(cmd)
                        ' Fill a row
                        dsReturn = New clsDsDiscountType()
                        dad.Fill(dsReturn, "DiscountType")
                    End Using
                End Using
                cnn.Close()
            End Using
            Return dsReturn
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountType.GetDataSet: Error retrieving data from table ""DiscountType"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' This runs the same query and returns the same shape as GetDataSet for one ID. Only the
    ''' method name in the error text differs.
    ''' </summary>
    Friend Shared Function GetRecord(lngfldDiscountTypeID As Int64) As clsDsDiscountType
        Try
            'Using detects when objects leave memory and closes connection.
            Dim strSelect As String = "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], " & _
                    "[fldDiscountTypePercentage] " & _
                    "FROM [DiscountType] " & _
                    "WHERE [fldDiscountTypeID] = @fldDiscountTypeID"
            Dim dsReturn As clsDsDiscountType
            Using cnn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnn.Open()
                Using cmd As New SqlClient.SqlCommand(strSelect, cnn)
                    cmd.CommandTimeout = 30
                    ' Add parameters to command object.
                    cmd.Parameters.AddWithValue("@fldDiscountTypeID", lngfldDiscountTypeID)
                    Using dad As New SqlClient.SqlDataAdapter(cmd)
                        ' Fill a row
                        dsReturn = New clsDsDiscountType()
                        ' An unknown ID leaves the DiscountType table empty rather than raising an
                        ' error.
                        dad.Fill(dsReturn, "DiscountType")
                    End Using
                End Using
                cnn.Close()
            End Using
            Return dsReturn
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountType.GetRecord: Error retrieving data from table ""DiscountType"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Selects single or multiple rows from the DiscountType table, based on a WHERE clause built from parameters.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsDiscountType
        ' Equality only, strings included. A name without '@' throws. With no parameters every row
        ' is returned.
        Try
            Dim strSelect As String
            Dim asWhere As New List(Of String)
            Dim dsReturn As clsDsDiscountType
            ' Build select statement.
            strSelect = "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], " & _
                    "[fldDiscountTypePercentage] " & _
                    "FROM [DiscountType]"
            ' Parse parameters into a where statement.
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                ' The parameter name minus '@' becomes the column name, so each name must match a
                ' DiscountType column or the server rejects the query.
                asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' Put where clause into select statement.
            If asWhere.Count > 0 Then strSelect &= " WHERE " & Join(asWhere.ToArray, " AND ")

            ' Execute the Sql (best to pass parameters in order to avoid Sql Injection attacks).
            Using cnn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnn.Open()
                Using cmd As New SqlClient.SqlCommand(strSelect, cnn)
                    cmd.CommandTimeout = 30
                    ' Add parameters to command object.
                    cmd.Parameters.AddRange(aspParams)
                    Using dad As New SqlClient.SqlDataAdapter(cmd)
                        ' Fill a row
                        dsReturn = New clsDsDiscountType()
                        ' After AddRange the parameter instances belong to this command and can't
                        ' be reused in another call.
                        dad.Fill(dsReturn, "DiscountType")
                    End Using
                End Using
                cnn.Close()
            End Using
            Return dsReturn
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountType.GetRecord: Error retrieving data from table ""DiscountType"": " & ex.Message, ex)
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Accepts only column lists with optional ASC/DESC, so the order by text cannot carry other SQL.
    ''' </summary>
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        ' One column is either a bracketed name, which may hold any character but ']', or a run of
        ' word characters. It may be dotted into multi-part names such as
        ' [DiscountType].[fldDiscountTypeID], and it may be followed by ASC or DESC.
        Dim strColumn As String = "(\[[^\]]+\]|\w+)(\.(\[[^\]]+\]|\w+))*(\s+(ASC|DESC))?"
        ' The whole string must be one or more such columns separated by commas.
        ' "fldDiscountTypeDescription DESC, [fldDiscountTypeID]" passes, while an empty string, a
        ' trailing comma or a semicolon fails. IgnoreCase also lets "asc" and "desc" through.
        ' Passing Nothing makes IsMatch throw, and callers wrap that like any other failure.
        If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^\s*" & strColumn & "(\s*,\s*" & strColumn & ")*\s*$", _
                System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
            Throw New ApplicationException("Invalid order by clause: " & strOrderBy)
        End If
        ' The text is returned unchanged. Column names are not checked against the table, so an
        ' unknown name passes here and only fails when the server runs the query.
        Return strOrderBy
    End Function

End Class
