Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbSystemIssuesDetails

#Region "Select Methods"

    ''
    ''Summary:
    ''Fills a (new or existing) dataset with rows selected from the table using the supplied criteria.
    ''Multiple criteria are combined together with the 'AND' logic operator.
    ''@param dsDataSet Dataset, which will have the new rows added.
    ''@param scConnection Connection to the sql database to use. 
    ''@param stTransaction Active transaction to use or Nothing, if no transaction.
    ''@param aspParams Values for the search criteria.
    ''
    Friend Shared Sub FillLike(ByVal dsDataSet As System.Data.DataSet, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter())
        Try
            Dim strSql As String
            Dim aspParam As System.Data.SqlClient.SqlParameter
            Dim aList As New System.Collections.Generic.List(Of String)

            strSql = "SELECT [fldSystemIssuesID], [fldSystemIssuesDetailsDate], [fldSystemIssuesDetailsComments] FROM [SystemIssuesDetails]"

            For Each aspParam In aspParams
                ' The check runs before any SQL is built, because the column name is derived
                ' by trimming the '@'.
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " + aspParam.ParameterName)
                End If
                If TypeOf aspParam.Value Is String Then
                    ' Criteria for this table come from the parameter names. The name without
                    ' its '@' must be the exact column name, because it is pasted in as the
                    ' bracketed identifier. String values are compared with LIKE, so the value
                    ' is a pattern. A plain ParamfldSystemIssuesDetailsComments value only
                    ' finds comments equal to it unless it contains wildcards.
                    ' LikeParamfldSystemIssuesDetailsComments makes it a contains-match.
                    aList.Add("[" + aspParam.ParameterName.Trim(New Char() {"@"c}) + "] LIKE " + aspParam.ParameterName)
                Else
                    aList.Add("[" + aspParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + aspParam.ParameterName)
                End If
            Next

            If aList.Count > 0 Then
                strSql += " WHERE " + Join(aList.ToArray(), " AND ")
            End If

            Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                ' The caller's parameter objects are added to this command. In ADO.NET a
                ' SqlParameter can be held by only one parameter collection, so the same
                ' objects should not be passed to a second call.
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    ' Rows are appended to the dataset table named SystemIssuesDetails, which
                    ' Fill creates if it does not exist. Existing rows are kept.
                    daAdapter.Fill(dsDataSet, "SystemIssuesDetails")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbSystemIssuesDetails.Fill: Error retrieving data from table ""SystemIssuesDetails"": " + ex.Message, ex)
        End Try

    End Sub

    ''
    ''Summary:
    ''Fills a (new or existing) dataset with rows selected from the table using the supplied criteria.
    ''Multiple criteria are combined together with the 'AND' logic operator.
    ''@param dsDataSet Dataset, which will have the new rows added.
    ''@param strOrderBy Sort order for the returned rows.
    ''@param scConnection Connection to the sql database to use. 
    ''@param stTransaction Active transaction to use or Nothing, if no transaction.
    ''@param aspParams Values for the search criteria.
    ''
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As System.String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter())
        Try
            Dim strSql As String
            Dim aspParam As System.Data.SqlClient.SqlParameter
            Dim aList As New System.Collections.Generic.List(Of String)

            strSql = "SELECT [fldSystemIssuesID], [fldSystemIssuesDetailsDate], [fldSystemIssuesDetailsComments] FROM [SystemIssuesDetails]"

            For Each aspParam In aspParams
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " + aspParam.ParameterName)
                End If
                If TypeOf aspParam.Value Is String Then
                    aList.Add("[" + aspParam.ParameterName.Trim(New Char() {"@"c}) + "] LIKE " + aspParam.ParameterName)
                Else
                    aList.Add("[" + aspParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + aspParam.ParameterName)
                End If
            Next

            If aList.Count > 0 Then
                strSql += " WHERE " + Join(aList.ToArray(), " AND ")
            End If

            ' The sort text is appended to the SQL unparameterised, so it must be only column
            ' names, optionally bracketed, each with an optional ASC or DESC, separated by
            ' commas. For example "[fldSystemIssuesDetailsDate] DESC, fldSystemIssuesID"
            ' passes. An empty string, a function call or a second clause is rejected.
            If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^\s*\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
                Throw New System.ApplicationException("Invalid sort order: " + strOrderBy)
            End If

            ' This is reached only after the pattern check above, so nothing but column names
            ' and directions is joined onto the statement.
            strSql += " ORDER BY " + strOrderBy

            Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    daAdapter.Fill(dsDataSet, "SystemIssuesDetails")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbSystemIssuesDetails.Fill: Error retrieving data from table ""SystemIssuesDetails"": " + ex.Message, ex)
        End Try

    End Sub

    ''
    ''Summary:
    ''Fills a (new or existing) dataset with rows selected from the table using the supplied primary key value(s).
    ''@param dsDataSet Dataset, which will have the new rows added (could already have rows there. 
    ''@param scConnection Connection to the sql database to use. 
    ''@param stTransaction Active transaction to use or Nothing, if no transaction.
    ''@param lngfldSystemIssuesID Primary key field to search for.
    ''@param dtfldSystemIssuesDetailsDate Primary key field to search for.
    ''
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal lngfldSystemIssuesID As System.Int64, ByVal dtfldSystemIssuesDetailsDate As Date)
        ' Passing a transaction needs an open connection that owns it. Without one, the
        ' adapter can open and close the connection itself.
        Try

            ' Both key columns are required, and the date matches exactly, time part included.
            ' A detail recorded at a different time on the same day is not found.
            Const strSql As String = "SELECT [fldSystemIssuesID], [fldSystemIssuesDetailsDate], [fldSystemIssuesDetailsComments] FROM [SystemIssuesDetails] WHERE [fldSystemIssuesID] = @fldSystemIssuesID AND [fldSystemIssuesDetailsDate] = @fldSystemIssuesDetailsDate"

            Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddWithValue("@fldSystemIssuesID", lngfldSystemIssuesID)
                scCommand.Parameters.AddWithValue("@fldSystemIssuesDetailsDate", dtfldSystemIssuesDetailsDate)

                Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    daAdapter.Fill(dsDataSet, "SystemIssuesDetails")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbSystemIssuesDetails.Fill: Error retrieving data from table ""SystemIssuesDetails"": " + ex.Message, ex)
        End Try

    End Sub

#End Region

#Region "Delete Methods"
    ''
    ''Summary:
    ''Deletes a row from the table using the supplied primary key value(s).
    ''
    Friend Overloads Shared Sub Delete(ByVal lngfldSystemIssuesID As System.Int64, ByVal dtfldSystemIssuesDetailsDate As Date)
        Try
            Const strSql As String = "DELETE FROM [SystemIssuesDetails] WHERE [fldSystemIssuesID] = @fldSystemIssuesID AND [fldSystemIssuesDetailsDate] = @fldSystemIssuesDetailsDate"
            ' This uses a private connection, so the delete runs outside any caller
            ' transaction and commits at once.
            Using scConnection As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30

                    scCommand.Parameters.AddWithValue("@fldSystemIssuesID", lngfldSystemIssuesID)
                    scCommand.Parameters.AddWithValue("@fldSystemIssuesDetailsDate", dtfldSystemIssuesDetailsDate)
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbSystemIssuesDetails.Delete: Error deleting data from table ""SystemIssuesDetails"": " + ex.Message, ex)
        End Try
    End Sub

    ''
    ''Summary:
    ''Deletes row(s) from the table using the supplied critera.
    ''Multiple criteria are combined together with the 'AND' logic operator.
    ''@param aspParams Values for the search criteria.
    ''
    Friend Overloads Shared Sub Delete(ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter())

        Try
            Dim strSql As String
            Dim aspParam As System.Data.SqlClient.SqlParameter
            Dim aList As New System.Collections.Generic.List(Of String)

            ' There is no WHERE clause without criteria. Calling an overload that takes
            ' criteria with no parameters removes every row in the table.
            strSql = "DELETE FROM [SystemIssuesDetails]"

            ' This overload opens its own connection, so the delete commits on its own. It
            ' takes no part in any transaction the caller holds on another connection.
            Using scConnection As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)

                scConnection.Open()

                For Each aspParam In aspParams
                    If aspParam.ParameterName.StartsWith("@") = False Then
                        Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " + aspParam.ParameterName)
                    End If
                    ' Delete criteria always use equality, even for strings, unlike FillLike.
                    ' A value built by LikeParamfldSystemIssuesDetailsComments would be
                    ' matched literally, including its % signs.
                    aList.Add("[" + aspParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + aspParam.ParameterName)
                Next

                If aList.Count > 0 Then
                    strSql += " WHERE " + Join(aList.ToArray(), " AND ")
                End If

                Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbSystemIssuesDetails.Delete: Error deleting data from table ""SystemIssuesDetails"": " + ex.Message, ex)
        End Try

    End Sub

    ''
    ''Summary:
    ''Deletes a row from the table using the supplied primary key value(s).
    ''@param scConnection Connection to the sql database to use. 
    ''@param lngfldSystemIssuesID Primary key field to search for.
    ''@param dtfldSystemIssuesDetailsDate Primary key field to search for.
    ''
    Friend Overloads Shared Sub Delete(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal lngfldSystemIssuesID As System.Int64, ByVal dtfldSystemIssuesDetailsDate As Date)
        ' The connection must already be open. If it has a pending local transaction, ADO.NET
        ' refuses a command that was not given that transaction, so use the overload with
        ' stTransaction instead.
        Try
            Const strSql As String = "DELETE FROM [SystemIssuesDetails] WHERE [fldSystemIssuesID] = @fldSystemIssuesID AND [fldSystemIssuesDetailsDate] = @fldSystemIssuesDetailsDate"
            Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldSystemIssuesID", lngfldSystemIssuesID)
                scCommand.Parameters.AddWithValue("@fldSystemIssuesDetailsDate", dtfldSystemIssuesDetailsDate)
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbSystemIssuesDetails.Delete: Error deleting data from table ""SystemIssuesDetails"": " + ex.Message, ex)
        End Try

    End Sub

    ''
    ''Summary:
    ''Deletes row(s) from the table using the supplied criteria.
    ''@param scConnection Connection to the sql database to use. 
    ''@param aspParams Values for the search criteria.
    ''
    Friend Overloads Shared Sub Delete(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter())

        ' The caller opens and closes the connection. This method only runs the statement on
        ' it.
        Try
            Dim strSql As String
            Dim aspParam As System.Data.SqlClient.SqlParameter
            Dim aList As New System.Collections.Generic.List(Of String)

            strSql = "DELETE FROM [SystemIssuesDetails]"

            For Each aspParam In aspParams
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " + aspParam.ParameterName)
                End If
                aList.Add("[" + aspParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + aspParam.ParameterName)
            Next

            If aList.Count > 0 Then
                strSql += " WHERE " + Join(aList.ToArray(), " AND ")
            End If

            Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbSystemIssuesDetails.Delete: Error deleting data from table ""SystemIssuesDetails"": " + ex.Message, ex)
        End Try

    End Sub

    ''
    ''Summary:
    ''Deletes a row from the table using the supplied primary key value(s).
    ''@param scConnection Connection to the sql database to use. 
    ''@param stTransaction Active transaction to use.
    ''@param lngfldSystemIssuesID Primary key field to search for.
    ''@param dtfldSystemIssuesDetailsDate Primary key field to search for.
    ''
    Friend Overloads Shared Sub Delete(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal lngfldSystemIssuesID As System.Int64, ByVal dtfldSystemIssuesDetailsDate As Date)
        ' The delete becomes part of stTransaction, and it is undone if the caller rolls the
        ' transaction back.
        Try
            Const strSql As String = "DELETE FROM [SystemIssuesDetails] WHERE [fldSystemIssuesID] = @fldSystemIssuesID AND [fldSystemIssuesDetailsDate] = @fldSystemIssuesDetailsDate"
            Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddWithValue("@fldSystemIssuesID", lngfldSystemIssuesID)
                scCommand.Parameters.AddWithValue("@fldSystemIssuesDetailsDate", dtfldSystemIssuesDetailsDate)
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbSystemIssuesDetails.Delete: Error deleting data from table ""SystemIssuesDetails"": " + ex.Message, ex)
        End Try

    End Sub

    ''
    ''Summary:
    ''Deletes row(s) from the table using the supplied criteria.
    ''@param scConnection Connection to the sql database to use. 
    ''@param stTransaction Active transaction to use.
    ''@param aspParams Values for the search criteria.
    ''
    Friend Overloads Shared Sub Delete(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter())

        Try
            Dim strSql As String
            Dim aspParam As System.Data.SqlClient.SqlParameter
            Dim aList As New System.Collections.Generic.List(Of String)

            strSql = "DELETE FROM [SystemIssuesDetails]"

            For Each aspParam In aspParams
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " + aspParam.ParameterName)
                End If
                aList.Add("[" + aspParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + aspParam.ParameterName)
            Next

            If aList.Count > 0 Then
                strSql += " WHERE " + Join(aList.ToArray(), " AND ")
            End If

            Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbSystemIssuesDetails.Delete: Error deleting data from table ""SystemIssuesDetails"": " + ex.Message, ex)
        End Try

    End Sub

#End Region

#Region "LookupDataRowFromTable Methods"

    ''
    ''Summary:
    ''Retrieves the dataset row of specific row based on the parameters supplied.
    ''Multiple parameters are combined together with the 'AND' logic operator.
    ''@param dtTable Data table in the dataset.
    ''@param aspParams Values to look for.
    ''
    Friend Overloads Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtSystemIssuesDetails, ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter()) As clsDrSystemIssuesDetails

        Dim sbCriteria As New System.Collections.Generic.List(Of String)

        Try
            Dim aspParam As System.Data.SqlClient.SqlParameter

            For Each aspParam In aspParams
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " + aspParam.ParameterName)
                End If
                ' The order of these tests matters. VB IsNumeric also returns True for numeric
                ' strings and for Boolean values. Testing String, Boolean and Date first keeps
                ' "12" quoted as text and True written as a Boolean, not formatted as numbers.
                If TypeOf aspParam.Value Is String Then
                    ' The DataTable.Select expression wraps strings in single quotes, so each
                    ' quote in the value is doubled. For example O'Neil becomes 'O''Neil'.
                    sbCriteria.Add(aspParam.ParameterName.Substring(1) + " = '" + CStr(aspParam.Value).Replace("'", "''") + "'")
                ElseIf TypeOf aspParam.Value Is Boolean Then
                    sbCriteria.Add(aspParam.ParameterName.Substring(1) + " = " + CStr(CBool(aspParam.Value)))
                ElseIf TypeOf aspParam.Value Is Date Then
                    ' The date is written with the invariant culture so the expression does
                    ' not depend on the user's regional settings.
                    sbCriteria.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, aspParam.ParameterName.Substring(1) + " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", aspParam.Value))
                ElseIf IsNumeric(aspParam.Value) Then
                    ' The invariant format keeps a period as the decimal separator whatever
                    ' the user's culture is. For example 1.5 stays "1.5" and does not become
                    ' "1,5", which the expression parser would reject.
                    sbCriteria.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, aspParam.ParameterName.Substring(1) + " = {0}", aspParam.Value))
                ElseIf TypeOf aspParam.Value Is Guid Then
                    ' A Guid is compared as its quoted string form.
                    sbCriteria.Add(aspParam.ParameterName.Substring(1) + " = '" + aspParam.Value.ToString + "'")
                Else
                    ' Any other type, including DBNull, ends here. A Nothing value fails on
                    ' GetType instead. Either way the caller gets the ApplicationException
                    ' from the outer catch.
                    Throw New System.ApplicationException("Cannot select by data type '" + aspParam.Value.GetType.ToString() + "' on field [" + aspParam.ParameterName.Substring(1) + "]")
                End If
            Next

            ' With no parameters the filter is an empty string, and Select returns every row
            ' of the table.
            Dim drSystemIssuesDetailss As clsDrSystemIssuesDetails() = CType(dtTable.Select(String.Join(" AND ", sbCriteria.ToArray())), clsDrSystemIssuesDetails())

            ' No match returns Nothing instead of raising an error, so callers must test the
            ' result.
            If (drSystemIssuesDetailss Is Nothing) OrElse (drSystemIssuesDetailss.Length = 0) Then
                Return Nothing
            End If

            ' Only the first match is returned when several rows satisfy the criteria. The
            ' rows come back in Select's order.
            Return drSystemIssuesDetailss(0)


        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbSystemIssuesDetails.LookupDataRowFromTable: Error filtering data in table ""SystemIssuesDetails"": " + ex.Message, ex)
        End Try

    End Function

    ''
    ''Summary:
    ''Filters the local datatable and returns rows matching the supplied paramaters.
    ''Multiple criteria are combined together with the 'AND' logic operator.
    ''@param dtTable Data table in the dataset.
    ''@param aspParams Values to look for.
    ''
    Friend Overloads Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtSystemIssuesDetails, ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter()) As clsDtSystemIssuesDetails

        Dim sbCriteria As New System.Collections.Generic.List(Of String)

        Try
            Dim aspParam As System.Data.SqlClient.SqlParameter
            Dim dtNewTable As New clsDtSystemIssuesDetails()

            For Each aspParam In aspParams
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " + aspParam.ParameterName)
                End If
                If TypeOf aspParam.Value Is String Then
                    sbCriteria.Add(aspParam.ParameterName.Substring(1) + " = '" + CStr(aspParam.Value).Replace("'", "''") + "'")
                ElseIf TypeOf aspParam.Value Is Boolean Then
                    sbCriteria.Add(aspParam.ParameterName.Substring(1) + " = " + CStr(CBool(aspParam.Value)))
                ElseIf TypeOf aspParam.Value Is Date Then
                    sbCriteria.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, aspParam.ParameterName.Substring(1) + " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", aspParam.Value))
                ElseIf IsNumeric(aspParam.Value) Then
                    sbCriteria.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, aspParam.ParameterName.Substring(1) + " = {0}", aspParam.Value))
                ElseIf TypeOf aspParam.Value Is Guid Then
                    sbCriteria.Add(aspParam.ParameterName.Substring(1) + " = '" + aspParam.Value.ToString + "'")
                Else
                    Throw New System.ApplicationException("Cannot select by data type '" + aspParam.Value.GetType.ToString() + "' on field [" + aspParam.ParameterName.Substring(1) + "]")
                End If
            Next

            Dim drSystemIssuesDetailss As clsDrSystemIssuesDetails() = CType(dtTable.Select(String.Join(" AND ", sbCriteria.ToArray())), clsDrSystemIssuesDetails())

            ' Each match is copied with ImportRow into a new, detached table, so edits to the
            ' result do not change dtTable. With no matches the new table is returned empty,
            ' never Nothing.
            If (drSystemIssuesDetailss IsNot Nothing) Then
                For Each drSystemIssuesDetails As clsDrSystemIssuesDetails In drSystemIssuesDetailss
                    dtNewTable.ImportRow(drSystemIssuesDetails)
                Next
            End If

            Return dtNewTable


        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbSystemIssuesDetails.LookupDataTableFromTable: Error filtering data in table ""SystemIssuesDetails"": " + ex.Message, ex)
        End Try

    End Function

#End Region

#Region "SqlParameter Methods"


    ''
    ''Summary:
    ''Create a a parameter for the SqlCommand object.
    '' @param lngfldSystemIssuesID to use as a Filter value for the where clause condition.
    ''
    Friend Overloads Shared Function ParamfldSystemIssuesID(ByVal lngfldSystemIssuesID As System.Int64) As System.Data.SqlClient.SqlParameter
        Dim aspParam As System.Data.SqlClient.SqlParameter

        aspParam = New System.Data.SqlClient.SqlParameter()

        aspParam.ParameterName = "@fldSystemIssuesID"

        ' The type is set explicitly, so the value is sent as bigint whatever .NET type it
        ' carries.
        aspParam.SqlDbType = System.Data.SqlDbType.BigInt
        aspParam.Value = lngfldSystemIssuesID

        Return aspParam
    End Function

    ''
    ''Summary:
    ''Create a a parameter for the SqlCommand object.
    '' @param dtfldSystemIssuesDetailsDate to use as a Filter value for the where clause condition.
    ''
    Friend Overloads Shared Function ParamfldSystemIssuesDetailsDate(ByVal dtfldSystemIssuesDetailsDate As Date) As System.Data.SqlClient.SqlParameter
        Dim aspParam As System.Data.SqlClient.SqlParameter

        aspParam = New System.Data.SqlClient.SqlParameter()

        aspParam.ParameterName = "@fldSystemIssuesDetailsDate"

        ' This is sent as SQL datetime. Equality against the stored value compares the full
        ' time part, not just the date.
        aspParam.SqlDbType = System.Data.SqlDbType.DateTime
        aspParam.Value = dtfldSystemIssuesDetailsDate

        Return aspParam
    End Function

    ''
    ''Summary:
    ''Create a a parameter for the SqlCommand object.
    '' @param strfldSystemIssuesDetailsComments to use as a filter value for the where clause condition.
    ''
    Friend Overloads Shared Function ParamfldSystemIssuesDetailsComments(ByVal strfldSystemIssuesDetailsComments As System.String) As System.Data.SqlClient.SqlParameter
        Dim aspParam As System.Data.SqlClient.SqlParameter

        aspParam = New System.Data.SqlClient.SqlParameter()

        aspParam.ParameterName = "@fldSystemIssuesDetailsComments"

        ' Sent as varchar. A value of Nothing goes to the string branch only if it is a String
        ' at run time. Otherwise it reaches the equality branch in FillLike.
        aspParam.SqlDbType = System.Data.SqlDbType.VarChar
        aspParam.Value = strfldSystemIssuesDetailsComments

        Return aspParam
    End Function

    ''
    ''Summary:
    ''Create a parameter for the SqlCommand object.
    '' @param strfldSystemIssuesDetailsComments to use as a filter value for a LIKE(%) operation for the where clause condition.
    ''
    Friend Overloads Shared Function LikeParamfldSystemIssuesDetailsComments(ByVal strfldSystemIssuesDetailsComments As System.String) As System.Data.SqlClient.SqlParameter
        Dim aspParam As System.Data.SqlClient.SqlParameter

        aspParam = New System.Data.SqlClient.SqlParameter()

        aspParam.ParameterName = "@fldSystemIssuesDetailsComments"

        aspParam.SqlDbType = System.Data.SqlDbType.VarChar
        ' The value is wrapped in % on both sides for a contains-match, and any %, _ or [ in
        ' the input is bracketed so it is matched literally. For example 50% becomes %50[%]%,
        ' which finds comments containing "50%". The input must not be Nothing, because
        ' Replace is called on it.
        aspParam.Value = "%" + EscapeLikeWildcards(strfldSystemIssuesDetailsComments) + "%"

        Return aspParam
    End Function

#End Region


#Region "TypedDataTable: clsDtSystemIssuesDetails"
    Partial Friend Class clsDtSystemIssuesDetails
        Inherits System.Data.TypedTableBase(Of clsDrSystemIssuesDetails)

        Private m_dcfldSystemIssuesID As System.Data.DataColumn
        Private m_dcfldSystemIssuesDetailsDate As System.Data.DataColumn
        Private m_dcfldSystemIssuesDetailsComments As System.Data.DataColumn

        Public Sub New()
            MyBase.New()
            Me.TableName = "SystemIssuesDetails"
            ' The column setup in InitClass runs inside BeginInit and EndInit, so the table is
            ' treated as initialising until all of it is defined.
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' This constructor copies table settings only and builds no columns of its own.
        ''' </summary>
        Friend Sub New(ByVal table As System.Data.DataTable)
            MyBase.New()
            Me.TableName = table.TableName
            ' Case sensitivity, locale and namespace are copied only when they differ from the
            ' owning dataset's settings; otherwise the defaults are inherited. The source
            ' table must belong to a DataSet, because its DataSet is read here.
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString() <> table.DataSet.Locale.ToString()) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            ' The base constructor restores the serialized schema first, and InitVars then
            ' runs against the restored columns.
            MyBase.New(info, context)
            Me.InitVars()
        End Sub


        Public ReadOnly Property fldSystemIssuesIDColumn() As System.Data.DataColumn
            Get
                Return Me.m_dcfldSystemIssuesID
            End Get
        End Property

        Public ReadOnly Property fldSystemIssuesDetailsDateColumn() As System.Data.DataColumn
            Get
                Return Me.m_dcfldSystemIssuesDetailsDate
            End Get
        End Property

        Public ReadOnly Property fldSystemIssuesDetailsCommentsColumn() As System.Data.DataColumn
            Get
                Return Me.m_dcfldSystemIssuesDetailsComments
            End Get
        End Property

        ''' <summary>
        ''' This counts all rows in the collection, including rows marked as deleted that have
        ''' not yet been accepted.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' The cast assumes every row in Rows is a clsDrSystemIssuesDetails row of this typed
        ''' table.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrSystemIssuesDetails
            Get
                Return CType(Me.Rows(index), clsDrSystemIssuesDetails)
            End Get
        End Property


        Public Event SystemIssuesDetailsRowChanging As SystemIssuesDetailsRowChangeEventHandler

        Public Event SystemIssuesDetailsRowChanged As SystemIssuesDetailsRowChangeEventHandler

        Public Event SystemIssuesDetailsRowDeleting As SystemIssuesDetailsRowChangeEventHandler

        Public Event SystemIssuesDetailsRowDeleted As SystemIssuesDetailsRowChangeEventHandler


    End Class

#End Region

End Class
