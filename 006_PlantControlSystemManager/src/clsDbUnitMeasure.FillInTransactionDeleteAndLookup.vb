Imports System.Data.SqlClient
Imports System.Globalization
Imports System.Runtime.Serialization
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbUnitMeasure

#Region "Fill"

    '''===================================================================================
    ''' <summary>
    ''' Fills given dataset with data for table [dbo].[UnitMeasure].
    ''' </summary>
    ''' 
    ''' <param name="dsDataSet">Required. DataSet to be filled.</param>
    ''' <param name="scConnection">Required. The SqlConnection to be used for the SELECT query.</param>
    ''' <param name="stTransaction">Required. The SqlTransaction to be used for the SELECT query.</param>
    '''===================================================================================
    Friend Shared Overloads Sub Fill(ByVal dsDataSet As DataSet, _
                ByVal scConnection As SqlConnection, _
                ByVal stTransaction As SqlTransaction)

        ' stTransaction must be the transaction pending on scConnection, if there is one, because
        ' SqlCommand refuses to run on a connection whose pending transaction it was not given.
        ' Nothing is valid only when the connection has no open transaction.
        Try
            '----- create the SELECT SQL statement 
            Dim strSql As String = _
                "SELECT [fldUnitMeasure], " & _
                "[fldUnitMeasureActive] " & _
                    "FROM [UnitMeasure]"

            '----- create the SqlCommand
            Using cmd As New SqlCommand(strSql, scConnection, stTransaction)
                '----- set the command timeout
                cmd.CommandTimeout = 30
                '----- execute the command
                Using adp As New SqlClient.SqlDataAdapter(cmd)
                    ' Fill adds the rows to the table named "UnitMeasure" in dsDataSet, creating
                    ' it when absent. Rows from earlier calls stay. They are refreshed only when
                    ' the table has a primary key; otherwise repeated calls add them again. The
                    ' adapter opens a closed connection for the call and closes it afterwards, and
                    ' leaves an already open one open.
                    adp.Fill(dsDataSet, "UnitMeasure")
                End Using
            End Using
        Catch e As System.Threading.ThreadAbortException
            '===== do not report
            Throw
        Catch e As Exception
            '===== report detailed error
            Throw New ApplicationException("clsDbUnitMeasure.Fill: " & _
                    "Error retrieving data from table ""UnitMeasure"": " & e.Message, e)
        End Try

    End Sub

    '''===================================================================================
    ''' <summary>
    ''' Fills given dataset with data for table [dbo].[UnitMeasure].
    ''' </summary>
    ''' 
    ''' <param name="dsDataSet">Required. DataSet to be filled.</param>
    ''' <param name="strOrderBy">Required. The column list on which to sort by</param>
    ''' <param name="scConnection">Required. The SqlConnection to be used for the SELECT query.</param>
    ''' <param name="stTransaction">Required. The SqlTransaction to be used for the SELECT query.</param>
    '''===================================================================================
    Friend Shared Overloads Sub FillSort(ByVal dsDataSet As DataSet, _
                                   ByVal strOrderBy As String, _
                                   ByVal scConnection As SqlConnection, _
                                   ByVal stTransaction As SqlTransaction)

        ' The ThreadAbortException clause must stay ahead of the general one. Catch clauses are
        ' tried in order, and the general clause would otherwise take the abort and wrap it in
        ' ApplicationException.
        Try
            '----- create the SELECT SQL statement 
            Dim strSql As String = _
                "SELECT [fldUnitMeasure], " & _
                "[fldUnitMeasureActive] " & _
                    "FROM [UnitMeasure] ORDER BY " & ValidOrderBy(strOrderBy)

            '----- create the SqlCommand
            Using cmd As New SqlCommand(strSql, scConnection, stTransaction)
                '----- set the command timeout
                cmd.CommandTimeout = 30
                '----- execute the command
                Using adp As New SqlClient.SqlDataAdapter(cmd)
                    adp.Fill(dsDataSet, "UnitMeasure")
                End Using
            End Using
        Catch e As System.Threading.ThreadAbortException
            '===== do not report
            Throw
        Catch e As Exception
            '===== report detailed error
            Throw New ApplicationException("clsDbUnitMeasure.Fill: " & _
                    "Error retrieving data from table ""UnitMeasure"": " & e.Message, e)
        End Try

    End Sub

    '''===================================================================================
    ''' <summary>
    ''' Fills given dataset with data for table [dbo].[UnitMeasure].
    ''' </summary>
    ''' 
    ''' <param name="dsDataSet">Required. DataSet to be filled.</param>
    ''' <param name="scConnection">Required. The SqlConnection to be used for the SELECT query.</param>
    ''' <param name="stTransaction">Required. The SqlTransaction to be used for the SELECT query.</param>
    ''' <param name="aspParams">Required. An array of SqlParameter to be used as filter.</param>
    '''===================================================================================
    Friend Shared Overloads Sub Fill(ByVal dsDataSet As DataSet, _
                ByVal scConnection As SqlConnection, _
                ByVal stTransaction As SqlTransaction, _
                ByVal ParamArray aspParams() As SqlParameter)

        Try
            '----- create the SELECT SQL statement 
            Dim strSql As String = _
                "SELECT [fldUnitMeasure], " & _
                "[fldUnitMeasureActive] " & _
                    "FROM [UnitMeasure]"

            '----- create a list of SQL-filter-parameters
            Dim strCriteria As New List(Of String)
            ' With an empty array no WHERE clause is added and every row is loaded, as in the
            ' overload without parameters.
            For Each sp As SqlParameter In aspParams
                '----- validate the param-name
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' The parameter name doubles as the column name, so "@fldUnitMeasureActive"
                ' becomes "[fldUnitMeasureActive] = @fldUnitMeasureActive". Trim removes every
                ' leading and trailing "@". The rest of the name must match a column of
                ' UnitMeasure exactly, or the server rejects the statement.
                strCriteria.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next

            '----- append the filter conditions to the SQL statement
            If strCriteria.Count > 0 Then
                ' Conditions are joined with AND, so a row must match every parameter given.
                strSql &= " WHERE " & Join(strCriteria.ToArray(), " AND ")
            End If

            '----- create the SqlCommand
            Using cmd As New SqlCommand(strSql, scConnection, stTransaction)
                '----- set the command timeout
                cmd.CommandTimeout = 30
                '----- add the filter parameters
                cmd.Parameters.AddRange(aspParams)
                '----- execute the command
                Using adp As New SqlClient.SqlDataAdapter(cmd)
                    ' The caller's SqlParameter objects were added to this command's collection
                    ' above. A SqlParameter can belong to only one collection at a time, so build
                    ' fresh instances for each call, for example with ParamfldUnitMeasure, rather
                    ' than reusing them.
                    adp.Fill(dsDataSet, "UnitMeasure")
                End Using
            End Using
        Catch e As System.Threading.ThreadAbortException
            '===== do not report
            Throw
        Catch e As Exception
            '===== report detailed error
            Throw New ApplicationException("clsDbUnitMeasure.Fill: " & _
                    "Error retrieving data from table ""UnitMeasure"": " & e.Message, e)
        End Try

    End Sub

    '''===================================================================================
    ''' <summary>
    ''' Fills given dataset with data for table [dbo].[UnitMeasure].
    ''' </summary>
    ''' 
    ''' <param name="dsDataSet">Required. DataSet to be filled.</param>
    ''' <param name="strOrderBy">Required. The column list on which to sort by</param>
    ''' <param name="scConnection">Required. The SqlConnection to be used for the SELECT query.</param>
    ''' <param name="stTransaction">Required. The SqlTransaction to be used for the SELECT query.</param>
    ''' <param name="aspParams">Required. An array of SqlParameter to be used as filter.</param>
    '''===================================================================================
    Friend Shared Overloads Sub FillSort(ByVal dsDataSet As DataSet, _
                   ByVal strOrderBy As String, _
                   ByVal scConnection As SqlConnection, _
                   ByVal stTransaction As SqlTransaction, _
                   ByVal ParamArray aspParams() As SqlParameter)

        Try
            '----- create the SELECT SQL statement 
            Dim strSql As String = _
                "SELECT [fldUnitMeasure], " & _
                "[fldUnitMeasureActive] " & _
                    "FROM [UnitMeasure]"

            '----- create a list of SQL-filter-parameters
            Dim strCriteria As New List(Of String)
            For Each sp As SqlParameter In aspParams
                '----- validate the param-name
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                strCriteria.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next

            '----- append the filter conditions to the SQL statement
            If strCriteria.Count > 0 Then
                strSql &= " WHERE " & Join(strCriteria.ToArray(), " AND ")
            End If

            ' ORDER BY must follow WHERE, so it is appended only after all filter conditions. If
            ' the sort text fails ValidOrderBy, the resulting ApplicationException is wrapped by
            ' the general Catch like any other failure.
            strSql &= " ORDER BY " & ValidOrderBy(strOrderBy)

            '----- create the SqlCommand
            Using cmd As New SqlCommand(strSql, scConnection, stTransaction)
                '----- set the command timeout
                cmd.CommandTimeout = 30
                '----- add the filter parameters
                cmd.Parameters.AddRange(aspParams)
                '----- execute the command
                Using adp As New SqlClient.SqlDataAdapter(cmd)
                    adp.Fill(dsDataSet, "UnitMeasure")
                End Using
            End Using
        Catch e As System.Threading.ThreadAbortException
            '===== do not report
            Throw
        Catch e As Exception
            '===== report detailed error
            Throw New ApplicationException("clsDbUnitMeasure.Fill: " & _
                    "Error retrieving data from table ""UnitMeasure"": " & e.Message, e)
        End Try

    End Sub

    '''===================================================================================
    ''' <summary>
    ''' Fills given dataset with data for table [dbo].[UnitMeasure].
    ''' Includes string columns being checked using the Like operator.
    ''' </summary>
    ''' 
    ''' <param name="dsDataSet">Required. DataSet to be filled.</param>
    ''' <param name="scConnection">Required. The SqlConnection to be used for the SELECT query.</param>
    ''' <param name="stTransaction">Required. The SqlTransaction to be used for the SELECT query.</param>
    ''' <param name="aspParams">Required. An array of SqlParameter to be used as filter.</param>
    '''===================================================================================
    Friend Shared Overloads Sub FillLike(ByVal dsDataSet As DataSet, _
                ByVal scConnection As SqlConnection, _
                ByVal stTransaction As SqlTransaction, _
                ByVal ParamArray aspParams() As SqlParameter)

        Try
            '----- create the SELECT SQL statement 
            Dim strSql As String = _
                "SELECT [fldUnitMeasure], " & _
                "[fldUnitMeasureActive] " & _
                    "FROM [UnitMeasure]"

            '----- create a list of SQL-filter-parameters and check for Like 
            Dim strCriteria As New List(Of String)
            For Each sp As SqlParameter In aspParams
                '----- validate the param-name
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' Only String values are compared with LIKE; every other type, Boolean included,
                ' keeps "=". A plain string still goes through LIKE, so wildcard characters inside
                ' it take effect. A value from LikeParamfldUnitMeasure matches anywhere in the
                ' column.
                If TypeOf sp.Value Is String Then
                    strCriteria.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    strCriteria.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next

            '----- append the filter conditions to the SQL statement
            If strCriteria.Count > 0 Then
                strSql &= " WHERE " & Join(strCriteria.ToArray(), " AND ")
            End If

            '----- create the SqlCommand
            Using cmd As New SqlCommand(strSql, scConnection, stTransaction)
                '----- set the command timeout
                cmd.CommandTimeout = 30
                '----- add the filter parameters
                cmd.Parameters.AddRange(aspParams)
                '----- execute the command
                Using adp As New SqlClient.SqlDataAdapter(cmd)
                    adp.Fill(dsDataSet, "UnitMeasure")
                End Using
            End Using
        Catch e As System.Threading.ThreadAbortException
            '===== do not report
            Throw
        Catch e As Exception
            '===== report detailed error
            Throw New ApplicationException("clsDbUnitMeasure.Fill: " & _
                    "Error retrieving data from table ""UnitMeasure"": " & e.Message, e)
        End Try

    End Sub

    '''===================================================================================
    ''' <summary>
    ''' Fills given dataset with data for table [dbo].[UnitMeasure].
    ''' Includes string columns being checked using the Like operator.
    ''' </summary>
    ''' 
    ''' <param name="dsDataSet">Required. DataSet to be filled.</param>
    ''' <param name="strOrderBy">Required. The column list on which to sort by</param>
    ''' <param name="scConnection">Required. The SqlConnection to be used for the SELECT query.</param>
    ''' <param name="stTransaction">Required. The SqlTransaction to be used for the SELECT query.</param>
    ''' <param name="aspParams">Required. An array of SqlParameter to be used as filter.</param>
    '''===================================================================================
    Friend Shared Overloads Sub FillLikeSort(ByVal dsDataSet As DataSet, _
                   ByVal strOrderBy As String, _
                   ByVal scConnection As SqlConnection, _
                   ByVal stTransaction As SqlTransaction, _
                   ByVal ParamArray aspParams() As SqlParameter)

        Try
            '----- create the SELECT SQL statement 
            Dim strSql As String = _
                "SELECT [fldUnitMeasure], " & _
                "[fldUnitMeasureActive] " & _
                    "FROM [UnitMeasure]"

            '----- create a list of SQL-filter-parameters and check for Like 
            Dim strCriteria As New List(Of String)
            For Each sp As SqlParameter In aspParams
                '----- validate the param-name
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' Same choice as in FillLike: only String values use LIKE, every other type uses
                ' "=".
                If TypeOf sp.Value Is String Then
                    strCriteria.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    strCriteria.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next

            '----- append the filter conditions to the SQL statement
            If strCriteria.Count > 0 Then
                strSql &= " WHERE " & Join(strCriteria.ToArray(), " AND ")
            End If

            strSql &= " ORDER BY " & ValidOrderBy(strOrderBy)

            '----- create the SqlCommand
            Using cmd As New SqlCommand(strSql, scConnection, stTransaction)
                '----- set the command timeout
                cmd.CommandTimeout = 30
                '----- add the filter parameters
                cmd.Parameters.AddRange(aspParams)
                '----- execute the command
                Using adp As New SqlClient.SqlDataAdapter(cmd)
                    adp.Fill(dsDataSet, "UnitMeasure")
                End Using
            End Using
        Catch e As System.Threading.ThreadAbortException
            '===== do not report
            Throw
        Catch e As Exception
            '===== report detailed error
            Throw New ApplicationException("clsDbUnitMeasure.Fill: " & _
                    "Error retrieving data from table ""UnitMeasure"": " & e.Message, e)
        End Try

    End Sub

    '''===================================================================================
    ''' <summary>
    ''' Fills given dataset with data from table [UnitMeasure] filtered by its primary key.
    ''' </summary>
    ''' 
    ''' <param name="dsDataSet">The required dataset to be filled.</param>
    ''' <param name="scConnection">Required. The SqlConnection to be used for the SELECT query.</param>
    ''' <param name="stTransaction">Required. The SqlTransaction to be used for the SELECT query.</param>
    ''' <param name="strfldUnitMeasure">Required. The Primary Key value to be used as filter.</param>
    '''===================================================================================
    Friend Shared Overloads Sub Fill(ByVal dsDataSet As DataSet, _
                ByVal scConnection As SqlConnection, _
                ByVal stTransaction As SqlTransaction, _
                ByVal strfldUnitMeasure As String)

        ' If strfldUnitMeasure is Nothing, the parameter value stays unset. The server then
        ' reports the parameter as not supplied, and the error reaches the caller wrapped in
        ' ApplicationException.
        Try
            '----- create the SELECT SQL statement 
            Dim strSql As String = _
                "SELECT [fldUnitMeasure], " & _
                "[fldUnitMeasureActive] " & _
                    "FROM [UnitMeasure] " & _
                        "WHERE [fldUnitMeasure] = @fldUnitMeasure"

            '----- create the SqlCommand
            Using cmd As New SqlCommand(strSql, scConnection, stTransaction)
                '----- set the command timeout
                cmd.CommandTimeout = 30
                '----- add the filter parameters
                cmd.Parameters.AddWithValue("@fldUnitMeasure", strfldUnitMeasure)
                '----- execute the command
                Using adp As New SqlClient.SqlDataAdapter(cmd)
                    adp.Fill(dsDataSet, "UnitMeasure")
                End Using
            End Using
        Catch e As System.Threading.ThreadAbortException
            '===== do not report
            Throw
        Catch e As Exception
            '===== report detailed error
            Throw New ApplicationException("clsDbUnitMeasure.Fill: " & _
                    "Error retrieving data from table ""UnitMeasure"": " & e.Message, e)
        End Try

    End Sub


#End Region

#Region "Delete"

    '''===================================================================================
    ''' <summary>
    ''' Deletes the record identified by the given primary key.
    ''' </summary>
    ''' 
    ''' <param name="strfldUnitMeasure">Required. Primary key field value.</param>
    '''===================================================================================
    Friend Shared Sub Delete(ByVal strfldUnitMeasure As String)

        Try
            '----- create the DELETE SQL statement
            Dim strSql As String = _
                "DELETE FROM [UnitMeasure]" & _
                  " WHERE [fldUnitMeasure] = @fldUnitMeasure"

            '----- create and execute the SqlCommand within a separate con-
            '----- nection so it is immediately committed.
            Using con As New SqlConnection(Connection.PcsConnectionString)
                ' This connection is separate from any the caller holds. The DELETE runs outside
                ' the caller's transaction, and rolling that transaction back does not restore the
                ' row. If an open transaction elsewhere has the row locked, this command waits for
                ' it up to the 30-second timeout.
                con.Open()
                Using cmd As New SqlCommand(strSql, con)
                    '----- set the command timeout
                    cmd.CommandTimeout = 30
                    '----- add the filter parameters
                    cmd.Parameters.AddWithValue("@fldUnitMeasure", strfldUnitMeasure)
                    '----- execute the command
                    cmd.ExecuteNonQuery()
                End Using
                con.Close()
            End Using

        Catch e As System.Threading.ThreadAbortException
            '===== do not report
            Throw
        Catch e As Exception
            '===== report detailed error
            Throw New ApplicationException("clsDbUnitMeasure.Delete: " & _
                    "Error deleting data from table ""UnitMeasure"": " & e.Message, e)
        End Try

    End Sub

    '''===================================================================================
    ''' <summary>
    ''' Deletes the record(s) identified by the given filter parameter(s).
    ''' </summary>
    ''' 
    ''' <param name="aspParams">Required. An array of SqlParameter to be used as filter.</param>
    '''===================================================================================
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)

        Try
            '----- create the DELETE SQL statement
            Dim strSql As String = "DELETE FROM [UnitMeasure]"
            ' With no parameters the statement stays "DELETE FROM [UnitMeasure]" and removes every
            ' row of the table.
            Dim strCriteria As New List(Of String)

            '----- create and execute the SqlCommand within a separate con-
            '----- nection so it is immediately committed.
            Using con As New SqlConnection(Connection.PcsConnectionString)
                ' The connection is opened before the parameter names are checked. A bad name
                ' still gets it closed, because the throw leaves the Using block.
                con.Open()

                '----- create a list of SQL-filter-parameters
                For Each sp As SqlParameter In aspParams
                    '----- validate the param-name
                    If Not sp.ParameterName.StartsWith("@") Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                    End If
                    strCriteria.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                Next

                '----- append the filter conditions to the SQL statement
                If strCriteria.Count > 0 Then
                    strSql &= " WHERE " & Join(strCriteria.ToArray(), " AND ")
                End If

                Using cmd As New SqlCommand(strSql, con)
                    '----- set the command timeout
                    cmd.CommandTimeout = 30
                    '----- add the filter parameters
                    cmd.Parameters.AddRange(aspParams)
                    '----- execute the command
                    cmd.ExecuteNonQuery()
                End Using
                con.Close()
            End Using

        Catch e As System.Threading.ThreadAbortException
            '===== do not report
            Throw
        Catch e As Exception
            '===== report detailed error
            Throw New ApplicationException("clsDbUnitMeasure.Delete: " & _
                    "Error deleting data from table ""UnitMeasure"": " & e.Message, e)
        End Try

    End Sub

    '''===================================================================================
    ''' <summary>
    ''' Deletes the record identified by the given primary key in the given database connection.
    ''' </summary>
    ''' 
    ''' <param name="scConnection">Required. The SqlConnection to be used for the DELETE command.</param>
    ''' <param name="strfldUnitMeasure">Required. Primary key field value.</param>
    '''===================================================================================
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal strfldUnitMeasure As String)

        ' scConnection must be open and must have no pending transaction, or ExecuteNonQuery
        ' refuses to run; use the overload taking stTransaction in that case. The affected-row
        ' count is discarded, so deleting a key that does not exist is not an error.
        Try
            '----- create the DELETE SQL statement
            Dim strSql As String = _
                "DELETE FROM [UnitMeasure]" & _
                  " WHERE [fldUnitMeasure] = @fldUnitMeasure"

            '----- create and execute the SqlCommand
            Using cmd As New SqlCommand(strSql, scConnection)
                '----- set the command timeout
                cmd.CommandTimeout = 30
                '----- add the filter parameters
                cmd.Parameters.AddWithValue("@fldUnitMeasure", strfldUnitMeasure)
                '----- execute the command
                cmd.ExecuteNonQuery()
            End Using

        Catch e As System.Threading.ThreadAbortException
            '===== do not report
            Throw
        Catch e As Exception
            '===== report detailed error
            Throw New ApplicationException("clsDbUnitMeasure.Delete: " & _
                    "Error deleting data from table ""UnitMeasure"": " & e.Message, e)
        End Try

    End Sub

    '''===================================================================================
    ''' <summary>
    ''' Deletes the record identified by the given filter parameter(s) in the given database connection.
    ''' </summary>
    ''' 
    ''' <param name="scConnection">Required. The SqlConnection to be used for the DELETE command.</param>
    ''' <param name="aspParams">Required. An array of SqlParameter to be used as filter.</param>
    '''===================================================================================
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        ' The same connection rules apply as in the key overload above, and an empty array deletes
        ' every row.
        Try
            '----- create the DELETE SQL statement
            Dim strSql As String = "DELETE FROM [UnitMeasure]"

            '----- create a list of SQL-filter-parameters
            Dim strCriteria As New List(Of String)
            For Each sp As SqlParameter In aspParams
                '----- validate the param-name
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                strCriteria.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next

            '----- append the filter conditions to the SQL statement
            If strCriteria.Count > 0 Then
                strSql &= " WHERE " & Join(strCriteria.ToArray(), " AND ")
            End If

            '----- create and execute the SqlCommand
            Using cmd As New SqlCommand(strSql, scConnection)
                '----- set the command timeout
                cmd.CommandTimeout = 30
                '----- add the filter parameters
                cmd.Parameters.AddRange(aspParams)
                '----- execute the command
                cmd.ExecuteNonQuery()
            End Using

        Catch e As System.Threading.ThreadAbortException
            '===== do not report
            Throw
        Catch e As Exception
            '===== report detailed error
            Throw New ApplicationException("clsDbUnitMeasure.Delete: " & _
                    "Error deleting data from table ""UnitMeasure"": " & e.Message, e)
        End Try

    End Sub

    '''===================================================================================
    ''' <summary>
    ''' Deletes the record identified by the given primary key in the given database connection and transaction.
    ''' </summary>
    ''' 
    ''' <param name="scConnection">Required. The SqlConnection to be used for the DELETE command.</param>
    ''' <param name="stTransaction">Required. The SqlTransaction to be used for the DELETE command.</param>
    ''' <param name="strfldUnitMeasure">Required. Primary key field value.</param>
    '''===================================================================================
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldUnitMeasure As String)

        ' The delete runs inside stTransaction, so it becomes permanent only when the caller
        ' commits and is undone by a rollback.
        Try
            '----- create the DELETE SQL statement
            Dim strSql As String = _
                "DELETE FROM [UnitMeasure]" & _
                  " WHERE [fldUnitMeasure] = @fldUnitMeasure"

            '----- create and execute the SqlCommand
            Using cmd As New SqlCommand(strSql, scConnection, stTransaction)
                '----- set the command timeout
                cmd.CommandTimeout = 30
                '----- add the filter parameters
                cmd.Parameters.AddWithValue("@fldUnitMeasure", strfldUnitMeasure)
                '----- execute the command
                cmd.ExecuteNonQuery()
            End Using

        Catch e As System.Threading.ThreadAbortException
            '===== do not report
            Throw
        Catch e As Exception
            '===== report detailed error
            Throw New ApplicationException("clsDbUnitMeasure.Delete: " & _
                    "Error deleting data from table ""UnitMeasure"": " & e.Message, e)
        End Try

    End Sub

    '''===================================================================================
    ''' <summary>
    ''' Deletes the record identified by the given filter parameter(s) in the given database connection and transaction.
    ''' </summary>
    ''' 
    ''' <param name="scConnection">Required. The SqlConnection to be used for the DELETE command.</param>
    ''' <param name="stTransaction">Required. The SqlTransaction to be used for the DELETE command.</param>
    ''' <param name="aspParams">Required. An array of SqlParameter to be used as filter.</param>
    '''===================================================================================
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        ' An empty array leaves the statement without WHERE and deletes every row of the table
        ' within the transaction.
        Try
            '----- create the DELETE SQL statement
            Dim strSql As String = "DELETE FROM [UnitMeasure]"

            '----- create a list of SQL-filter-parameters
            Dim strCriteria As New List(Of String)
            For Each sp As SqlParameter In aspParams
                '----- validate the param-name
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                strCriteria.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next

            '----- append the filter conditions to the SQL statement
            If strCriteria.Count > 0 Then
                strSql &= " WHERE " & Join(strCriteria.ToArray(), " AND ")
            End If

            '----- create and execute the SqlCommand
            Using cmd As New SqlCommand(strSql, scConnection, stTransaction)
                '----- set the command timeout
                cmd.CommandTimeout = 30
                '----- add the filter parameters
                cmd.Parameters.AddRange(aspParams)
                '----- execute the command
                cmd.ExecuteNonQuery()
            End Using

        Catch e As System.Threading.ThreadAbortException
            '===== do not report
            Throw
        Catch e As Exception
            '===== report detailed error
            Throw New ApplicationException("clsDbUnitMeasure.Delete: " & _
                    "Error deleting data from table ""UnitMeasure"": " & e.Message, e)
        End Try

    End Sub

#End Region

#Region "LookupFromTable"

    '''===================================================================================
    ''' <summary>
    '''  Returns the record matching the given filter parameter(s) from a dataset table.
    ''' </summary>
    ''' 
    ''' <param name="dtTable">Required. Table to search into.</param>
    ''' <param name="aspParams">Required. An array of SqlParameter to be used as filter.</param>
    '''===================================================================================
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtUnitMeasure, _
                ByVal ParamArray aspParams() As SqlParameter) As clsDrUnitMeasure

        ' --- Initialisation
        Dim lstFilter As New List(Of String)()

        ' The DirectCast below needs the array returned by Select to have clsDrUnitMeasure as its
        ' element type. Otherwise it throws InvalidCastException, which the general Catch wraps
        ' like other failures.
        Try
            ' For each SQL-Parameter in aspParams()
            For Each sp As SqlParameter In aspParams

                '----- validate the param-name
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                            "Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If

                ' This builds a DataTable.Select expression, not SQL. The column name is written
                ' without brackets, and only its first character is cut off. String values are
                ' quoted with embedded apostrophes doubled, so ft'in becomes 'ft''in'.
                If TypeOf sp.Value Is String Then '           If the parameter value is a string
                    lstFilter.Add(sp.ParameterName.Substring(1) & " = '" & _
                                  CType(sp.Value, String).Replace("'", "''") & "'")

                ElseIf TypeOf sp.Value Is Boolean Then '      Elseif the Parameter vaue is a Boolean 
                    ' Boolean is tested before IsNumeric, which also accepts Boolean values in VB.
                    ' Concatenation writes True or False, which the expression syntax reads as
                    ' literals.
                    lstFilter.Add(sp.ParameterName.Substring(1) & " = " & _
                                  CType(sp.Value, Boolean))

                ElseIf TypeOf sp.Value Is Date Then '         If the parameter value is a Date
                    lstFilter.Add(String.Format(CultureInfo.InvariantCulture.DateTimeFormat, _
                                  sp.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", sp.Value))

                ElseIf IsNumeric(sp.Value) Then '             If the parameter value is a number
                    ' The invariant number format keeps "." as the decimal separator whatever the
                    ' current culture, as the expression syntax requires: 2.5 stays "2.5" rather
                    ' than "2,5". Strings never reach this branch even when they look numeric,
                    ' because the String test comes first.
                    lstFilter.Add(String.Format(CultureInfo.InvariantCulture.NumberFormat, _
                                  sp.ParameterName.Substring(1) & " = {0}", sp.Value))

                ElseIf TypeOf sp.Value Is Guid Then '         If the parameter value is a Global-Unique Id
                    ' The Guid is written as a quoted string literal in the filter expression.
                    lstFilter.Add(sp.ParameterName.Substring(1) & " = '" & _
                                  sp.Value.ToString & "'")
                Else
                    ' Values of any other type, DBNull.Value included, are rejected, and the whole
                    ' lookup fails.
                    Throw New ApplicationException( _
                            "Cannot select by data type '" & sp.Value.GetType.ToString & "' on field [" & sp.ParameterName.Substring(1) & "]")
                End If

            Next

            ' Select the rows matching the filter-string list
            Dim adrTableQuery As clsDrUnitMeasure() = DirectCast(dtTable.Select(String.Join(" AND ", lstFilter.ToArray)), clsDrUnitMeasure())

            ' If the Data-Row not found Return NOTHING;
            If adrTableQuery Is Nothing OrElse adrTableQuery.Length = 0 Then
                ' Select returns an empty array when no row matches, and this is the no-match
                ' path. With no parameters the filter is empty and every row matches, so the first
                ' row of the table comes back instead. Only the first match is ever returned; any
                ' further matches are ignored.
                Return Nothing '                                                      Return NOTHING;
            End If

            ' ... otherwise................. Return the data row
            Return adrTableQuery(0) '                                                 Return DataRow 

        Catch e As System.Threading.ThreadAbortException
            '===== do not report
            Throw
        Catch e As Exception
            '===== report detailed error
            Throw New ApplicationException("clsDbUnitMeasure.LookupDataRowFromTable: " & _
                    "Error filtering data in table ""UnitMeasure"": " & e.Message, e)
        End Try

    End Function

    '''===================================================================================
    ''' <summary>
    '''  Returns a table with all records matching the given filter parameter(s) from given table.
    ''' </summary>
    ''' 
    ''' <param name="dtTable">Required. Table to search into.</param>
    ''' <param name="aspParams">Required. An array of SqlParameter to be used as filter.</param>
    '''===================================================================================
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtUnitMeasure, _
                                    ByVal ParamArray aspParams() As SqlParameter) As clsDtUnitMeasure

        Dim dtfldUnitMeasure As clsDtUnitMeasure
        Dim lstFilter As New List(Of String)()

        ' An empty aspParams gives an empty filter, which Select treats as matching every row; the
        ' result then holds a copy of the whole table.
        Try
            '----- create a new dataTable
            dtfldUnitMeasure = New clsDtUnitMeasure()

            '----- validate the params and build the filter string
            For Each sp As SqlParameter In aspParams

                '----- validate the param-name
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                            "Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If

                If TypeOf sp.Value Is String Then
                    lstFilter.Add(sp.ParameterName.Substring(1) & " = '" & _
                                   CType(sp.Value, String).Replace("'", "''") & "'")

                ElseIf TypeOf sp.Value Is Boolean Then
                    lstFilter.Add(sp.ParameterName.Substring(1) & " = " & _
                                  CType(sp.Value, Boolean))

                ElseIf TypeOf sp.Value Is Date Then
                    lstFilter.Add(String.Format(CultureInfo.InvariantCulture.DateTimeFormat, _
                                  sp.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", sp.Value))

                ElseIf IsNumeric(sp.Value) Then
                    lstFilter.Add(String.Format(CultureInfo.InvariantCulture.NumberFormat, _
                                  sp.ParameterName.Substring(1) & " = {0}", sp.Value))

                ElseIf TypeOf sp.Value Is Guid Then
                    lstFilter.Add(sp.ParameterName.Substring(1) & " = '" & _
                                  sp.Value.ToString & "'")
                Else
                    Throw New ApplicationException( _
                            "Cannot select by data type '" & sp.Value.GetType.ToString & "' on field [" & sp.ParameterName.Substring(1) & "]")
                End If

            Next

            ' Select the rows matching the filter-string list
            Dim adrTableQuery As clsDrUnitMeasure() = DirectCast(dtTable.Select(String.Join(" AND ", lstFilter.ToArray)), clsDrUnitMeasure())

            ' If Data-Rows are found, fill the data table with them
            If adrTableQuery IsNot Nothing Then
                For Each drUnitMeasure As clsDrUnitMeasure In adrTableQuery
                    ' ImportRow copies values and RowState into the new table, so the returned
                    ' rows are copies. Edits to them do not reach dtTable, and a row that was
                    ' Added or Modified keeps that state.
                    dtfldUnitMeasure.ImportRow(drUnitMeasure)
                Next
            End If

        Catch e As System.Threading.ThreadAbortException
            '===== do not report
            Throw
        Catch e As Exception
            '===== report detailed error
            Throw New ApplicationException("clsDbUnitMeasure.LookupDataTableFromTable: " & _
                    "Error filtering data in table ""UnitMeasure"": " & e.Message, e)
        End Try

        ' dtfldUnitMeasure is always assigned by this point, because every failure inside the Try
        ' leaves by a throw. With no match the caller gets an empty table, never Nothing.
        Return dtfldUnitMeasure

    End Function

#End Region

#Region "Create SQL-Params"

    '''===================================================================================
    ''' <summary>
    ''' Create an SqlParameter instance of appropriate data type and filter condition.
    ''' </summary>
    ''' 
    ''' <param name="strfldUnitMeasure">Requried. Field values to be used as filter.</param>
    '''===================================================================================
    Friend Shared Function ParamfldUnitMeasure(ByVal strfldUnitMeasure As String) As SqlParameter
        ' The name "@fldUnitMeasure" is also what the filter builders turn into the column
        ' [fldUnitMeasure], so it has to stay equal to the column name.
        Return New SqlParameter() With {.ParameterName = "@fldUnitMeasure", .SqlDbType = SqlDbType.VarChar, .Value = strfldUnitMeasure}
    End Function

    '''===================================================================================
    ''' <summary>
    ''' Create an SqlParameter instance of type VARCHAR.
    ''' </summary>
    ''' 
    ''' <param name="strfldUnitMeasure">Requried. Field values to be used as filter.</param>
    '''===================================================================================
    Friend Shared Function LikeParamfldUnitMeasure(ByVal strfldUnitMeasure As String) As SqlParameter
        ' The value is wrapped in "%" on both sides for a contains-match. Each "%", "_" or "[" in
        ' the input is bracketed so it matches literally: "10%" becomes "%10[%]%". Replace is
        ' called on the argument, so Nothing raises NullReferenceException.
        Return New SqlParameter() With {.ParameterName = "@fldUnitMeasure", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldUnitMeasure) & "%"}
    End Function

    '''===================================================================================
    ''' <summary>
    ''' Create an SqlParameter instance of appropriate data type and filter condition.
    ''' </summary>
    ''' 
    ''' <param name="blnfldUnitMeasureActive">Requried. Field values to be used as filter.</param>
    '''===================================================================================
    Friend Shared Function ParamfldUnitMeasureActive(ByVal blnfldUnitMeasureActive As Boolean) As SqlParameter
        ' A Boolean value is not a String, so FillLike and FillLikeSort compare it with "=", and
        ' the lookup methods write it as True or False.
        Return New SqlParameter() With {.ParameterName = "@fldUnitMeasureActive", .SqlDbType = SqlDbType.Bit, .Value = blnfldUnitMeasureActive}
    End Function

#End Region

#Region "DataTable"

    '''===================================================================================
    ''' <summary>
    ''' The DataTable for table [UnitMeasure].
    ''' </summary>
    '''===================================================================================
    Partial Friend Class clsDtUnitMeasure
        Inherits TypedTableBase(Of clsDrUnitMeasure)

#Region " Class Member Declarations "

#End Region

#Region "Events"

#End Region

#Region " Standard New Method "
        Public Sub New()
            MyBase.New()
            ' This name matches the table name the Fill methods pass to the adapter. An instance
            ' added to the DataSet is therefore the table those methods fill.
            Me.TableName = "UnitMeasure"
            Me.BeginInit()
            InitClass()
            Me.EndInit()
        End Sub
#End Region

#Region "Specialized Constructor - New(DataTable)"
        Friend Sub New(ByVal table As DataTable)
            MyBase.New()
            Me.TableName = table.TableName
            ' table.DataSet must not be Nothing; a table outside any DataSet makes these
            ' comparisons throw NullReferenceException. CaseSensitive, Locale and Namespace are
            ' copied only where the source differs from its DataSet. Otherwise the new table takes
            ' them from whatever DataSet it joins.
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared by their names, such as "en-US" against "de-DE", rather than as
            ' objects.
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            ' Only these settings are copied; the columns and rows of the source table are not.
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
#End Region

#Region "Specialized Constructor - New(SerializationInfo, StreamingContext)"
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
            ' InitVars runs after the base constructor has restored the table from the stream, so
            ' it sees the deserialized columns.
            InitVars()
        End Sub
#End Region

#Region "Public Read-only Properties for Columns"

        Public ReadOnly Property fldUnitMeasureColumn() As DataColumn
            Get
                Return m_dcfldUnitMeasure
            End Get
        End Property

        Public ReadOnly Property fldUnitMeasureActiveColumn() As DataColumn
            Get
                Return m_dcfldUnitMeasureActive
            End Get
        End Property

#End Region

        '----- Public Count Property -----
        Public ReadOnly Property Count() As Integer
            Get
                ' Reads Rows.Count directly, so the rows are not enumerated to count them.
                Return Me.Rows.Count
            End Get
        End Property
    End Class

#End Region

End Class
