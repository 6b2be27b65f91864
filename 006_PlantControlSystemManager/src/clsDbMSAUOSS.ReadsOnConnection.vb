Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbMSAUOSS

    ''' <summary>
    ''' Retrieves records from the MSAUOSS table as a DataTable 
    ''' </summary>
    ''' <param name="strOrderBy">Field to order the select by</param>
    ''' <param name="scConnection">A valid SqlConnection</param>
    ''' <param name="intfldMSAUOSS">Value for the fldMSAUOSS field.</param>    
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal intfldMSAUOSS As Integer) As clsDtMSAUOSS

        Dim strSQL As String

        Try

            ' CheckOrderBy runs while the text is being built. A rejected sort therefore throws
            ' before the command exists, and the catch below wraps it.
            strSQL = "SELECT [fldMSAUOSS], [fldMSAOSSC] " & _
                     "FROM [MSAUOSS] " & _
                     "WHERE [fldMSAUOSS] = @fldMSAUOSS " & _
                     "ORDER BY " & CheckOrderBy(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                ' This is 30 seconds, the same as the SqlCommand default.
                scCommand.CommandTimeout = 30

                ' An Integer value makes AddWithValue send the parameter as an int.
                scCommand.Parameters.AddWithValue("@fldMSAUOSS", intfldMSAUOSS)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    Dim dtMSAUOSS As New clsDtMSAUOSS
                    ' Fill opens the connection if it is closed and closes it again afterwards. A
                    ' connection that is already open is left open.
                    sdaAdapter.Fill(dtMSAUOSS)
                    Return dtMSAUOSS

                End Using

            End Using

        Catch excError As System.Threading.ThreadAbortException

            ' This is rethrown unchanged so the catch below does not turn a thread abort into an
            ' ApplicationException.
            Throw

        Catch excError As Exception

            ' Rethrow to calling function
            Throw New ApplicationException("clsDbMSAUOSS.GetDataTable: Error retrieving data from table ""MSAUOSS"": " _
                                           & excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    ''' Fills a DataSet with retrieved records from the MSAUOSS table 
    ''' </summary>
    ''' <param name="scConnection">A valid SqlConnection</param>
    ''' <returns>A DataSet which contains the retrieved records</returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection) As clsDsMSAUOSS

        Dim strSQL As String

        Try

            ' There is no WHERE or ORDER BY, so every row is returned in whatever order the server
            ' produces.
            strSQL = "SELECT [fldMSAUOSS], [fldMSAOSSC] " & _
                     "FROM [MSAUOSS]"

            Using cmSelect As New SqlClient.SqlCommand(strSQL, scConnection)

                cmSelect.CommandTimeout = 30

                Using adData As New SqlClient.SqlDataAdapter(cmSelect)
                    Dim dsMSAUOSS As New clsDsMSAUOSS
                    ' "MSAUOSS" must match the table name in the typed dataset. Otherwise Fill
                    ' adds a separate untyped table and the typed table stays empty.
                    adData.Fill(dsMSAUOSS, "MSAUOSS")
                    Return dsMSAUOSS
                End Using
            End Using

        Catch excError As System.Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            ' Rethrow to calling function
            Throw New ApplicationException("clsDbMSAUOSS.GetDataSet: Error retrieving data from table ""MSAUOSS"": " _
                & excError.Message, excError)

        End Try

    End Function


    ''' <summary>
    ''' Fills a DataSet with retrieved records from the MSAUOSS table with a Sort
    ''' </summary>
    ''' <param name="strOrderBy">Sort the select.</param>
    ''' <param name="scConnection">A valid SqlConnection</param>
    ''' <returns>A DataSet which contains the retrieved records</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As clsDsMSAUOSS

        Dim strSQL As String

        Try

            ' There is no WHERE, so the whole table is returned, sorted by the checked expression.
            strSQL = "SELECT [fldMSAUOSS], [fldMSAOSSC] " & _
                     "FROM [MSAUOSS] " & _
                     "ORDER BY " & CheckOrderBy(strOrderBy)


            Using cmSelect As New SqlClient.SqlCommand(strSQL, scConnection)

                cmSelect.CommandTimeout = 30

                Using adData As New SqlClient.SqlDataAdapter(cmSelect)
                    Dim dsMSAUOSS As New clsDsMSAUOSS
                    adData.Fill(dsMSAUOSS, "MSAUOSS")
                    Return dsMSAUOSS
                End Using
            End Using

        Catch excError As System.Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            ' Rethrow to calling function
            Throw New ApplicationException("clsDbMSAUOSS.GetDataSet: Error retrieving data from table ""MSAUOSS"": " _
                & excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    ''' Fills a DataSet with retrieved records from the MSAUOSS table with some additional where clauses 
    ''' </summary>
    ''' <param name="scConnection">A valid SqlConnection</param>
    ''' <param name="aspParams">Where clause parameters</param>
    ''' <returns>A DataSet which contains the retrieved records</returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsMSAUOSS

        Dim strSQL As String

        Try

            Dim listWhere As New List(Of String)

            strSQL = "SELECT [fldMSAUOSS], [fldMSAOSSC] " & _
                     "FROM [MSAUOSS]"

            For Each spParam As SqlClient.SqlParameter In aspParams

                ' This check runs before any SQL is built. It is raised inside the Try, so callers
                ' see it wrapped in the ApplicationException below.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                ' The parameter name is also used as the column name, so "@fldMSAOSSC" becomes
                ' "[fldMSAOSSC] = @fldMSAOSSC". Every name must therefore match a column of
                ' MSAUOSS. Trim removes every leading and trailing '@'.
                listWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

            Next

            ' With no parameters no WHERE clause is added, and the whole table is returned.
            If listWhere.Count > 0 Then
                ' For example, two parameters give " WHERE [fldMSAUOSS] = @fldMSAUOSS AND
                ' [fldMSAOSSC] = @fldMSAOSSC", and a row must meet every condition.
                strSQL &= " WHERE " & Join(listWhere.ToArray(), " AND ")
            End If

            Using cmSelect As New SqlClient.SqlCommand(strSQL, scConnection)

                cmSelect.CommandTimeout = 30
                ' The caller's SqlParameter objects are added to this command's collection.
                ' ADO.NET refuses a parameter that another collection already holds, so callers
                ' should build new parameters for each call.
                cmSelect.Parameters.AddRange(aspParams)

                Using adData As New SqlClient.SqlDataAdapter(cmSelect)

                    Dim dsMSAUOSS As New clsDsMSAUOSS()
                    adData.Fill(dsMSAUOSS, "MSAUOSS")
                    Return dsMSAUOSS

                End Using
            End Using

        Catch excError As System.Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            ' Rethrow to calling function
            Throw New ApplicationException("clsDbMSAUOSS.GetDataSet: Error retrieving data from table ""MSAUOSS"": " _
                & excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    ''' Fills a DataSet with retrieved records from the MSAUOSS table with some additional where clauses with sort
    ''' </summary>
    ''' <param name="strOrderBy">Sort the select.</param>  
    ''' <param name="scConnection">A valid SqlConnection</param>
    ''' <param name="aspParams">Where clause parameters</param>
    ''' <returns>A DataSet which contains the retrieved records</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
       ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsMSAUOSS

        Dim strSQL As String

        Try

            Dim listWhere As New List(Of String)

            strSQL = "SELECT [fldMSAUOSS], [fldMSAOSSC] " & _
                     "FROM [MSAUOSS]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                listWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

            Next

            If listWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(listWhere.ToArray(), " AND ")
            End If

            ' ORDER BY has to come after WHERE, so it is appended only once the filter is
            ' complete. A rejected sort expression throws here, before any command is created.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using cmSelect As New SqlClient.SqlCommand(strSQL, scConnection)

                cmSelect.CommandTimeout = 30
                cmSelect.Parameters.AddRange(aspParams)

                Using adData As New SqlClient.SqlDataAdapter(cmSelect)

                    Dim dsMSAUOSS As New clsDsMSAUOSS()
                    adData.Fill(dsMSAUOSS, "MSAUOSS")
                    Return dsMSAUOSS

                End Using
            End Using

        Catch excError As System.Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            ' Rethrow to calling function
            Throw New ApplicationException("clsDbMSAUOSS.GetDataSet: Error retrieving data from table ""MSAUOSS"": " _
                & excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    ''' Fills a DataSet with retrieved records from the MSAUOSS table with some additional where clauses using LIKE 
    ''' </summary>
    ''' <param name="scConnection">A valid SqlConnection</param>
    ''' <param name="aspParams">Where clause parameters</param>
    ''' <returns>A DataSet which contains the retrieved records</returns>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, _
         ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsMSAUOSS

        Dim strSQL As String

        Try

            Dim listWhere As New List(Of String)

            strSQL = "SELECT [fldMSAUOSS], [fldMSAOSSC] " & _
                     "FROM [MSAUOSS]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                ' Only String values use LIKE. The value is the pattern exactly as given and no
                ' '%' is added, so without wildcards it matches only the same text. Any '%', '_'
                ' or '[' in the value acts as a wildcard. A DBNull value takes the '=' branch, and
                ' under the default ANSI_NULLS setting that matches no rows.
                If TypeOf (spParam.Value) Is String Then
                    ' Wildcard search for strings
                    listWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)

                Else
                    ' Exact search for non-strings
                    listWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

                End If

            Next

            If listWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(listWhere.ToArray(), " AND ")
            End If

            Using cmSelect As New SqlClient.SqlCommand(strSQL, scConnection)

                cmSelect.CommandTimeout = 30
                cmSelect.Parameters.AddRange(aspParams)

                Using adData As New SqlClient.SqlDataAdapter(cmSelect)

                    Dim dsMSAUOSS As New clsDsMSAUOSS()
                    adData.Fill(dsMSAUOSS, "MSAUOSS")
                    Return dsMSAUOSS

                End Using
            End Using

        Catch excError As System.Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            ' Rethrow to calling function
            Throw New ApplicationException("clsDbMSAUOSS.GetDataSet: Error retrieving data from table ""MSAUOSS"": " _
                & excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    ''' Fills a DataSet with retrieved records from the MSAUOSS table with some additional where clauses using LIKE 
    ''' </summary>
    ''' <param name="strOrderBy">Sort the select.</param>  
    ''' <param name="scConnection">A valid SqlConnection</param>
    ''' <param name="aspParams">Where clause parameters</param>
    ''' <returns>A DataSet which contains the retrieved records</returns>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
         ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsMSAUOSS

        Dim strSQL As String

        Try

            Dim listWhere As New List(Of String)

            strSQL = "SELECT [fldMSAUOSS], [fldMSAOSSC] " & _
                     "FROM [MSAUOSS]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                ' Same rule as GetDataSetLike: String values are LIKE patterns used as given, and
                ' every other value is compared with '='.
                If TypeOf (spParam.Value) Is String Then
                    ' Wildcard search for strings
                    listWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)

                Else
                    ' Exact search for non-strings
                    listWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

                End If

            Next

            If listWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(listWhere.ToArray(), " AND ")
            End If


            ' ORDER BY has to come after WHERE, so it is appended only once the filter is
            ' complete. A rejected sort expression throws here, before any command is created.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using cmSelect As New SqlClient.SqlCommand(strSQL, scConnection)

                cmSelect.CommandTimeout = 30
                cmSelect.Parameters.AddRange(aspParams)

                Using adData As New SqlClient.SqlDataAdapter(cmSelect)

                    Dim dsMSAUOSS As New clsDsMSAUOSS()
                    adData.Fill(dsMSAUOSS, "MSAUOSS")
                    Return dsMSAUOSS

                End Using
            End Using

        Catch excError As System.Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            ' Rethrow to calling function
            Throw New ApplicationException("clsDbMSAUOSS.GetDataSet: Error retrieving data from table ""MSAUOSS"": " _
                & excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    ''' Fills a DataSet with retrieved records from the MSAUOSS table. Uses the primary key as the filter parameter.   
    ''' </summary>
    ''' <param name="scConnection">A valid SqlConnection</param>
    ''' <param name="intfldMSAUOSS">Value for the fldMSAUOSS field.</param>
    ''' <returns>A DataSet which contains the retrieved records</returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal intfldMSAUOSS As Integer) As clsDsMSAUOSS

        Dim strSQL As String

        Try

            ' A key with no matching row leaves the dataset's table empty rather than raising an
            ' error.
            strSQL = "SELECT [fldMSAUOSS], [fldMSAOSSC] " & _
                     "FROM [MSAUOSS] " & _
                     "WHERE [fldMSAUOSS] = @fldMSAUOSS"

            Using cmSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                cmSelect.CommandTimeout = 30
                cmSelect.Parameters.AddWithValue("@fldMSAUOSS", intfldMSAUOSS)

                Using adData As New SqlClient.SqlDataAdapter(cmSelect)
                    Dim dsMSAUOSS As New clsDsMSAUOSS
                    adData.Fill(dsMSAUOSS, "MSAUOSS")
                    Return dsMSAUOSS
                End Using
            End Using

        Catch excError As System.Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            ' Rethrow to calling function
            Throw New ApplicationException("clsDbMSAUOSS.GetDataSet: Error retrieving data from table ""MSAUOSS"": " _
                & excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    ''' Fills a DataSet with retrieved records from the MSAUOSS table with Sort. Uses the primary key as the filter parameter.
    ''' </summary>
    ''' <param name="strOrderBy">Sort the select.</param> 
    ''' <param name="scConnection">A valid SqlConnection</param>
    ''' <param name="intfldMSAUOSS">Value for the fldMSAUOSS field.</param>
    ''' <returns>A DataSet which contains the retrieved records</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal intfldMSAUOSS As Integer) As clsDsMSAUOSS

        Dim strSQL As String

        Try

            ' This is the same key filter as GetDataSet, with the checked sort appended after the
            ' WHERE clause.
            strSQL = "SELECT [fldMSAUOSS], [fldMSAOSSC] " & _
                     "FROM [MSAUOSS] " & _
                     "WHERE [fldMSAUOSS] = @fldMSAUOSS " & _
                     "ORDER BY " & CheckOrderBy(strOrderBy)

            Using cmSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                cmSelect.CommandTimeout = 30
                cmSelect.Parameters.AddWithValue("@fldMSAUOSS", intfldMSAUOSS)

                Using adData As New SqlClient.SqlDataAdapter(cmSelect)
                    Dim dsMSAUOSS As New clsDsMSAUOSS
                    adData.Fill(dsMSAUOSS, "MSAUOSS")
                    Return dsMSAUOSS
                End Using
            End Using

        Catch excError As System.Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            ' Rethrow to calling function
            Throw New ApplicationException("clsDbMSAUOSS.GetDataSet: Error retrieving data from table ""MSAUOSS"": " _
                & excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    ''' Fills a DataSet with retrieved records from the MSAUOSS table. Uses the primary key as the filter parameter.   
    ''' </summary>
    ''' <param name="scConnection">A valid SqlConnection</param>
    ''' <param name="intfldMSAUOSS">Value for the fldMSAUOSS field.</param>
    ''' <returns>A DataSet which contains the retrieved records</returns>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal intfldMSAUOSS As Integer) As clsDsMSAUOSS

        Dim strSQL As String

        Try

            ' This returns a dataset, not a row. A key with no match leaves its table empty.
            strSQL = "SELECT [fldMSAUOSS], [fldMSAOSSC] " & _
                     "FROM [MSAUOSS] " & _
                     "WHERE [fldMSAUOSS] = @fldMSAUOSS"

            Using cmSelect As New SqlClient.SqlCommand(strSQL, scConnection)

                cmSelect.CommandTimeout = 30

                cmSelect.Parameters.AddWithValue("@fldMSAUOSS", intfldMSAUOSS)

                Using adData As New SqlClient.SqlDataAdapter(cmSelect)

                    Dim dsMSAUOSS As New clsDsMSAUOSS

                    adData.Fill(dsMSAUOSS, "MSAUOSS")

                    Return dsMSAUOSS

                End Using
            End Using

        Catch excError As System.Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            ' Rethrow to calling function
            Throw New ApplicationException("clsDbMSAUOSS.GetRecord: Error retrieving data from table ""MSAUOSS"": " _
                & excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    ''' Fills a DataSet with retrieved records from the MSAUOSS table 
    ''' </summary>
    ''' <param name="scConnection">A valid SqlConnection</param>
    ''' <returns>A DataSet which contains the retrieved records</returns>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsMSAUOSS

        Dim strSQL As String

        Try

            Dim listWhere As New List(Of String)

            strSQL = "SELECT [fldMSAUOSS], [fldMSAOSSC] " & _
                     "FROM [MSAUOSS]"

            For Each spParam As SqlClient.SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                ' The same naming rule applies: each parameter name without its '@' must be a
                ' column of MSAUOSS.
                listWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

            Next

            If listWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(listWhere.ToArray(), " AND ")
            End If

            Using cmSelect As New SqlClient.SqlCommand(strSQL, scConnection)

                cmSelect.CommandTimeout = 30
                cmSelect.Parameters.AddRange(aspParams)

                Using adData As New SqlClient.SqlDataAdapter(cmSelect)

                    Dim dsMSAUOSS As New clsDsMSAUOSS()
                    adData.Fill(dsMSAUOSS, "MSAUOSS")
                    Return dsMSAUOSS

                End Using
            End Using

        Catch excError As System.Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            ' Rethrow to calling function
            Throw New ApplicationException("clsDbMSAUOSS.GetRecord: Error retrieving data from table ""MSAUOSS"": " _
                & excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    ''' Fills a DataSet with retrieved records from the MSAUOSS table with some additional where clauses using LIKE 
    ''' </summary>
    ''' <param name="scConnection">A valid SqlConnection</param>
    ''' <param name="aspParams">Where clause parameters</param>
    ''' <returns>A DataSet which contains the retrieved records</returns>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, _
         ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsMSAUOSS

        Dim strSQL As String

        Try

            Dim listWhere As New List(Of String)

            strSQL = "SELECT [fldMSAUOSS], [fldMSAOSSC] " & _
                     "FROM [MSAUOSS]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                ' Same rule as GetDataSetLike: String values are LIKE patterns used as given, and
                ' every other value is compared with '='.
                If TypeOf (spParam.Value) Is String Then
                    ' Wildcard search for strings
                    listWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)

                Else
                    ' Exact search for non-strings
                    listWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

                End If

            Next

            If listWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(listWhere.ToArray(), " AND ")
            End If

            Using cmSelect As New SqlClient.SqlCommand(strSQL, scConnection)

                cmSelect.CommandTimeout = 30
                cmSelect.Parameters.AddRange(aspParams)

                Using adData As New SqlClient.SqlDataAdapter(cmSelect)

                    Dim dsMSAUOSS As New clsDsMSAUOSS()
                    adData.Fill(dsMSAUOSS, "MSAUOSS")
                    Return dsMSAUOSS

                End Using
            End Using

        Catch excError As System.Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            ' Rethrow to calling function
            Throw New ApplicationException("clsDbMSAUOSS.GetRecord: Error retrieving data from table ""MSAUOSS"": " _
                & excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    ''' There is no filter and no ORDER BY, so the row returned is whichever one the server sends
    ''' first. An empty table gives Nothing.
    ''' </summary>
    Friend Shared Overloads Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDrMSAUOSS

        Dim drMSAUOSS As clsDbMSAUOSS.clsDrMSAUOSS = Nothing
        Dim strSQL As String

        Try

            strSQL = "SELECT [fldMSAUOSS], [fldMSAOSSC] FROM [MSAUOSS]"


            ' If the connection has an open local transaction, SqlCommand throws unless the
            ' command is given that same transaction. Pass Nothing when no transaction is open.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' The returned row still belongs to this table after the Using block disposes
                    ' it, so its Table property still points here.
                    Using dtMSAUOSS As New clsDtMSAUOSS

                        sdaAdapter.Fill(dtMSAUOSS)


                        ' Only the first row is kept. Any further rows are dropped without an
                        ' error.
                        If dtMSAUOSS.Rows.Count > 0 Then
                            drMSAUOSS = dtMSAUOSS.Rows(0)
                        End If

                    End Using

                End Using

            End Using

        Catch excError As System.Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            ' Rethrow to calling function
            Throw New ApplicationException("clsDbMSAUOSS.GetDataRow: Error retrieving data from table ""MSAUOSS"": " _
                & excError.Message, excError)

        End Try

        ' The return comes after the Try so that an empty result gives Nothing rather than an
        ' exception.
        Return drMSAUOSS

    End Function

    ''' <summary>
    ''' Each parameter is an exact-match filter, run inside the given transaction. The first
    ''' matching row is returned, or Nothing when none matches.
    ''' </summary>
    Friend Shared Overloads Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
       ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrMSAUOSS

        Dim drMSAUOSS As clsDbMSAUOSS.clsDrMSAUOSS = Nothing
        Dim strSQL As String

        Try

            Dim listWhere As New List(Of String)

            strSQL = "SELECT [fldMSAUOSS], [fldMSAOSSC] " & _
                     "FROM [MSAUOSS]"

            For Each spParam As SqlClient.SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                ' The same naming rule applies: each parameter name without its '@' must be a
                ' column of MSAUOSS.
                listWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

            Next

            If listWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(listWhere.ToArray(), " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    Using dtMSAUOSS As New clsDtMSAUOSS

                        sdaAdapter.Fill(dtMSAUOSS)

                        ' With several matches and no ORDER BY, the row kept is the first one the
                        ' server sends.
                        If dtMSAUOSS.Rows.Count > 0 Then
                            drMSAUOSS = dtMSAUOSS.Rows(0)
                        End If

                    End Using
                End Using
            End Using

        Catch excError As System.Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            ' Rethrow to calling function
            Throw New ApplicationException("clsDbMSAUOSS.GetDataRow: Error retrieving data from table ""MSAUOSS"": " _
                & excError.Message, excError)

        End Try

        Return drMSAUOSS

    End Function

    ''' <summary>
    ''' This works like GetDataRow with parameters, except that String values are LIKE patterns. A
    ''' broad pattern can match many rows, and only the first one the server sends is returned.
    ''' </summary>
    Friend Shared Overloads Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
       ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrMSAUOSS

        Dim drMSAUOSS As clsDbMSAUOSS.clsDrMSAUOSS = Nothing
        Dim strSQL As String

        Try

            Dim listWhere As New List(Of String)

            strSQL = "SELECT [fldMSAUOSS], [fldMSAOSSC] " & _
                     "FROM [MSAUOSS]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                ' Same rule as GetDataSetLike: String values are LIKE patterns used as given, and
                ' every other value is compared with '='.
                If TypeOf (spParam.Value) Is String Then
                    ' Wildcard search for strings
                    listWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)

                Else
                    ' Exact search for non-strings
                    listWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

                End If

            Next

            If listWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(listWhere.ToArray(), " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    Using dtMSAUOSS As New clsDtMSAUOSS

                        sdaAdapter.Fill(dtMSAUOSS)

                        If dtMSAUOSS.Rows.Count > 0 Then
                            drMSAUOSS = dtMSAUOSS.Rows(0)
                        End If

                    End Using
                End Using
            End Using


        Catch excError As System.Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            ' Rethrow to calling function
            Throw New ApplicationException("clsDbMSAUOSS.GetDataRow: Error retrieving data from table ""MSAUOSS"": " _
                & excError.Message, excError)

        End Try

        Return drMSAUOSS

    End Function

    ''' <summary>
    ''' Retrieves a single row from the MSAUOSS table as a DataRow
    ''' </summary>
    ''' <param name="scConnection">A valid SqlConnection</param>
    ''' <param name="stTransaction">A valid SqlTransaction</param>
    ''' <param name="intfldMSAUOSS">Value for the fldMSAUOSS field.</param>
    Friend Shared Overloads Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
                                      ByVal intfldMSAUOSS As Integer) As clsDrMSAUOSS

        Dim drMSAUOSS As clsDbMSAUOSS.clsDrMSAUOSS = Nothing
        Dim strSQL As String

        Try

            strSQL = "SELECT [fldMSAUOSS], [fldMSAOSSC] " & _
                     "FROM [MSAUOSS] " & _
                     "WHERE [fldMSAUOSS] = @fldMSAUOSS"

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                ' An Integer value makes AddWithValue send the parameter as an int.
                scCommand.Parameters.AddWithValue("@fldMSAUOSS", intfldMSAUOSS)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    Using dtMSAUOSS As New clsDtMSAUOSS

                        sdaAdapter.Fill(dtMSAUOSS)

                        ' A key with no matching row gives Nothing, and callers must check for it.
                        If dtMSAUOSS.Rows.Count > 0 Then
                            drMSAUOSS = dtMSAUOSS.Rows(0)
                        End If

                    End Using
                End Using
            End Using

        Catch excError As System.Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            ' Rethrow to calling function
            Throw New ApplicationException("clsDbMSAUOSS.GetDataRow: Error retrieving data from table ""MSAUOSS"": " _
                & excError.Message, excError)

        End Try

        Return drMSAUOSS

    End Function

    ''' <summary>
    ''' Fills a DataTable with retrieved records from the MSAUOSS table 
    ''' </summary>
    ''' <param name="scConnection">A valid SqlConnection</param>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDtMSAUOSS

        Dim strSQL As String

        Try

            ' This reads the whole table inside the caller's transaction. An empty table gives an
            ' empty typed table, never Nothing.
            strSQL = "SELECT [fldMSAUOSS], [fldMSAOSSC] FROM [MSAUOSS]"

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dtMSAUOSS As New clsDtMSAUOSS
                    sdaAdapter.Fill(dtMSAUOSS)
                    Return dtMSAUOSS
                End Using
            End Using

        Catch excError As System.Threading.ThreadAbortException
            Throw

        Catch excError As Exception
            ' Rethrow to calling function
            Throw New ApplicationException("clsDbMSAUOSS.GetDataTable: Error retrieving data from table ""MSAUOSS"": " _
                & excError.Message, excError)
        End Try

    End Function

    ''' <summary>
    ''' Accepts only column names, brackets, commas and sort keywords as a sort expression
    ''' </summary>
    ''' <param name="strOrderBy">Sort expression to check.</param>
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String

        ' The sort text is inserted into the SQL as written, and this check is all it gets. Only
        ' column names, each with an optional ASC or DESC, pass, and there must be at least one
        ' name. For example "[fldMSAOSSC] DESC, fldMSAUOSS" passes, but a quote, semicolon,
        ' hyphen or parenthesis throws, as does an empty string or Nothing. Column names are not
        ' checked here, so an unknown one fails at the server instead.
        If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, SortListPattern) Then
            Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
        End If

        ' The text is returned unchanged, so its case and spacing reach the ORDER BY exactly as
        ' given.
        Return strOrderBy

    End Function

End Class
