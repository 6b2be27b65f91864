Option Explicit On
Option Strict On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbSpecials

#Region "Functions"

#Region "Read Functions (Get___)"
#Region "Get Data Sets"
    ''' <summary>
    ''' This returns every special sorted by strOrderBy, which must pass SafeOrderBy. Fill opens the
    ''' connection if it is closed and closes it afterwards, and leaves an already open connection
    ''' open. The rows go into the data set's table named "Specials".
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsRalbetoDsSpecials
        Try
            ' Create Select command
            Dim strSelect As String = "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] " & _
             "FROM [Specials] ORDER BY " & SafeOrderBy(strOrderBy)

            ' Create Select command object
            Using scmCmd As New SqlCommand(strSelect, scConnection)
                '  Change command timeout
                scmCmd.CommandTimeout = 15
                ' Create data adapter
                Using sdaAdapter As New SqlDataAdapter(scmCmd)
                    ' Create new data set and table object
                    Dim dsData As New clsRalbetoDsSpecials

                    ' Open connection and fill dataset
                    sdaAdapter.Fill(dsData, "Specials")

                    ' Return data set
                    Return dsData
                End Using   '  Dispose data adapter
            End Using   '  Dispose command object
        Catch exError As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so that it is not wrapped as an
            ' ApplicationException by the next Catch.
            Throw
        Catch exError As Exception
            ' Every other failure is wrapped in ApplicationException, with the original kept as
            ' InnerException. This covers SQL errors, a command running past the 15-second
            ' timeout, and a sort clause rejected by SafeOrderBy.
            Throw New ApplicationException("clsRalbetoDbSpecials.GetDataSet: Error retrieving data from table ""Specials"": " & exError.Message, exError)
            Return Nothing
        End Try
    End Function
    '  ****************************************************************
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpecials
        ' This is an exact-match filter: each parameter becomes "column = value", and the result
        ' is a data set that is empty when nothing matches.
        Try
            ' Create Select command
            Dim strSelect As String = "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] FROM [Specials]"
            Dim listWhere As New List(Of String)()
            For Each spParam As SqlParameter In aspParams
                ' The parameter name must be the column name with a leading "@". The same name
                ' serves as both the column in the WHERE clause and the placeholder for the value.
                If (Not spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim removes "@" from both ends, so "@SpecialActive" produces "[SpecialActive] =
                ' @SpecialActive". The name goes into the SQL text as given, so only names of
                ' columns in Specials belong here.
                listWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters there is no WHERE clause and every row in Specials is returned.
            ' Several parameters are joined with AND, so a row must match all of them.
            If (listWhere.Count > 0) Then strSelect &= " WHERE " & Join(listWhere.ToArray(), " AND ")

            ' Create Select command object
            Using scmCmd As New SqlCommand(strSelect, scConnection)
                '  Change command timeout
                scmCmd.CommandTimeout = 15
                ' The parameters must be added under the same names used in the WHERE text.
                ' Otherwise SQL Server reports an undeclared variable.
                scmCmd.Parameters.AddRange(aspParams)
                ' Create data adapter
                Using sdaAdapter As New SqlDataAdapter(scmCmd)
                    ' Create new data set and table object
                    Dim dsData As New clsRalbetoDsSpecials

                    ' Open connection and fill dataset
                    sdaAdapter.Fill(dsData, "Specials")

                    ' Return data set
                    Return dsData
                End Using   '  Dispose data adapter
            End Using   '  Dispose command object
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbSpecials.GetDataSet: Error retrieving data from table ""Specials"": " & exError.Message, exError)
            Return Nothing
        End Try
    End Function
    '  ****************************************************************
    '  This version of GetDataSetSort accepts filters on the fields

    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpecials
        ' This is the same filter as GetDataSet, with the rows sorted by strOrderBy.
        Try
            ' Create Select command
            Dim strSelect As String = "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] FROM [Specials]"
            Dim listWhere As New List(Of String)()
            For Each spParam As SqlParameter In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                listWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' The WHERE clause must come before ORDER BY in the statement, so the sort is appended
            ' only after the filter is complete.
            If (listWhere.Count > 0) Then strSelect &= " WHERE " & Join(listWhere.ToArray(), " AND ")
            '  Complete select statement with order by clause
            strSelect &= " ORDER BY " & SafeOrderBy(strOrderBy)

            ' Create Select command object
            Using scmCmd As New SqlCommand(strSelect, scConnection)
                '  Change command timeout
                scmCmd.CommandTimeout = 15
                ' The parameters are added only after the statement text is final. The text refers
                ' to them only by name.
                scmCmd.Parameters.AddRange(aspParams)
                ' Create data adapter
                Using sdaAdapter As New SqlDataAdapter(scmCmd)
                    ' Create new data set and table object
                    Dim dsData As New clsRalbetoDsSpecials

                    ' Open connection and fill dataset
                    sdaAdapter.Fill(dsData, "Specials")

                    ' Return data set
                    Return dsData
                End Using   '  Dispose data adapter
            End Using   '  Dispose command object
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbSpecials.GetDataSet: Error retrieving data from table ""Specials"": " & exError.Message, exError)
            Return Nothing
        End Try
    End Function
    '  ****************************************************************
    '  This version of GetDataSet accepts filters on the fields

    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpecials
        ' This filter is the same as GetDataSet, except that string values are matched with LIKE
        ' instead of "=".
        Try
            ' Create Select command
            Dim strSelect As String = "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] FROM [Specials]"
            Dim listWhere As New List(Of String)()
            For Each spParam As SqlParameter In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Only String values use LIKE, so the caller puts wildcards such as % or _ in the
                ' value. For example, "%Summer%" matches any description containing "Summer", and
                ' a value without wildcards matches much like equality. Values of any other type,
                ' including DBNull.Value, use "=".
                If TypeOf (spParam.Value) Is String Then
                    listWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    listWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If (listWhere.Count > 0) Then strSelect &= " WHERE " & Join(listWhere.ToArray(), " AND ")

            ' Create Select command object
            Using scmCmd As New SqlCommand(strSelect, scConnection)
                '  Change command timeout
                scmCmd.CommandTimeout = 15
                scmCmd.Parameters.AddRange(aspParams)
                ' Create data adapter
                Using sdaAdapter As New SqlDataAdapter(scmCmd)
                    ' Create new data set and table object
                    Dim dsData As New clsRalbetoDsSpecials

                    ' Open connection and fill dataset
                    sdaAdapter.Fill(dsData, "Specials")

                    ' Return data set
                    Return dsData
                End Using   '  Dispose data adapter
            End Using   '  Dispose command object
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbSpecials.GetDataSet: Error retrieving data from table ""Specials"": " & exError.Message, exError)
            Return Nothing
        End Try
    End Function
    '  ****************************************************************
    '  This version of GetDataSetSort accepts filters on the fields

    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpecials
        ' This combines the LIKE filter of GetDataSetLike with the validated sort of
        ' GetDataSetSort.
        Try
            ' Create Select command
            Dim strSelect As String = "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] FROM [Specials]"
            Dim listWhere As New List(Of String)()
            For Each spParam As SqlParameter In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf (spParam.Value) Is String Then
                    listWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    listWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' The filter is complete here, so the ORDER BY appended next follows the WHERE clause
            ' as SQL Server requires.
            If (listWhere.Count > 0) Then strSelect &= " WHERE " & Join(listWhere.ToArray(), " AND ")
            '  Complete select statement with order by clause
            strSelect &= " ORDER BY " & SafeOrderBy(strOrderBy)

            ' Create Select command object
            Using scmCmd As New SqlCommand(strSelect, scConnection)
                '  Change command timeout
                scmCmd.CommandTimeout = 15
                scmCmd.Parameters.AddRange(aspParams)
                ' Create data adapter
                Using sdaAdapter As New SqlDataAdapter(scmCmd)
                    ' Create new data set and table object
                    Dim dsData As New clsRalbetoDsSpecials

                    ' Open connection and fill dataset
                    sdaAdapter.Fill(dsData, "Specials")

                    ' Return data set
                    Return dsData
                End Using   '  Dispose data adapter
            End Using   '  Dispose command object
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbSpecials.GetDataSet: Error retrieving data from table ""Specials"": " & exError.Message, exError)
            Return Nothing
        End Try
    End Function
    '  ****************************************************************
    '  This version of GetDataSet gets a record by primary key

    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal intSpecialID As Integer) As clsRalbetoDsSpecials
        ' @SpecialID is passed as an Integer parameter. The ID is never placed in the SQL text,
        ' and an ID that no row has yields an empty data set.
        Try
            ' Create Select command
            Dim strSelect As String = "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] " & _
             "FROM [Specials] WHERE [SpecialID] = @SpecialID"

            ' Create Select command object
            Using scmCmd As New SqlCommand(strSelect, scConnection)
                '  Change command timeout
                scmCmd.CommandTimeout = 15
                '  Define parameter
                scmCmd.Parameters.AddWithValue("@SpecialID", intSpecialID)
                ' Create data adapter
                Using sdaAdapter As New SqlDataAdapter(scmCmd)
                    ' Create new data set and table object
                    Dim dsData As New clsRalbetoDsSpecials

                    ' Open connection and fill dataset
                    sdaAdapter.Fill(dsData, "Specials")

                    ' Return data set
                    Return dsData
                End Using   '  Dispose data adapter
            End Using   '  Dispose command object
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbSpecials.GetDataSet: Error retrieving data from table ""Specials"": " & exError.Message, exError)
            Return Nothing
        End Try
    End Function
    '  ****************************************************************
    '  This version of GetDataSetSort gets a record by primary key

    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal intSpecialID As Integer) As clsRalbetoDsSpecials
        ' The sort only matters when more than one row has the same SpecialID. strOrderBy is still
        ' validated, and an invalid one fails the whole call.
        Try
            ' Create Select command
            Dim strSelect As String = "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] " & _
             "FROM [Specials] WHERE [SpecialID] = @SpecialID " & _
             "ORDER BY " & SafeOrderBy(strOrderBy)

            ' Create Select command object
            Using scmCmd As New SqlCommand(strSelect, scConnection)
                '  Change command timeout
                scmCmd.CommandTimeout = 15
                '  Define parameter
                scmCmd.Parameters.AddWithValue("@SpecialID", intSpecialID)
                ' Create data adapter
                Using sdaAdapter As New SqlDataAdapter(scmCmd)
                    ' Create new data set and table object
                    Dim dsData As New clsRalbetoDsSpecials

                    ' Open connection and fill dataset
                    sdaAdapter.Fill(dsData, "Specials")

                    ' Return data set
                    Return dsData
                End Using   '  Dispose data adapter
            End Using   '  Dispose command object
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbSpecials.GetDataSet: Error retrieving data from table ""Specials"": " & exError.Message, exError)
            Return Nothing
        End Try
    End Function
#End Region
#Region "Get Records"
    '  This function gets a record by primary key
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal intSpecialID As Integer) As clsRalbetoDsSpecials
        ' This runs the same query as the key version of GetDataSet. The only difference is the
        ' method name in the error message.
        Try
            ' Create Select command
            Dim strSelect As String = "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] " & _
             "FROM [Specials] WHERE [SpecialID] = @SpecialID"

            ' Create Select command object
            Using scmCmd As New SqlCommand(strSelect, scConnection)
                '  Change command timeout
                scmCmd.CommandTimeout = 15
                '  Define parameter
                scmCmd.Parameters.AddWithValue("@SpecialID", intSpecialID)
                ' Create data adapter
                Using sdaAdapter As New SqlDataAdapter(scmCmd)
                    ' Create new data set and table object
                    Dim dsData As New clsRalbetoDsSpecials

                    ' Open connection and fill dataset
                    sdaAdapter.Fill(dsData, "Specials")

                    ' Return data set
                    Return dsData
                End Using   '  Dispose data adapter
            End Using   '  Dispose command object
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbSpecials.GetRecord: Error retrieving data from table ""Specials"": " & exError.Message, exError)
            Return Nothing
        End Try
    End Function
    '  ****************************************************************
    '  This version of GetRecord accepts filters on the fields

    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpecials
        ' The exact-match filter rules from GetDataSet apply here, and the result is again a whole
        ' data set that may hold several rows.
        Try
            ' Create Select command
            Dim strSelect As String = "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] FROM [Specials]"
            Dim listWhere As New List(Of String)()
            For Each spParam As SqlParameter In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                listWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If (listWhere.Count > 0) Then strSelect &= " WHERE " & Join(listWhere.ToArray(), " AND ")

            ' Create Select command object
            Using scmCmd As New SqlCommand(strSelect, scConnection)
                '  Change command timeout
                scmCmd.CommandTimeout = 15
                scmCmd.Parameters.AddRange(aspParams)
                ' Create data adapter
                Using sdaAdapter As New SqlDataAdapter(scmCmd)
                    ' Create new data set and table object
                    Dim dsData As New clsRalbetoDsSpecials

                    ' Open connection and fill dataset
                    sdaAdapter.Fill(dsData, "Specials")

                    ' Return data set
                    Return dsData
                End Using   '  Dispose data adapter
            End Using   '  Dispose command object
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbSpecials.GetRecord: Error retrieving data from table ""Specials"": " & exError.Message, exError)
            Return Nothing
        End Try
    End Function
    '  ****************************************************************
    '  This version of GetRecord accepts filters on the fields

    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpecials
        ' String values match with LIKE and other values with "=", as in GetDataSetLike.
        Try
            ' Create Select command
            Dim strSelect As String = "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] FROM [Specials]"
            Dim listWhere As New List(Of String)()
            For Each spParam As SqlParameter In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf (spParam.Value) Is String Then
                    listWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    listWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If (listWhere.Count > 0) Then strSelect &= " WHERE " & Join(listWhere.ToArray(), " AND ")

            ' Create Select command object
            Using scmCmd As New SqlCommand(strSelect, scConnection)
                '  Change command timeout
                scmCmd.CommandTimeout = 15
                scmCmd.Parameters.AddRange(aspParams)
                ' Create data adapter
                Using sdaAdapter As New SqlDataAdapter(scmCmd)
                    ' Create new data set and table object
                    Dim dsData As New clsRalbetoDsSpecials

                    ' Open connection and fill dataset
                    sdaAdapter.Fill(dsData, "Specials")

                    ' Return data set
                    Return dsData
                End Using   '  Dispose data adapter
            End Using   '  Dispose command object
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbSpecials.GetRecord: Error retrieving data from table ""Specials"": " & exError.Message, exError)
            Return Nothing
        End Try
    End Function
#End Region
#Region "Get Data Rows"
    '  ****************************************************************

    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDrSpecials
        ' This stays Nothing when no row is read, so callers must test the result before using it.
        Dim drRecord As clsRalbetoDrSpecials = Nothing

        ' stTransaction must be the pending transaction on scConnection, or Nothing when there is
        ' none. SqlCommand refuses to run on a connection that has a pending local transaction
        ' unless the command carries that transaction.
        Try
            ' Create Select command
            Dim strSelect As String = "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] FROM [Specials]"
            ' Create Select command object
            Using scmCmd As New SqlCommand(strSelect, scConnection, stTransaction)
                '  Change command timeout
                scmCmd.CommandTimeout = 15
                ' Create data adapter
                Using sdaAdapter As New SqlDataAdapter(scmCmd)
                    ' Create data table
                    Using dtTemp As New clsRalbetoDtSpecials
                        ' Fill the table
                        sdaAdapter.Fill(dtTemp)

                        '  Make sure we got a row
                        If (dtTemp.Rows.Count > 0) Then
                            '  Assign row to return value
                            drRecord = CType(dtTemp.Rows(0), clsRalbetoDrSpecials)
                        End If
                    End Using
                End Using   '  Dispose data adapter
            End Using   '  Dispose command object
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbSpecials.GetDataRow: Error retrieving data from table ""Specials"": " & exError.Message, exError)
        End Try

        ' This returns the first row read, or Nothing. There is no ORDER BY, so when several rows
        ' exist SQL Server does not define which one comes first.
        Return drRecord
    End Function
    '  ****************************************************************
    '  This version of GetDataRow accepts filters on the fields

    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrSpecials
        ' With filters, several rows may still match; only the first one read is returned.
        Dim drRecord As clsRalbetoDrSpecials = Nothing

        Try
            ' Create Select command
            Dim strSelect As String = "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] FROM [Specials]"
            Dim listWhere As New List(Of String)()
            For Each spParam As SqlParameter In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The name rules are the same as in GetDataSet: the column name with a leading
                ' "@", which is trimmed off for the column and kept for the placeholder.
                listWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If (listWhere.Count > 0) Then strSelect &= " WHERE " & Join(listWhere.ToArray(), " AND ")

            ' Create Select command object
            Using scmCmd As New SqlCommand(strSelect, scConnection, stTransaction)
                '  Change command timeout
                scmCmd.CommandTimeout = 15
                ' These parameters run inside stTransaction, so they see rows that the transaction
                ' has written but not yet committed.
                scmCmd.Parameters.AddRange(aspParams)
                ' Create data adapter
                Using sdaAdapter As New SqlDataAdapter(scmCmd)
                    ' Create data table
                    Using dtTemp As New clsRalbetoDtSpecials
                        ' Fill the table
                        sdaAdapter.Fill(dtTemp)

                        '  Make sure we got a row
                        If (dtTemp.Rows.Count > 0) Then
                            '  Assign row to return value
                            drRecord = CType(dtTemp.Rows(0), clsRalbetoDrSpecials)
                        End If
                    End Using
                End Using   '  Dispose data adapter
            End Using   '  Dispose command object
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbSpecials.GetDataRow: Error retrieving data from table ""Specials"": " & exError.Message, exError)
        End Try

        Return drRecord
    End Function
    '  ****************************************************************
    '  This version of GetDataRow accepts filters on the fields

    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrSpecials
        ' String values match with LIKE, so a pattern can match many rows; only the first one read
        ' is returned.
        Dim drRecord As clsRalbetoDrSpecials = Nothing

        Try
            ' Create Select command
            Dim strSelect As String = "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] FROM [Specials]"
            Dim listWhere As New List(Of String)()
            For Each spParam As SqlParameter In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf (spParam.Value) Is String Then
                    listWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    listWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If (listWhere.Count > 0) Then strSelect &= " WHERE " & Join(listWhere.ToArray(), " AND ")

            ' Create Select command object
            Using scmCmd As New SqlCommand(strSelect, scConnection, stTransaction)
                '  Change command timeout
                scmCmd.CommandTimeout = 15
                scmCmd.Parameters.AddRange(aspParams)
                ' Create data adapter
                Using sdaAdapter As New SqlDataAdapter(scmCmd)
                    ' Create data table
                    Using dtTemp As New clsRalbetoDtSpecials
                        ' Fill the table
                        sdaAdapter.Fill(dtTemp)

                        '  Make sure we got a row
                        If (dtTemp.Rows.Count > 0) Then
                            '  Assign row to return value
                            drRecord = CType(dtTemp.Rows(0), clsRalbetoDrSpecials)
                        End If
                    End Using
                End Using   '  Dispose data adapter
            End Using   '  Dispose command object
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbSpecials.GetDataRow: Error retrieving data from table ""Specials"": " & exError.Message, exError)
        End Try

        Return drRecord
    End Function
    '  ****************************************************************
    '  This version of GetDataRow gets a record by primary key

    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
     ByVal intSpecialID As Integer) As clsRalbetoDrSpecials
        ' This looks up the row by SpecialID within stTransaction and returns Nothing when no row
        ' has that ID.
        Dim drRecord As clsRalbetoDrSpecials = Nothing

        Try
            ' Create Select command
            Dim strSelect As String = "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] " & _
             "FROM [Specials] WHERE [SpecialID] = @SpecialID"

            ' Create Select command object
            Using scmCmd As New SqlCommand(strSelect, scConnection, stTransaction)
                '  Change command timeout
                scmCmd.CommandTimeout = 15
                '  Define parameter
                scmCmd.Parameters.AddWithValue("@SpecialID", intSpecialID)
                ' Create data adapter
                Using sdaAdapter As New SqlDataAdapter(scmCmd)
                    ' Create data table
                    Using dtTemp As New clsRalbetoDtSpecials
                        ' Fill the table
                        sdaAdapter.Fill(dtTemp)

                        '  Make sure we got a row
                        If (dtTemp.Rows.Count > 0) Then
                            '  Assign row to return value
                            drRecord = CType(dtTemp.Rows(0), clsRalbetoDrSpecials)
                        End If
                    End Using
                End Using   '  Dispose data adapter
            End Using   '  Dispose command object
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbSpecials.GetDataRow: Error retrieving data from table ""Specials"": " & exError.Message, exError)
        End Try

        Return drRecord
    End Function
#End Region
#Region "Get Data Tables"
    '  ****************************************************************

    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDtSpecials
        ' The table is returned without being disposed, so the caller owns it. It is empty when
        ' Specials has no rows.
        Try
            ' Create Select command
            Dim strSelect As String = "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] FROM [Specials]"
            ' Create Select command object
            Using scmCmd As New SqlCommand(strSelect, scConnection, stTransaction)
                '  Change command timeout
                scmCmd.CommandTimeout = 15
                ' Create data adapter
                Using sdaAdapter As New SqlDataAdapter(scmCmd)
                    ' Create data table
                    Dim dtTemp As New clsRalbetoDtSpecials
                    ' Fill the table
                    sdaAdapter.Fill(dtTemp)

                    ' Return the table
                    Return dtTemp
                End Using   '  Dispose data adapter
            End Using   '  Dispose command object
        Catch exError As System.Threading.ThreadAbortException
            ' As in the other methods, a thread abort passes through unwrapped.
            Throw
        Catch exError As Exception
            ' Failures reach the caller as ApplicationException with the original as
            ' InnerException.
            Throw New ApplicationException("clsRalbetoDbSpecials.GetDataTable: Error retrieving data from table ""Specials"": " & exError.Message, exError)
            Return Nothing
        End Try
    End Function
    '  ****************************************************************

    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
     ByVal stTransaction As SqlTransaction) As clsRalbetoDtSpecials
        ' This reads every row within stTransaction, sorted by strOrderBy once it passes
        ' SafeOrderBy.
        Try
            ' Create Select command
            Dim strSelect As String = "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] FROM [Specials] ORDER BY " & SafeOrderBy(strOrderBy)
            ' Create Select command object
            Using scmCmd As New SqlCommand(strSelect, scConnection, stTransaction)
                '  Change command timeout
                scmCmd.CommandTimeout = 15
                ' Create data adapter
                Using sdaAdapter As New SqlDataAdapter(scmCmd)
                    ' Create data table
                    Dim dtTemp As New clsRalbetoDtSpecials
                    ' Fill the table
                    sdaAdapter.Fill(dtTemp)

                    ' Return the table
                    Return dtTemp
                End Using   '  Dispose data adapter
            End Using   '  Dispose command object
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbSpecials.GetDataTable: Error retrieving data from table ""Specials"": " & exError.Message, exError)
            Return Nothing
        End Try
    End Function
#End Region
#End Region

#Region "Helpers"
    '  Allows only column names, optionally bracketed or qualified, each with an optional ASC or DESC
    Private Shared Function SafeOrderBy(ByVal strOrderBy As String) As String
        ' The pattern for one sort term is an optional bracketed word, optionally followed by a
        ' dot and a second word, then optional ASC or DESC. \w matches only letters, digits and
        ' underscore, so spaces inside brackets, semicolons, quotes, parentheses and comment
        ' markers all fail the match.
        Const strColumn As String = "\[?\w+\]?(\.\[?\w+\]?)?(\s+(ASC|DESC))?"
        ' The pattern is anchored at both ends and repeats after commas, so the whole string must
        ' be a comma-separated list of such terms. For example "SpecialEndDate DESC, [SpecialID]"
        ' passes and "SpecialID; SELECT 1" is rejected. An empty or blank string fails the match,
        ' and Nothing makes Regex.IsMatch throw ArgumentNullException.
        If Not Regex.IsMatch(strOrderBy, "^\s*" & strColumn & "(\s*,\s*" & strColumn & ")*\s*$", RegexOptions.IgnoreCase) Then
            ' Every caller runs this inside its Try block, so this exception reaches their callers
            ' wrapped in an ApplicationException.
            Throw New ArgumentException("Invalid ORDER BY clause: " & strOrderBy)
        End If
        ' The input is returned as given, with no change of case or spacing, because it is only
        ' appended after ORDER BY.
        Return strOrderBy
    End Function
#End Region

#End Region

End Class
