Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbSpecie

    ''' <summary>
    ''' Returns a strongly typed DataSet containing all records in the table "Specie" sorted by <paramref name="strOrderBy"/>.
    ''' If no records are found, the DataSet will contain zero DataRows, but the table schema will be present.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsRalbetoDsSpecie
        Try
            ' ORDER BY cannot take a SQL parameter, so the sort text is concatenated into the
            ' statement and must pass CheckOrderBy first. For example, "[SpecieDescription] DESC,
            ' SpecieCode" passes, while "SpecieCode;x" is rejected because of the ';'.
            CheckOrderBy(strOrderBy)

            ' generate SQL statement
            Dim strSQL = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] " & _
                         "FROM [Specie] " & _
                         "ORDER BY " & OrderByTerm(strOrderBy)

            ' create connection
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                ' create command
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' The timeout is 15 seconds, half the SqlCommand default of 30, so a blocked
                    ' query fails sooner.
                    scCommand.CommandTimeout = 15

                    ' create data adapter
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        ' The typed DataSet is created before Fill, and the rows are loaded into
                        ' its "Specie" table, so the schema is there even when no row comes back.
                        GetDataSetSort = New clsRalbetoDsSpecie
                        'fill data set
                        sdaAdapter.Fill(GetDataSetSort, "Specie")
                    End Using
                End Using

                ' close connection
                scConnection.Close()
            End Using
        Catch ex1 As Threading.ThreadAbortException
            ' The abort is rethrown unwrapped so it keeps its own type instead of becoming an
            ' ApplicationException. The runtime raises it again at the end of any catch block
            ' anyway.
            Throw
        Catch ex As Exception
            ' All other failures, including a rejected sort clause, come back as an
            ' ApplicationException, with the original kept as InnerException.
            Throw New ApplicationException("clsRalbetoDbSpecie.GetDataSet: Error retrieving data from table ""Specie"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a strongly typed DataSet containing records in the table "Specie" that
    '''   match the parameters supplied in <paramref name="aspParams"/>.
    '''   If no records are found, the DataSet will contain zero DataRows, but the table schema will be present.
    '''   Remarks: Parameter names must be same as database table columns, prefixed with "@".
    '''   </summary>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpecie
        Try
            ' create list to store WHERE conditions and parameters
            ' generate SQL statement
            Dim lstConditions As New List(Of String)
            Dim strSQL As String
            strSQL = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] " & _
                     "FROM [Specie]"

            ' add parameters to list
            For Each spParam As SqlParameter In aspParams
                ' Each parameter name must start with '@', because the column name is taken from
                ' it with the '@' trimmed off. A name with no '@' would give a condition whose
                ' placeholder matches no parameter, so it is rejected here.
                If Not spParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' For example, a parameter named "@SpecieActive" gives the condition
                ' "[SpecieActive] = @SpecieActive". The name therefore has to be a real column of
                ' Specie.
                lstConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' build full SQL statement for WHERE conditions
            If lstConditions.Count > 0 Then
                ' The conditions are joined with AND, so every supplied value must match. With no
                ' parameters there is no WHERE clause, and all rows are returned.
                strSQL &= " WHERE " & Join(lstConditions.ToArray, " AND ")
            End If

            ' create connection
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                ' create command
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' Only the command text is built from the parameter names; the values travel
                    ' as real SQL parameters.
                    scCommand.CommandTimeout = 15

                    ' uses aspParams passed to this routine as parameters to the SqlCommand
                    scCommand.Parameters.AddRange(aspParams)

                    ' create data adapter
                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        GetDataSet = New clsRalbetoDsSpecie
                        'fill data set
                        sdaAdapter.Fill(GetDataSet, "Specie")
                    End Using
                End Using

                ' close connection
                scConnection.Close()
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecie.GetDataSet: Error retrieving data from table ""Specie"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' This combines the exact-match filter of GetDataSet(SqlParameter()) with a screened ORDER BY.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpecie
        Try
            ' The sort text is screened before any SQL is built, so a bad clause fails without
            ' opening a connection.
            CheckOrderBy(strOrderBy)

            ' create list to store WHERE conditions and parameters
            ' generate SQL statement
            Dim lstConditions As New List(Of String)
            Dim strSQL As String
            strSQL = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] " & _
                     "FROM [Specie]"

            ' add parameters to list
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' build full SQL statement for WHERE conditions
            If lstConditions.Count > 0 Then
                strSQL &= " WHERE " & Join(lstConditions.ToArray, " AND ")
            End If

            ' ORDER BY goes after the WHERE clause, as SQL requires, so it is appended last.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' create connection
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                ' create command
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15

                    ' uses aspParams passed to this routine as parameters to the SqlCommand
                    scCommand.Parameters.AddRange(aspParams)

                    ' create data adapter
                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        GetDataSetSort = New clsRalbetoDsSpecie
                        'fill data set
                        sdaAdapter.Fill(GetDataSetSort, "Specie")
                    End Using
                End Using

                ' close connection
                scConnection.Close()
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecie.GetDataSet: Error retrieving data from table ""Specie"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Same as GetDataSet() but compares strings using LIKE instead of =
    ''' Note: See <see cref="GetDataSet(SqlParameter())"/> for additional details.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpecie
        ' This builds the same filter as GetDataSet(SqlParameter()), except that string values are
        ' compared with LIKE.
        Try
            ' create list to store WHERE conditions and parameters
            ' generate SQL statement
            Dim lstConditions As New List(Of String)
            Dim strSQL As String
            strSQL = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] " & _
                     "FROM [Specie]"

            ' add parameters to list
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Only a value that is a String is compared with LIKE. The caller supplies any
                ' wildcards, for example "Oak%". Int16, Boolean and other non-string values keep
                ' "=".
                If TypeOf spParam.Value Is String Then
                    ' A string with no '%' or '_' in it still works, but LIKE then matches the
                    ' whole value rather than a pattern.
                    lstConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' build full SQL statement for WHERE conditions
            If lstConditions.Count > 0 Then
                strSQL &= " WHERE " & Join(lstConditions.ToArray, " AND ")
            End If

            ' create connection
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                ' create command
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15

                    ' uses aspParams passed to this routine as parameters to the SqlCommand
                    scCommand.Parameters.AddRange(aspParams)

                    ' create data adapter
                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        GetDataSetLike = New clsRalbetoDsSpecie
                        'fill data set
                        sdaAdapter.Fill(GetDataSetLike, "Specie")
                    End Using
                End Using

                ' close connection
                scConnection.Close()
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecie.GetDataSet: Error retrieving data from table ""Specie"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' This combines the LIKE filter of GetDataSetLike with a screened ORDER BY, in that order in
    ''' the statement.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpecie
        Try
            CheckOrderBy(strOrderBy)

            ' create list to store WHERE conditions and parameters
            ' generate SQL statement
            Dim lstConditions As New List(Of String)
            Dim strSQL As String
            strSQL = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] " & _
                     "FROM [Specie]"

            ' add parameters to list
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' As in GetDataSetLike, only String values get LIKE; all other values use "=".
                If TypeOf spParam.Value Is String Then
                    lstConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' build full SQL statement for WHERE conditions
            If lstConditions.Count > 0 Then
                strSQL &= " WHERE " & Join(lstConditions.ToArray, " AND ")
            End If

            ' The sort is appended after the optional WHERE clause, so it also applies when no
            ' parameters are given.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' create connection
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                ' create command
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15

                    ' uses aspParams passed to this routine as parameters to the SqlCommand
                    scCommand.Parameters.AddRange(aspParams)

                    ' create data adapter
                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        GetDataSetLikeSort = New clsRalbetoDsSpecie
                        'fill data set
                        sdaAdapter.Fill(GetDataSetLikeSort, "Specie")
                    End Using
                End Using

                ' close connection
                scConnection.Close()
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecie.GetDataSet: Error retrieving data from table ""Specie"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a strongly typed DataSet containing at most one record in the table "Specie"
    '''   whose primary key matches <paramref name="shtSpecieCode"/>. If no
    '''   record is found, the DataSet will contain zero DataRows, but the table schema will be present.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal shtSpecieCode As Int16) As clsRalbetoDsSpecie
        Try
            ' generate SQL statement
            Dim strSQL = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] " & _
                         "FROM [Specie] " & _
                         "WHERE [SpecieCode] = @SpecieCode"

            ' create connection
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                ' create command
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15

                    ' set parameters
                    scCommand.Parameters.AddWithValue("@SpecieCode", shtSpecieCode)

                    ' create data adapter
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetDataSet = New clsRalbetoDsSpecie
                        'fill data set
                        sdaAdapter.Fill(GetDataSet, "Specie")
                    End Using
                End Using

                ' close connection
                scConnection.Close()
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecie.GetDataSet: Error retrieving data from table ""Specie"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Sorting is allowed here even though the filter is on a single SpecieCode. The sort text is
    ''' still screened before use.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal shtSpecieCode As Int16) As clsRalbetoDsSpecie
        Try
            ' The sort text is screened before it is appended after the WHERE clause.
            CheckOrderBy(strOrderBy)

            ' generate SQL statement
            Dim strSQL = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] " & _
                         "FROM [Specie] " & _
                         "WHERE [SpecieCode] = @SpecieCode " & _
                         "ORDER BY " & OrderByTerm(strOrderBy)

            ' create connection
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                ' create command
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15

                    ' set parameters
                    scCommand.Parameters.AddWithValue("@SpecieCode", shtSpecieCode)

                    ' create data adapter
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetDataSetSort = New clsRalbetoDsSpecie
                        'fill data set
                        sdaAdapter.Fill(GetDataSetSort, "Specie")
                    End Using
                End Using

                ' close connection
                scConnection.Close()
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecie.GetDataSet: Error retrieving data from table ""Specie"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Equivalent to <see cref="GetDataSet(Int16)"/>
    ''' </summary>
    Friend Shared Function GetRecord(ByVal shtSpecieCode As Int16) As clsRalbetoDsSpecie
        ' The query and result are the same as GetDataSet(Int16); only the error message prefix
        ' differs.
        Try
            ' generate SQL statement
            Dim strSQL = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] " & _
                         "FROM [Specie] " & _
                         "WHERE [SpecieCode] = @SpecieCode"

            ' create connection
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                ' create command
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15

                    ' set parameters
                    scCommand.Parameters.AddWithValue("@SpecieCode", shtSpecieCode)

                    ' create data adapter
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetRecord = New clsRalbetoDsSpecie
                        'fill data set
                        sdaAdapter.Fill(GetRecord, "Specie")
                    End Using
                End Using

                ' close connection
                scConnection.Close()
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecie.GetRecord: Error retrieving data from table ""Specie"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Equivalent to <see cref="GetDataSet(SqlParameter())"/>
    ''' </summary>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpecie
        ' This builds the same exact-match statement as GetDataSet(SqlParameter()) and returns a
        ' DataSet, not a single row.
        Try
            ' create list to store WHERE conditions and parameters
            ' generate SQL statement
            Dim lstConditions As New List(Of String)
            Dim strSQL As String
            strSQL = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] " & _
                     "FROM [Specie]"

            ' add parameters to list
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' build full SQL statement for WHERE conditions
            If lstConditions.Count > 0 Then
                strSQL &= " WHERE " & Join(lstConditions.ToArray, " AND ")
            End If

            ' create connection
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                ' create command
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15

                    ' uses aspParams passed to this routine as parameters to the SqlCommand
                    scCommand.Parameters.AddRange(aspParams)

                    ' create data adapter
                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        GetRecord = New clsRalbetoDsSpecie
                        'fill data set
                        sdaAdapter.Fill(GetRecord, "Specie")
                    End Using
                End Using

                ' close connection
                scConnection.Close()
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecie.GetRecord: Error retrieving data from table ""Specie"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Equivalent to <see cref="GetDataSetLike"/>
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpecie
        ' This builds the same LIKE/"=" statement as GetDataSetLike and returns a DataSet, not a
        ' single row.
        Try
            ' create list to store WHERE conditions and parameters
            ' generate SQL statement
            Dim lstConditions As New List(Of String)
            Dim strSQL As String
            strSQL = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] " & _
                     "FROM [Specie]"

            ' add parameters to list
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' String values get LIKE; all other values use "=".
                If TypeOf spParam.Value Is String Then
                    lstConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' build full SQL statement for WHERE conditions
            If lstConditions.Count > 0 Then
                strSQL &= " WHERE " & Join(lstConditions.ToArray, " AND ")
            End If

            ' create connection
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                ' create command
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15

                    ' uses aspParams passed to this routine as parameters to the SqlCommand
                    scCommand.Parameters.AddRange(aspParams)

                    ' create data adapter
                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        GetRecordLike = New clsRalbetoDsSpecie
                        'fill data set
                        sdaAdapter.Fill(GetRecordLike, "Specie")
                    End Using
                End Using

                ' close connection
                scConnection.Close()
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecie.GetRecord: Error retrieving data from table ""Specie"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a strongly typed DataRow containing the first record in the table "Specie",
    '''   read through <paramref name="scConnection"/>. If no
    '''   record is found, returns Nothing.
    ''' </summary>
    ''' <remarks>
    ''' If the SqlConnection <paramref name="scConnection"/> is open already, it is left open;
    ''' if it is not, the data adapter opens it for the query and closes it again.
    ''' </remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsRalbetoDrSpecie
        ' No Open or Close is done here. The state of the caller's connection decides whether the
        ' adapter opens and closes it.
        Try
            ' generate SQL statement
            Dim strSQL = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] " & _
                         "FROM [Specie]"

            ' create command and associate it with scConnection
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15

                ' create data adapter
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' create data table
                    Using dt As New clsRalbetoDtSpecie
                        'fill data table
                        sdaAdapter.Fill(dt)

                        ' The query has no ORDER BY, so "first" is whichever row the server
                        ' returns first. An empty table gives Nothing, not an exception.
                        If dt.Rows.Count > 0 Then
                            ' The first row is cast to the typed row class clsRalbetoDrSpecie.
                            GetDataRow = CType(dt.Rows(0), clsRalbetoDrSpecie)
                        Else
                            GetDataRow = Nothing
                        End If
                    End Using
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecie.GetDataRow: Error retrieving data from table ""Specie"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a strongly typed DataRow containing the first record in the table "Specie"
    '''   that matches <paramref name="aspParams"/>, read through
    '''   <paramref name="scConnection"/>. If no
    '''   record is found, returns Nothing.
    ''' Note: See <see cref="GetDataSet(SqlParameter())"/> for additional details.
    ''' </summary>
    ''' <remarks>
    ''' If the SqlConnection <paramref name="scConnection"/> is open already, it is left open;
    ''' if it is not, the data adapter opens it for the query and closes it again.
    ''' </remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrSpecie
        ' This builds the same exact-match filter as GetDataSet(SqlParameter()), then keeps only
        ' the first matching row.
        Try
            ' create list to store WHERE conditions and parameters
            ' generate SQL statement
            Dim lstConditions As New List(Of String)
            Dim strSQL As String
            strSQL = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] " & _
                     "FROM [Specie]"

            ' add parameters to list
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' build full SQL statement for WHERE conditions
            If lstConditions.Count > 0 Then
                strSQL &= " WHERE " & Join(lstConditions.ToArray, " AND ")
            End If

            ' create command and associate it with scConnection
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15

                ' uses aspParams passed to this routine as parameters to the SqlCommand
                scCommand.Parameters.AddRange(aspParams)

                ' create data adapter
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' create data table
                    Using dt As New clsRalbetoDtSpecie
                        'fill data table
                        sdaAdapter.Fill(dt)

                        ' When more than one row matches, only the first returned row is kept and
                        ' the rest are discarded.
                        If dt.Rows.Count > 0 Then
                            GetDataRow = CType(dt.Rows(0), clsRalbetoDrSpecie)
                        Else
                            GetDataRow = Nothing
                        End If
                    End Using
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecie.GetDataRow: Error retrieving data from table ""Specie"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' This builds the LIKE/"=" filter of GetDataSetLike through the caller's connection and
    ''' returns only the first matching row, or Nothing.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrSpecie
        Try
            ' create list to store WHERE conditions and parameters
            ' generate SQL statement
            Dim lstConditions As New List(Of String)
            Dim strSQL As String
            strSQL = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] " & _
                     "FROM [Specie]"

            ' add parameters to list
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' String values get LIKE; all other values use "=".
                If TypeOf spParam.Value Is String Then
                    lstConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' build full SQL statement for WHERE conditions
            If lstConditions.Count > 0 Then
                strSQL &= " WHERE " & Join(lstConditions.ToArray, " AND ")
            End If

            ' create command and associate it with scConnection
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15

                ' uses aspParams passed to this routine as parameters to the SqlCommand
                scCommand.Parameters.AddRange(aspParams)

                ' create data adapter
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' create data table
                    Using dt As New clsRalbetoDtSpecie
                        'fill data table
                        sdaAdapter.Fill(dt)

                        ' With several matches only the first returned row is kept. With none, the
                        ' result is Nothing.
                        If dt.Rows.Count > 0 Then
                            GetDataRowLike = CType(dt.Rows(0), clsRalbetoDrSpecie)
                        Else
                            GetDataRowLike = Nothing
                        End If
                    End Using
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecie.GetDataRow: Error retrieving data from table ""Specie"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a strongly typed DataRow containing at most one record in the table "Specie"
    '''   whose primary key matches
    '''   <paramref name="shtSpecieCode"/>, read through
    '''   <paramref name="scConnection"/>. If no
    '''   record is found, returns Nothing.
    ''' </summary>
    ''' <remarks>
    ''' If the SqlConnection <paramref name="scConnection"/> is open already, it is left open;
    ''' if it is not, the data adapter opens it for the query and closes it again.
    ''' </remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal shtSpecieCode As Int16) As clsRalbetoDrSpecie
        ' This runs through the caller's connection, which is not opened or closed here, and
        ' filters on @SpecieCode as a smallint.
        Try
            ' generate SQL statement
            Dim strSQL = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] " & _
                         "FROM [Specie] " & _
                         "WHERE [SpecieCode] = @SpecieCode"

            ' create command and associate it with scConnection
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15

                ' set parameters
                scCommand.Parameters.AddWithValue("@SpecieCode", shtSpecieCode)

                ' create data adapter
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' create data table
                    Using dt As New clsRalbetoDtSpecie
                        'fill data table
                        sdaAdapter.Fill(dt)

                        ' If no row matches the code, the result is Nothing rather than an
                        ' exception.
                        If dt.Rows.Count > 0 Then
                            GetDataRow = CType(dt.Rows(0), clsRalbetoDrSpecie)
                        Else
                            GetDataRow = Nothing
                        End If
                    End Using
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecie.GetDataRow: Error retrieving data from table ""Specie"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a strongly typed DataTable containing all records in the table "Specie".
    ''' If no records are found, the DataTable will contain zero DataRows, but the table schema will be present.
    ''' </summary>
    ''' <remarks>
    ''' If the SqlConnection <paramref name="scConnection"/> is open already, it is left open;
    ''' if it is not, the data adapter opens it for the query and closes it again.
    ''' </remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsRalbetoDtSpecie
        ' This returns every row through the caller's connection, with no filter and no sort.
        Try
            ' generate SQL statement
            Dim strSQL = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] " & _
                         "FROM [Specie]"

            ' create command and associate it with scConnection
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15

                ' create data adapter
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' The table is the return value, so it is created without a Using block and is
                    ' not disposed here.
                    GetDataTable = New clsRalbetoDtSpecie

                    'fill data table
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecie.GetDataTable: Error retrieving data from table ""Specie"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' The sort text comes first in this overload and the connection second.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsRalbetoDtSpecie
        Try
            ' The sort text is screened before it reaches the SQL statement.
            CheckOrderBy(strOrderBy)

            ' generate SQL statement
            Dim strSQL = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] " & _
                         "FROM [Specie] " & _
                         "ORDER BY " & OrderByTerm(strOrderBy)

            ' create command and associate it with scConnection
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15

                ' create data adapter
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' The table is returned to the caller, so it is not disposed here.
                    GetDataTableSort = New clsRalbetoDtSpecie

                    'fill data table
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecie.GetDataTable: Error retrieving data from table ""Specie"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Rejects an ORDER BY clause that holds anything but column names, brackets, dots, commas and spaces.
    ''' </summary>
    Private Shared Sub CheckOrderBy(ByVal strOrderBy As String)
        ' Nothing passes the check without any test; the caller's text is used as it is.
        If strOrderBy Is Nothing Then Exit Sub
        ' Each comma-separated item must be one column name, optionally followed by ASC or DESC.
        ' Other words, quotes, semicolons, dashes and parentheses fail, so "SpecieCode DESC"
        ' passes and "SpecieCode--" does not.
        If Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
            ' The whole clause is put in the message, so the caller can see which sort text
            ' was refused.
            Throw New ApplicationException("Invalid character in ORDER BY clause: " & strOrderBy)
        End If
    End Sub

End Class
