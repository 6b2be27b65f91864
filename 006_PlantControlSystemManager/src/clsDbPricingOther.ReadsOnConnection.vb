' Runs read-only SELECT queries against the PricingOther table over a connection the caller
' supplies, and returns the rows either in a clsDtPricingOther table or in a clsDsPricingOther
' set. Each method builds its SQL text on every call from three parts: a fixed four-column SELECT,
' an optional WHERE clause taken from a single code value or from the names of the caller's
' SqlParameter objects, and, in the Sort variants, an ORDER BY tail that CheckOrderBy must pass.
' The Like variants differ only in turning String-valued parameters into LIKE tests. Calls share
' no state: each creates, uses and disposes its own command and adapter. Any failure except a
' thread abort is wrapped in an ApplicationException that keeps the original as its inner
' exception.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbPricingOther



#Region " Custom Table Adapter Functions. "
    '''--------------------------------------------------------------------------------------------
    ''' <summary>
    '''     Gets data from the "PricingOther" table.  
    ''' </summary>
    '''	<remarks>
    '''    Returns the rows matching the given parameters, sorted. </remarks>
    ''' <param name="scConnection">A valid SqlConnection object.</param>
    ''' <param name="aspParams">A list of query parameters (optional).</param>
    ''' <returns>A clsDtPricingOther object filled with data.</returns>
    '''--------------------------------------------------------------------------------------------
    Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtPricingOther
        Dim strSql As String
        ' Everything from building the SQL to filling the table sits inside this Try. A bad
        ' parameter name or a refused sort expression is therefore reported the same way as a
        ' server error, wrapped by the Catch at the end.
        Try
            ' Create the SELECT statement.
            Dim listParams As New List(Of String)
            ' The column list is fixed and identical in every method here, so the result always
            ' has these four columns in this order, whatever filter or sort is used.
            strSql = "SELECT " & _
                         "[fldPricingOtherCode], " & _
                         "[fldPricingOtherDescription], " & _
                         "[fldPricingOtherActive], " & _
                         "[fldSpecieCode] " & _
                     "FROM [PricingOther]"
            ' Add each parameter to the SELECT statement.
            Dim asp As SqlParameter
            ' With no extra arguments, aspParams is an empty array, the loop does nothing, no
            ' WHERE clause is added and every row is sorted and returned. Passing Nothing
            ' explicitly for the array makes For Each throw a NullReferenceException, which the
            ' outer Catch wraps.
            For Each asp In aspParams
                ' The name needs its leading '@' because the same name is written into the SQL as
                ' the placeholder. Without it, the column would be compared with a bare
                ' identifier.
                If asp.ParameterName.StartsWith("@") = False Then
                    ' This is thrown inside the Try, so the caller receives it as the inner
                    ' exception of the general retrieval ApplicationException.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                End If
                ' The column name comes from the parameter name itself: '@fldSpecieCode' becomes
                ' '[fldSpecieCode] = @fldSpecieCode'. The name must therefore match a column of
                ' PricingOther, or SQL Server rejects the query. Trim strips '@' from both ends of
                ' the name.
                listParams.Add("[" & asp.ParameterName.Trim(CChar("@")) & "] = " & asp.ParameterName)
            Next
            ' This guard keeps an empty list from leaving a bare ' WHERE ' that SQL Server would
            ' refuse. The same parameter objects are attached to this call's command, and AddRange
            ' rejects a SqlParameter that another command's collection still holds, so callers
            ' should build new parameters for each call.
            If listParams.Count > 0 Then
                ' The conditions are joined with AND, so each extra parameter narrows the result.
                ' For example, @fldSpecieCode and @fldPricingOtherActive give 'WHERE
                ' [fldSpecieCode] = @fldSpecieCode AND [fldPricingOtherActive] =
                ' @fldPricingOtherActive'.
                strSql &= " WHERE " & Microsoft.VisualBasic.Join(listParams.ToArray, " AND ")
            End If
            ' ORDER BY must follow the WHERE clause, so it is appended only after the filter is
            ' complete. CheckOrderBy runs here, before any command exists, and a refused
            ' expression stops the call without touching the database.
            strSql &= " ORDER BY " & CheckOrderBy(strOrderBy)
            ' Create the command object.
            Using scCommand As New SqlCommand(strSql, scConnection)
                ' Set the command timeout.
                scCommand.CommandTimeout = 30
                ' Add the parameters (if any).
                scCommand.Parameters.AddRange(aspParams)
                ' Get the data.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' A new, empty table is created on every call, so repeated calls never share
                    ' or accumulate rows.
                    Dim dtData As New clsDtPricingOther
                    ' Fill opens the connection itself if it is closed and closes it again
                    ' afterwards; a connection that is already open is left open. The 30-second
                    ' timeout and any SQL error both surface as exceptions caught below.
                    sdaAdapter.Fill(dtData)
                    ' Returning from inside both Using blocks still disposes the adapter and the
                    ' command. The filled table is a separate object and stays usable.
                    Return dtData
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged, so the general Catch that follows does not
            ' disguise it as a data error.
            Throw
        Catch ex As Exception
            ' Any other failure becomes an ApplicationException whose message adds the original
            ' text. Its InnerException keeps the original, such as a SqlException, for callers
            ' that need the details.
            Throw New ApplicationException("clsDbPricingOther.GetDataTable: Error retrieving data from table ""PricingOther"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Builds its filter the same way as GetDataTableSort but adds no ORDER BY, and compares
    ''' String-valued parameters with LIKE. Rows come back in whatever order SQL Server produces.
    ''' </summary>
    Friend Shared Overloads Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtPricingOther
        Dim strSql As String
        Try
            ' Create the SELECT statement.
            Dim listParams As New List(Of String)
            strSql = "SELECT " & _
                         "[fldPricingOtherCode], " & _
                         "[fldPricingOtherDescription], " & _
                         "[fldPricingOtherActive], " & _
                         "[fldSpecieCode] " & _
                     "FROM [PricingOther]"
            ' Add each parameter to the SELECT statement.
            Dim asp As SqlParameter
            ' An empty parameter array again means no WHERE clause, so the whole table is returned
            ' unsorted.
            For Each asp In aspParams
                If asp.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                End If
                ' The test is on the runtime type of Value, not on its SqlDbType. A String gives a
                ' LIKE test; anything else, including DBNull.Value or Nothing, gives an equality
                ' test.
                If TypeOf asp.Value Is String Then
                    ' Wildcards come from the value itself: 'Bark%' matches descriptions starting
                    ' with Bark, while a value with no '%' or '_' acts much like equality.
                    ' Wildcard characters in the value are not escaped here.
                    listParams.Add("[" & asp.ParameterName.Trim(CChar("@")) & "] LIKE " & asp.ParameterName)
                Else
                    ' Non-string values, such as a Boolean for fldPricingOtherActive, use '='. A
                    ' DBNull value produces '[col] = @col', which matches no rows under SQL
                    ' Server's default null handling.
                    listParams.Add("[" & asp.ParameterName.Trim(CChar("@")) & "] = " & asp.ParameterName)
                End If
            Next
            If listParams.Count > 0 Then
                ' A mixed example: '%oak%' for @fldPricingOtherDescription and True for
                ' @fldPricingOtherActive give 'WHERE [fldPricingOtherDescription] LIKE
                ' @fldPricingOtherDescription AND [fldPricingOtherActive] =
                ' @fldPricingOtherActive'.
                strSql &= " WHERE " & Microsoft.VisualBasic.Join(listParams.ToArray, " AND ")
            End If
            ' Create the command object.
            Using scCommand As New SqlCommand(strSql, scConnection)
                ' Set the command timeout.
                scCommand.CommandTimeout = 30
                ' Add the parameters (if any).
                scCommand.Parameters.AddRange(aspParams)
                ' Get the data.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dtData As New clsDtPricingOther
                    ' A pattern that matches nothing yields an empty table, not an exception.
                    sdaAdapter.Fill(dtData)
                    Return dtData
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPricingOther.GetDataTable: Error retrieving data from table ""PricingOther"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Combines the LIKE rules of GetDataTableLike with the ORDER BY handling of GetDataTableSort,
    ''' in that order: filter first, then sort.
    ''' </summary>
    Friend Shared Overloads Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtPricingOther
        Dim strSql As String
        Try
            ' Create the SELECT statement.
            Dim listParams As New List(Of String)
            strSql = "SELECT " & _
                         "[fldPricingOtherCode], " & _
                         "[fldPricingOtherDescription], " & _
                         "[fldPricingOtherActive], " & _
                         "[fldSpecieCode] " & _
                     "FROM [PricingOther]"
            ' Add each parameter to the SELECT statement.
            Dim asp As SqlParameter
            For Each asp In aspParams
                If asp.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                End If
                ' The same String-versus-other split as GetDataTableLike. A text value meant as an
                ' exact match still gets LIKE, so any '%' or '_' in it acts as a wildcard.
                If TypeOf asp.Value Is String Then
                    listParams.Add("[" & asp.ParameterName.Trim(CChar("@")) & "] LIKE " & asp.ParameterName)
                Else
                    listParams.Add("[" & asp.ParameterName.Trim(CChar("@")) & "] = " & asp.ParameterName)
                End If
            Next
            If listParams.Count > 0 Then
                strSql &= " WHERE " & Microsoft.VisualBasic.Join(listParams.ToArray, " AND ")
            End If
            ' An empty WHERE is allowed here; the ORDER BY then sorts the whole table.
            strSql &= " ORDER BY " & CheckOrderBy(strOrderBy)
            ' Create the command object.
            Using scCommand As New SqlCommand(strSql, scConnection)
                ' Set the command timeout.
                scCommand.CommandTimeout = 30
                ' Add the parameters (if any).
                scCommand.Parameters.AddRange(aspParams)
                ' Get the data.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dtData As New clsDtPricingOther
                    ' The sorted rows are added to a fresh table in the order the server returns
                    ' them.
                    sdaAdapter.Fill(dtData)
                    Return dtData
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The wrapping is identical to the other table readers; only the InnerException shows
            ' the actual cause.
            Throw New ApplicationException("clsDbPricingOther.GetDataTable: Error retrieving data from table ""PricingOther"": " & ex.Message, ex)
        End Try
    End Function


    '''--------------------------------------------------------------------------------------------
    ''' <summary>
    '''     Gets data from the "PricingOther" table.  
    ''' </summary>
    '''	<remarks>
    ''' 	Returns a single row according to the given Primary Key.
    ''' </remarks>
    ''' <param name="scConnection">A valid SqlConnection object.</param>
    ''' <param name="strfldPricingOtherCode">The data for the Primary Key parameters of the select command.</param>
    ''' <returns>A clsDtPricingOther object filled with data.</returns>
    '''--------------------------------------------------------------------------------------------
    Friend Shared Overloads Function GetDataTable(ByVal scConnection As SqlConnection, ByVal strfldPricingOtherCode As String) As clsDtPricingOther

        ' The key lookup uses one fixed placeholder, @fldPricingOtherCode, instead of a
        ' caller-built parameter list, so no '@' check or name-to-column mapping is needed.
        Dim strSql As String
        ' AddWithValue below infers the SQL type from the .NET String. A Nothing code leaves the
        ' parameter without a value, which SQL Server reports as a missing parameter, and that
        ' error arrives wrapped by the Catch.
        Try
            ' Create the SELECT statement.
            strSql = "SELECT " & _
                         "[fldPricingOtherCode], " & _
                         "[fldPricingOtherDescription], " & _
                         "[fldPricingOtherActive], " & _
                         "[fldSpecieCode] " & _
                     "FROM [PricingOther] " & _
                     "WHERE [fldPricingOtherCode] = @fldPricingOtherCode"
            ' Create the command object.
            Using scCommand As New SqlCommand(strSql, scConnection)
                ' Set the command timeout.
                scCommand.CommandTimeout = 30
                ' Add the parameters.
                scCommand.Parameters.AddWithValue("@fldPricingOtherCode", strfldPricingOtherCode)
                ' Get the data.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dtData As New clsDtPricingOther
                    ' An unknown code fills the table with zero rows. Callers must check the row
                    ' count rather than expect an exception.
                    sdaAdapter.Fill(dtData)
                    Return dtData
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The code being looked up does not appear in the message; only the server's text is
            ' added.
            Throw New ApplicationException("clsDbPricingOther.GetDataTable: Error retrieving data from table ""PricingOther"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' When the third argument is a String, overload resolution picks this key version over the
    ''' ParamArray one, which takes SqlParameter objects. The ORDER BY only changes anything if the
    ''' code matches more than one row.
    ''' </summary>
    Friend Shared Overloads Function GetDataTableSort(strOrderBy As String, ByVal scConnection As SqlConnection, ByVal strfldPricingOtherCode As String) As clsDtPricingOther

        Dim strSql As String
        ' CheckOrderBy is called while the SQL string is still being built, so a refused sort
        ' expression throws before the command or parameter is created.
        Try
            ' Create the SELECT statement.
            strSql = "SELECT " & _
                         "[fldPricingOtherCode], " & _
                         "[fldPricingOtherDescription], " & _
                         "[fldPricingOtherActive], " & _
                         "[fldSpecieCode] " & _
                     "FROM [PricingOther] " & _
                     "WHERE [fldPricingOtherCode] = @fldPricingOtherCode ORDER BY " + CheckOrderBy(strOrderBy)
            ' Create the command object.
            Using scCommand As New SqlCommand(strSql, scConnection)
                ' Set the command timeout.
                scCommand.CommandTimeout = 30
                ' Add the parameters.
                scCommand.Parameters.AddWithValue("@fldPricingOtherCode", strfldPricingOtherCode)
                ' Get the data.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dtData As New clsDtPricingOther
                    ' The result is the same shape as GetDataTable for the same code; only the row
                    ' order can differ.
                    sdaAdapter.Fill(dtData)
                    Return dtData
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPricingOther.GetDataTable: Error retrieving data from table ""PricingOther"": " & ex.Message, ex)
        End Try

    End Function

    '''--------------------------------------------------------------------------------------------
    ''' <summary>
    '''     Gets data from the "PricingOther" table.  
    ''' </summary>
    '''	<remarks>
    '''    Returns all the rows from the table. </remarks>
    ''' <param name="scConnection">A valid SqlConnection object.</param>
    ''' <returns>A clsDsPricingOther object filled with data.</returns>
    '''--------------------------------------------------------------------------------------------
    Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsPricingOther

        Dim strSql As String
        ' No filter is applied: every row of PricingOther is read, in server order.
        Try
            ' Create the SELECT statement.
            strSql = "SELECT " & _
                         "[fldPricingOtherCode], " & _
                         "[fldPricingOtherDescription], " & _
                         "[fldPricingOtherActive], " & _
                         "[fldSpecieCode] " & _
                     "FROM [PricingOther]"
            ' Create the command object.
            Using scCommand As New SqlCommand(strSql, scConnection)
                ' Set the command timeout.
                scCommand.CommandTimeout = 30
                ' Get the data.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dsData As New clsDsPricingOther
                    ' Fill with a source-table name puts the rows into the set's table called
                    ' "PricingOther", and creates that table if the set has none by that name.
                    sdaAdapter.Fill(dsData, "PricingOther")
                    ' The set is returned after both Using blocks dispose the adapter and the
                    ' command; it holds its own copy of the rows.
                    Return dsData
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Set readers use a GetDataSet prefix in the message; the original error stays in
            ' InnerException.
            Throw New ApplicationException("clsDbPricingOther.GetDataSet: Error retrieving data from table ""PricingOther"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' strOrderBy comes first in this overload, unlike the unsorted GetDataSet, which starts with
    ''' the connection.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetSort(strOrderBy As String, ByVal scConnection As SqlConnection) As clsDsPricingOther

        Dim strSql As String
        ' The text has no WHERE clause, so the sort applies to the whole table.
        Try
            ' Create the SELECT statement.
            strSql = "SELECT " & _
                         "[fldPricingOtherCode], " & _
                         "[fldPricingOtherDescription], " & _
                         "[fldPricingOtherActive], " & _
                         "[fldSpecieCode] " & _
                     "FROM [PricingOther]" + " ORDER BY " + CheckOrderBy(strOrderBy)
            ' Create the command object.
            Using scCommand As New SqlCommand(strSql, scConnection)
                ' Set the command timeout.
                scCommand.CommandTimeout = 30
                ' Get the data.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dsData As New clsDsPricingOther
                    ' The rows keep the server's sorted order inside the "PricingOther" table of
                    ' the set.
                    sdaAdapter.Fill(dsData, "PricingOther")
                    Return dsData
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPricingOther.GetDataSet: Error retrieving data from table ""PricingOther"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' A call of GetDataSet with only a connection binds to the connection-only overload rather
    ''' than to this one with an empty array. Both read every row, so the result is the same either
    ''' way.
    ''' </summary>
    Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsPricingOther

        Dim strSql As String
        Try
            ' Create the SELECT statement.
            Dim listParams As New List(Of String)
            strSql = "SELECT " & _
                         "[fldPricingOtherCode], " & _
                         "[fldPricingOtherDescription], " & _
                         "[fldPricingOtherActive], " & _
                         "[fldSpecieCode] " & _
                     "FROM [PricingOther]"
            ' Add each parameter to the SELECT statement.
            Dim asp As SqlParameter
            ' Each parameter's name becomes both the column and the placeholder, as in
            ' GetDataTableSort; parameter values are never written into the SQL text.
            For Each asp In aspParams
                If asp.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                End If
                listParams.Add("[" & asp.ParameterName.Trim(CChar("@")) & "] = " & asp.ParameterName)
            Next
            ' Without parameters the query reads the whole table, the same as the connection-only
            ' overload.
            If listParams.Count > 0 Then
                strSql &= " WHERE " & Microsoft.VisualBasic.Join(listParams.ToArray, " AND ")
            End If
            ' Create the command object.
            Using scCommand As New SqlCommand(strSql, scConnection)
                ' Set the command timeout.
                scCommand.CommandTimeout = 30
                ' Add the parameters (if any).
                scCommand.Parameters.AddRange(aspParams)
                ' Get the data.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dsData As New clsDsPricingOther
                    ' Every matching row is loaded; nothing here limits the number of rows.
                    sdaAdapter.Fill(dsData, "PricingOther")
                    Return dsData
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPricingOther.GetDataSet: Error retrieving data from table ""PricingOther"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' The set-returning form of GetDataTableSort: equality filters joined by AND, then the checked
    ''' ORDER BY.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetSort(strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsPricingOther

        Dim strSql As String
        Try
            ' Create the SELECT statement.
            Dim listParams As New List(Of String)
            strSql = "SELECT " & _
                         "[fldPricingOtherCode], " & _
                         "[fldPricingOtherDescription], " & _
                         "[fldPricingOtherActive], " & _
                         "[fldSpecieCode] " & _
                     "FROM [PricingOther]"
            ' Add each parameter to the SELECT statement.
            Dim asp As SqlParameter
            For Each asp In aspParams
                If asp.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                End If
                ' All values use '=' here, even Strings, so '%' in a value is matched literally
                ' rather than as a wildcard.
                listParams.Add("[" & asp.ParameterName.Trim(CChar("@")) & "] = " & asp.ParameterName)
            Next
            If listParams.Count > 0 Then
                strSql &= " WHERE " & Microsoft.VisualBasic.Join(listParams.ToArray, " AND ")
            End If
            ' The ORDER BY is appended last; appending it before the WHERE clause would produce
            ' invalid SQL.
            strSql &= " ORDER BY " & CheckOrderBy(strOrderBy)
            ' Create the command object.
            Using scCommand As New SqlCommand(strSql, scConnection)
                ' Set the command timeout.
                scCommand.CommandTimeout = 30
                ' Add the parameters (if any).
                scCommand.Parameters.AddRange(aspParams)
                ' Get the data.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dsData As New clsDsPricingOther
                    ' The filled set holds one "PricingOther" table with the filtered, sorted
                    ' rows.
                    sdaAdapter.Fill(dsData, "PricingOther")
                    Return dsData
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPricingOther.GetDataSet: Error retrieving data from table ""PricingOther"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' The set-returning form of GetDataTableLike: String values are compared with LIKE, other
    ''' values with '=', and no sort is applied.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsPricingOther

        Dim strSql As String
        Try
            ' Create the SELECT statement.
            Dim listParams As New List(Of String)
            strSql = "SELECT " & _
                         "[fldPricingOtherCode], " & _
                         "[fldPricingOtherDescription], " & _
                         "[fldPricingOtherActive], " & _
                         "[fldSpecieCode] " & _
                     "FROM [PricingOther]"
            ' Add each parameter to the SELECT statement.
            Dim asp As SqlParameter
            For Each asp In aspParams
                If asp.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                End If
                ' Only the runtime type of Value decides the operator, so a numeric code held in a
                ' String still gets LIKE.
                If TypeOf asp.Value Is String Then
                    listParams.Add("[" & asp.ParameterName.Trim(CChar("@")) & "] LIKE " & asp.ParameterName)
                Else
                    ' Boolean, numeric and DBNull values all take this branch.
                    listParams.Add("[" & asp.ParameterName.Trim(CChar("@")) & "] = " & asp.ParameterName)
                End If
            Next
            If listParams.Count > 0 Then
                strSql &= " WHERE " & Microsoft.VisualBasic.Join(listParams.ToArray, " AND ")
            End If
            ' Create the command object.
            Using scCommand As New SqlCommand(strSql, scConnection)
                ' Set the command timeout.
                scCommand.CommandTimeout = 30
                ' Add the parameters (if any).
                scCommand.Parameters.AddRange(aspParams)
                ' Get the data.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dsData As New clsDsPricingOther
                    ' When no pattern matches, the set comes back with an empty "PricingOther"
                    ' table rather than an exception.
                    sdaAdapter.Fill(dsData, "PricingOther")
                    Return dsData
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPricingOther.GetDataSet: Error retrieving data from table ""PricingOther"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' The set-returning form of GetDataTableLikeSort; its argument order (sort, connection,
    ''' parameters) matches the other Sort methods.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetLikeSort(strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsPricingOther

        Dim strSql As String
        Try
            ' Create the SELECT statement.
            Dim listParams As New List(Of String)
            strSql = "SELECT " & _
                         "[fldPricingOtherCode], " & _
                         "[fldPricingOtherDescription], " & _
                         "[fldPricingOtherActive], " & _
                         "[fldSpecieCode] " & _
                     "FROM [PricingOther]"
            ' Add each parameter to the SELECT statement.
            Dim asp As SqlParameter
            For Each asp In aspParams
                If asp.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                End If
                ' Same operator choice as GetDataSetLike; callers control matching through the
                ' value's type and any wildcards in it.
                If TypeOf asp.Value Is String Then
                    listParams.Add("[" & asp.ParameterName.Trim(CChar("@")) & "] LIKE " & asp.ParameterName)
                Else
                    listParams.Add("[" & asp.ParameterName.Trim(CChar("@")) & "] = " & asp.ParameterName)
                End If
            Next
            If listParams.Count > 0 Then
                strSql &= " WHERE " & Microsoft.VisualBasic.Join(listParams.ToArray, " AND ")
            End If
            ' CheckOrderBy throws here for a refused expression, after the WHERE text is built but
            ' before the command is created.
            strSql &= " ORDER BY " & CheckOrderBy(strOrderBy)
            ' Create the command object.
            Using scCommand As New SqlCommand(strSql, scConnection)
                ' Set the command timeout.
                scCommand.CommandTimeout = 30
                ' Add the parameters (if any).
                scCommand.Parameters.AddRange(aspParams)
                ' Get the data.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dsData As New clsDsPricingOther
                    ' The rows are filled into the set in the order given by the checked sort.
                    sdaAdapter.Fill(dsData, "PricingOther")
                    Return dsData
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPricingOther.GetDataSet: Error retrieving data from table ""PricingOther"": " & ex.Message, ex)
        End Try

    End Function

    '''--------------------------------------------------------------------------------------------
    ''' <summary>
    '''     Gets data from the "PricingOther" table.  
    ''' </summary>
    '''	<remarks>
    ''' 	Returns a single row according to the given Primary Key.
    ''' </remarks>
    ''' <param name="scConnection">A valid SqlConnection object.</param>
    ''' <param name="strfldPricingOtherCode">The data for the Primary Key parameters of the select command.</param>
    ''' <returns>A clsDsPricingOther object filled with data.</returns>
    '''--------------------------------------------------------------------------------------------
    Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal strfldPricingOtherCode As String) As clsDsPricingOther

        Dim strSql As String
        ' The code goes to the server only as a parameter value, never as SQL text, and the column
        ' list matches GetDataTable.
        Try
            ' Create the SELECT statement.
            strSql = "SELECT " & _
                         "[fldPricingOtherCode], " & _
                         "[fldPricingOtherDescription], " & _
                         "[fldPricingOtherActive], " & _
                         "[fldSpecieCode] " & _
                     "FROM [PricingOther] " & _
                     "WHERE [fldPricingOtherCode] = @fldPricingOtherCode"
            ' Create the command object.
            Using scCommand As New SqlCommand(strSql, scConnection)
                ' Set the command timeout.
                scCommand.CommandTimeout = 30
                ' Add the parameters.
                scCommand.Parameters.AddWithValue("@fldPricingOtherCode", strfldPricingOtherCode)
                ' Get the data.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dsData As New clsDsPricingOther
                    ' The key lookup result sits in the set's "PricingOther" table; an unknown
                    ' code leaves it empty.
                    sdaAdapter.Fill(dsData, "PricingOther")
                    Return dsData
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPricingOther.GetDataSet: Error retrieving data from table ""PricingOther"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' When the third argument is a String, this key overload is chosen over the ParamArray
    ''' GetDataSetSort.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetSort(strOrderBy As String, ByVal scConnection As SqlConnection, ByVal strfldPricingOtherCode As String) As clsDsPricingOther

        Dim strSql As String
        ' The WHERE clause and the ORDER BY are in one literal, so the placeholder name must stay
        ' @fldPricingOtherCode to match the AddWithValue call below.
        Try
            ' Create the SELECT statement.
            strSql = "SELECT " & _
                         "[fldPricingOtherCode], " & _
                         "[fldPricingOtherDescription], " & _
                         "[fldPricingOtherActive], " & _
                         "[fldSpecieCode] " & _
                     "FROM [PricingOther] " & _
                     "WHERE [fldPricingOtherCode] = @fldPricingOtherCode ORDER BY " + CheckOrderBy(strOrderBy)
            ' Create the command object.
            Using scCommand As New SqlCommand(strSql, scConnection)
                ' Set the command timeout.
                scCommand.CommandTimeout = 30
                ' Add the parameters.
                scCommand.Parameters.AddWithValue("@fldPricingOtherCode", strfldPricingOtherCode)
                ' Get the data.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dsData As New clsDsPricingOther
                    ' The set has the same content as GetDataSet for that code; only the row order
                    ' can differ.
                    sdaAdapter.Fill(dsData, "PricingOther")
                    Return dsData
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPricingOther.GetDataSet: Error retrieving data from table ""PricingOther"": " & ex.Message, ex)
        End Try

    End Function

    ' Allows only column names, brackets, commas and sort directions in a sort expression.
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        ' Only column names, each with an optional ASC or DESC, are allowed; \w also takes
        ' Unicode letters. For example, "[fldPricingOtherDescription] DESC, fldPricingOtherCode"
        ' passes, while "LEN(fldSpecieCode)" fails on the parentheses and a "--" fails on the
        ' hyphens. Nothing skips the check and an empty string matches the pattern; both leave
        ' the rows unsorted.
        If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
            ' A refused expression throws before any SQL runs. The calling method's Catch then
            ' wraps it again, so callers find this message as the inner exception of a second
            ' ApplicationException.
            Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
        End If
        ' A Nothing argument is not tested against the pattern and goes to OrderByTerm as it is.
        ' Whatever OrderByTerm returns is placed directly after ' ORDER BY ' by every Sort method.
        Return OrderByTerm(strOrderBy)
    End Function
#End Region

#Region " Custom Get Record Functions. "
    '''--------------------------------------------------------------------------------------------
    ''' <summary>
    '''     Gets data from the "PricingOther" table.  
    ''' </summary>
    '''	<remarks>
    ''' 	Returns a single row according to the given Primary Key.
    ''' </remarks>
    ''' <param name="scConnection">A valid SqlConnection object.</param>
    ''' <param name="strfldPricingOtherCode">The data for the Primary Key parameters of the select command.</param>
    ''' <returns>A clsDsPricingOther object filled with data.</returns>
    '''--------------------------------------------------------------------------------------------
    Friend Overloads Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal strfldPricingOtherCode As String) As clsDsPricingOther

        Dim strSql As String
        ' Same query and parameter handling as the key overload of GetDataSet; only the method
        ' name in the error message differs.
        Try
            ' Create the SELECT statement.
            strSql = "SELECT " & _
                         "[fldPricingOtherCode], " & _
                         "[fldPricingOtherDescription], " & _
                         "[fldPricingOtherActive], " & _
                         "[fldSpecieCode] " & _
                     "FROM [PricingOther] " & _
                     "WHERE [fldPricingOtherCode] = @fldPricingOtherCode"
            ' Create the command object.
            Using scCommand As New SqlCommand(strSql, scConnection)
                ' Set the command timeout.
                scCommand.CommandTimeout = 30
                ' Add the parameters.
                scCommand.Parameters.AddWithValue("@fldPricingOtherCode", strfldPricingOtherCode)
                ' Get the data.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dsData As New clsDsPricingOther
                    ' An unknown code gives an empty "PricingOther" table. Callers must check for
                    ' rows before reading the first one.
                    sdaAdapter.Fill(dsData, "PricingOther")
                    Return dsData
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' GetRecord failures carry the GetRecord prefix, so callers can tell them apart from
            ' GetDataSet failures by message.
            Throw New ApplicationException("clsDbPricingOther.GetRecord: Error retrieving data from table ""PricingOther"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Equality filters built from parameter names, as in GetDataSet with parameters; with no
    ''' parameters it returns every row, not a single record.
    ''' </summary>
    Friend Overloads Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsPricingOther

        Dim strSql As String
        Try
            ' Create the SELECT statement.
            Dim listParams As New List(Of String)
            strSql = "SELECT " & _
                         "[fldPricingOtherCode], " & _
                         "[fldPricingOtherDescription], " & _
                         "[fldPricingOtherActive], " & _
                         "[fldSpecieCode] " & _
                     "FROM [PricingOther]"
            ' Add each parameter to the SELECT statement.
            Dim asp As SqlParameter
            For Each asp In aspParams
                If asp.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                End If
                ' For example, a single '@fldPricingOtherCode' parameter rebuilds the key lookup
                ' of the String overload.
                listParams.Add("[" & asp.ParameterName.Trim(CChar("@")) & "] = " & asp.ParameterName)
            Next
            If listParams.Count > 0 Then
                strSql &= " WHERE " & Microsoft.VisualBasic.Join(listParams.ToArray, " AND ")
            End If
            ' Create the command object.
            Using scCommand As New SqlCommand(strSql, scConnection)
                ' Set the command timeout.
                scCommand.CommandTimeout = 30
                ' Add the parameters (if any).
                scCommand.Parameters.AddRange(aspParams)
                ' Get the data.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dsData As New clsDsPricingOther
                    ' More than one row can come back when the parameters do not pin down a single
                    ' code.
                    sdaAdapter.Fill(dsData, "PricingOther")
                    Return dsData
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The validation error for a name without '@' also arrives wrapped under this
            ' GetRecord prefix.
            Throw New ApplicationException("clsDbPricingOther.GetRecord: Error retrieving data from table ""PricingOther"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' GetRecord with the LIKE rule for String values, so a pattern can return many rows despite
    ''' the method's name.
    ''' </summary>
    Friend Overloads Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsPricingOther

        Dim strSql As String
        Try
            ' Create the SELECT statement.
            Dim listParams As New List(Of String)
            strSql = "SELECT " & _
                         "[fldPricingOtherCode], " & _
                         "[fldPricingOtherDescription], " & _
                         "[fldPricingOtherActive], " & _
                         "[fldSpecieCode] " & _
                     "FROM [PricingOther]"
            ' Add each parameter to the SELECT statement.
            Dim asp As SqlParameter
            For Each asp In aspParams
                If asp.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                End If
                ' As in the other Like methods, the operator follows the runtime type of Value:
                ' LIKE for a String, '=' for everything else.
                If TypeOf asp.Value Is String Then
                    listParams.Add("[" & asp.ParameterName.Trim(CChar("@")) & "] LIKE " & asp.ParameterName)
                Else
                    listParams.Add("[" & asp.ParameterName.Trim(CChar("@")) & "] = " & asp.ParameterName)
                End If
            Next
            If listParams.Count > 0 Then
                strSql &= " WHERE " & Microsoft.VisualBasic.Join(listParams.ToArray, " AND ")
            End If
            ' Create the command object.
            Using scCommand As New SqlCommand(strSql, scConnection)
                ' Set the command timeout.
                scCommand.CommandTimeout = 30
                ' Add the parameters (if any).
                scCommand.Parameters.AddRange(aspParams)
                ' Get the data.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dsData As New clsDsPricingOther
                    ' Rows go into the set's "PricingOther" table in server order, since no ORDER
                    ' BY is added.
                    sdaAdapter.Fill(dsData, "PricingOther")
                    Return dsData
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Any failure, including a refused parameter name, reaches the caller as this wrapped
            ' ApplicationException.
            Throw New ApplicationException("clsDbPricingOther.GetRecord: Error retrieving data from table ""PricingOther"": " & ex.Message, ex)
        End Try

    End Function
#End Region

End Class
