' Reads rows of the MSAMuscle table into a new clsDsMSAMuscle typed dataset in several shapes: the
' whole table, the rows for one fldMSAMuscleCode, or the rows matching a set of column equalities
' or LIKE patterns, each shape optionally sorted through OrderByTerm. Each function builds one
' SELECT text with the same column list, opens its own connection from
' Connection.PcsConnectionString, runs the query through a SqlDataAdapter and returns the filled
' dataset. No state is kept between calls, so they can be called in any order. The filtered
' variants turn each SqlParameter name into a WHERE term, so callers must name parameters after
' table columns with a leading '@'. Failures come back as ApplicationException with the original
' exception kept inside, except ThreadAbortException, which passes through unchanged.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbMSAMuscle

    ''' <summary>
    ''' Returns the entire "MSAMuscle" table.
    ''' </summary>
    ''' <returns>DataSet with the complete table.</returns>
    Friend Shared Function GetDataSet() As clsDsMSAMuscle

        Dim strSql As String
        Dim dsReturn As clsDsMSAMuscle

        ' The Try covers both building the SQL text and running it, so failures from either stage
        ' reach the same two handlers.
        Try

            ' The explicit column list fixes which columns, and in what order, the adapter maps
            ' into the typed dataset. A column added to the table is not returned until it is also
            ' added here and to every other SELECT in this file.
            strSql = "SELECT [fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH], [fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA], [fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI], [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV], [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR], [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], [fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK] FROM [MSAMuscle]"

            ' A fresh connection is opened for each call. The Using block releases it even when
            ' Open, Fill or the timeout throws, so no connection is shared between these
            ' functions.
            Using cnSql As New SqlConnection(Connection.PcsConnectionString)
                cnSql.Open()

                'Create the command, table adapater, and dataset.
                Using cmdSql As New SqlCommand(strSql, cnSql)
                    ' CommandTimeout is in seconds. A query that runs past 30 seconds raises a
                    ' SqlException, which the catch below wraps into an ApplicationException.
                    cmdSql.CommandTimeout = 30
                    Using adpSql As New SqlDataAdapter(cmdSql)
                        dsReturn = New clsDsMSAMuscle
                        ' Fill loads the result into the dataset's table named "MSAMuscle". When
                        ' nothing matches, that table is left empty rather than the function
                        ' returning Nothing.
                        adpSql.Fill(dsReturn, "MSAMuscle")
                    End Using
                End Using

                ' Close runs only on the success path; the enclosing Using still disposes the
                ' connection when an exception leaves the block before this line.
                cnSql.Close()
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            'Pass a ThreadAbortException on unchanged, this can happen when shutting down the app.
            Throw
        Catch ex As Exception
            ' Any other failure, from connection errors to SQL syntax errors, is rethrown with the
            ' table name prepended and the original exception kept as InnerException, so callers
            ' only have to handle one exception type.
            Throw New ApplicationException("clsDbMSAMuscle.GetDataSet: Error retrieving data from table ""MSAMuscle"": " + ex.Message, ex)
        End Try

        ' This line is reached only after Fill has completed, because every failure above leaves
        ' the function by throwing.
        Return dsReturn

    End Function

    ''' <summary>
    ''' Returns the entire "MSAMuscle" table sorted by "strOrderBy" column list.
    ''' </summary>
    ''' <param name="strOrderBy">A list of column names to sort by.</param>
    ''' <returns>DataSet with the complete table sorted by the specified columns.</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsMSAMuscle

        Dim strSql As String
        Dim dsReturn As clsDsMSAMuscle

        Try

            ' strOrderBy is inserted into the SQL text as it stands, not as a parameter. It must
            ' be a valid ORDER BY list, such as "[fldMSAMuscleIndex], [fldMSAMuscleCode] DESC".
            strSql = "SELECT [fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH], [fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA], [fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI], [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV], [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR], [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], [fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK] FROM [MSAMuscle] ORDER BY " & OrderByTerm(strOrderBy)

            ' Apart from the ORDER BY clause, the query runs exactly as in the unsorted
            ' GetDataSet(), so the same columns, timeout and error wrapping apply.
            Using cnSql As New SqlConnection(Connection.PcsConnectionString)
                cnSql.Open()

                'Create the command, table adapater, and dataset.
                Using cmdSql As New SqlCommand(strSql, cnSql)
                    cmdSql.CommandTimeout = 30
                    Using adpSql As New SqlDataAdapter(cmdSql)
                        dsReturn = New clsDsMSAMuscle
                        adpSql.Fill(dsReturn, "MSAMuscle")
                    End Using
                End Using

                cnSql.Close()
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            'Pass a ThreadAbortException on unchanged, this can happen when shutting down the app.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAMuscle.GetDataSet: Error retrieving data from table ""MSAMuscle"": " + ex.Message, ex)
        End Try

        Return dsReturn

    End Function

    ''' <summary>
    ''' Returns the table "MSAMuscle" filtered on the parameters.
    ''' </summary>
    ''' <returns>DataSet with table filtered on parameters.</returns>
    ''' <remarks>Parameters names match table's field names.</remarks>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsMSAMuscle

        Dim strSql As String
        Dim aWhereList As List(Of String)
        Dim spParam As SqlParameter
        Dim dsReturn As clsDsMSAMuscle

        Try

            ' The WHERE terms are collected first and joined at the end, so the WHERE keyword is
            ' added only when at least one parameter was passed.
            aWhereList = New List(Of String)

            strSql = "SELECT [fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH], [fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA], [fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI], [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV], [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR], [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], [fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK] FROM [MSAMuscle]"
            ' Each parameter becomes one equality term named after it. For example,
            ' "@fldMSAMuscleIndex" with value 3 gives "[fldMSAMuscleIndex] = @fldMSAMuscleIndex".
            ' The column compared comes from the parameter name, while the value travels as a real
            ' SQL parameter.
            For Each spParam In aspParams
                ' The '@' check runs inside the Try, so a misnamed parameter surfaces as the
                ' wrapped ApplicationException, with this text after the table prefix. A Nothing
                ' entry in the array fails here too, when ParameterName is read.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                ' Trim removes '@' from both ends of the name, and the brackets quote the result
                ' as a column identifier. A name that matches no column makes the server reject
                ' the query when Fill runs.
                aWhereList.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
            Next

            ' Two parameters give "WHERE [fldMSAMuscleCode] = @fldMSAMuscleCode AND
            ' [fldMSAMuscleSEX] = @fldMSAMuscleSEX". The terms are joined only with AND, so a row
            ' must meet all of them.
            If aWhereList.Count > 0 Then
                strSql = strSql + " WHERE " + Join(aWhereList.ToArray(), " AND ")
            End If


            'Open connection.
            Using cnSql As New SqlConnection(Connection.PcsConnectionString)
                cnSql.Open()

                'Create the command, table adapater, and dataset.
                Using cmdSql As New SqlCommand(strSql, cnSql)
                    cmdSql.CommandTimeout = 30

                    'Add parameters to command.
                    cmdSql.Parameters.AddRange(aspParams)

                    ' The same SqlParameter objects that named the WHERE terms are attached to the
                    ' command, so each placeholder in the text has a value under the same name.
                    Using adpSql As New SqlDataAdapter(cmdSql)
                        dsReturn = New clsDsMSAMuscle
                        adpSql.Fill(dsReturn, "MSAMuscle")
                    End Using
                End Using

                cnSql.Close()
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            'Pass a ThreadAbortException on unchanged, this can happen when shutting down the app.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAMuscle.GetDataSet: Error retrieving data from table ""MSAMuscle"": " + ex.Message, ex)
        End Try

        Return dsReturn

    End Function
    ''' <summary>
    ''' Combines the equality filter of GetDataSet(ParamArray) with the sort of
    ''' GetDataSetSort(String). strOrderBy comes first because a ParamArray must be the last
    ''' parameter of a Visual Basic method.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsMSAMuscle

        Dim strSql As String
        Dim aWhereList As List(Of String)
        Dim spParam As SqlParameter
        Dim dsReturn As clsDsMSAMuscle

        Try

            aWhereList = New List(Of String)

            strSql = "SELECT [fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH], [fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA], [fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI], [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV], [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR], [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], [fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK] FROM [MSAMuscle]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                aWhereList.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
            Next

            If aWhereList.Count > 0 Then
                strSql = strSql + " WHERE " + Join(aWhereList.ToArray(), " AND ")
            End If

            ' ORDER BY is appended after the optional WHERE, the order SQL requires. What reaches
            ' the SQL text is whatever OrderByTerm returns for strOrderBy.
            strSql = strSql + " ORDER BY " + OrderByTerm(strOrderBy)

            'Open connection.
            Using cnSql As New SqlConnection(Connection.PcsConnectionString)
                cnSql.Open()

                'Create the command, table adapater, and dataset.
                Using cmdSql As New SqlCommand(strSql, cnSql)
                    cmdSql.CommandTimeout = 30

                    'Add parameters to command.
                    cmdSql.Parameters.AddRange(aspParams)

                    Using adpSql As New SqlDataAdapter(cmdSql)
                        dsReturn = New clsDsMSAMuscle
                        adpSql.Fill(dsReturn, "MSAMuscle")
                    End Using
                End Using

                cnSql.Close()
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            'Pass a ThreadAbortException on unchanged, this can happen when shutting down the app.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAMuscle.GetDataSet: Error retrieving data from table ""MSAMuscle"": " + ex.Message, ex)
        End Try

        Return dsReturn

    End Function
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsMSAMuscle

        Dim strSql As String
        Dim aWhereList As List(Of String)
        Dim spParam As SqlParameter
        Dim dsReturn As clsDsMSAMuscle

        Try

            aWhereList = New List(Of String)

            strSql = "SELECT [fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH], [fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA], [fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI], [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV], [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR], [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], [fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK] FROM [MSAMuscle]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                ' The choice depends on the runtime type of Value, not on the parameter's
                ' SqlDbType. A numeric value, Nothing or DBNull.Value all produce an equality
                ' term.
                If TypeOf spParam.Value Is String Then
                    aWhereList.Add("[" + spParam.ParameterName.Trim("@"c) + "] LIKE " + spParam.ParameterName)
                Else
                    aWhereList.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
                End If
            Next

            If aWhereList.Count > 0 Then
                strSql = strSql + " WHERE " + Join(aWhereList.ToArray(), " AND ")
            End If


            'Open connection.
            Using cnSql As New SqlConnection(Connection.PcsConnectionString)
                ' The connection is opened only after the whole SQL text is built, so a
                ' parameter-name error is reported without contacting the database.
                cnSql.Open()

                'Create the command, table adapater, and dataset.
                Using cmdSql As New SqlCommand(strSql, cnSql)
                    cmdSql.CommandTimeout = 30

                    'Add parameters to command.
                    cmdSql.Parameters.AddRange(aspParams)

                    Using adpSql As New SqlDataAdapter(cmdSql)
                        dsReturn = New clsDsMSAMuscle
                        adpSql.Fill(dsReturn, "MSAMuscle")
                    End Using
                End Using

                cnSql.Close()
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            'Pass a ThreadAbortException on unchanged, this can happen when shutting down the app.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAMuscle.GetDataSet: Error retrieving data from table ""MSAMuscle"": " + ex.Message, ex)
        End Try

        Return dsReturn

    End Function
    ''' <summary>
    ''' Builds the same LIKE-or-equality WHERE clause as GetDataSetLike, then appends the ORDER BY
    ''' from OrderByTerm, so matching and sorting happen in one query.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsMSAMuscle

        Dim strSql As String
        Dim aWhereList As List(Of String)
        Dim spParam As SqlParameter
        Dim dsReturn As clsDsMSAMuscle

        Try

            aWhereList = New List(Of String)

            strSql = "SELECT [fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH], [fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA], [fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI], [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV], [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR], [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], [fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK] FROM [MSAMuscle]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                ' For example, "@fldMSAMuscleCode" = "A_1" and "@fldMSAMuscleIndex" = 2 give
                ' "[fldMSAMuscleCode] LIKE @fldMSAMuscleCode AND [fldMSAMuscleIndex] =
                ' @fldMSAMuscleIndex", where "_" matches any single character.
                If TypeOf spParam.Value Is String Then
                    aWhereList.Add("[" + spParam.ParameterName.Trim("@"c) + "] LIKE " + spParam.ParameterName)
                Else
                    aWhereList.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
                End If
            Next

            If aWhereList.Count > 0 Then
                strSql = strSql + " WHERE " + Join(aWhereList.ToArray(), " AND ")
            End If

            ' The sort is added whether or not any WHERE terms were produced, so an empty
            ' parameter array returns the whole table in sorted order.
            strSql = strSql + " ORDER BY " + OrderByTerm(strOrderBy)

            'Open connection.
            Using cnSql As New SqlConnection(Connection.PcsConnectionString)
                cnSql.Open()

                'Create the command, table adapater, and dataset.
                Using cmdSql As New SqlCommand(strSql, cnSql)
                    cmdSql.CommandTimeout = 30

                    'Add parameters to command.
                    cmdSql.Parameters.AddRange(aspParams)

                    Using adpSql As New SqlDataAdapter(cmdSql)
                        dsReturn = New clsDsMSAMuscle
                        adpSql.Fill(dsReturn, "MSAMuscle")
                    End Using
                End Using

                cnSql.Close()
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            'Pass a ThreadAbortException on unchanged, this can happen when shutting down the app.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAMuscle.GetDataSet: Error retrieving data from table ""MSAMuscle"": " + ex.Message, ex)
        End Try

        Return dsReturn

    End Function

    ''' <summary>
    ''' Returns all columns in table "MSAMuscle" for the specified record.
    ''' </summary>
    ''' <param name="strfldMSAMuscleCode">[fldMSAMuscleCode] value from "MSAMuscle" table.</param>
    ''' <returns>DataSet containing the requested record.</returns>
    Friend Shared Function GetDataSet(ByVal strfldMSAMuscleCode As String) As clsDsMSAMuscle

        Dim strSql As String
        Dim dsReturn As clsDsMSAMuscle

        Try

            ' Only fldMSAMuscleCode is filtered, through a fixed named placeholder rather than the
            ' ParamArray path, so no '@' check or name-to-column mapping takes place.
            strSql = "SELECT [fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH], [fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA], [fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI], [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV], [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR], [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], [fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK] FROM [MSAMuscle] WHERE [fldMSAMuscleCode] = @fldMSAMuscleCode"

            Using cnSql As New SqlConnection(Connection.PcsConnectionString)
                cnSql.Open()

                'Create the command, table adapater, and dataset.
                Using cmdSql As New SqlCommand(strSql, cnSql)
                    cmdSql.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the String argument. If
                    ' strfldMSAMuscleCode is Nothing, the parameter carries no value, the server
                    ' reports it as not supplied, and the error arrives as the wrapped
                    ' ApplicationException.
                    cmdSql.Parameters.AddWithValue("@fldMSAMuscleCode", strfldMSAMuscleCode)
                    Using adpSql As New SqlDataAdapter(cmdSql)
                        dsReturn = New clsDsMSAMuscle
                        ' If several rows share the requested code, all of them are loaded;
                        ' nothing here limits the result to one row.
                        adpSql.Fill(dsReturn, "MSAMuscle")
                    End Using
                End Using

                cnSql.Close()
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            'Pass a ThreadAbortException on unchanged, this can happen when shutting down the app.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAMuscle.GetDataSet: Error retrieving data from table ""MSAMuscle"": " + ex.Message, ex)
        End Try

        Return dsReturn

    End Function

    ''' <summary>
    ''' Returns all columns in table "MSAMuscle" for the specified record.
    ''' </summary>
    ''' <param name="strfldMSAMuscleCode">[fldMSAMuscleCode] value from "MSAMuscle" table.</param>
    ''' <returns>DataSet containing the requested record.</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal strfldMSAMuscleCode As String) As clsDsMSAMuscle

        Dim strSql As String
        Dim dsReturn As clsDsMSAMuscle

        Try

            ' The ORDER BY only has an effect when more than one row shares the requested code;
            ' the filter is the same single placeholder as in GetDataSet(String).
            strSql = "SELECT [fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH], [fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA], [fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI], [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV], [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR], [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], [fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK] FROM [MSAMuscle] WHERE [fldMSAMuscleCode] = @fldMSAMuscleCode ORDER BY " & OrderByTerm(strOrderBy)

            Using cnSql As New SqlConnection(Connection.PcsConnectionString)
                cnSql.Open()

                'Create the command, table adapater, and dataset.
                Using cmdSql As New SqlCommand(strSql, cnSql)
                    cmdSql.CommandTimeout = 30
                    cmdSql.Parameters.AddWithValue("@fldMSAMuscleCode", strfldMSAMuscleCode)
                    Using adpSql As New SqlDataAdapter(cmdSql)
                        dsReturn = New clsDsMSAMuscle
                        adpSql.Fill(dsReturn, "MSAMuscle")
                    End Using
                End Using

                cnSql.Close()
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            'Pass a ThreadAbortException on unchanged, this can happen when shutting down the app.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAMuscle.GetDataSet: Error retrieving data from table ""MSAMuscle"": " + ex.Message, ex)
        End Try

        Return dsReturn

    End Function

    ''' <summary>
    ''' Returns the record that matches the specified parameters.
    ''' </summary>
    ''' <returns>DataSet filled with record.</returns>
    ''' <remarks>Parameters' names match table's field names.</remarks>
    Friend Shared Function GetRecord(ByVal strfldMSAMuscleCode As String) As clsDsMSAMuscle

        Dim strSql As String
        Dim dsReturn As clsDsMSAMuscle

        Try

            ' Runs the same query as GetDataSet(String); the two differ only in the method name at
            ' the start of the error message.
            strSql = "SELECT [fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH], [fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA], [fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI], [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV], [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR], [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], [fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK] FROM [MSAMuscle] WHERE [fldMSAMuscleCode] = @fldMSAMuscleCode"

            Using cnSql As New SqlConnection(Connection.PcsConnectionString)
                cnSql.Open()

                'Create the command, table adapater, and dataset.
                Using cmdSql As New SqlCommand(strSql, cnSql)
                    cmdSql.CommandTimeout = 30
                    cmdSql.Parameters.AddWithValue("@fldMSAMuscleCode", strfldMSAMuscleCode)
                    Using adpSql As New SqlDataAdapter(cmdSql)
                        dsReturn = New clsDsMSAMuscle
                        ' The returned dataset may hold zero rows, so callers must check the
                        ' table's row count before reading a record from it.
                        adpSql.Fill(dsReturn, "MSAMuscle")
                    End Using
                End Using

                cnSql.Close()
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            'Pass a ThreadAbortException on unchanged, this can happen when shutting down the app.
            Throw
        Catch ex As Exception
            ' The GetRecord prefix lets failures from this method be told apart from those of the
            ' GetDataSet overloads in logs and messages.
            Throw New ApplicationException("clsDbMSAMuscle.GetRecord: Error retrieving data from table ""MSAMuscle"": " + ex.Message, ex)
        End Try

        Return dsReturn

    End Function

    ''' <summary>
    ''' Returns the record that matches the specified parameters.
    ''' </summary>
    ''' <returns>DataSet filled with record.</returns>
    ''' <remarks>Parameters' names match table's field names.</remarks>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsMSAMuscle

        Dim strSql As String
        Dim aWhereList As List(Of String)
        Dim spParam As SqlParameter
        Dim dsReturn As clsDsMSAMuscle

        Try

            aWhereList = New List(Of String)

            ' Builds the filter exactly as GetDataSet(ParamArray) does. With an empty array no
            ' WHERE is added, so every row of the table comes back.
            strSql = "SELECT [fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH], [fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA], [fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI], [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV], [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR], [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], [fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK] FROM [MSAMuscle]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                aWhereList.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
            Next

            If aWhereList.Count > 0 Then
                strSql = strSql + " WHERE " + Join(aWhereList.ToArray(), " AND ")
            End If


            'Open connection.
            Using cnSql As New SqlConnection(Connection.PcsConnectionString)
                cnSql.Open()

                'Create the command, table adapater, and dataset.
                Using cmdSql As New SqlCommand(strSql, cnSql)
                    cmdSql.CommandTimeout = 30

                    'Add parameters to command.
                    cmdSql.Parameters.AddRange(aspParams)

                    Using adpSql As New SqlDataAdapter(cmdSql)
                        dsReturn = New clsDsMSAMuscle
                        ' As in the other variants, every row that meets all the terms is loaded,
                        ' so a filter on a non-unique column can return several records.
                        adpSql.Fill(dsReturn, "MSAMuscle")
                    End Using
                End Using

                cnSql.Close()
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            'Pass a ThreadAbortException on unchanged, this can happen when shutting down the app.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAMuscle.GetRecord: Error retrieving data from table ""MSAMuscle"": " + ex.Message, ex)
        End Try

        Return dsReturn

    End Function

End Class
