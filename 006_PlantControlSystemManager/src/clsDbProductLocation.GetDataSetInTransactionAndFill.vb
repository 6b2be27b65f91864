Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbProductLocation
#Region " Methods "
#Region " Get Dataset "
    ''' ----------------------------------------------------------------------
    ''' <summary>
    ''' This method returns a dataset containing a record(s) that meet the 
    ''' criteria specified by the parameter(s).
    ''' </summary>
    ''' <returns>Strongly types dataset</returns>
    ''' <param name="scConnection">Database connection object</param>
    ''' <param name="stTransaction">Database transaction object</param>
    ''' <param name="aspParams">Array of SqlParameter objects to be added to
    ''' database command object</param>
    ''' ----------------------------------------------------------------------
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductLocation
        Try
            Dim strSql As String = "SELECT [fldProductLocationID], [fldProductLocationDescription]," & _
                                   " [fldProductLocationActive] FROM [ProductLocation]"
            Dim lstWhere As New List(Of String)

            For Each sp As SqlParameter In aspParams
                ' The leading "@" is required because the same name serves as the SQL variable
                ' and, with "@" trimmed from both ends, as the column name. This exception is
                ' raised inside the Try, so it reaches the caller wrapped by the catch below.
                If Not sp.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' Each parameter becomes one equality test on the column named after it, so the
                ' name without "@" must be a column of ProductLocation. For example
                ' "@fldProductLocationActive" yields "[fldProductLocationActive] =
                ' @fldProductLocationActive".
                lstWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
            Next

            ' With no parameters no WHERE clause is added and every row of the table is returned.
            ' Several parameters are joined with AND, so a row must match all of them.
            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' The command runs on the caller's connection and transaction. stTransaction must
            ' belong to scConnection, and it must be given when that connection has an open local
            ' transaction. If the connection is closed, Fill opens it and closes it again
            ' afterwards.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction) ' prepare command object 
                ' Timeout in seconds for the query itself. A timeout surfaces as an error and is
                ' wrapped like any other.
                cmdToExecute.CommandTimeout = 30
                ' The command takes the caller's SqlParameter objects themselves. A parameter held
                ' by one command's collection cannot be added to another, so each call needs its
                ' own parameter instances.
                cmdToExecute.Parameters.AddRange(aspParams)
                ' Execute command and return results
                Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdToExecute)
                    Dim dsDataSet As New clsDsProductLocation
                    ' Rows go into the typed dataset's "ProductLocation" table. No match leaves
                    ' that table empty; Nothing is never returned.
                    daAdapter.Fill(dsDataSet, "ProductLocation")
                    Return dsDataSet
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so that it is not turned into an
            ' ApplicationException.
            Throw
        Catch exp As Exception
            ' Every other error is wrapped with the table name in the message, and the original
            ' exception stays available as InnerException.
            Throw New ApplicationException("clsDbProductLocation.GetDataSet: Error retrieving data" & _
                " from table ""ProductLocation"": " & exp.Message, exp)
        End Try
    End Function


    ''' ----------------------------------------------------------------------
    ''' <summary>
    ''' This method returns a dataset containing a record(s) that meet the 
    ''' criteria specified by the parameter(s).  The extra parameter allows
    ''' you to specify the sort order (e.g. "field1 [DESC], field2 ...").
    ''' </summary>
    ''' <returns>Strongly types dataset</returns>
    ''' <param name="strOrderBy">Sort fields and direction</param>
    ''' <param name="scConnection">Database connection object</param>
    ''' <param name="stTransaction">Database transaction object</param>
    ''' <param name="aspParams">Array of SqlParameter objects to be added to
    ''' database command object</param>
    ''' ----------------------------------------------------------------------
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductLocation
        ' Same filtering as GetDataSet, followed by an ORDER BY taken from strOrderBy.
        Try
            Dim strSql As String = "SELECT [fldProductLocationID], [fldProductLocationDescription]," & _
                                   " [fldProductLocationActive] FROM [ProductLocation]"
            Dim lstWhere As New List(Of String)

            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                lstWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
            Next

            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            ' strOrderBy is inserted exactly as given, after the WHERE clause. It must therefore
            ' be a valid ORDER BY list such as "[fldProductLocationDescription] DESC".
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction) ' prepare command object 
                cmdToExecute.CommandTimeout = 30
                ' The passed parameter objects now belong to this command's collection, so they
                ' cannot be reused in another call.
                cmdToExecute.Parameters.AddRange(aspParams)
                ' Execute command and return results
                Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdToExecute)
                    Dim dsDataSet As New clsDsProductLocation
                    daAdapter.Fill(dsDataSet, "ProductLocation")
                    Return dsDataSet
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbProductLocation.GetDataSet: Error retrieving data" & _
                " from table ""ProductLocation"": " & exp.Message, exp)
        End Try
    End Function


    ''' ----------------------------------------------------------------------
    ''' <summary>
    ''' This method returns a dataset containing a record(s) that meet the 
    ''' criteria specified by the parameter(s).  Parameters passed as a string 
    ''' will be used with the LIKE database operator in the Where clause.
    ''' </summary>
    ''' <returns>Strongly types dataset</returns>
    ''' <param name="scConnection">Database connection object</param>
    ''' <param name="stTransaction">Database transaction object</param>
    ''' <param name="aspParams">Array of SqlParameter objects to be added to
    ''' database command object</param>
    ''' ----------------------------------------------------------------------
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductLocation
        ' Like GetDataSet, except that string values are matched with LIKE instead of "=".
        Try
            Dim strSql As String = "SELECT [fldProductLocationID], [fldProductLocationDescription]," & _
                                   " [fldProductLocationActive] FROM [ProductLocation]"
            Dim lstWhere As New List(Of String)

            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' Only a value whose runtime type is String gets LIKE, and any wildcard must be
                ' part of the value. For example "Ware%" matches every value starting with "Ware".
                ' Numbers, booleans and DBNull keep "=", so a DBNull value matches no rows under
                ' SQL Server's default ANSI_NULLS setting.
                If TypeOf sp.Value Is [String] Then
                    lstWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
                Else
                    lstWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
                End If
            Next

            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction) ' prepare command object 
                cmdToExecute.CommandTimeout = 30
                ' The parameter objects become owned by this command, as in GetDataSet.
                cmdToExecute.Parameters.AddRange(aspParams)
                ' Execute command and return results
                Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdToExecute)
                    Dim dsDataSet As New clsDsProductLocation
                    daAdapter.Fill(dsDataSet, "ProductLocation")
                    Return dsDataSet
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbProductLocation.GetDataSet: Error retrieving data" & _
                " from table ""ProductLocation"": " & exp.Message, exp)
        End Try
    End Function


    ''' ----------------------------------------------------------------------
    ''' <summary>
    ''' This method returns a dataset containing a record(s) that meet the 
    ''' criteria specified by the parameter(s).  Parameters passed as a string 
    ''' will be used with the LIKE database operator in the Where clause.
    ''' The extra parameter allows
    ''' you to specify the sort order (e.g. "field1 [DESC], field2 ...").
    ''' </summary>
    ''' <returns>Strongly types dataset</returns>
    ''' <param name="strOrderBy">Sort fields and direction</param>
    ''' <param name="scConnection">Database connection object</param>
    ''' <param name="stTransaction">Database transaction object</param>
    ''' <param name="aspParams">Array of SqlParameter objects to be added to
    ''' database command object</param>
    ''' ----------------------------------------------------------------------
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductLocation
        ' Combines the LIKE filtering of GetDataSetLike with the caller-supplied sort of
        ' GetDataSetSort.
        Try
            Dim strSql As String = "SELECT [fldProductLocationID], [fldProductLocationDescription]," & _
                                   " [fldProductLocationActive] FROM [ProductLocation]"
            Dim lstWhere As New List(Of String)

            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' String values use LIKE and everything else uses "=", with the same rules as
                ' GetDataSetLike.
                If TypeOf sp.Value Is [String] Then
                    lstWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
                Else
                    lstWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
                End If
            Next

            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            ' ORDER BY follows the WHERE clause and is inserted as given. An empty strOrderBy
            ' leaves the rows unsorted.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction) ' prepare command object 
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                ' Execute command and return results
                Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdToExecute)
                    Dim dsDataSet As New clsDsProductLocation
                    daAdapter.Fill(dsDataSet, "ProductLocation")
                    Return dsDataSet
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbProductLocation.GetDataSet: Error retrieving data" & _
                " from table ""ProductLocation"": " & exp.Message, exp)
        End Try
    End Function


    ''' ----------------------------------------------------------------------
    ''' <summary>
    ''' This method returns a dataset containing a record(s) that meet the 
    ''' criteria specified by the parameter(s).  Overload in table with Primary 
    ''' Key not consist of identity column.
    ''' </summary>
    ''' <returns>Strongly types dataset</returns>
    ''' <param name="scConnection">Database connection object</param>
    ''' <param name="stTransaction">Database transaction object</param>
    ''' <param name="lngfldProductLocationID">Product location ID</param>
    ''' ----------------------------------------------------------------------
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldProductLocationID As Long) As clsDsProductLocation
        ' Fixed query for one ID. The table holds the row with that fldProductLocationID, or no
        ' rows if none exists.
        Try
            Dim strSql As String = "SELECT [fldProductLocationID], [fldProductLocationDescription]," & _
                                   " [fldProductLocationActive] FROM [ProductLocation]" & _
                                   " WHERE [fldProductLocationID] = @fldProductLocationID"

            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction) ' prepare command object 
                cmdToExecute.CommandTimeout = 30
                ' Passing a Long to AddWithValue sends the value as bigint.
                cmdToExecute.Parameters.AddWithValue("@fldProductLocationID", lngfldProductLocationID)
                ' Execute command and return results
                Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdToExecute)
                    Dim dsDataSet As New clsDsProductLocation
                    daAdapter.Fill(dsDataSet, "ProductLocation")
                    Return dsDataSet
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbProductLocation.GetDataSet: Error retrieving data" & _
                " from table ""ProductLocation"": " & exp.Message, exp)
        End Try
    End Function

#End Region
#Region " Get Record "
    ''
    '' This method returns a strongly typed record based on the ID passed in.
    '' Parameters: connection object, tansaction object and the value for the 
    ''             product location ID.
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldProductLocationID As Long) As clsDsProductLocation
        ' Returns the whole typed dataset, not a single row. Callers read the row from its
        ' ProductLocation table and must handle that table being empty when the ID does not exist.
        Try
            Dim strSql As String = "SELECT [fldProductLocationID], [fldProductLocationDescription]," & _
                                   " [fldProductLocationActive] FROM [ProductLocation]" & _
                                   " WHERE [fldProductLocationID] = @fldProductLocationID"

            ' prepare command for execution:
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30

                ' add ID parameter:
                cmdToExecute.Parameters.AddWithValue("@fldProductLocationID", lngfldProductLocationID)

                ' to populate data table:
                Using adpToMaster As New SqlDataAdapter(cmdToExecute)
                    ' create a new instance of a typed data set:
                    Dim dsDataSet As New clsDsProductLocation
                    ' An unknown ID raises no error here; it only leaves the table empty.
                    adpToMaster.Fill(dsDataSet, "ProductLocation")
                    ' return data set:
                    Return dsDataSet
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbProductLocation.GetRecord: Error retrieving data" & _
                                           " from table ""ProductLocation"": " & exp.Message, exp)
        End Try

    End Function

    ''
    '' This method returns a strongly typed record based on the SQL parameters
    '' passed in.
    '' Parameters: 1. scConnection - connection object
    ''             2. stTransaction - transaction object
    ''             3. aspParams - array (paramarray) of sql parameter objects to
    ''                            be filled into the command's parameter
    ''                            collection.
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductLocation
        ' Builds the same equality filter as GetDataSet. With no parameters it returns every row,
        ' however many there are.
        Try
            Dim strSql As String = "SELECT [fldProductLocationID], [fldProductLocationDescription]," & _
                                   " [fldProductLocationActive] FROM [ProductLocation]"
            Dim lstWhere As New List(Of String)

            ' form "where" clause based on what criteria were passed:
            For Each sp As SqlParameter In aspParams
                ' make sure the parameter name is valid before it's added to where clause:
                If Not sp.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)

                ' build where clause:
                lstWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
            Next

            ' Several parameters are joined with AND.
            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If


            ' prepare command for execution:
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' The parameter objects become owned by this command and cannot be added to
                ' another one.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' to populate data table:
                Using adpToMaster As New SqlDataAdapter(cmdToExecute)
                    ' create a new instance of a typed data set:
                    Dim dsDataSet As New clsDsProductLocation

                    adpToMaster.Fill(dsDataSet, "ProductLocation")
                    ' return data set:
                    Return dsDataSet
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbProductLocation.GetRecord: Error retrieving data" & _
                " from table ""ProductLocation"": " & exp.Message, exp)
        End Try
    End Function

    ''
    '' This method returns a strongly typed record based on the SQL parameters
    '' passed in.  Parameters passed as a string are used with LIKE.
    '' Parameters: 1. scConnection - connection object
    ''             2. stTransaction - transaction object
    ''             3. aspParams - array (paramarray) of sql parameter objects to
    ''                            be filled into the command's parameter
    ''                            collection.
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductLocation
        ' Same as the parameter overload of GetRecord, except that String values are matched with
        ' LIKE and need their own wildcards.
        Try
            Dim strSql As String = "SELECT [fldProductLocationID], [fldProductLocationDescription]," & _
                                   " [fldProductLocationActive] FROM [ProductLocation]"
            Dim lstWhere As New List(Of String)

            ' form "where" clause based on what criteria were passed:
            For Each sp As SqlParameter In aspParams
                ' make sure the parameter name is valid before it's added to where clause:
                If Not sp.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)

                ' build where clause:
                If TypeOf sp.Value Is [String] Then
                    ' The LIKE pattern comes entirely from the parameter value. A string without
                    ' wildcards matches only the exact text.
                    lstWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
                Else
                    lstWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
                End If
            Next

            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If


            ' prepare command for execution:
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)

                ' to populate data table:
                Using adpToMaster As New SqlDataAdapter(cmdToExecute)
                    ' create a new instance of a typed data set:
                    Dim dsDataSet As New clsDsProductLocation

                    adpToMaster.Fill(dsDataSet, "ProductLocation")
                    ' return data set:
                    Return dsDataSet
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbProductLocation.GetRecord: Error retrieving data" & _
                " from table ""ProductLocation"": " & exp.Message, exp)
        End Try
    End Function

#End Region
#Region " Fill DataSet "
    ''' ----------------------------------------------------------------------
    ''' <summary>
    ''' This method fills a dataset that meets the criteria specified by the
    ''' parameter(s).
    ''' </summary>
    ''' <param name="dsDataSet">DataSet object (strongly types) to be filled</param>
    ''' ----------------------------------------------------------------------
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
        ' Fills the caller's dataset with every row, over a new connection built from
        ' modGlobals.Connection.PcsConnectionString. It therefore runs outside any transaction the
        ' caller holds and cannot see that transaction's uncommitted changes.
        Try
            ' Fill adds to dsDataSet's "ProductLocation" table and creates it from the column
            ' names if the table is absent. When that table has a primary key, rows with a
            ' matching key are refreshed rather than duplicated; without one, repeated calls add
            ' the rows again.
            Dim strSql As String = "SELECT [fldProductLocationID], [fldProductLocationDescription]," & _
                                   " [fldProductLocationActive] FROM [ProductLocation]"
            ' create a new database connection:
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' open connection:
                scConnection.Open()

                ' prepare command object:
                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                    ' This limit covers only the query. Opening the connection is governed by the
                    ' connection string's own timeout.
                    cmdToExecute.CommandTimeout = 30
                    ' open adapter 
                    Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdToExecute)
                        ' fill dataset
                        daAdapter.Fill(dsDataSet, "ProductLocation")
                    End Using
                End Using
                ' close the database connection:
                scConnection.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped. Any other failure, including a failed Open,
            ' is wrapped below.
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbProductLocation.Fill: Error retrieving data" & _
                " from table ""ProductLocation"": " & exp.Message, exp)
        End Try
    End Sub


    ''' ----------------------------------------------------------------------
    ''' <summary>
    ''' This method fills a dataset with all records.  The extra parameter allows
    ''' you to specify the sort order (e.g. "field1 [DESC], field2 ...").
    ''' </summary>
    ''' <param name="dsDataSet">DataSet object (strongly types) to be filled</param>
    ''' <param name="strOrderBy">Sort fields and direction</param>
    ''' ----------------------------------------------------------------------
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
        ' Every row, sorted, over a connection of its own that is outside any caller transaction.
        Try
            ' strOrderBy is appended as given and must be a valid ORDER BY list. An empty string
            ' leaves the rows unsorted.
            Dim strSql As String = "SELECT [fldProductLocationID], [fldProductLocationDescription]," & _
                                   " [fldProductLocationActive] FROM [ProductLocation]" & _
                                   " ORDER BY " & OrderByTerm(strOrderBy)

            ' create a new database connection:
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' open connection:
                scConnection.Open()

                ' prepare command object:
                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    ' open adapter 
                    Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdToExecute)
                        ' fill dataset
                        daAdapter.Fill(dsDataSet, "ProductLocation")
                    End Using
                End Using
                ' close the database connection:
                scConnection.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbProductLocation.Fill: Error retrieving data" & _
                " from table ""ProductLocation"": " & exp.Message, exp)
        End Try
    End Sub

    ''' ----------------------------------------------------------------------
    ''' <summary>
    ''' This method fills a dataset that meets the criteria specified by the
    ''' parameter(s).
    ''' </summary>
    ''' <param name="dsDataSet">DataSet object (strongly types) to be filled</param>
    ''' <param name="aspParams">Array of SqlParameter objects to be added to
    ''' database command object</param>
    ''' ----------------------------------------------------------------------
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        ' Equality filter over a connection of its own. With no parameters every row is added to
        ' the dataset.
        Try
            Dim strSql As String = "SELECT [fldProductLocationID], [fldProductLocationDescription]," & _
                                   " [fldProductLocationActive] FROM [ProductLocation]"
            Dim lstWhere As New List(Of String)

            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' The column name is the parameter name without "@", and each added clause narrows
                ' the result further.
                lstWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
            Next

            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' create a new database connection:
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' open connection:
                scConnection.Open()

                ' prepare command object:
                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    ' The caller's parameter objects now belong to this command and cannot be
                    ' reused in another call.
                    cmdToExecute.Parameters.AddRange(aspParams)

                    ' open adapter 
                    Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdToExecute)
                        ' fill dataset
                        daAdapter.Fill(dsDataSet, "ProductLocation")
                    End Using
                End Using
                ' close the database connection:
                scConnection.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbProductLocation.Fill: Error retrieving data" & _
                " from table ""ProductLocation"": " & exp.Message, exp)
        End Try
    End Sub


    ''' ----------------------------------------------------------------------
    ''' <summary>
    ''' This method fills a dataset with record(s) that meet the 
    ''' criteria specified by the parameter(s).  The extra parameter allows
    ''' you to specify the sort order (e.g. "field1 [DESC], field2 ...").
    ''' </summary>
    ''' <param name="dsDataSet">DataSet object (strongly types) to be filled</param>
    ''' <param name="strOrderBy">Sort fields and direction</param>
    ''' <param name="aspParams">Array of SqlParameter objects to be added to
    ''' database command object</param>
    ''' ----------------------------------------------------------------------
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        ' Equality filter plus caller-supplied sort, over a connection of its own.
        Try
            Dim strSql As String = "SELECT [fldProductLocationID], [fldProductLocationDescription]," & _
                                   " [fldProductLocationActive] FROM [ProductLocation]"
            Dim lstWhere As New List(Of String)

            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                lstWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
            Next

            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' create a new database connection:
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' open connection:
                scConnection.Open()

                ' prepare command object:
                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    ' The passed parameter objects become owned by this command.
                    cmdToExecute.Parameters.AddRange(aspParams)

                    ' open adapter 
                    Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdToExecute)
                        ' fill dataset
                        daAdapter.Fill(dsDataSet, "ProductLocation")
                    End Using
                End Using
                ' close the database connection:
                scConnection.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbProductLocation.Fill: Error retrieving data" & _
                " from table ""ProductLocation"": " & exp.Message, exp)
        End Try
    End Sub

#End Region
#Region " Fill Like DataSet "
    ''' ----------------------------------------------------------------------
    ''' <summary>
    ''' This method fills a dataset with records that meet the criteria 
    ''' specified by the parameter(s). Parameters passed as a string 
    ''' will be used with the LIKE database operator in the Where clause.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet object (strongly types) to be filled</param>
    ''' <param name="aspParams">Array of SqlParameter objects to be added to
    ''' database command object</param>
    ''' ----------------------------------------------------------------------
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        ' Fills the dataset using LIKE for String values and "=" for all others, over a connection
        ' of its own.
        Try
            Dim strSql As String = "SELECT [fldProductLocationID], [fldProductLocationDescription]," & _
                                   " [fldProductLocationActive] FROM [ProductLocation]"
            Dim lstWhere As New List(Of String)

            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' Only a runtime String gets LIKE, and wildcards must be in the value itself.
                ' DBNull and numeric values are compared with "=".
                If TypeOf sp.Value Is [String] Then
                    lstWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
                Else
                    lstWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
                End If
            Next

            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' create a new database connection:
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' open connection:
                scConnection.Open()

                ' prepare command object:
                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    ' The parameter objects become owned by this command and cannot be added to
                    ' another one.
                    cmdToExecute.Parameters.AddRange(aspParams)

                    ' open adapter 
                    Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdToExecute)
                        ' fill dataset
                        daAdapter.Fill(dsDataSet, "ProductLocation")
                    End Using
                End Using
                ' close the database connection:
                scConnection.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbProductLocation.Fill: Error retrieving data" & _
                " from table ""ProductLocation"": " & exp.Message, exp)
        End Try
    End Sub


    ''' ----------------------------------------------------------------------
    ''' <summary>
    ''' This method fills a dataset with record(s) that meet the 
    ''' criteria specified by the parameter(s).  Parameters passed as a string 
    ''' will be used with the LIKE database operator in the Where clause.
    ''' The extra parameter allows
    ''' you to specify the sort order (e.g. "field1 [DESC], field2 ...").
    ''' </summary>
    ''' <param name="dsDataSet">DataSet object (strongly types) to be filled</param>
    ''' <param name="strOrderBy">Sort fields and direction</param>
    ''' <param name="aspParams">Array of SqlParameter objects to be added to
    ''' database command object</param>
    ''' ----------------------------------------------------------------------
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        ' Combines the LIKE filtering of FillLike with the caller-supplied sort of FillSort.
        Try
            Dim strSql As String = "SELECT [fldProductLocationID], [fldProductLocationDescription]," & _
                                   " [fldProductLocationActive] FROM [ProductLocation]"
            Dim lstWhere As New List(Of String)

            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' String values use LIKE and everything else uses "=".
                If TypeOf sp.Value Is [String] Then
                    lstWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
                Else
                    lstWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
                End If
            Next

            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            ' strOrderBy is inserted as given after the WHERE clause. An empty value leaves the
            ' rows unsorted.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' create a new database connection:
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' open connection:
                scConnection.Open()

                ' prepare command object:
                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddRange(aspParams)

                    ' open adapter 
                    Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdToExecute)
                        ' fill dataset
                        daAdapter.Fill(dsDataSet, "ProductLocation")
                    End Using
                End Using
                ' close the database connection:
                scConnection.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbProductLocation.Fill: Error retrieving data" & _
                " from table ""ProductLocation"": " & exp.Message, exp)
        End Try
    End Sub

#End Region
#Region " Fill With Key "
    ''
    '' This method fills the product location data set:
    '' Parameters: 1. dsDataSet - data set hadling
    ''             2. lngfldProductLocationID - Primary key hadling
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal lngfldProductLocationID As Long)
        ' Adds the row for one ID to whatever the dataset already holds. Repeated calls can
        ' therefore gather several locations in one table, as long as the IDs differ or the table
        ' has a primary key.
        Try
            ' The ID is always passed as a parameter, so only the value changes from call to call.
            Dim strSql As String = "SELECT [fldProductLocationID], [fldProductLocationDescription]," & _
                                   " [fldProductLocationActive] FROM [ProductLocation]" & _
                                   " WHERE [fldProductLocationID] = @fldProductLocationID"

            ' create a new database connection:
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' open connection:
                scConnection.Open()

                ' prepare command object:
                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                    ' Query timeout in seconds. The connection's Open is not covered by it.
                    cmdToExecute.CommandTimeout = 30

                    ' add IDs parameter:
                    cmdToExecute.Parameters.AddWithValue("@fldProductLocationID", lngfldProductLocationID)

                    ' open adapter
                    Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdToExecute)
                        ' fill dataset
                        daAdapter.Fill(dsDataSet, "ProductLocation")
                    End Using
                End Using
                ' close the database connection:
                scConnection.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbProductLocation.Fill: Error retrieving data" & _
                " from table ""ProductLocation"": " & exp.Message, exp)
        End Try
    End Sub

    ''
    '' This method fills the product location data set:
    '' Parameters: 1. dsDataSet - data set hadling
    ''             2. strOrderBy - sort fields and direction
    ''             3. lngfldProductLocationID - Primary key hadling
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal lngfldProductLocationID As Long)
        ' Same single-ID lookup as the key overload of Fill, with strOrderBy appended after the
        ' WHERE clause.
        Try
            Dim strSql As String = "SELECT [fldProductLocationID], [fldProductLocationDescription]," & _
                                   " [fldProductLocationActive] FROM [ProductLocation]" & _
                                   " WHERE [fldProductLocationID] = @fldProductLocationID" & _
                                   " ORDER BY " & OrderByTerm(strOrderBy)

            ' create a new database connection:
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' open connection:
                scConnection.Open()

                ' prepare command object:
                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                    ' Query timeout in seconds. The ID parameter below is sent as bigint.
                    cmdToExecute.CommandTimeout = 30

                    ' add IDs parameter:
                    cmdToExecute.Parameters.AddWithValue("@fldProductLocationID", lngfldProductLocationID)

                    ' open adapter
                    Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdToExecute)
                        ' fill dataset
                        daAdapter.Fill(dsDataSet, "ProductLocation")
                    End Using
                End Using
                ' close the database connection:
                scConnection.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbProductLocation.Fill: Error retrieving data" & _
                " from table ""ProductLocation"": " & exp.Message, exp)
        End Try
    End Sub

#End Region
#End Region
End Class
