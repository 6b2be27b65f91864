Partial Friend NotInheritable Class clsRalbetoDbPaymentType
#Region " Public Shared Methods "

    'We need 4 variations of the GetDataSet and GetRecord functions
    ' 1) 100% equality (the params provided compile with an AND statement)
    ' 2) Case insensitive equality (the params provided compile with an AND statement)...
    '       Note: Being case insensitive usually depends on the database setup (MS SQL Default = insensitive)
    ' 3) Like (the params provided compile with an AND statement using LIKE instead of = for string parameters, = for others)...
    '       Ok, yes, this form of "GetDataSet() / GetRecord()" generates a little longer sql statment.
    '       But this point could be moot as the "=" is not actually applied to string parameters.
    '       But, this form of "GetDataSet() / GetRecord()" allows more flexability.
    '       One may "AddWithValue" to the params with or without the '%' wildcard. But that's up to the developer using this function.
    ' 4) All of the above but include calling the "GetDataSetSort() / GetRecordSort()" functions either from inside or externally.

#Region " Open DataSet (fByVal aspParams() As SqlParameter) 'DS "

    Friend Shared Function _
    GetDataSet( _
    ByVal ParamArray aspParams() As SqlClient.SqlParameter _
    ) _
    As _
    clsRalbetoDsPaymentType

        Try

            Dim strSql As String
            Dim spParam As SqlClient.SqlParameter
            Dim aryWhere As New List(Of String)

            strSql = _
            "SELECT " & _
            "[PaymentTypeID], [PaymentName] " & _
            "FROM [PaymentType]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("" & _
                    "Parameter name missing leading '@'. Parameter: " & _
                    spParam.ParameterName _
                    )
                aryWhere.Add(ColumnName(spParam) & " = " & spParam.ParameterName)
            Next
            If aryWhere.Count > 0 Then
                strSql &= " WHERE " & Join(aryWhere.ToArray, " AND ")
            End If

            Using cnConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                cnConnection.Open()

                Using cmSelect As New SqlClient.SqlCommand(strSql, cnConnection)
                    cmSelect.CommandTimeout = 15

                    cmSelect.Parameters.AddRange(aspParams)

                    Using daPaymentType As New SqlClient.SqlDataAdapter(cmSelect)
                        GetDataSet = New clsRalbetoDsPaymentType
                        daPaymentType.Fill(GetDataSet, "PaymentType")
                    End Using

                End Using
                cnConnection.Close()
            End Using

        Catch tae As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("" & _
                "clsRalbetoDbPaymentType.GetDataSet: " & _
                "Error retrieving data from table ""PaymentType"": " & _
                ex.Message, _
                ex _
                )

        End Try

    End Function

    Friend Shared Function _
    GetDataSetSort( _
    ByVal strOrderBy As String, _
    ByVal ParamArray aspParams() As SqlClient.SqlParameter _
    ) _
    As _
    clsRalbetoDsPaymentType

        Try

            Dim strSql As String
            Dim spParam As SqlClient.SqlParameter
            Dim aryWhere As New List(Of String)

            strSql = _
            "SELECT " & _
            "[PaymentTypeID], [PaymentName] " & _
            "FROM [PaymentType]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("" & _
                    "Parameter name missing leading '@'. Parameter: " & _
                    spParam.ParameterName _
                    )
                aryWhere.Add(ColumnName(spParam) & " = " & spParam.ParameterName)
            Next
            If aryWhere.Count > 0 Then
                strSql &= " WHERE " & Join(aryWhere.ToArray, " AND ")
            End If

            strSql &= " ORDER BY " & OrderByClause(strOrderBy)

            Using cnConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                cnConnection.Open()

                Using cmSelect As New SqlClient.SqlCommand(strSql, cnConnection)
                    cmSelect.CommandTimeout = 15

                    cmSelect.Parameters.AddRange(aspParams)

                    Using daPaymentType As New SqlClient.SqlDataAdapter(cmSelect)
                        GetDataSetSort = New clsRalbetoDsPaymentType
                        daPaymentType.Fill(GetDataSetSort, "PaymentType")
                    End Using

                End Using
                cnConnection.Close()
            End Using

        Catch tae As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("" & _
                "clsRalbetoDbPaymentType.GetDataSet: " & _
                "Error retrieving data from table ""PaymentType"": " & _
                ex.Message, _
                ex _
                )

        End Try

    End Function

#End Region

#Region " Open DataSet (fByVal aspParams() As SqlParameter) 'Like DS "

    Friend Shared Function _
    GetDataSetLike( _
    ByVal ParamArray aspParams() As SqlClient.SqlParameter _
    ) _
    As _
    clsRalbetoDsPaymentType

        Try

            Dim strSql As String
            Dim spParam As SqlClient.SqlParameter
            Dim aryWhere As New List(Of String)

            strSql = _
            "SELECT " & _
            "[PaymentTypeID], [PaymentName] " & _
            "FROM [PaymentType]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("" & _
                    "Parameter name missing leading '@'. Parameter: " & _
                    spParam.ParameterName _
                    )
                If TypeOf spParam.Value Is String Then
                    aryWhere.Add(ColumnName(spParam) & " LIKE " & spParam.ParameterName)
                Else
                    aryWhere.Add(ColumnName(spParam) & " = " & spParam.ParameterName)
                End If
            Next
            If aryWhere.Count > 0 Then
                strSql &= " WHERE " & Join(aryWhere.ToArray, " AND ")
            End If

            Using cnConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                cnConnection.Open()

                Using cmSelect As New SqlClient.SqlCommand(strSql, cnConnection)
                    cmSelect.CommandTimeout = 15

                    cmSelect.Parameters.AddRange(aspParams)

                    Using daPaymentType As New SqlClient.SqlDataAdapter(cmSelect)
                        GetDataSetLike = New clsRalbetoDsPaymentType
                        daPaymentType.Fill(GetDataSetLike, "PaymentType")
                    End Using

                End Using
                cnConnection.Close()
            End Using

        Catch tae As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("" & _
                "clsRalbetoDbPaymentType.GetDataSet: " & _
                "Error retrieving data from table ""PaymentType"": " & _
                ex.Message, _
                ex _
                )

        End Try

    End Function

    Friend Shared Function _
    GetDataSetLikeSort( _
    ByVal strOrderBy As String, _
    ByVal ParamArray aspParams() As SqlClient.SqlParameter _
    ) _
    As _
    clsRalbetoDsPaymentType

        Try

            Dim strSql As String
            Dim spParam As SqlClient.SqlParameter
            Dim aryWhere As New List(Of String)

            strSql = _
            "SELECT " & _
            "[PaymentTypeID], [PaymentName] " & _
            "FROM [PaymentType]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("" & _
                    "Parameter name missing leading '@'. Parameter: " & _
                    spParam.ParameterName _
                    )
                If TypeOf spParam.Value Is String Then
                    aryWhere.Add(ColumnName(spParam) & " LIKE " & spParam.ParameterName)
                Else
                    aryWhere.Add(ColumnName(spParam) & " = " & spParam.ParameterName)
                End If
            Next
            If aryWhere.Count > 0 Then
                strSql &= " WHERE " & Join(aryWhere.ToArray, " AND ")
            End If

            strSql &= " ORDER BY " & OrderByClause(strOrderBy)

            Using cnConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                cnConnection.Open()

                Using cmSelect As New SqlClient.SqlCommand(strSql, cnConnection)
                    cmSelect.CommandTimeout = 15

                    cmSelect.Parameters.AddRange(aspParams)

                    Using daPaymentType As New SqlClient.SqlDataAdapter(cmSelect)
                        GetDataSetLikeSort = New clsRalbetoDsPaymentType
                        daPaymentType.Fill(GetDataSetLikeSort, "PaymentType")
                    End Using

                End Using
                cnConnection.Close()
            End Using

        Catch tae As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("" & _
                "clsRalbetoDbPaymentType.GetDataSet: " & _
                "Error retrieving data from table ""PaymentType"": " & _
                ex.Message, _
                ex _
                )

        End Try

    End Function

#End Region

#Region " Open DataSet (fByVal intPaymentTypeID As Int32) 'DS "
    ''' <summary>
    ''' Appling the 'IDENTITY' non changing Key from the Database Table to get the Data.
    ''' This function will return only one Record in the DataSet (if successful).
    ''' </summary>
    ''' <param name="intPaymentTypeID">The 'IDENTITY' non changing Key from the Database Table</param>
    ''' <returns>The DataSet (with only one Record if successful)</returns>
    ''' <remarks>DO NOT edit code for this function as all changes will be lost upon re-generation</remarks>
    Friend Shared Function GetDataSet( _
    ByVal intPaymentTypeID As Int32 _
    ) As clsRalbetoDsPaymentType

        Try

            Dim strSql As String

            strSql = "" & _
            "SELECT " & _
            "[PaymentTypeID], [PaymentName] " & _
            "FROM [PaymentType] " & _
            "WHERE " & _
            "[PaymentTypeID] = @PaymentTypeID"

            Using cnConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                cnConnection.Open()

                Using cmSelect As New SqlClient.SqlCommand(strSql, cnConnection)
                    cmSelect.CommandTimeout = 15

                    cmSelect.Parameters.AddWithValue("@PaymentTypeID", intPaymentTypeID)

                    Using daPaymentType As New SqlClient.SqlDataAdapter(cmSelect)
                        GetDataSet = New clsRalbetoDsPaymentType
                        daPaymentType.Fill(GetDataSet, "PaymentType")
                    End Using

                End Using
                cnConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("" & _
                "clsRalbetoDbPaymentType.GetDataSet: " & _
                "Error retrieving data from table ""PaymentType"": " & _
                ex.Message, _
                ex _
                )

        End Try

    End Function

    ''' <summary>
    ''' Appling the 'IDENTITY' non changing Key from the Database Table to get the Data... with an ORDER BY option
    ''' This function will return only one Record in the DataSet (if successful).
    ''' </summary>
    ''' <param name="strOrderBy">strOrderBy lists columns of the table, each optionally followed by ASC or DESC, separated by commas; it is placed immediately after the ORDER BY clause</param>
    ''' <param name="intPaymentTypeID">The 'IDENTITY' non changing Key from the Database Table</param>
    ''' <returns>The DataSet (with only one Record if successful)</returns>
    ''' <remarks>DO NOT edit code for this function as all changes will be lost upon re-generation</remarks>
    Friend Shared Function GetDataSetSort( _
    ByVal strOrderBy As String, _
    ByVal intPaymentTypeID As Int32 _
    ) As clsRalbetoDsPaymentType

        Try

            Dim strSql As String

            strSql = "" & _
            "SELECT " & _
            "[PaymentTypeID], [PaymentName] " & _
            "FROM [PaymentType] " & _
            "WHERE " & _
            "[PaymentTypeID] = @PaymentTypeID " & _
            "ORDER BY " & OrderByClause(strOrderBy)

            Using cnConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                cnConnection.Open()
                Using cmSelect As New SqlClient.SqlCommand(strSql, cnConnection)
                    cmSelect.CommandTimeout = 15
                    cmSelect.Parameters.AddWithValue("@PaymentTypeID", intPaymentTypeID)
                    Using daPaymentType As New SqlClient.SqlDataAdapter(cmSelect)
                        GetDataSetSort = New clsRalbetoDsPaymentType
                        daPaymentType.Fill(GetDataSetSort, "PaymentType")
                    End Using
                End Using
                cnConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("" & _
                "clsRalbetoDbPaymentType.GetDataSet: " & _
                "Error retrieving data from table ""PaymentType"": " & _
                ex.Message, _
                ex _
                )

        End Try

    End Function
#End Region

#Region " GetRecord (fByVal intPaymentTypeID As Int32) 'DR "
    ''' <summary>
    ''' Appling the 'IDENTITY' non changing Key from the Database Table to get the Data.
    ''' This DataSet will always return only one Record if found...
    ''' </summary>
    ''' <param name="intPaymentTypeID">The 'IDENTITY' non changing Key from the Database Table</param>
    ''' <returns>The DataSet (with only one Record if successful)</returns>
    ''' <remarks>DO NOT edit code for this function as all changes will be lost upon re-generation</remarks>
    Friend Shared Function GetRecord( _
    ByVal intPaymentTypeID As Int32 _
    ) As clsRalbetoDsPaymentType

        Try

            Dim strSql As String

            strSql = "" & _
            "SELECT " & _
            "[PaymentTypeID], [PaymentName] " & _
                       "FROM [PaymentType] " & _
                       "WHERE " & _
                       "[PaymentTypeID] = @PaymentTypeID"

            Using cnConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                cnConnection.Open()

                Using cmSelect As New SqlClient.SqlCommand(strSql, cnConnection)
                    cmSelect.CommandTimeout = 15

                    cmSelect.Parameters.AddWithValue("@PaymentTypeID", intPaymentTypeID)

                    Using daPaymentType As New SqlClient.SqlDataAdapter(cmSelect)
                        GetRecord = New clsRalbetoDsPaymentType
                        daPaymentType.Fill(GetRecord, "PaymentType")
                    End Using

                End Using
                cnConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("" & _
                "clsRalbetoDbPaymentType.GetRecord: " & _
                "Error retrieving data from table ""PaymentType"": " & _
                ex.Message, _
                ex _
                )

        End Try

    End Function

#End Region

#Region " GetRecord (fByVal fByVal aspParams() As SqlParameter) 'DR "

    Friend Shared Function _
    GetRecord( _
    ByVal ParamArray aspParams() As SqlClient.SqlParameter _
    ) _
    As _
    clsRalbetoDsPaymentType

        Try

            Dim strSql As String
            Dim spParam As SqlClient.SqlParameter
            Dim aryWhere As New List(Of String)

            strSql = _
            "SELECT " & _
            "[PaymentTypeID], [PaymentName] " & _
            "FROM [PaymentType]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("" & _
                    "Parameter name missing leading '@'. Parameter: " & _
                    spParam.ParameterName _
                    )
                aryWhere.Add(ColumnName(spParam) & " = " & spParam.ParameterName)
            Next
            If aryWhere.Count > 0 Then
                strSql &= " WHERE " & Join(aryWhere.ToArray, " AND ")
            End If

            Using cnConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                cnConnection.Open()

                Using cmSelect As New SqlClient.SqlCommand(strSql, cnConnection)
                    cmSelect.CommandTimeout = 15

                    cmSelect.Parameters.AddRange(aspParams)

                    Using daPaymentType As New SqlClient.SqlDataAdapter(cmSelect)
                        GetRecord = New clsRalbetoDsPaymentType
                        daPaymentType.Fill(GetRecord, "PaymentType")
                    End Using

                End Using
                cnConnection.Close()
            End Using

        Catch tae As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("" & _
                "clsRalbetoDbPaymentType.GetRecord: " & _
                "Error retrieving data from table ""PaymentType"": " & _
                ex.Message, _
                ex _
                )

        End Try

    End Function

    Friend Shared Function _
    GetRecordLike( _
    ByVal ParamArray aspParams() As SqlClient.SqlParameter _
    ) _
    As _
    clsRalbetoDsPaymentType

        Try

            Dim strSql As String
            Dim spParam As SqlClient.SqlParameter
            Dim aryWhere As New List(Of String)

            strSql = _
            "SELECT " & _
            "[PaymentTypeID], [PaymentName] " & _
            "FROM [PaymentType]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("" & _
                    "Parameter name missing leading '@'. Parameter: " & _
                    spParam.ParameterName _
                    )
                If TypeOf spParam.Value Is String Then
                    aryWhere.Add(ColumnName(spParam) & " LIKE " & spParam.ParameterName)
                Else
                    aryWhere.Add(ColumnName(spParam) & " = " & spParam.ParameterName)
                End If
            Next
            If aryWhere.Count > 0 Then
                strSql &= " WHERE " & Join(aryWhere.ToArray, " AND ")
            End If

            Using cnConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                cnConnection.Open()

                Using cmSelect As New SqlClient.SqlCommand(strSql, cnConnection)
                    cmSelect.CommandTimeout = 15

                    cmSelect.Parameters.AddRange(aspParams)

                    Using daPaymentType As New SqlClient.SqlDataAdapter(cmSelect)
                        GetRecordLike = New clsRalbetoDsPaymentType
                        daPaymentType.Fill(GetRecordLike, "PaymentType")
                    End Using

                End Using
                cnConnection.Close()
            End Using

        Catch tae As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("" & _
                "clsRalbetoDbPaymentType.GetRecord: " & _
                "Error retrieving data from table ""PaymentType"": " & _
                ex.Message, _
                ex _
                )

        End Try

    End Function

#End Region

#Region " Table DataRow (fByVal scConnection As SqlConnection) Return 'DR "

    Friend Shared Function _
    GetDataRow( _
    ByVal scConnection As SqlClient.SqlConnection _
    ) _
    As clsRalbetoDbPaymentType.clsRalbetoDrPaymentType

        GetDataRow = Nothing

        Try

            Dim strSql As String

            strSql = _
            "SELECT " & _
            "[PaymentTypeID], [PaymentName] " & _
            "FROM [PaymentType]"

            Using cmSelect As New SqlClient.SqlCommand(strSql, scConnection)
                cmSelect.CommandTimeout = 15

                Using daPaymentType As New SqlClient.SqlDataAdapter(cmSelect)
                    Using dtPaymentType As New clsRalbetoDbPaymentType.clsRalbetoDtPaymentType
                        daPaymentType.Fill(dtPaymentType)
                        If dtPaymentType.Rows.Count > 0 Then
                            Return DirectCast(dtPaymentType.Rows(0), clsRalbetoDbPaymentType.clsRalbetoDrPaymentType)
                        End If
                    End Using
                End Using

            End Using

        Catch tae As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("" & _
                "clsRalbetoDbPaymentType.GetDataRow: " & _
                "Error retrieving data from table ""PaymentType"": " & _
                ex.Message, _
                ex _
                )

        End Try

    End Function

#End Region

#Region " Table DataRow (fByVal ParamArray aspParams()) Return 'DR "

    Friend Shared Function _
    GetDataRow( _
    ByVal scConnection As SqlClient.SqlConnection, _
    ByVal ParamArray aspParams() As SqlClient.SqlParameter _
    ) _
    As clsRalbetoDbPaymentType.clsRalbetoDrPaymentType

        GetDataRow = Nothing

        Try

            Dim strSql As String
            Dim spParam As SqlClient.SqlParameter
            Dim aryWhere As New List(Of String)

            strSql = _
            "SELECT " & _
            "[PaymentTypeID], [PaymentName] " & _
            "FROM [PaymentType]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("" & _
                    "Parameter name missing leading '@'. Parameter: " & _
                    spParam.ParameterName _
                    )
                aryWhere.Add(ColumnName(spParam) & " = " & spParam.ParameterName)
            Next
            If aryWhere.Count > 0 Then
                strSql &= " WHERE " & Join(aryWhere.ToArray, " AND ")
            End If

            Using cmSelect As New SqlClient.SqlCommand(strSql, scConnection)
                cmSelect.CommandTimeout = 15
                cmSelect.Parameters.AddRange(aspParams)

                Using daPaymentType As New SqlClient.SqlDataAdapter(cmSelect)
                    Using dtPaymentType As New clsRalbetoDbPaymentType.clsRalbetoDtPaymentType
                        daPaymentType.Fill(dtPaymentType)
                        If dtPaymentType.Rows.Count > 0 Then
                            Return DirectCast(dtPaymentType.Rows(0), clsRalbetoDbPaymentType.clsRalbetoDrPaymentType)
                        End If
                    End Using
                End Using

            End Using

        Catch tae As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("" & _
                "clsRalbetoDbPaymentType.GetDataRow: " & _
                "Error retrieving data from table ""PaymentType"": " & _
                ex.Message, _
                ex _
                )

        End Try

    End Function

    Friend Shared Function _
    GetDataRowLike( _
    ByVal scConnection As SqlClient.SqlConnection, _
    ByVal ParamArray aspParams() As SqlClient.SqlParameter _
    ) _
    As clsRalbetoDbPaymentType.clsRalbetoDrPaymentType

        GetDataRowLike = Nothing

        Try

            Dim strSql As String
            Dim spParam As SqlClient.SqlParameter
            Dim aryWhere As New List(Of String)

            strSql = _
            "SELECT " & _
            "[PaymentTypeID], [PaymentName] " & _
            "FROM [PaymentType]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("" & _
                    "Parameter name missing leading '@'. Parameter: " & _
                    spParam.ParameterName _
                    )
                If TypeOf spParam.Value Is String Then
                    aryWhere.Add(ColumnName(spParam) & " LIKE " & spParam.ParameterName)
                Else
                    aryWhere.Add(ColumnName(spParam) & " = " & spParam.ParameterName)
                End If
            Next
            If aryWhere.Count > 0 Then
                strSql &= " WHERE " & Join(aryWhere.ToArray, " AND ")
            End If

            Using cmSelect As New SqlClient.SqlCommand(strSql, scConnection)
                cmSelect.CommandTimeout = 15
                cmSelect.Parameters.AddRange(aspParams)

                Using daPaymentType As New SqlClient.SqlDataAdapter(cmSelect)
                    Using dtPaymentType As New clsRalbetoDbPaymentType.clsRalbetoDtPaymentType
                        daPaymentType.Fill(dtPaymentType)
                        If dtPaymentType.Rows.Count > 0 Then
                            Return DirectCast(dtPaymentType.Rows(0), clsRalbetoDbPaymentType.clsRalbetoDrPaymentType)
                        End If
                    End Using
                End Using

            End Using

        Catch tae As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("" & _
                "clsRalbetoDbPaymentType.GetDataRow: " & _
                "Error retrieving data from table ""PaymentType"": " & _
                ex.Message, _
                ex _
                )

        End Try

    End Function

#End Region

#Region " Table DataRow (fByVal scConnection As SqlConnection, fByVal aintPaymentTypeID As Int32) Return 'DR "
    ''' <summary>
    ''' Appling the 'IDENTITY' non changing Key from the Database Table to get the Data.
    ''' This function will return only one Record if successful... a Nothing value if not...
    ''' </summary>
    ''' <param name="intPaymentTypeID">The 'IDENTITY' non changing Key from the Database Table</param>
    ''' <returns>The DataSet (with only one Record if successful)</returns>
    ''' <remarks>DO NOT edit code for this function as all changes will be lost upon re-generation</remarks>
    Friend Shared Function _
    GetDataRow( _
    ByVal scConnection As SqlClient.SqlConnection, _
    ByVal intPaymentTypeID As Int32 _
    ) _
    As clsRalbetoDbPaymentType.clsRalbetoDrPaymentType

        GetDataRow = Nothing

        Try

            Dim strSql As String

            strSql = "" & _
            "SELECT " & _
            "[PaymentTypeID], [PaymentName] " & _
            "FROM [PaymentType] " & _
            "WHERE " & _
            "[PaymentTypeID] = @PaymentTypeID"

            Using cmSelect As New SqlClient.SqlCommand(strSql, scConnection)
                cmSelect.CommandTimeout = 15

                cmSelect.Parameters.AddWithValue("@PaymentTypeID", intPaymentTypeID)

                Using daPaymentType As New SqlClient.SqlDataAdapter(cmSelect)
                    Using dtPaymentType As New clsRalbetoDbPaymentType.clsRalbetoDtPaymentType
                        daPaymentType.Fill(dtPaymentType)
                        If dtPaymentType.Rows.Count > 0 Then
                            Return DirectCast(dtPaymentType.Rows(0), clsRalbetoDbPaymentType.clsRalbetoDrPaymentType)
                        End If
                    End Using
                End Using

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("" & _
                "clsRalbetoDbPaymentType.GetDataRow: " & _
                "Error retrieving data from table ""PaymentType"": " & _
                ex.Message, _
                ex _
                )

        End Try

    End Function

#End Region

    ' GetDataTable (fByVal scConnection As SqlConnection) Return 'DT 
    Friend Shared Function _
    GetDataTable( _
    ByVal scConnection As SqlClient.SqlConnection _
    ) _
    As clsRalbetoDbPaymentType.clsRalbetoDtPaymentType

        Try

            Dim strSql As String

            strSql = _
            "SELECT " & _
            "[PaymentTypeID], [PaymentName] " & _
            "FROM [PaymentType]"

            Using cmSelect As New SqlClient.SqlCommand(strSql, scConnection)
                cmSelect.CommandTimeout = 15

                Using daPaymentType As New SqlClient.SqlDataAdapter(cmSelect)
                    GetDataTable = New clsRalbetoDbPaymentType.clsRalbetoDtPaymentType
                    daPaymentType.Fill(GetDataTable)
                End Using

            End Using

        Catch tae As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("" & _
                "clsRalbetoDbPaymentType.GetDataTable: " & _
                "Error retrieving data from table ""PaymentType"": " & _
                ex.Message, _
                ex _
                )

        End Try

    End Function

    ' GetDataTableSort (fByVal strOrderBy As String, fByVal scConnection As SqlConnection) Return 'DT 
    Friend Shared Function _
    GetDataTableSort( _
    ByVal strOrderBy As String, _
    ByVal scConnection As SqlClient.SqlConnection _
    ) _
    As clsRalbetoDbPaymentType.clsRalbetoDtPaymentType

        Try

            Dim strSql As String

            strSql = _
            "SELECT " & _
            "[PaymentTypeID], [PaymentName] " & _
            "FROM [PaymentType] " & _
            "ORDER BY " & OrderByClause(strOrderBy)

            Using cmSelect As New SqlClient.SqlCommand(strSql, scConnection)
                cmSelect.CommandTimeout = 15

                Using daPaymentType As New SqlClient.SqlDataAdapter(cmSelect)
                    GetDataTableSort = New clsRalbetoDbPaymentType.clsRalbetoDtPaymentType
                    daPaymentType.Fill(GetDataTableSort)
                End Using

            End Using

        Catch tae As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("" & _
                "clsRalbetoDbPaymentType.GetDataTable: " & _
                "Error retrieving data from table ""PaymentType"": " & _
                ex.Message, _
                ex _
                )

        End Try

    End Function

    Private Shared Function ColumnName(ByVal spParam As SqlClient.SqlParameter) As String
        Dim strName As String = spParam.ParameterName.Trim(New Char() {"@"c})
        For Each chrName As Char In strName
            If Not (Char.IsLetterOrDigit(chrName) OrElse chrName = "_"c OrElse chrName = "#"c OrElse chrName = "$"c OrElse chrName = "@"c) Then Throw New ApplicationException("" & _
                "Parameter name is not a valid identifier. Parameter: " & _
                spParam.ParameterName _
                )
        Next
        Return "[" & strName.Replace("]", "]]") & "]"
    End Function

    Private Shared Function OrderByClause(ByVal strOrderBy As String) As String
        Dim aryOrder As New List(Of String)
        For Each strItem As String In strOrderBy.Split(","c)
            Dim aryParts() As String = strItem.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            Dim strColumn As String = ""
            Dim strDirection As String = ""
            If aryParts.Length >= 1 Then strColumn = aryParts(0).TrimStart("["c).TrimEnd("]"c)
            If aryParts.Length = 2 Then strDirection = aryParts(1).ToUpperInvariant()
            If aryParts.Length > 2 OrElse _
                Not (String.Equals(strColumn, "PaymentTypeID", StringComparison.OrdinalIgnoreCase) OrElse _
                     String.Equals(strColumn, "PaymentName", StringComparison.OrdinalIgnoreCase)) OrElse _
                Not (strDirection = "" OrElse strDirection = "ASC" OrElse strDirection = "DESC") Then
                Throw New ApplicationException("Invalid ORDER BY: " & strOrderBy)
            End If
            aryOrder.Add(("[" & strColumn & "] " & strDirection).TrimEnd())
        Next
        Return Join(aryOrder.ToArray, ", ")
    End Function

#End Region

End Class
