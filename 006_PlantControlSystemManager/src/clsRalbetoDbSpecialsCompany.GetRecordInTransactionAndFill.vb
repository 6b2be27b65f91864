Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbSpecialsCompany


#Region " Public Methods "

    ' Table "SpecialsCompany" Method GetRecord: Gets a single record
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intSpecialID As Integer, ByVal intCompanyID As Integer) As clsRalbetoDsSpecialsCompany
        ' Uses the caller's connection and transaction and does not close or dispose the
        ' connection. A transaction that is not Nothing must belong to scConnection, and that
        ' connection must then be open. A closed connection without a transaction is opened by
        ' SqlDataAdapter.Fill for the call and closed again.
        Try
            ' Build SQL String
            Const strSQL As String = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany] " & _
              "WHERE [SpecialID] = @SpecialID AND [CompanyID] = @CompanyID"
            ' Create dataset object
            Dim dsDataSet As clsRalbetoDsSpecialsCompany
            ' Create sql command object
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Set command timeout
                scCommand.CommandTimeout = 15
                ' Set parameters
                scCommand.Parameters.AddWithValue("@SpecialID", intSpecialID)
                scCommand.Parameters.AddWithValue("@CompanyID", intCompanyID)
                ' Create a data adapter to help fill the data set
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    ' Initialise dataset
                    dsDataSet = New clsRalbetoDsSpecialsCompany
                    ' Initialise record inside data set
                    sdaDataAdapter.Fill(dsDataSet, "SpecialsCompany")
                End Using
            End Using
            ' A new data set is returned on every call. When no row matches, it comes back holding
            ' no rows rather than as Nothing.
            Return dsDataSet
        Catch threadEx As Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so the general catch below does not turn it
            ' into an ApplicationException. Throw without an argument keeps the original stack
            ' trace.
            Throw
        Catch ex As Exception
            ' Any other failure, including the parameter name check, is wrapped with the method
            ' and table name. The original exception stays available as InnerException.
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.GetRecord: Error retrieving data from table ""SpecialsCompany"": " & _
              ex.Message, ex)
        End Try
    End Function


    ' Table "SpecialsCompany" Method GetRecord(params): Gets a single record
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
      ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpecialsCompany
        ' Builds an equality filter from the parameter names and runs it on the caller's
        ' connection and transaction, as GetRecord by ids does.
        Try
            Dim strWhere As New List(Of String)
            Dim spParam As SqlParameter
            ' Build SQL String
            Dim strSQL As String = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany]"
            For Each spParam In aspParams
                ' Every parameter name must start with '@'. This exception is raised inside the
                ' Try, so the caller receives it wrapped in a second ApplicationException by the
                ' general catch.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The column name is the parameter name with '@' trimmed from both ends, so each
                ' parameter must be named exactly after a column. Example: "@CompanyID" gives
                ' "[CompanyID] = @CompanyID".
                strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                  "] = " & spParam.ParameterName)
            Next
            ' With no parameters, no WHERE clause is added and every row of the table is returned.
            If strWhere.Count > 0 Then
                ' Conditions are combined with AND only. For "@SpecialID" and "@CompanyID" the
                ' clause is " WHERE [SpecialID] = @SpecialID AND [CompanyID] = @CompanyID".
                strSQL &= (" WHERE " & Join(strWhere.ToArray, " AND "))
            End If
            ' Create dataset object
            Dim dsDataSet As clsRalbetoDsSpecialsCompany
            ' Create sql command object
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Set command timeout
                scCommand.CommandTimeout = 15
                ' Set parameters
                scCommand.Parameters.AddRange(aspParams)
                ' Create a data adapter to help fill the data set
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    ' Initialise dataset
                    dsDataSet = New clsRalbetoDsSpecialsCompany
                    ' Initialise record inside data set
                    sdaDataAdapter.Fill(dsDataSet, "SpecialsCompany")
                End Using
            End Using
            Return dsDataSet
        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.GetRecord: Error retrieving data from table ""SpecialsCompany"": " & _
              ex.Message, ex)
        End Try
    End Function


    ' Table "SpecialsCompany" Method GetRecordLike: Gets a single record
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
      ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpecialsCompany
        ' Same as GetRecord(params), except that String values are matched with LIKE.
        Try
            Dim strWhere As New List(Of String)
            Dim spParam As SqlParameter
            ' Build SQL String
            Dim strSQL As String = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only String values are compared with LIKE, so % and _ inside them act as
                ' wildcards, and a value with neither matches as with =. Other values, such as
                ' integers, get =. A DBNull value also gets =, and with SQL Server's default
                ' ANSI_NULLS setting "= NULL" matches no row.
                If TypeOf spParam.Value Is String Then
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                      "] LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                      "] = " & spParam.ParameterName)
                End If
            Next
            If strWhere.Count > 0 Then
                strSQL &= (" WHERE " & Join(strWhere.ToArray, " AND "))
            End If
            ' Create dataset object
            Dim dsDataSet As clsRalbetoDsSpecialsCompany
            ' Create sql command object
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Set command timeout
                scCommand.CommandTimeout = 15
                ' Set parameters
                scCommand.Parameters.AddRange(aspParams)
                ' Create a data adapter to help fill the data set
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    ' Initialise dataset
                    dsDataSet = New clsRalbetoDsSpecialsCompany
                    ' Initialise record inside data set
                    sdaDataAdapter.Fill(dsDataSet, "SpecialsCompany")
                End Using
            End Using
            Return dsDataSet
        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.GetRecord: Error retrieving data from table ""SpecialsCompany"": " & _
              ex.Message, ex)
        End Try
    End Function


    ' Table "SpecialsCompany" Method Fill: fills a named DataSet.
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
        ' Opens and disposes its own connection from Connection.RalbetoConnectionString. Rows are
        ' added to the caller's "SpecialsCompany" table without clearing it first. A second call
        ' therefore adds the rows again, unless that table has a primary key, in which case
        ' matching rows are refreshed instead.
        Try
            ' Build SQL String
            Const strSQL As String = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany]"
            ' Create database connection
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                ' Open database connection
                scConnection.Open()
                ' Create sql command object
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' Set command timeout
                    scCommand.CommandTimeout = 15
                    ' Create a data adapter to help fill the data set
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        ' Initialise data set
                        sdaDataAdapter.Fill(dsDataSet, "SpecialsCompany")
                    End Using
                End Using
                ' Close database connection
                scConnection.Close()
            End Using
        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.Fill: Error retrieving data from table ""SpecialsCompany"": " & _
              ex.Message, ex)
        End Try
    End Sub


    ' Table "SpecialsCompany" Method FillSort: fills a named DataSet with records returned in a given sort order.
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
        ' strOrderBy is checked by SpecialsCompanyOrderBy before the connection is opened, so an
        ' empty or invalid order throws without touching the database.
        Try
            ' Build SQL String
            Dim strSQL As String = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany] ORDER BY " & SpecialsCompanyOrderBy(strOrderBy)
            ' Create database connection
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                ' Open database connection
                scConnection.Open()
                ' Create sql command object
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' Set command timeout
                    scCommand.CommandTimeout = 15
                    ' Create a data adapter to help fill the data set
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        ' Initialise data set
                        sdaDataAdapter.Fill(dsDataSet, "SpecialsCompany")
                    End Using
                End Using
                ' Close database connection
                scConnection.Close()
            End Using
        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.Fill: Error retrieving data from table ""SpecialsCompany"": " & _
              ex.Message, ex)
        End Try
    End Sub


    ' Table "SpecialsCompany" Method Fill(params): fills a named DataSet.
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        ' Applies the same equality filter rules as GetRecord(params), on a connection of its own.
        ' Rows are appended to the caller's data set.
        Try
            Dim strWhere As New List(Of String)
            Dim spParam As SqlParameter
            ' Build SQL String
            Dim strSQL As String = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                  "] = " & spParam.ParameterName)
            Next
            If strWhere.Count > 0 Then
                strSQL &= (" WHERE " & Join(strWhere.ToArray, " AND "))
            End If
            ' Create database connection
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                ' Open database connection
                scConnection.Open()
                ' Create sql command object
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' Set command timeout
                    scCommand.CommandTimeout = 15
                    ' Set parameters
                    scCommand.Parameters.AddRange(aspParams)
                    ' Create a data adapter to help fill the data set
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        ' Initialise data set
                        sdaDataAdapter.Fill(dsDataSet, "SpecialsCompany")
                    End Using
                End Using
                ' Close database connection
                scConnection.Close()
            End Using
        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.Fill: Error retrieving data from table ""SpecialsCompany"": " & _
              ex.Message, ex)
        End Try
    End Sub


    ' Table "SpecialsCompany" Method FillSort(params): fills a named DataSet with records returned in a given sort order.
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
      ByVal ParamArray aspParams() As SqlParameter)
        ' Builds the filter first and the validated order second, on a connection of its own.
        Try
            Dim strWhere As New List(Of String)
            Dim spParam As SqlParameter
            ' Build SQL String
            Dim strSQL As String = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                  "] = " & spParam.ParameterName)
            Next
            If strWhere.Count > 0 Then
                strSQL &= (" WHERE " & Join(strWhere.ToArray, " AND "))
            End If
            ' ORDER BY is appended after the WHERE clause because SQL requires that order, so any
            ' further filter must be added before this line.
            strSQL &= " ORDER BY " & SpecialsCompanyOrderBy(strOrderBy)
            ' Create database connection
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                ' Open database connection
                scConnection.Open()
                ' Create sql command object
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' Set command timeout
                    scCommand.CommandTimeout = 15
                    ' Set parameters
                    scCommand.Parameters.AddRange(aspParams)
                    ' Create a data adapter to help fill the data set
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        ' Initialise data set
                        sdaDataAdapter.Fill(dsDataSet, "SpecialsCompany")
                    End Using
                End Using
                ' Close database connection
                scConnection.Close()
            End Using
        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.Fill: Error retrieving data from table ""SpecialsCompany"": " & _
              ex.Message, ex)
        End Try
    End Sub


    ' Table "SpecialsCompany" Method FillLike(params): fills a named DataSet.
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        ' Applies the same LIKE or = rules as GetRecordLike, on a connection of its own.
        Try
            Dim strWhere As New List(Of String)
            Dim spParam As SqlParameter
            ' Build SQL String
            Dim strSQL As String = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' As in GetRecordLike, String values use LIKE with wildcards and all other values
                ' use =.
                If TypeOf spParam.Value Is String Then
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                      "] LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                      "] = " & spParam.ParameterName)
                End If
            Next
            If strWhere.Count > 0 Then
                strSQL &= (" WHERE " & Join(strWhere.ToArray, " AND "))
            End If
            ' Create database connection
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                ' Open database connection
                scConnection.Open()
                ' Create sql command object
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' Set command timeout
                    scCommand.CommandTimeout = 15
                    ' Set parameters
                    scCommand.Parameters.AddRange(aspParams)
                    ' Create a data adapter to help fill the data set
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        ' Initialise data set
                        sdaDataAdapter.Fill(dsDataSet, "SpecialsCompany")
                    End Using
                End Using
                ' Close database connection
                scConnection.Close()
            End Using
        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.Fill: Error retrieving data from table ""SpecialsCompany"": " & _
              ex.Message, ex)
        End Try
    End Sub


    ' Table "SpecialsCompany" Method FillLikeSort(params): fills a named DataSet with records returned in a given sort order.
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
      ByVal ParamArray aspParams() As SqlParameter)
        ' Applies the LIKE or = filter, then the validated sort order, on a connection of its own.
        Try
            Dim strWhere As New List(Of String)
            Dim spParam As SqlParameter
            ' Build SQL String
            Dim strSQL As String = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' As in GetRecordLike, String values use LIKE with wildcards and all other values
                ' use =.
                If TypeOf spParam.Value Is String Then
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                      "] LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                      "] = " & spParam.ParameterName)
                End If
            Next
            If strWhere.Count > 0 Then
                strSQL &= (" WHERE " & Join(strWhere.ToArray, " AND "))
            End If
            ' ORDER BY must follow the WHERE clause, so the validated order is appended last.
            strSQL &= " ORDER BY " & SpecialsCompanyOrderBy(strOrderBy)
            ' Create database connection
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                ' Open database connection
                scConnection.Open()
                ' Create sql command object
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' Set command timeout
                    scCommand.CommandTimeout = 15
                    ' Set parameters
                    scCommand.Parameters.AddRange(aspParams)
                    ' Create a data adapter to help fill the data set
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        ' Initialise data set
                        sdaDataAdapter.Fill(dsDataSet, "SpecialsCompany")
                    End Using
                End Using
                ' Close database connection
                scConnection.Close()
            End Using
        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.Fill: Error retrieving data from table ""SpecialsCompany"": " & _
              ex.Message, ex)
        End Try
    End Sub


    ' Table "SpecialsCompany" Method Fill: fills a named DataSet.
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal intSpecialID As Integer, ByVal intCompanyID As Integer)
        ' Both ids are always applied. For a filter on one id only, use Fill(params) with a single
        ' parameter.
        Try
            ' Build SQL String
            Const strSQL As String = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany] " & _
              "WHERE [SpecialID] = @SpecialID AND [CompanyID] = @CompanyID"
            ' Create database connection
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                ' Open database connection
                scConnection.Open()
                ' Create sql command object
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' Set command timeout
                    scCommand.CommandTimeout = 15
                    ' Set parameters
                    scCommand.Parameters.AddWithValue("@SpecialID", intSpecialID)
                    scCommand.Parameters.AddWithValue("@CompanyID", intCompanyID)
                    ' Create a data adapter to help fill the data set
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        ' Initialise data set
                        sdaDataAdapter.Fill(dsDataSet, "SpecialsCompany")
                    End Using
                End Using
                ' Close database connection
                scConnection.Close()
            End Using
        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.Fill: Error retrieving data from table ""SpecialsCompany"": " & _
              ex.Message, ex)
        End Try
    End Sub


    ' Table "SpecialsCompany" Method FillSort: fills a named DataSet with records returned in a given sort order.
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal intSpecialID As Integer, ByVal intCompanyID As Integer)
        ' The order is validated while the SQL string is built, before the connection is opened.
        Try
            ' Build SQL String
            Dim strSQL As String = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany] " & _
              "WHERE [SpecialID] = @SpecialID AND [CompanyID] = @CompanyID" & _
              " ORDER BY " & SpecialsCompanyOrderBy(strOrderBy)
            ' Create database connection
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                ' Open database connection
                scConnection.Open()
                ' Create sql command object
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' Set command timeout
                    scCommand.CommandTimeout = 15
                    ' Set parameters
                    scCommand.Parameters.AddWithValue("@SpecialID", intSpecialID)
                    scCommand.Parameters.AddWithValue("@CompanyID", intCompanyID)
                    ' Create a data adapter to help fill the data set
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        ' Initialise data set
                        sdaDataAdapter.Fill(dsDataSet, "SpecialsCompany")
                    End Using
                End Using
                ' Close database connection
                scConnection.Close()
            End Using
        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.Fill: Error retrieving data from table ""SpecialsCompany"": " & _
              ex.Message, ex)
        End Try
    End Sub


    ' Table "SpecialsCompany" Method Fill: fills a named DataSet.
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)
        ' The caller's connection is used without a transaction, so it must not have a pending
        ' local transaction. It is not disposed here. SqlDataAdapter.Fill opens a closed
        ' connection for the call and closes it afterwards, and leaves an open one open.
        Try
            ' Build SQL String
            Const strSQL As String = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany]"
            ' Create sql command object
            Using scCommand As New SqlCommand(strSQL, scConnection)
                ' Set command timeout
                scCommand.CommandTimeout = 15
                ' Create a data adapter to help fill the data set
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    ' Initialise data set
                    sdaDataAdapter.Fill(dsDataSet, "SpecialsCompany")
                End Using
            End Using
        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.Fill: Error retrieving data from table ""SpecialsCompany"": " & _
              ex.Message, ex)
        End Try
    End Sub


    ' Table "SpecialsCompany" Method FillSort: fills a named DataSet with records returned in a given sort order.
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
      ByVal scConnection As SqlConnection)
        ' Same connection rules as Fill with a connection. An invalid order throws before any
        ' command is created.
        Try
            ' Build SQL String
            Dim strSQL As String = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany] ORDER BY " & SpecialsCompanyOrderBy(strOrderBy)
            ' Create sql command object
            Using scCommand As New SqlCommand(strSQL, scConnection)
                ' Set command timeout
                scCommand.CommandTimeout = 15
                ' Create a data adapter to help fill the data set
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    ' Initialise data set
                    sdaDataAdapter.Fill(dsDataSet, "SpecialsCompany")
                End Using
            End Using
        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.Fill: Error retrieving data from table ""SpecialsCompany"": " & _
              ex.Message, ex)
        End Try
    End Sub


    ' Table "SpecialsCompany" Method Fill(params): fills a named DataSet.
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
      ByVal ParamArray aspParams() As SqlParameter)
        ' Same filter rules as Fill(params), but on the caller's connection with no transaction.
        Try
            Dim strWhere As New List(Of String)
            Dim spParam As SqlParameter
            ' Build SQL String
            Dim strSQL As String = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                  "] = " & spParam.ParameterName)
            Next
            If strWhere.Count > 0 Then
                strSQL &= (" WHERE " & Join(strWhere.ToArray, " AND "))
            End If
            ' Create sql command object
            Using scCommand As New SqlCommand(strSQL, scConnection)
                ' Set command timeout
                scCommand.CommandTimeout = 15
                ' Set parameters
                scCommand.Parameters.AddRange(aspParams)
                ' Create a data adapter to help fill the data set
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    ' Initialise data set
                    sdaDataAdapter.Fill(dsDataSet, "SpecialsCompany")
                End Using
            End Using
        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.Fill: Error retrieving data from table ""SpecialsCompany"": " & _
              ex.Message, ex)
        End Try
    End Sub


    ' Table "SpecialsCompany" Method FillSort(params): fills a named DataSet with records returned in a given sort order.
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
      ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        ' Same filter and order rules as FillSort(params), but on the caller's connection with no
        ' transaction.
        Try
            Dim strWhere As New List(Of String)
            Dim spParam As SqlParameter
            ' Build SQL String
            Dim strSQL As String = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                  "] = " & spParam.ParameterName)
            Next
            If strWhere.Count > 0 Then
                strSQL &= (" WHERE " & Join(strWhere.ToArray, " AND "))
            End If
            ' ORDER BY must follow the WHERE clause, so the validated order is appended last.
            strSQL &= " ORDER BY " & SpecialsCompanyOrderBy(strOrderBy)
            ' Create sql command object
            Using scCommand As New SqlCommand(strSQL, scConnection)
                ' Set command timeout
                scCommand.CommandTimeout = 15
                ' Set parameters
                scCommand.Parameters.AddRange(aspParams)
                ' Create a data adapter to help fill the data set
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    ' Initialise data set
                    sdaDataAdapter.Fill(dsDataSet, "SpecialsCompany")
                End Using
            End Using
        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.Fill: Error retrieving data from table ""SpecialsCompany"": " & _
              ex.Message, ex)
        End Try
    End Sub


    ' Table "SpecialsCompany" Method FillLike(params): fills a named DataSet.
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
      ByVal ParamArray aspParams() As SqlParameter)
        ' Same LIKE or = rules as GetRecordLike, but on the caller's connection with no
        ' transaction.
        Try
            Dim strWhere As New List(Of String)
            Dim spParam As SqlParameter
            ' Build SQL String
            Dim strSQL As String = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' As in GetRecordLike, String values use LIKE with wildcards and all other values
                ' use =.
                If TypeOf spParam.Value Is String Then
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                      "] LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                      "] = " & spParam.ParameterName)
                End If
            Next
            If strWhere.Count > 0 Then
                strSQL &= (" WHERE " & Join(strWhere.ToArray, " AND "))
            End If
            ' Create sql command object
            Using scCommand As New SqlCommand(strSQL, scConnection)
                ' Set command timeout
                scCommand.CommandTimeout = 15
                ' Set parameters
                scCommand.Parameters.AddRange(aspParams)
                ' Create a data adapter to help fill the data set
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    ' Initialise data set
                    sdaDataAdapter.Fill(dsDataSet, "SpecialsCompany")
                End Using
            End Using
        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.Fill: Error retrieving data from table ""SpecialsCompany"": " & _
              ex.Message, ex)
        End Try
    End Sub


    ' Builds the ORDER BY list from column names of table "SpecialsCompany", each optionally followed by ASC or DESC.
    Private Shared Function SpecialsCompanyOrderBy(ByVal strOrderBy As String) As String
        ' Only these two names can reach the ORDER BY text, because strOrderBy is joined into the
        ' SQL string rather than passed as a parameter. A column added to the SELECT list must
        ' also be added here before it can be sorted on.
        Dim astrColumns() As String = New String() {"SpecialID", "CompanyID"}
        Dim strTerms As New List(Of String)
        ' Each comma-separated item becomes one sort term. A Nothing strOrderBy fails here with a
        ' NullReferenceException, which the calling methods wrap in an ApplicationException. An
        ' empty string or a trailing comma yields an empty item, which is rejected below.
        For Each strItem As String In strOrderBy.Split(","c)
            ' Any run of spaces, tabs or line breaks separates the column from its direction, so "
            ' CompanyID   desc " gives two parts.
            Dim astrParts() As String = strItem.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, _
              StringSplitOptions.RemoveEmptyEntries)
            Dim strColumn As String = Nothing
            ' An item must be a column alone or a column followed by one word. Three or more
            ' words, or an empty item, leave strColumn as Nothing.
            If astrParts.Length = 1 OrElse astrParts.Length = 2 Then
                Dim strName As String = astrParts(0)
                ' One pair of enclosing square brackets is removed so "[CompanyID]" matches. "[]"
                ' has length 2, is left as it is, and matches no column.
                If strName.Length > 2 AndAlso strName.StartsWith("[") AndAlso strName.EndsWith("]") Then
                    strName = strName.Substring(1, strName.Length - 2)
                End If
                For Each strCandidate As String In astrColumns
                    ' Matching ignores case, but the term uses the spelling from astrColumns, so
                    ' "companyid" is written as [CompanyID].
                    If String.Equals(strCandidate, strName, StringComparison.OrdinalIgnoreCase) Then strColumn = strCandidate
                Next
            End If
            ' The message holds the whole strOrderBy string, not just the item that failed.
            If strColumn Is Nothing Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
            Dim strTerm As String = "[" & strColumn & "]"
            If astrParts.Length = 2 Then
                ' Only ASC and DESC are accepted, in any case. They are upper-cased so "desc"
                ' becomes DESC.
                If String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse _
                  String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
                    strTerm &= " " & astrParts(1).ToUpperInvariant()
                Else
                    Throw New ApplicationException("Invalid sort order: " & strOrderBy)
                End If
            End If
            strTerms.Add(strTerm)
        Next
        ' Example: "companyid desc, [SpecialID]" returns "[CompanyID] DESC, [SpecialID]".
        Return Join(strTerms.ToArray, ", ")
    End Function


#End Region

End Class
