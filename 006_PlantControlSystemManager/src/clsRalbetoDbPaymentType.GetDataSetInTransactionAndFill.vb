Imports System.Data.SqlClient
Imports System.Text.RegularExpressions


Partial Friend NotInheritable Class clsRalbetoDbPaymentType


#Region " Methods "

#Region " Non-Security-Trimmed Methods "


#Region " GetDataSet() "

    ''' <summary>
    ''' Gets a <see cref="clsRalbetoDsPaymentType" /> containing records from the [PaymentType] table.
    ''' </summary>
    ''' <param name="strOrderBy">A <see cref="String" /> containing the "ORDER BY" clause of the SELECT command.</param>
    ''' <param name="scConnection">The <see cref="SqlConnection" /> to execute the command through.</param>
    ''' <param name="stTransaction">The <see cref="SqlTransaction" /> to execute the command through.
    ''' Specify a value of <b>Nothing</b> (<b>null</b>) if no transaction is to be used.</param>
    ''' <param name="aspParams">A parameter array of <see cref="SqlParameter" /> objects to use as query parameters.</param>
    ''' <returns>A <see cref="clsRalbetoDsPaymentType" /> containing the data retrieved.</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlConnection, _
                                          ByVal stTransaction As SqlTransaction, _
                                          ByVal ParamArray aspParams() As SqlParameter _
                                          ) As clsRalbetoDsPaymentType

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim aList As New List(Of String)()

            'Build the SQL statement
            strSQL = "SELECT [PaymentTypeID], [PaymentName] FROM [PaymentType]"

            'Add the WHERE clause
            For Each spParam In aspParams
                ' The leading '@' is needed twice over. SQL Server parameter markers require it,
                ' and the column name is found by stripping it off.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The parameter name doubles as the column name, so "@PaymentName" becomes
                ' "[PaymentName] = @PaymentName". Trim strips every '@' at either end, so the rest
                ' of the name must match a column of [PaymentType] exactly or the server rejects
                ' the statement.
                aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            'Add the AND(s)
            If (aList.Count > 0) Then
                ' With no parameters, no WHERE is added and every row is returned. Several
                ' parameters must all match. For example, "@PaymentTypeID" and "@PaymentName" give
                ' "WHERE [PaymentTypeID] = @PaymentTypeID AND [PaymentName] = @PaymentName".
                strSQL += " WHERE " & Join(aList.ToArray, " AND ")
            End If

            'Add the ORDER BY clause 
            strSQL += " ORDER BY " & CheckOrderBy(strOrderBy)

            ' The command runs on the caller's connection and transaction, and this method neither
            ' opens, closes nor disposes them. SqlDataAdapter.Fill opens a closed connection for
            ' the call and closes it again, but leaves an open one open. A transaction passed in
            ' must belong to this connection. If the connection has a pending transaction it must
            ' be passed here, or the command fails when it executes.
            Using cmdTemp As New SqlCommand(strSQL, scConnection, stTransaction)
                ' The command gives up after 15 seconds. The timeout arrives as an SqlException
                ' and is wrapped by the catch below.
                cmdTemp.CommandTimeout = 15
                ' An SqlParameter can belong to only one parameter collection at a time. Callers
                ' should build fresh parameter objects for each call rather than hand the same
                ' ones to two commands.
                cmdTemp.Parameters.AddRange(aspParams)
                Using dapTemp As New SqlDataAdapter(cmdTemp)
                    ' A new set is built on every call. The table name "PaymentType" routes the
                    ' rows into the table of that name, so it must match the name used in
                    ' clsRalbetoDsPaymentType. A query that matches nothing gives an empty table, not
                    ' Nothing.
                    GetDataSetSort = New clsRalbetoDsPaymentType()
                    dapTemp.Fill(GetDataSetSort, "PaymentType")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Rethrown as is, so a thread abort keeps its own type instead of being wrapped in an
            ' ApplicationException.
            Throw
        Catch ex As Exception
            ' Every other failure reaches the caller as an ApplicationException with the original
            ' as InnerException. That includes the '@' check above and the ArgumentException from
            ' CheckOrderBy.
            Throw New ApplicationException("clsRalbetoDbPaymentType.GetDataSet: Error retrieving data from table ""PaymentType"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region " GetDataSetLike() "

    ''' <summary>
    ''' Gets a <see cref="clsRalbetoDsPaymentType" /> containing records from the [PaymentType] table.
    ''' <para>For any of the query parameters that are strings, this function will use a sub-string comparison.</para>
    ''' </summary>
    ''' <param name="scConnection">The <see cref="SqlConnection" /> to execute the command through.</param>
    ''' <param name="stTransaction">The <see cref="SqlTransaction" /> to execute the command through.
    ''' Specify a value of <b>Nothing</b> (<b>null</b>) if no transaction is to be used.</param>
    ''' <param name="aspParams">A parameter array of <see cref="SqlParameter" /> objects to use as query parameters.</param>
    ''' <returns>A <see cref="clsRalbetoDsPaymentType" /> containing the data retrieved.</returns>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
                                          ByVal stTransaction As SqlTransaction, _
                                          ByVal ParamArray aspParams() As SqlParameter _
                                          ) As clsRalbetoDsPaymentType

        ' The clauses are built the same way as in GetDataSetSort, except that String values
        ' become LIKE tests. No ORDER BY is added, so row order is whatever the server returns.
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim aList As New List(Of String)()

            'Build the SQL statement
            strSQL = "SELECT [PaymentTypeID], [PaymentName] FROM [PaymentType]"

            'Add the WHERE clause
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' LIKE is chosen only when the value is a String at the moment the statement is
                ' built. Numbers, dates, Nothing and DBNull get "=". No wildcards are added, so
                ' the caller supplies them. "%card%" matches any name containing "card", while
                ' "card" alone acts as an equality test, apart from LIKE's own pattern characters
                ' such as '_' and '['.
                If TypeOf (spParam.Value) Is String Then
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            'Add the AND(s)
            If (aList.Count > 0) Then
                strSQL += " WHERE " & Join(aList.ToArray, " AND ")
            End If

            Using cmdTemp As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdTemp.CommandTimeout = 15
                cmdTemp.Parameters.AddRange(aspParams)
                Using dapTemp As New SqlDataAdapter(cmdTemp)
                    GetDataSetLike = New clsRalbetoDsPaymentType()
                    dapTemp.Fill(GetDataSetLike, "PaymentType")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPaymentType.GetDataSet: Error retrieving data from table ""PaymentType"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region " GetDataSetLikeSort() "

    ''' <summary>
    ''' Gets a <see cref="clsRalbetoDsPaymentType" /> containing records from the [PaymentType] table.
    ''' <para>For any of the query parameters that are strings, this function will use a sub-string comparison.</para>
    ''' </summary>
    ''' <param name="strOrderBy">A <see cref="String" /> containing the "ORDER BY" clause of the SELECT command.</param>
    ''' <param name="scConnection">The <see cref="SqlConnection" /> to execute the command through.</param>
    ''' <param name="stTransaction">The <see cref="SqlTransaction" /> to execute the command through.
    ''' Specify a value of <b>Nothing</b> (<b>null</b>) if no transaction is to be used.</param>
    ''' <param name="aspParams">A parameter array of <see cref="SqlParameter" /> objects to use as query parameters.</param>
    ''' <returns>A <see cref="clsRalbetoDsPaymentType" /> containing the data retrieved.</returns>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
                                              ByVal scConnection As SqlConnection, _
                                              ByVal stTransaction As SqlTransaction, _
                                              ByVal ParamArray aspParams() As SqlParameter _
                                              ) As clsRalbetoDsPaymentType

        ' Combines the LIKE rule of GetDataSetLike with the validated ORDER BY of GetDataSetSort.
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim aList As New List(Of String)()

            'Build the SQL statement
            strSQL = "SELECT [PaymentTypeID], [PaymentName] FROM [PaymentType]"

            'Add the WHERE clause
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf (spParam.Value) Is String Then
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            'Add the AND(s)
            If (aList.Count > 0) Then
                strSQL += " WHERE " & Join(aList.ToArray, " AND ")
            End If

            'Add the ORDER BY clause 
            strSQL += " ORDER BY " & CheckOrderBy(strOrderBy)

            Using cmdTemp As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdTemp.CommandTimeout = 15
                cmdTemp.Parameters.AddRange(aspParams)
                Using dapTemp As New SqlDataAdapter(cmdTemp)
                    GetDataSetLikeSort = New clsRalbetoDsPaymentType()
                    dapTemp.Fill(GetDataSetLikeSort, "PaymentType")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPaymentType.GetDataSet: Error retrieving data from table ""PaymentType"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region " GetDataSet( intPaymentTypeID ) "

    ''' <summary>
    ''' Gets a <see cref="clsRalbetoDsPaymentType" /> containing records from the [PaymentType] table.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                      ByVal stTransaction As SqlTransaction, _
                                      ByVal intPaymentTypeID As Integer _
                                      ) As clsRalbetoDsPaymentType

        ' The result holds every row with this ID. An unknown ID gives an empty table rather than
        ' an error.
        Try
            Dim sSQL As String

            'Build the SQL statement
            sSQL = "SELECT [PaymentTypeID], [PaymentName] FROM [PaymentType] WHERE [PaymentTypeID] = @PaymentTypeID"

            Using cmdTemp As New SqlCommand(sSQL, scConnection, stTransaction)
                cmdTemp.CommandTimeout = 15
                ' AddWithValue infers SqlDbType.Int from the Integer argument.
                cmdTemp.Parameters.AddWithValue("@PaymentTypeID", intPaymentTypeID)
                Using dapTemp As New SqlDataAdapter(cmdTemp)
                    GetDataSet = New clsRalbetoDsPaymentType
                    dapTemp.Fill(GetDataSet, "PaymentType")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPaymentType.GetDataSet: Error retrieving data from table ""PaymentType"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region " GetRecord( intPaymentTypeID ) "

    ''' <summary>
    ''' Gets a <see cref="clsRalbetoDsPaymentType" /> containing a record from the [PaymentType] table matching the specified key.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                     ByVal stTransaction As SqlTransaction, _
                                     ByVal intPaymentTypeID As Integer _
                                     ) As clsRalbetoDsPaymentType

        ' Runs the same statement as GetDataSet(intPaymentTypeID). An unknown ID gives an empty
        ' table rather than an error.
        Try
            Dim sSQL As String

            'Build the SQL statement
            sSQL = "SELECT [PaymentTypeID], [PaymentName] FROM [PaymentType] WHERE [PaymentTypeID] = @PaymentTypeID"

            Using cmdTemp As New SqlCommand(sSQL, scConnection, stTransaction)
                cmdTemp.CommandTimeout = 15
                cmdTemp.Parameters.AddWithValue("@PaymentTypeID", intPaymentTypeID)
                Using dapTemp As New SqlDataAdapter(cmdTemp)
                    GetRecord = New clsRalbetoDsPaymentType
                    dapTemp.Fill(GetRecord, "PaymentType")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPaymentType.GetRecord: Error retrieving data from table ""PaymentType"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region " GetRecord( ByVal ParamArray aspParams() As SqlParameter ) "

    ''' <summary>
    ''' Gets a <see cref="clsRalbetoDsPaymentType" /> containing a record from the [PaymentType] table matching the specified query parameters.
    ''' </summary>
    ''' <returns>A <see cref="clsRalbetoDsPaymentType" /> containing the data retrieved.</returns>
    ''' <remarks>To use this method you must pass a variable number of parameters, each containing both a parameter name 
    ''' and value.  Call the <see cref="GetParam" /> method to create each parameter object, e.g.:
    ''' <para><b>clsRalbetoDbPaymentType.GetDataSetLike( GetParam("@ParameterName1", objValue1), GetParam("@ParameterName2", objValue2) )</b></para></remarks>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                     ByVal stTransaction As SqlTransaction, _
                                     ByVal ParamArray aspParams() As SqlParameter _
                                     ) As clsRalbetoDsPaymentType

        ' Nothing here limits the result to one row. With no parameters, every row of the table
        ' comes back.
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim aList As New List(Of String)()

            'Build the SQL statement
            strSQL = "SELECT [PaymentTypeID], [PaymentName] FROM [PaymentType]"

            'Add the WHERE clause
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            'Add the AND(s)
            If (aList.Count > 0) Then
                strSQL += " WHERE " & Join(aList.ToArray, " AND ")
            End If

            Using cmdTemp As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdTemp.CommandTimeout = 15
                cmdTemp.Parameters.AddRange(aspParams)
                Using dapTemp As New SqlDataAdapter(cmdTemp)
                    GetRecord = New clsRalbetoDsPaymentType()
                    dapTemp.Fill(GetRecord, "PaymentType")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPaymentType.GetRecord: Error retrieving data from table ""PaymentType"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region " GetRecordLike( ByVal ParamArray aspParams() As SqlParameter ) "

    ''' <summary>
    ''' Gets a <see cref="clsRalbetoDsPaymentType" /> containing a record from the [PaymentType] table matching the specified query parameters.
    ''' <para>For any of the query parameters that are strings, this function will use a sub-string comparison.</para>
    ''' </summary>
    ''' <returns>A <see cref="clsRalbetoDsPaymentType" /> containing the data retrieved.</returns>
    ''' <remarks>To use this method you must pass a variable number of parameters, each containing both a parameter name 
    ''' and value.  Call the <see cref="GetParam" /> method to create each parameter object, e.g.:
    ''' <para><b>clsRalbetoDbPaymentType.GetDataSetLike( GetParam("@ParameterName1", objValue1), GetParam("@ParameterName2", objValue2) )</b></para></remarks>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
                                         ByVal stTransaction As SqlTransaction, _
                                         ByVal ParamArray aspParams() As SqlParameter _
                                         ) As clsRalbetoDsPaymentType

        ' Same as GetRecord with parameters, but String values are LIKE tests. Several rows can
        ' match, and the caller supplies the wildcards.
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim aList As New List(Of String)()

            'Build the SQL statement
            strSQL = "SELECT [PaymentTypeID], [PaymentName] FROM [PaymentType]"

            'Add the WHERE clause
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf (spParam.Value) Is String Then
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            'Add the AND(s)
            If (aList.Count > 0) Then
                strSQL += " WHERE " & Join(aList.ToArray, " AND ")
            End If

            Using cmdTemp As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdTemp.CommandTimeout = 15
                cmdTemp.Parameters.AddRange(aspParams)
                Using dapTemp As New SqlDataAdapter(cmdTemp)
                    GetRecordLike = New clsRalbetoDsPaymentType()
                    dapTemp.Fill(GetRecordLike, "PaymentType")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPaymentType.GetRecord: Error retrieving data from table ""PaymentType"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region " Fill() "

    ''' <summary>
    ''' Fills a <see cref="DataSet" /> with records from the [PaymentType] table.
    ''' </summary>
    ''' <param name="dsDataSet">The <see cref="clsRalbetoDsPaymentType" /> to fill with records.</param>
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet)

        Try
            Dim sSQL As String

            'Build the SQL statement
            sSQL = "SELECT [PaymentTypeID], [PaymentName] FROM [PaymentType]"

            ' Each call opens its own connection from Connection.RalbetoConnectionString, so this
            ' method never takes part in a caller's transaction. The Using block closes and
            ' disposes the connection even when Fill throws.
            Using cnTemp As New SqlConnection(Connection.RalbetoConnectionString)
                cnTemp.Open()
                Using cmdTemp As New SqlCommand(sSQL, cnTemp)
                    cmdTemp.CommandTimeout = 15
                    Using dapTemp As New SqlDataAdapter(cmdTemp)
                        ' Fill adds to whatever dsDataSet already holds. If its PaymentType table
                        ' has a primary key, incoming rows with a matching key overwrite the
                        ' existing values; otherwise they are appended, so a second call can
                        ' duplicate rows. A dsDataSet of Nothing makes Fill throw, and that is
                        ' wrapped below.
                        dapTemp.Fill(dsDataSet, "PaymentType")
                    End Using
                End Using
                ' The explicit Close only matters on the normal path, since End Using closes the
                ' connection as well.
                cnTemp.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPaymentType.Fill: Error retrieving data from table ""PaymentType"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region " FillSort() "

    ''' <summary>
    ''' Fills a <see cref="DataSet" /> with records from the [PaymentType] table.
    ''' </summary>
    ''' <param name="dsDataSet">The <see cref="clsRalbetoDsPaymentType" /> to fill with records.</param>
    ''' <param name="strOrderBy">A <see cref="String" /> containing the ORDER BY clause of the SELECT statement.</param>
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                               ByVal strOrderBy As String _
                               )

        ' The ORDER BY clause is validated before the connection is opened, so a rejected clause
        ' costs no round trip.
        Try
            Dim sSQL As String

            'Build the SQL statement
            sSQL = "SELECT [PaymentTypeID], [PaymentName] FROM [PaymentType] " & _
                   "ORDER BY " & CheckOrderBy(strOrderBy)

            Using cnTemp As New SqlConnection(Connection.RalbetoConnectionString)
                cnTemp.Open()
                Using cmdTemp As New SqlCommand(sSQL, cnTemp)
                    cmdTemp.CommandTimeout = 15
                    Using dapTemp As New SqlDataAdapter(cmdTemp)
                        dapTemp.Fill(dsDataSet, "PaymentType")
                    End Using
                End Using
                cnTemp.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPaymentType.Fill: Error retrieving data from table ""PaymentType"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#End Region

#Region " Security-Trimmed Methods "


#Region " Fill( ByVal ParamArray aspParams() As SqlParameter ) "

    ''' <summary>
    ''' Fills a <see cref="DataSet" /> with records from the [PaymentType] table.
    ''' </summary>
    ''' <param name="dsDataSet">The <see cref="clsRalbetoDsPaymentType" /> to fill with records.</param>
    ''' <param name="aspParams">A parameter array of <see cref="SqlParameter" /> objects to use as query parameters.</param>
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, _
                           ByVal ParamArray aspParams() As SqlParameter _
                           )

        ' The parameter rules match GetDataSetSort: names start with '@', double as column names,
        ' and are joined with AND. This method does not check for permissions or filter rows
        ' beyond those parameters.
        Try
            Dim sSQL As String
            Dim pParam As SqlParameter
            Dim aList As New List(Of String)()

            'Build the SQL statement
            sSQL = "SELECT [PaymentTypeID], [PaymentName] FROM [PaymentType]"

            'Add the WHERE clause
            For Each pParam In aspParams
                If Not pParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
                End If
                aList.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pParam.ParameterName)
            Next

            'Add the AND(s)
            If (aList.Count > 0) Then
                ' With no parameters, every row is added to dsDataSet.
                sSQL = sSQL & " WHERE " & Join(aList.ToArray, " AND ")
            End If

            Using cnTemp As New SqlConnection(Connection.RalbetoConnectionString)
                cnTemp.Open()
                Using cmdTemp As New SqlCommand(sSQL, cnTemp)
                    cmdTemp.CommandTimeout = 15
                    ' The parameters join this command's collection, so they cannot be reused in
                    ' another command at the same time.
                    cmdTemp.Parameters.AddRange(aspParams)
                    Using dapTemp As New SqlDataAdapter(cmdTemp)
                        dapTemp.Fill(dsDataSet, "PaymentType")
                    End Using
                End Using
                cnTemp.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPaymentType.Fill: Error retrieving data from table ""PaymentType"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region " FillSort( ByVal ParamArray aspParams() As SqlParameter ) "

    ''' <summary>
    ''' Fills a <see cref="DataSet" /> with records from the [PaymentType] table.
    ''' </summary>
    ''' <param name="dsDataSet">The <see cref="clsRalbetoDsPaymentType" /> to fill with records.</param>
    ''' <param name="strOrderBy">A <see cref="String" /> containing the ORDER BY clause of the SELECT statement.</param>
    ''' <param name="aspParams">A parameter array of <see cref="SqlParameter" /> objects to use as query parameters.</param>
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                               ByVal strOrderBy As String, _
                               ByVal ParamArray aspParams() As SqlParameter _
                               )

        ' Same rules as Fill with parameters, with the ORDER BY clause checked by CheckOrderBy and
        ' placed after the WHERE clause.
        Try
            Dim sSQL As String
            Dim pParam As SqlParameter
            Dim aList As New List(Of String)()

            'Build the SQL statement
            sSQL = "SELECT [PaymentTypeID], [PaymentName] FROM [PaymentType]"

            'Add the WHERE clause
            For Each pParam In aspParams
                If Not pParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
                End If
                aList.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pParam.ParameterName)
            Next

            'Add the AND(s)
            If (aList.Count > 0) Then
                sSQL = sSQL & " WHERE " & Join(aList.ToArray, " AND ")
            End If

            'Add the ORDER BY clause 
            sSQL = sSQL & " ORDER BY " & CheckOrderBy(strOrderBy)

            Using cnTemp As New SqlConnection(Connection.RalbetoConnectionString)
                cnTemp.Open()
                Using cmdTemp As New SqlCommand(sSQL, cnTemp)
                    cmdTemp.CommandTimeout = 15
                    cmdTemp.Parameters.AddRange(aspParams)
                    Using dapTemp As New SqlDataAdapter(cmdTemp)
                        dapTemp.Fill(dsDataSet, "PaymentType")
                    End Using
                End Using
                cnTemp.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPaymentType.Fill: Error retrieving data from table ""PaymentType"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region " FillLike( ByVal ParamArray aspParams() As SqlParameter ) "

    ''' <summary>
    ''' Fills a <see cref="DataSet" /> with records from the [PaymentType] table.
    ''' <para>For any of the query parameters that are strings, this function will use a sub-string comparison.</para>
    ''' </summary>
    ''' <param name="dsDataSet">The <see cref="clsRalbetoDsPaymentType" /> to fill with records.</param>
    ''' <param name="aspParams">A parameter array of <see cref="SqlParameter" /> objects to use as query parameters.</param>
    Friend Overloads Shared Sub FillLike(ByVal dsDataSet As DataSet, _
                               ByVal ParamArray aspParams() As SqlParameter _
                               )

        ' Same LIKE rule as GetDataSetLike: only String values get LIKE, and the caller supplies
        ' the wildcards.
        Try
            Dim sSQL As String
            Dim pParam As SqlParameter
            Dim aList As New List(Of String)()

            'Build the SQL statement
            sSQL = "SELECT [PaymentTypeID], [PaymentName] FROM [PaymentType]"

            'Add the WHERE clause
            For Each pParam In aspParams
                If Not pParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
                End If
                If TypeOf (pParam.Value) Is String Then
                    aList.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & pParam.ParameterName)
                Else
                    aList.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pParam.ParameterName)
                End If
            Next

            'Add the AND(s)
            If (aList.Count > 0) Then
                sSQL = sSQL & " WHERE " & Join(aList.ToArray, " AND ")
            End If

            Using cnTemp As New SqlConnection(Connection.RalbetoConnectionString)
                cnTemp.Open()
                Using cmdTemp As New SqlCommand(sSQL, cnTemp)
                    cmdTemp.CommandTimeout = 15
                    cmdTemp.Parameters.AddRange(aspParams)
                    Using dapTemp As New SqlDataAdapter(cmdTemp)
                        dapTemp.Fill(dsDataSet, "PaymentType")
                    End Using
                End Using
                cnTemp.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPaymentType.Fill: Error retrieving data from table ""PaymentType"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region " FillLikeSort( ByVal ParamArray aspParams() As SqlParameter ) "

    ''' <summary>
    ''' Fills a <see cref="DataSet" /> with records from the [PaymentType] table.
    ''' <para>For any of the query parameters that are strings, this function will use a sub-string comparison.</para>
    ''' </summary>
    ''' <param name="dsDataSet">The <see cref="clsRalbetoDsPaymentType" /> to fill with records.</param>
    ''' <param name="strOrderBy">A <see cref="String" /> containing the ORDER BY clause of the SELECT statement.</param>
    ''' <param name="aspParams">A parameter array of <see cref="SqlParameter" /> objects to use as query parameters.</param>
    Friend Overloads Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
                                   ByVal strOrderBy As String, _
                                   ByVal ParamArray aspParams() As SqlParameter _
                                   )

        ' Combines the LIKE rule with a validated ORDER BY. The sort is applied after all the
        ' filters.
        Try
            Dim sSQL As String
            Dim pParam As SqlParameter
            Dim aList As New List(Of String)()

            'Build the SQL statement
            sSQL = "SELECT [PaymentTypeID], [PaymentName] FROM [PaymentType]"

            'Add the WHERE clause
            For Each pParam In aspParams
                If Not pParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
                End If
                If TypeOf (pParam.Value) Is String Then
                    aList.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & pParam.ParameterName)
                Else
                    aList.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pParam.ParameterName)
                End If
            Next

            'Add the AND(s)
            If (aList.Count > 0) Then
                sSQL = sSQL & " WHERE " & Join(aList.ToArray, " AND ")
            End If

            'Add the ORDER BY clause 
            sSQL = sSQL & " ORDER BY " & CheckOrderBy(strOrderBy)

            Using cnTemp As New SqlConnection(Connection.RalbetoConnectionString)
                cnTemp.Open()
                Using cmdTemp As New SqlCommand(sSQL, cnTemp)
                    cmdTemp.CommandTimeout = 15
                    cmdTemp.Parameters.AddRange(aspParams)
                    Using dapTemp As New SqlDataAdapter(cmdTemp)
                        dapTemp.Fill(dsDataSet, "PaymentType")
                    End Using
                End Using
                cnTemp.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPaymentType.Fill: Error retrieving data from table ""PaymentType"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region " Fill( intPaymentTypeID ) "

    ''' <summary>
    ''' Fills a <see cref="DataSet" /> with records from the [PaymentType] table.
    ''' </summary>
    ''' <param name="dsDataSet">The <see cref="clsRalbetoDsPaymentType" /> to fill with records.</param>
    ''' <param name="intPaymentTypeID">The <see cref="Integer" /> containing the matching records.</param>
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal intPaymentTypeID As Integer)

        ' Opens its own connection, like Fill(dsDataSet). An unknown ID adds no rows to dsDataSet.
        Try
            Dim sSQL As String

            'Build the SQL statement
            sSQL = "SELECT [PaymentTypeID], [PaymentName] FROM [PaymentType] WHERE [PaymentTypeID] = @PaymentTypeID"

            Using cnTemp As New SqlConnection(Connection.RalbetoConnectionString)
                cnTemp.Open()
                Using cmdTemp As New SqlCommand(sSQL, cnTemp)
                    cmdTemp.CommandTimeout = 15
                    cmdTemp.Parameters.AddWithValue("@PaymentTypeID", intPaymentTypeID)
                    Using dapTemp As New SqlDataAdapter(cmdTemp)
                        dapTemp.Fill(dsDataSet, "PaymentType")
                    End Using
                End Using
                cnTemp.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPaymentType.Fill: Error retrieving data from table ""PaymentType"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region " FillSort( intPaymentTypeID ) "

    ''' <summary>
    ''' Fills a <see cref="DataSet" /> with records from the [PaymentType] table.
    ''' </summary>
    ''' <param name="dsDataSet">The <see cref="clsRalbetoDsPaymentType" /> to fill with records.</param>
    ''' <param name="strOrderBy">A <see cref="String" /> containing the ORDER BY clause of the SELECT statement.</param>
    ''' <param name="intPaymentTypeID">The <see cref="Integer" /> containing the matching records.</param>
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal intPaymentTypeID As Integer)

        Try
            Dim sSQL As String

            'Build the SQL statement
            sSQL = "SELECT [PaymentTypeID], [PaymentName] FROM [PaymentType]"
            ' The ID filter must come before ORDER BY, as SQL requires. The sort only changes
            ' anything if several rows share the ID.
            sSQL = sSQL & " WHERE [PaymentTypeID] = @PaymentTypeID"

            'Add the ORDER BY clause 
            sSQL = sSQL & " ORDER BY " & CheckOrderBy(strOrderBy)

            Using cnTemp As New SqlConnection(Connection.RalbetoConnectionString)
                cnTemp.Open()
                Using cmdTemp As New SqlCommand(sSQL, cnTemp)
                    cmdTemp.CommandTimeout = 15
                    cmdTemp.Parameters.AddWithValue("@PaymentTypeID", intPaymentTypeID)
                    Using dapTemp As New SqlDataAdapter(cmdTemp)
                        dapTemp.Fill(dsDataSet, "PaymentType")
                    End Using
                End Using
                cnTemp.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPaymentType.Fill: Error retrieving data from table ""PaymentType"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region " Fill( scConnection ) "

    ''' <summary>
    ''' Fills a <see cref="DataSet" /> with records from the [PaymentType] table.
    ''' </summary>
    ''' <param name="dsDataSet">The <see cref="clsRalbetoDsPaymentType" /> to fill with records.</param>
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, _
                           ByVal scConnection As SqlConnection)

        ' The caller owns scConnection. Fill opens it if it is closed and closes it again, and
        ' leaves an open one open.
        Try
            Dim sSQL As String

            'Build the SQL statement
            sSQL = "SELECT [PaymentTypeID], [PaymentName] FROM [PaymentType]"

            ' No transaction is attached to this command, so it fails if scConnection has a
            ' pending transaction.
            Using cmdTemp As New SqlCommand(sSQL, scConnection)
                cmdTemp.CommandTimeout = 15
                Using dapTemp As New SqlDataAdapter(cmdTemp)
                    dapTemp.Fill(dsDataSet, "PaymentType")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPaymentType.Fill: Error retrieving data from table ""PaymentType"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region " FillSort( scConnection ) "

    ''' <summary>
    ''' Fills a <see cref="DataSet" /> with records from the [PaymentType] table.
    ''' </summary>
    ''' <param name="dsDataSet">The <see cref="clsRalbetoDsPaymentType" /> to fill with records.</param>
    ''' <param name="strOrderBy">A <see cref="String" /> containing the ORDER BY clause of the SELECT statement.</param>
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                               ByVal strOrderBy As String, _
                               ByVal scConnection As SqlConnection)

        ' Same connection rules as Fill(dsDataSet, scConnection). The ORDER BY clause is validated
        ' before the command is built.
        Try
            Dim sSQL As String

            'Build the SQL statement
            sSQL = "SELECT [PaymentTypeID], [PaymentName] FROM [PaymentType]"

            'Add the ORDER BY clause 
            sSQL = sSQL & " ORDER BY " & CheckOrderBy(strOrderBy)

            ' No transaction is attached, so this fails on a connection with a pending
            ' transaction.
            Using cmdTemp As New SqlCommand(sSQL, scConnection)
                cmdTemp.CommandTimeout = 15
                Using dapTemp As New SqlDataAdapter(cmdTemp)
                    dapTemp.Fill(dsDataSet, "PaymentType")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPaymentType.Fill: Error retrieving data from table ""PaymentType"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#End Region

#Region " Helpers "

    ''' <summary>
    ''' Checks that an ORDER BY clause holds only column names, brackets, commas, dots and sort keywords.
    ''' </summary>
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        ' Only column names, each with an optional ASC or DESC, pass. So "[PaymentName] DESC,
        ' PaymentTypeID" is accepted, while any quote, semicolon, dash or parenthesis raises an
        ' ArgumentException. The clause is spliced into the SQL text as it stands, and this
        ' pattern is the only check it gets, so widen it with care. Nothing is not checked and
        ' leaves the rows unsorted.
        If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
            Throw New ArgumentException("Invalid ORDER BY clause: " & strOrderBy)
        End If
        ' The text is returned unchanged. It is not rewritten, bracketed or quoted.
        Return OrderByTerm(strOrderBy)
    End Function

#End Region

#End Region

End Class
