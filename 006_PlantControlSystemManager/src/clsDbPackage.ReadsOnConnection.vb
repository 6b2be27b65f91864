Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPackage

#Region " Select methods "

    ''' -----------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' This method uses parameters defined in the calling method to query the "Package"
    ''' table to obtain a subset of rows sorted as requested.
    ''' </summary>
    ''' <param name="strOrderBy">Assign the value returned to the "SelectCommand.CommandText" property of a SqlDataAdapter object.
    ''' </param>
    ''' <param name="scConnection">The connection to be used to execute the query.</param>
    ''' <param name="aspParams">The parameters to be used to filter and select rows.</param>
    ''' -----------------------------------------------------------------------------------------------------------
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String,
                                            ByVal scConnection As SqlClient.SqlConnection,
                                            ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
                                            As clsDtPackage

        ' The ThreadAbortException handler comes first so an abort leaves unwrapped. Every other
        ' failure is wrapped with the method prefix, including the ApplicationException raised
        ' below for a name without '@'. That error therefore reaches the caller nested inside a
        ' second ApplicationException.
        Try

            'Construct the query statement
            Dim strQuery As String = _
                    "SELECT [fldPackageCode], [fldPackageDescription], [fldPackageButtonSet], [fldPackageActive], [fldPackageTare] " & _
                    "FROM [Package]"
            ' The list holds one condition per parameter. When the caller passes no parameters it
            ' stays empty, the WHERE clause is dropped, and every row is returned.
            Dim aszQuery As New System.Collections.Generic.List(Of System.String)
            For Each spParam As SqlParameter In aspParams
                'Add the name of a parameter to a query expression for each 
                '   parameter that is defined by the caller
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' The leading '@' is required because the name goes into the SQL text
                    ' unchanged as the placeholder. Without it, "fldPackageCode" would give
                    ' "[fldPackageCode] = fldPackageCode", which compares the column with itself
                    ' and filters nothing on non-null rows.
                    Throw New System.ApplicationException( _
                            "Parameter name missing leading '@'. Parameter: " & _
                            spParam.ParameterName)
                Else
                    ' The column name is taken from the parameter name by trimming '@' from both
                    ' ends, so "@fldPackageActive" gives "[fldPackageActive] = @fldPackageActive".
                    ' The trimmed name must match a [Package] column exactly, or the server
                    ' rejects the query during Fill. Any column can be filtered on, including one
                    ' left out of the SELECT list.
                    aszQuery.Add( _
                            "[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "]" & _
                            " = " & _
                            spParam.ParameterName)
                End If
            Next spParam
            ' The conditions are joined with AND, so a row must satisfy every parameter. Two
            ' parameters, @fldPackageActive and @fldPackageButtonSet, give " WHERE
            ' [fldPackageActive] = @fldPackageActive AND [fldPackageButtonSet] =
            ' @fldPackageButtonSet". The ORDER BY is appended after this, as SQL requires.
            ' strOrderBy enters the command text unchanged, so it must be a valid sort list such
            ' as "[fldPackageDescription] DESC".
            If aszQuery.Count > 0 Then
                'Add a WHERE expression to the query to filter the returned results
                strQuery &= " WHERE " & Join(aszQuery.ToArray, " AND ")
            End If

            'Add the sort expression to the query statement
            strQuery &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Execute the query to fill a DataTable object
            '   Create the command object to do the query
            Using cmdQuery As New SqlClient.SqlCommand(strQuery, scConnection)
                ' The timeout is in seconds. When it expires, SqlClient raises a SqlException,
                ' which the general handler wraps.
                cmdQuery.CommandTimeout = 30
                ' AddRange attaches the caller's own SqlParameter objects. A SqlParameter can
                ' belong to only one parameter collection, and disposing the command does not
                ' detach it. Callers must therefore pass new instances on every call, not ones
                ' already given to another command.
                cmdQuery.Parameters.AddRange(aspParams)

                '   Create a dataadapter to retrieve the data into a datatable
                Using daQuery As New SqlClient.SqlDataAdapter(cmdQuery)

                    '   Create the table object and retrieve the data using the 
                    '   dataadapter
                    GetDataTableSort = New clsDtPackage
                    ' Fill opens scConnection if it is closed and closes it again afterwards; an
                    ' already open connection is left open. Result columns are matched to
                    ' clsDtPackage columns by name, so the SELECT list and the typed table must
                    ' keep the same names. When no row matches, the result is an empty table, not
                    ' Nothing.
                    daQuery.Fill(GetDataTableSort)

                End Using

            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            '   We have to rethrow a ThreadAbort
            Throw

        Catch ex As Exception
            '   Wrap and rethrow the exception object with a DAL-specific 
            '   message
            Throw New System.ApplicationException("clsDbPackage.GetDataTable: " & _
                                                  "Error retrieving data from table " & _
                                                  """Package"": " & ex.Message, ex)

        End Try

    End Function

    ''' -----------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' This method uses parameters defined in the calling method to query the "Package"
    ''' table to obtain a subset of rows.
    ''' </summary>
    ''' <param name="scConnection">The connection to be used to execute the query.</param>
    ''' <param name="aspParams">The parameters to be used to filter and select rows.</param>
    ''' -----------------------------------------------------------------------------------------------------------
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection,
                                            ByVal ParamArray aspParams() As SqlParameter) _
                                            As clsDtPackage

        ' The handlers work as in GetDataTableSort: an abort passes through, and everything else,
        ' including the '@' check below, arrives wrapped with this prefix.
        Try

            'Construct the query statement
            Dim strQuery As String = _
                    "SELECT [fldPackageCode], [fldPackageDescription], [fldPackageButtonSet], [fldPackageActive], [fldPackageTare] " & _
                    "FROM [Package]"
            ' An empty parameter list leaves no conditions, so every row is returned.
            Dim aszQuery As New System.Collections.Generic.List(Of System.String)
            For Each spParam As SqlParameter In aspParams
                'Add the name of a parameter to a query expression for each 
                '   parameter that is defined by the caller
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' This check has the same reason as in GetDataTableSort: a bare name would
                    ' compare the column with itself.
                    Throw New System.ApplicationException( _
                            "Parameter name missing leading '@'. Parameter: " & _
                            spParam.ParameterName)
                Else
                    ' A String value becomes a LIKE pattern exactly as given. No % or _ is added
                    ' here, so the caller supplies the wildcards: "BOX%" matches codes starting
                    ' with BOX, while "BOX" alone acts like equality. Values of any other type,
                    ' including Nothing and DBNull, take the = branch.
                    If TypeOf (spParam.Value) Is String Then
                        ' The column comes from the parameter name with '@' trimmed from both
                        ' ends. For example, "@fldPackageDescription" set to "%Crate%" gives
                        ' "[fldPackageDescription] LIKE @fldPackageDescription".
                        aszQuery.Add( _
                                "[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "]" & _
                                " LIKE " & _
                                spParam.ParameterName)

                    Else
                        ' A non-string value such as a Boolean for fldPackageActive uses exact
                        ' equality.
                        aszQuery.Add( _
                                "[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "]" & _
                                " = " & _
                                spParam.ParameterName)

                    End If
                End If
            Next spParam
            ' String and non-string conditions mix freely and are all joined with AND.
            ' "@fldPackageCode" = "A%" and "@fldPackageActive" = True give " WHERE
            ' [fldPackageCode] LIKE @fldPackageCode AND [fldPackageActive] = @fldPackageActive".
            If aszQuery.Count > 0 Then
                'Add a WHERE expression to the query to filter the returned results
                strQuery &= " WHERE " & Join(aszQuery.ToArray, " AND ")
            End If

            'Execute the query to fill a DataTable object
            '   Create the command object to do the query
            Using cmdQuery As New SqlClient.SqlCommand(strQuery, scConnection)
                cmdQuery.CommandTimeout = 30
                ' As in GetDataTableSort, each SqlParameter must be a fresh instance, because it
                ' can join only one command's collection.
                cmdQuery.Parameters.AddRange(aspParams)

                '   Create a dataadapter to retrieve the data into a datatable
                Using daQuery As New SqlClient.SqlDataAdapter(cmdQuery)

                    '   Create the table object and retrieve the data using the 
                    '   dataadapter
                    GetDataTableLike = New clsDtPackage
                    ' The result is an empty table when nothing matches.
                    daQuery.Fill(GetDataTableLike)

                End Using

            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            '   We have to rethrow a ThreadAbort
            Throw

        Catch ex As Exception
            '   Wrap and rethrow the exception object with a DAL-specific 
            '   message
            Throw New System.ApplicationException("clsDbPackage.GetDataTable: " & _
                                                  "Error retrieving data from table " & _
                                                  """Package"": " & ex.Message, ex)

        End Try

    End Function

    ''' -----------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' This method uses parameters defined in the calling method to query the "Package"
    ''' table to obtain a subset of rows sorted as requested.
    ''' </summary>
    ''' <param name="strOrderBy">Assign the value returned to the "SelectCommand.CommandText" property of a SqlDataAdapter object.
    ''' </param>
    ''' <param name="scConnection">The connection to be used to execute the query.</param>
    ''' <param name="aspParams">The parameters to be used to filter and select rows.</param>
    ''' -----------------------------------------------------------------------------------------------------------
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String,
                                            ByVal scConnection As SqlConnection,
                                            ByVal ParamArray aspParams() As SqlParameter) _
                                            As clsDtPackage

        ' Failures are wrapped with the same prefix and in the same way as in the other DataTable
        ' overloads.
        Try

            'Construct the query statement
            Dim strQuery As String = _
                    "SELECT [fldPackageCode], [fldPackageDescription], [fldPackageButtonSet], [fldPackageActive], [fldPackageTare] " & _
                    "FROM [Package]"
            ' No parameters means no WHERE clause, and the whole table is returned in strOrderBy
            ' order.
            Dim aszQuery As New System.Collections.Generic.List(Of System.String)
            For Each spParam As SqlParameter In aspParams
                'Add the name of a parameter to a query expression for each 
                '   parameter that is defined by the caller
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException( _
                            "Parameter name missing leading '@'. Parameter: " & _
                            spParam.ParameterName)
                Else
                    ' Strings use LIKE with wildcards supplied by the caller; other values,
                    ' including Nothing and DBNull, use =.
                    If TypeOf (spParam.Value) Is String Then
                        aszQuery.Add( _
                                "[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "]" & _
                                " LIKE " & _
                                spParam.ParameterName)

                    Else
                        aszQuery.Add( _
                                "[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "]" & _
                                " = " & _
                                spParam.ParameterName)

                    End If
                End If
            Next spParam
            ' The WHERE clause must precede the ORDER BY added next.
            If aszQuery.Count > 0 Then
                'Add a WHERE expression to the query to filter the returned results
                strQuery &= " WHERE " & Join(aszQuery.ToArray, " AND ")
            End If

            'Add the sort expression to the query statement
            strQuery &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Execute the query to fill a DataTable object
            '   Create the command object to do the query
            Using cmdQuery As New SqlClient.SqlCommand(strQuery, scConnection)
                cmdQuery.CommandTimeout = 30
                ' The parameter objects are attached directly to this command, so they cannot be
                ' reused in another call.
                cmdQuery.Parameters.AddRange(aspParams)

                '   Create a dataadapter to retrieve the data into a datatable
                Using daQuery As New SqlClient.SqlDataAdapter(cmdQuery)

                    '   Create the table object and retrieve the data using the 
                    '   dataadapter
                    GetDataTableLikeSort = New clsDtPackage
                    ' Columns map to clsDtPackage by name. The order of rows follows strOrderBy.
                    daQuery.Fill(GetDataTableLikeSort)

                End Using

            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            '   We have to rethrow a ThreadAbort
            Throw

        Catch ex As Exception
            '   Wrap and rethrow the exception object with a DAL-specific 
            '   message
            Throw New System.ApplicationException("clsDbPackage.GetDataTable: " & _
                                                  "Error retrieving data from table " & _
                                                  """Package"": " & ex.Message, ex)

        End Try

    End Function

    ''' -----------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' This method uses an input parameter defined in the calling method to query the "Package"
    ''' table to obtain a subset of rows.
    ''' </summary>
    ''' <param name="strfldPackageCode">The value to be used to select rows.</param>
    ''' <param name="scConnection">The connection to be used to execute the query.</param>
    ''' -----------------------------------------------------------------------------------------------------------
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
                                        ByVal strfldPackageCode As System.String) _
                                        As clsDtPackage

        ' A Nothing code is not treated as "all rows"; the command fails and is wrapped below.
        Try

            'Construct the query statement
            Dim strQuery As String = _
                    "SELECT [fldPackageCode], [fldPackageDescription], [fldPackageButtonSet], [fldPackageActive], [fldPackageTare] " & _
                    "FROM [Package] " & _
                    "WHERE [fldPackageCode] = @fldPackageCode"

            'Execute the query to fill a DataTable object
            '   Create the command object to do the query
            Using cmdQuery As New SqlClient.SqlCommand(strQuery, scConnection)
                cmdQuery.CommandTimeout = 30
                ' AddWithValue infers NVarChar from the String. If strfldPackageCode is Nothing,
                ' the parameter has no value and SqlClient refuses to run the command. The caller
                ' then gets the wrapped ApplicationException rather than an empty table.
                cmdQuery.Parameters.AddWithValue("@fldPackageCode", _
                                                strfldPackageCode)

                '   Create a dataadapter to retrieve the data into a datatable
                Using daQuery As New SqlClient.SqlDataAdapter(cmdQuery)

                    '   Create the table object and retrieve the data using the 
                    '   dataadapter
                    GetDataTable = New clsDtPackage
                    ' A code that matches no row yields an empty table.
                    daQuery.Fill(GetDataTable)

                End Using

            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            '   We have to rethrow a ThreadAbort
            Throw

        Catch ex As Exception
            '   Wrap and rethrow the exception object with a DAL-specific 
            '   message
            Throw New System.ApplicationException("clsDbPackage.GetDataTable: " & _
                                                  "Error retrieving data from table " & _
                                                  """Package"": " & ex.Message, ex)

        End Try

    End Function

    ''' -----------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' This method uses an input parameter defined in the calling method to query the "Package"
    ''' table to obtain a subset of rows sorted as requested.
    ''' </summary>
    ''' <param name="strOrderBy">Assign the value returned to the "SelectCommand.CommandText" property of a SqlDataAdapter object.
    ''' </param>
    ''' <param name="strfldPackageCode">The value to be used to select rows.</param>
    ''' <param name="scConnection">The connection to be used to execute the query.</param>
    ''' -----------------------------------------------------------------------------------------------------------
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                            ByVal scConnection As SqlClient.SqlConnection, _
                                            ByVal strfldPackageCode As System.String) _
                                            As clsDtPackage

        ' Only strOrderBy varies here; the filter is fixed to the code.
        Try

            'Construct the query statement
            Dim strQuery As String = _
                    "SELECT [fldPackageCode], [fldPackageDescription], [fldPackageButtonSet], [fldPackageActive], [fldPackageTare] " & _
                    "FROM [Package] " & _
                    "WHERE [fldPackageCode] = @fldPackageCode" & _
                    " ORDER BY " & OrderByTerm(strOrderBy)

            'Execute the query to fill a DataTable object
            '   Create the command object to do the query
            Using cmdQuery As New SqlClient.SqlCommand(strQuery, scConnection)
                cmdQuery.CommandTimeout = 30
                ' A Nothing value leaves the parameter unsupplied, and SqlClient rejects the
                ' command.
                cmdQuery.Parameters.AddWithValue("@fldPackageCode", _
                                                strfldPackageCode)

                '   Create a dataadapter to retrieve the data into a datatable
                Using daQuery As New SqlClient.SqlDataAdapter(cmdQuery)

                    '   Create the table object and retrieve the data using the 
                    '   dataadapter
                    GetDataTableSort = New clsDtPackage
                    ' An unmatched code gives an empty table, still sorted.
                    daQuery.Fill(GetDataTableSort)

                End Using

            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            '   We have to rethrow a ThreadAbort
            Throw

        Catch ex As Exception
            '   Wrap and rethrow the exception object with a DAL-specific 
            '   message
            Throw New System.ApplicationException("clsDbPackage.GetDataTable: " & _
                                                  "Error retrieving data from table " & _
                                                  """Package"": " & ex.Message, ex)

        End Try

    End Function

    ''' -----------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' This method queries the "Package" table to obtain all rows.
    ''' </summary>
    ''' <param name="scConnection">The connection to be used to execute the query.</param>
    ''' -----------------------------------------------------------------------------------------------------------
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection) As clsDsPackage

        ' There is no filter: every row of [Package] is loaded, in no guaranteed order.
        Try

            'Construct the query statement
            Dim strQuery As String = _
                    "SELECT [fldPackageCode], [fldPackageDescription], [fldPackageButtonSet], [fldPackageActive], [fldPackageTare] " & _
                    "FROM [Package]"

            'Execute the query to fill a dataset object
            '   Create the command object to do the query
            Using cmdQuery As New SqlClient.SqlCommand(strQuery, scConnection)
                ' The timeout is in seconds, and a timeout surfaces as the wrapped
                ' ApplicationException.
                cmdQuery.CommandTimeout = 30

                '   Create a data adapter to retrieve the data into a dataset
                Using daQuery As New SqlClient.SqlDataAdapter(cmdQuery)

                    '   Create the dataset object and retrieve the data using the 
                    '   data adapter
                    GetDataSet = New clsDsPackage
                    ' Rows go into the table named "Package". If clsDsPackage has no table by that
                    ' name, Fill adds an untyped one and the typed table stays empty.
                    daQuery.Fill(GetDataSet, "Package")

                End Using

            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            '   We have to rethrow a ThreadAbort
            Throw

        Catch ex As Exception
            '   Wrap and rethrow the exception object with a DAL-specific 
            '   message
            Throw New System.ApplicationException("clsDbPackage.GetDataSet: " & _
                                                  "Error retrieving data from table " & _
                                                  """Package"": " & ex.Message, ex)

        End Try

    End Function

    ''' -----------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' This method queries the "Package" table to obtain all rows sorted as requested.
    ''' </summary>
    ''' <param name="strOrderBy">Assign the value returned to the "SelectCommand.CommandText" property of a SqlDataAdapter object.
    ''' </param>
    ''' <param name="scConnection">The connection to be used to execute the query.</param>
    ''' -----------------------------------------------------------------------------------------------------------
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlClient.SqlConnection) _
                                          As clsDsPackage

        ' strOrderBy is the only variable text in the query.
        Try

            'Construct the query statement
            Dim strQuery As String = _
                    "SELECT [fldPackageCode], [fldPackageDescription], [fldPackageButtonSet], [fldPackageActive], [fldPackageTare] " & _
                    "FROM [Package]" & _
                    " ORDER BY " & OrderByTerm(strOrderBy)

            'Execute the query to fill a dataset object
            '   Create the command object to do the query
            Using cmdQuery As New SqlClient.SqlCommand(strQuery, scConnection)
                cmdQuery.CommandTimeout = 30

                '   Create a data adapter to retrieve the data into a dataset
                Using daQuery As New SqlClient.SqlDataAdapter(cmdQuery)

                    '   Create the dataset object and retrieve the data using the 
                    '   data adapter
                    GetDataSetSort = New clsDsPackage
                    ' The table name must match the one in clsDsPackage for the typed table to
                    ' receive the rows.
                    daQuery.Fill(GetDataSetSort, "Package")

                End Using

            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            '   We have to rethrow a ThreadAbort
            Throw

        Catch ex As Exception
            '   Wrap and rethrow the exception object with a DAL-specific 
            '   message
            Throw New System.ApplicationException("clsDbPackage.GetDataSet: " & _
                                                  "Error retrieving data from table " & _
                                                  """Package"": " & ex.Message, ex)

        End Try

    End Function

    ''' -----------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' This method uses parameters defined in the calling method to query the "Package"
    ''' table to obtain a subset of rows.
    ''' </summary>
    ''' <param name="scConnection">The connection to be used to execute the query.</param>
    ''' <param name="aspParams">The parameters to be used to filter and select rows.</param>
    ''' -----------------------------------------------------------------------------------------------------------
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, _
                                     ByVal ParamArray aspParams As SqlClient.SqlParameter()) _
                                     As clsDsPackage

        ' The '@' check error is raised inside this Try, so it reaches the caller wrapped a second
        ' time.
        Try

            'Construct the query statement
            Dim strQuery As String = _
                    "SELECT [fldPackageCode], [fldPackageDescription], [fldPackageButtonSet], [fldPackageActive], [fldPackageTare] " & _
                    "FROM [Package]"
            ' With no parameters the WHERE clause is dropped and the whole table is loaded.
            Dim aszQuery As New System.Collections.Generic.List(Of System.String)
            For Each spParam As SqlParameter In aspParams
                'Add the name of a parameter to a query expression for each 
                '   parameter that is defined by the caller
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException( _
                            "Parameter name missing leading '@'. Parameter: " & _
                            spParam.ParameterName)
                Else
                    ' "@fldPackageButtonSet" gives "[fldPackageButtonSet] = @fldPackageButtonSet";
                    ' string values here are compared exactly, not as patterns.
                    aszQuery.Add( _
                            "[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "]" & _
                            " = " & _
                            spParam.ParameterName)
                End If
            Next spParam
            If aszQuery.Count > 0 Then
                'Add a WHERE expression to the query to filter the returned results
                strQuery &= " WHERE " & Join(aszQuery.ToArray, " AND ")
            End If

            'Execute the query to fill a dataset object
            '   Create the command object to do the query
            Using cmdQuery As New SqlClient.SqlCommand(strQuery, scConnection)
                cmdQuery.CommandTimeout = 30
                ' Each SqlParameter joins this command's collection, so callers need new instances
                ' per call.
                cmdQuery.Parameters.AddRange(aspParams)

                '   Create a data adapter to retrieve the data into a dataset
                Using daQuery As New SqlClient.SqlDataAdapter(cmdQuery)

                    '   Create the dataset object and retrieve the data using the 
                    '   data adapter
                    GetDataSet = New clsDsPackage
                    ' When no row matches, the "Package" table is left empty and the dataset is
                    ' still returned.
                    daQuery.Fill(GetDataSet, "Package")

                End Using

            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            '   We have to rethrow a ThreadAbort
            Throw

        Catch ex As Exception
            '   Wrap and rethrow the exception object with a DAL-specific 
            '   message
            Throw New System.ApplicationException("clsDbPackage.GetDataSet: " & _
                                                  "Error retrieving data from table " & _
                                                  """Package"": " & ex.Message, ex)

        End Try

    End Function

    ''' -----------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' This method uses parameters defined in the calling method to query the "Package"
    ''' table to obtain a subset of rows sorted as requested.
    ''' </summary>
    ''' <param name="strOrderBy">Assign the value returned to the "SelectCommand.CommandText" property of a SqlDataAdapter object.
    ''' </param>
    ''' <param name="scConnection">The connection to be used to execute the query.</param>
    ''' <param name="aspParams">The parameters to be used to filter and select rows.</param>
    ''' -----------------------------------------------------------------------------------------------------------
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                         ByVal scConnection As SqlClient.SqlConnection, _
                                         ByVal ParamArray aspParams As SqlClient.SqlParameter()) _
                                         As clsDsPackage

        ' Failures are handled the same way as in the other dataset overloads.
        Try

            'Construct the query statement
            Dim strQuery As String = _
                    "SELECT [fldPackageCode], [fldPackageDescription], [fldPackageButtonSet], [fldPackageActive], [fldPackageTare] " & _
                    "FROM [Package]"
            Dim aszQuery As New System.Collections.Generic.List(Of System.String)
            For Each spParam As SqlParameter In aspParams
                'Add the name of a parameter to a query expression for each 
                '   parameter that is defined by the caller
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException( _
                            "Parameter name missing leading '@'. Parameter: " & _
                            spParam.ParameterName)
                Else
                    ' The name gives both the column and the placeholder, so a trailing '@' would
                    ' also be trimmed from the column.
                    aszQuery.Add( _
                            "[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "]" & _
                            " = " & _
                            spParam.ParameterName)
                End If
            Next spParam
            ' The WHERE clause must come before the ORDER BY that follows. strOrderBy is inserted
            ' verbatim.
            If aszQuery.Count > 0 Then
                'Add a WHERE expression to the query to filter the returned results
                strQuery &= " WHERE " & Join(aszQuery.ToArray, " AND ")
            End If

            'Add the sort expression to the query statement
            strQuery &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Execute the query to fill a dataset object
            '   Create the command object to do the query
            Using cmdQuery As New SqlClient.SqlCommand(strQuery, scConnection)
                cmdQuery.CommandTimeout = 30
                ' The parameters are attached to this command, so each call needs its own
                ' instances.
                cmdQuery.Parameters.AddRange(aspParams)

                '   Create a data adapter to retrieve the data into a dataset
                Using daQuery As New SqlClient.SqlDataAdapter(cmdQuery)

                    '   Create the dataset object and retrieve the data using the 
                    '   data adapter
                    GetDataSetSort = New clsDsPackage
                    daQuery.Fill(GetDataSetSort, "Package")

                End Using

            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            '   We have to rethrow a ThreadAbort
            Throw

        Catch ex As Exception
            '   Wrap and rethrow the exception object with a DAL-specific 
            '   message
            Throw New System.ApplicationException("clsDbPackage.GetDataSet: " & _
                                                  "Error retrieving data from table " & _
                                                  """Package"": " & ex.Message, ex)

        End Try

    End Function

    ''' -----------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' This method uses parameters defined in the calling method to query the "Package"
    ''' table to obtain a subset of rows.
    ''' </summary>
    ''' <param name="scConnection">The connection to be used to execute the query.</param>
    ''' <param name="aspParams">The parameters to be used to filter and select rows.</param>
    ''' -----------------------------------------------------------------------------------------------------------
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
                                          ByVal ParamArray aspParams As SqlParameter()) _
                                          As clsDsPackage

        ' A name without '@' surfaces to the caller as a nested ApplicationException.
        Try

            'Construct the query statement
            Dim strQuery As String = _
                    "SELECT [fldPackageCode], [fldPackageDescription], [fldPackageButtonSet], [fldPackageActive], [fldPackageTare] " & _
                    "FROM [Package]"
            Dim aszQuery As New System.Collections.Generic.List(Of System.String)
            For Each spParam As SqlParameter In aspParams
                'Add the name of a parameter to a query expression for each 
                '   parameter that is defined by the caller
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException( _
                            "Parameter name missing leading '@'. Parameter: " & _
                            spParam.ParameterName)
                Else
                    ' Only String values switch to LIKE, and the caller adds any % or _ wildcards.
                    If TypeOf (spParam.Value) Is String Then
                        aszQuery.Add( _
                                "[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "]" & _
                                " LIKE " & _
                                spParam.ParameterName)

                    Else
                        aszQuery.Add( _
                                "[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "]" & _
                                " = " & _
                                spParam.ParameterName)

                    End If
                End If
            Next spParam
            ' All conditions must hold. With no parameters, every row is loaded.
            If aszQuery.Count > 0 Then
                'Add a WHERE expression to the query to filter the returned results
                strQuery &= " WHERE " & Join(aszQuery.ToArray, " AND ")
            End If

            'Execute the query to fill a dataset object
            '   Create the command object to do the query
            Using cmdQuery As New SqlClient.SqlCommand(strQuery, scConnection)
                cmdQuery.CommandTimeout = 30
                ' SqlParameter objects cannot be shared with another command's collection.
                cmdQuery.Parameters.AddRange(aspParams)

                '   Create a data adapter to retrieve the data into a dataset
                Using daQuery As New SqlClient.SqlDataAdapter(cmdQuery)

                    '   Create the dataset object and retrieve the data using the 
                    '   data adapter
                    GetDataSetLike = New clsDsPackage
                    daQuery.Fill(GetDataSetLike, "Package")

                End Using

            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            '   We have to rethrow a ThreadAbort
            Throw

        Catch ex As Exception
            '   Wrap and rethrow the exception object with a DAL-specific 
            '   message
            Throw New System.ApplicationException("clsDbPackage.GetDataSet: " & _
                                                  "Error retrieving data from table " & _
                                                  """Package"": " & ex.Message, ex)

        End Try

    End Function

    ''' -----------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' This method uses parameters defined in the calling method to query the "Package"
    ''' table to obtain a subset of rows sorted as requested.
    ''' </summary>
    ''' <param name="strOrderBy">Assign the value returned to the "SelectCommand.CommandText" property of a SqlDataAdapter object.
    ''' </param>
    ''' <param name="scConnection">The connection to be used to execute the query.</param>
    ''' <param name="aspParams">The parameters to be used to filter and select rows.</param>
    ''' -----------------------------------------------------------------------------------------------------------
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlConnection, _
                                          ByVal ParamArray aspParams As SqlParameter()) _
                                          As clsDsPackage

        ' Handlers and wrapping are the same as in the other overloads.
        Try

            'Construct the query statement
            Dim strQuery As String = _
                    "SELECT [fldPackageCode], [fldPackageDescription], [fldPackageButtonSet], [fldPackageActive], [fldPackageTare] " & _
                    "FROM [Package]"
            Dim aszQuery As New System.Collections.Generic.List(Of System.String)
            For Each spParam As SqlParameter In aspParams
                'Add the name of a parameter to a query expression for each 
                '   parameter that is defined by the caller
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException( _
                            "Parameter name missing leading '@'. Parameter: " & _
                            spParam.ParameterName)
                Else
                    ' A String value is used as a LIKE pattern; any other value, including Nothing
                    ' and DBNull, uses =.
                    If TypeOf (spParam.Value) Is String Then
                        aszQuery.Add( _
                                "[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "]" & _
                                " LIKE " & _
                                spParam.ParameterName)

                    Else
                        aszQuery.Add( _
                                "[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "]" & _
                                " = " & _
                                spParam.ParameterName)

                    End If
                End If
            Next spParam
            ' The WHERE clause must precede the appended ORDER BY. An empty strOrderBy leaves the
            ' rows unsorted.
            If aszQuery.Count > 0 Then
                'Add a WHERE expression to the query to filter the returned results
                strQuery &= " WHERE " & Join(aszQuery.ToArray, " AND ")
            End If

            'Add the sort expression to the query statement
            strQuery &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Execute the query to fill a dataset object
            '   Create the command object to do the query
            Using cmdQuery As New SqlClient.SqlCommand(strQuery, scConnection)
                cmdQuery.CommandTimeout = 30
                ' Each call needs fresh SqlParameter instances.
                cmdQuery.Parameters.AddRange(aspParams)

                '   Create a data adapter to retrieve the data into a dataset
                Using daQuery As New SqlClient.SqlDataAdapter(cmdQuery)

                    '   Create the dataset object and retrieve the data using the 
                    '   data adapter
                    GetDataSetLikeSort = New clsDsPackage
                    daQuery.Fill(GetDataSetLikeSort, "Package")

                End Using

            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            '   We have to rethrow a ThreadAbort
            Throw

        Catch ex As Exception
            '   Wrap and rethrow the exception object with a DAL-specific 
            '   message
            Throw New System.ApplicationException("clsDbPackage.GetDataSet: " & _
                                                  "Error retrieving data from table " & _
                                                  """Package"": " & ex.Message, ex)

        End Try

    End Function

    ''' -----------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' This method uses an input parameter defined in the calling method to query the "Package"
    ''' table to obtain a subset of rows.
    ''' </summary>
    ''' <param name="strfldPackageCode">The value to be used to select rows.</param>
    ''' <param name="scConnection">The connection to be used to execute the query.</param>
    ''' -----------------------------------------------------------------------------------------------------------
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, _
                                      ByVal strfldPackageCode As System.String) _
                                      As clsDsPackage

        ' A Nothing code makes the command fail rather than return all rows.
        Try

            'Construct the query statement
            Dim strQuery As String = _
                    "SELECT [fldPackageCode], [fldPackageDescription], [fldPackageButtonSet], [fldPackageActive], [fldPackageTare] " & _
                    "FROM [Package] " & _
                    "WHERE [fldPackageCode] = @fldPackageCode"

            'Execute the query to fill a dataset object
            '   Create the command object to do the query
            Using cmdQuery As New SqlClient.SqlCommand(strQuery, scConnection)
                cmdQuery.CommandTimeout = 30
                ' The type is inferred as NVarChar from the String value.
                cmdQuery.Parameters.AddWithValue("@fldPackageCode", _
                                                strfldPackageCode)

                '   Create a data adapter to retrieve the data into a dataset
                Using daQuery As New SqlClient.SqlDataAdapter(cmdQuery)

                    '   Create the dataset object and retrieve the data using the 
                    '   data adapter
                    GetDataSet = New clsDsPackage
                    daQuery.Fill(GetDataSet, "Package")

                End Using

            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            '   We have to rethrow a ThreadAbort
            Throw

        Catch ex As Exception
            '   Wrap and rethrow the exception object with a DAL-specific 
            '   message
            Throw New System.ApplicationException("clsDbPackage.GetDataSet: " & _
                                                  "Error retrieving data from table " & _
                                                  """Package"": " & ex.Message, ex)

        End Try

    End Function

    ''' -----------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' This method uses an input parameter defined in the calling method to query the "Package"
    ''' table to obtain a subset of rows sorted as requested.
    ''' </summary>
    ''' <param name="strOrderBy">Assign the value returned to the "SelectCommand.CommandText" property of a SqlDataAdapter object.
    ''' </param>
    ''' <param name="strfldPackageCode">The value to be used to select rows.</param>
    ''' <param name="scConnection">The connection to be used to execute the query.</param>
    ''' -----------------------------------------------------------------------------------------------------------
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlClient.SqlConnection, _
                                          ByVal strfldPackageCode As System.String) _
                                          As clsDsPackage

        ' Only the sort text varies; it is placed after the fixed WHERE clause unchanged.
        Try

            'Construct the query statement
            Dim strQuery As String = _
                    "SELECT [fldPackageCode], [fldPackageDescription], [fldPackageButtonSet], [fldPackageActive], [fldPackageTare] " & _
                    "FROM [Package] " & _
                    "WHERE [fldPackageCode] = @fldPackageCode" & _
                    " ORDER BY " & OrderByTerm(strOrderBy)

            'Execute the query to fill a dataset object
            '   Create the command object to do the query
            Using cmdQuery As New SqlClient.SqlCommand(strQuery, scConnection)
                cmdQuery.CommandTimeout = 30
                ' A Nothing code leaves the parameter unsupplied, and the command is rejected.
                cmdQuery.Parameters.AddWithValue("@fldPackageCode", _
                                                strfldPackageCode)

                '   Create a data adapter to retrieve the data into a dataset
                Using daQuery As New SqlClient.SqlDataAdapter(cmdQuery)

                    '   Create the dataset object and retrieve the data using the 
                    '   data adapter
                    GetDataSetSort = New clsDsPackage
                    daQuery.Fill(GetDataSetSort, "Package")

                End Using

            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            '   We have to rethrow a ThreadAbort
            Throw

        Catch ex As Exception
            '   Wrap and rethrow the exception object with a DAL-specific 
            '   message
            Throw New System.ApplicationException("clsDbPackage.GetDataSet: " & _
                                                  "Error retrieving data from table " & _
                                                  """Package"": " & ex.Message, ex)

        End Try

    End Function

    ''' -----------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' This method uses an input parameter defined in the calling method to query the "Package"
    ''' table to obtain one row.
    ''' </summary>
    ''' <param name="strfldPackageCode">The value to be used to select rows.</param>
    ''' <param name="scConnection">The connection to be used to execute the query.</param>
    ''' -----------------------------------------------------------------------------------------------------------
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, _
                                     ByVal strfldPackageCode As System.String) _
                                     As clsDsPackage

        ' A Nothing code fails and is wrapped under the GetRecord prefix.
        Try

            'Construct the query statement
            Dim strQuery As String = _
                    "SELECT [fldPackageCode], [fldPackageDescription], [fldPackageButtonSet], [fldPackageActive], [fldPackageTare] " & _
                    "FROM [Package] " & _
                    "WHERE [fldPackageCode] = @fldPackageCode"

            'Execute the query to fill a dataset object
            '   Create the command object to do the query
            Using cmdQuery As New SqlClient.SqlCommand(strQuery, scConnection)
                cmdQuery.CommandTimeout = 30
                ' The code is compared with =, so wildcard characters in it are matched literally.
                cmdQuery.Parameters.AddWithValue("@fldPackageCode", _
                                                strfldPackageCode)

                '   Create a data adapter to retrieve the data into a dataset
                Using daQuery As New SqlClient.SqlDataAdapter(cmdQuery)

                    '   Create the dataset object and retrieve the data using the 
                    '   data adapter
                    GetRecord = New clsDsPackage
                    ' Every row whose code matches is loaded; nothing here stops after one row.
                    daQuery.Fill(GetRecord, "Package")

                End Using

            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            '   We have to rethrow a ThreadAbort
            Throw

        Catch ex As Exception
            '   Wrap and rethrow the exception object with a DAL-specific 
            '   message
            Throw New System.ApplicationException("clsDbPackage.GetRecord: " & _
                                                  "Error retrieving data from table " & _
                                                  """Package"": " & ex.Message, ex)

        End Try

    End Function

    ''' -----------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' This method uses parameters defined in the calling method to query the "Package"
    ''' table to obtain a one row.
    ''' </summary>
    ''' <param name="scConnection">The connection to be used to execute the query.</param>
    ''' <param name="aspParams">The parameters to be used to filter and select rows.</param>
    ''' -----------------------------------------------------------------------------------------------------------
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, _
                                     ByVal ParamArray aspParams As SqlClient.SqlParameter()) _
                                     As clsDsPackage

        ' The '@' check error is wrapped again under the GetRecord prefix.
        Try

            'Construct the query statement
            Dim strQuery As String = _
                    "SELECT [fldPackageCode], [fldPackageDescription], [fldPackageButtonSet], [fldPackageActive], [fldPackageTare] " & _
                    "FROM [Package]"
            Dim aszQuery As New System.Collections.Generic.List(Of System.String)
            For Each spParam As SqlParameter In aspParams
                'Add the name of a parameter to a query expression for each 
                '   parameter that is defined by the caller
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException( _
                            "Parameter name missing leading '@'. Parameter: " & _
                            spParam.ParameterName)
                Else
                    ' String values are compared exactly here; GetRecordLike is the pattern
                    ' variant.
                    aszQuery.Add( _
                            "[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "]" & _
                            " = " & _
                            spParam.ParameterName)
                End If
            Next spParam
            If aszQuery.Count > 0 Then
                'Add a WHERE expression to the query to filter the returned results
                strQuery &= " WHERE " & Join(aszQuery.ToArray, " AND ")
            End If

            'Execute the query to fill a dataset object
            '   Create the command object to do the query
            Using cmdQuery As New SqlClient.SqlCommand(strQuery, scConnection)
                cmdQuery.CommandTimeout = 30
                ' The parameter objects become owned by this command's collection, so each call
                ' needs new ones.
                cmdQuery.Parameters.AddRange(aspParams)

                '   Create a data adapter to retrieve the data into a dataset
                Using daQuery As New SqlClient.SqlDataAdapter(cmdQuery)

                    '   Create the dataset object and retrieve the data using the 
                    '   data adapter
                    GetRecord = New clsDsPackage
                    ' Nothing here limits the result to one row. Every row matching all parameters
                    ' is loaded, and with no parameters that is the whole of [Package].
                    daQuery.Fill(GetRecord, "Package")

                End Using

            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            '   We have to rethrow a ThreadAbort
            Throw

        Catch ex As Exception
            '   Wrap and rethrow the exception object with a DAL-specific 
            '   message
            Throw New System.ApplicationException("clsDbPackage.GetRecord: " & _
                                                  "Error retrieving data from table " & _
                                                  """Package"": " & ex.Message, ex)

        End Try

    End Function

    ''' -----------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' This method uses parameters defined in the calling method to query the "Package"
    ''' table to obtain a one row.
    ''' </summary>
    ''' <param name="scConnection">The connection to be used to execute the query.</param>
    ''' <param name="aspParams">The parameters to be used to filter and select rows.</param>
    ''' -----------------------------------------------------------------------------------------------------------
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
                                         ByVal ParamArray aspParams As SqlParameter()) _
                                         As clsDsPackage

        ' Handlers and wrapping are the same as in GetRecord.
        Try

            'Construct the query statement
            Dim strQuery As String = _
                    "SELECT [fldPackageCode], [fldPackageDescription], [fldPackageButtonSet], [fldPackageActive], [fldPackageTare] " & _
                    "FROM [Package]"
            Dim aszQuery As New System.Collections.Generic.List(Of System.String)
            For Each spParam As SqlParameter In aspParams
                'Add the name of a parameter to a query expression for each 
                '   parameter that is defined by the caller
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException( _
                            "Parameter name missing leading '@'. Parameter: " & _
                            spParam.ParameterName)
                Else
                    ' A String value becomes a LIKE pattern exactly as given; other types use =.
                    If TypeOf (spParam.Value) Is String Then
                        aszQuery.Add( _
                                "[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "]" & _
                                " LIKE " & _
                                spParam.ParameterName)

                    Else
                        aszQuery.Add( _
                                "[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "]" & _
                                " = " & _
                                spParam.ParameterName)

                    End If
                End If
            Next spParam
            If aszQuery.Count > 0 Then
                'Add a WHERE expression to the query to filter the returned results
                strQuery &= " WHERE " & Join(aszQuery.ToArray, " AND ")
            End If

            'Execute the query to fill a dataset object
            '   Create the command object to do the query
            Using cmdQuery As New SqlClient.SqlCommand(strQuery, scConnection)
                cmdQuery.CommandTimeout = 30
                ' Each call needs fresh SqlParameter instances.
                cmdQuery.Parameters.AddRange(aspParams)

                '   Create a data adapter to retrieve the data into a dataset
                Using daQuery As New SqlClient.SqlDataAdapter(cmdQuery)

                    '   Create the dataset object and retrieve the data using the 
                    '   data adapter
                    GetRecordLike = New clsDsPackage
                    ' Every row matching all conditions is loaded, and with no parameters that is
                    ' the whole table.
                    daQuery.Fill(GetRecordLike, "Package")

                End Using

            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            '   We have to rethrow a ThreadAbort
            Throw

        Catch ex As Exception
            '   Wrap and rethrow the exception object with a DAL-specific 
            '   message
            Throw New System.ApplicationException("clsDbPackage.GetRecord: " & _
                                                  "Error retrieving data from table " & _
                                                  """Package"": " & ex.Message, ex)

        End Try

    End Function

    ''' -----------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' This method uses a SqlTransaction object to query the "Package"
    ''' table and returns the first row.
    ''' If no data is found, Nothing is returned.
    ''' </summary>
    ''' <param name="scConnection">The connection to be used to execute the query.</param>
    ''' <param name="stTransaction">The transaction to be used to execute the query.</param>
    ''' -----------------------------------------------------------------------------------------------------------
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
                                      ByVal stTransaction As SqlClient.SqlTransaction) As clsDrPackage

        'Create a default return value
        GetDataRow = Nothing

        ' There is no WHERE and no ORDER BY. SQL Server guarantees no row order, so "first row"
        ' means whichever row comes back first. The whole table is read to get it.
        Try

            'Construct the query statement
            Dim strQuery As String = _
                    "SELECT [fldPackageCode], [fldPackageDescription], [fldPackageButtonSet], [fldPackageActive], [fldPackageTare] " & _
                    "FROM [Package]"
            'Execute the query to fill a DataTable object
            '   Create the command object to do the query
            Using cmdQuery As New SqlClient.SqlCommand(strQuery, scConnection, stTransaction)
                ' The command carries stTransaction because SqlClient rejects a command on a
                ' connection with a pending local transaction unless the command uses that
                ' transaction. stTransaction must belong to scConnection. An open transaction
                ' means the connection is open, so Fill leaves it open.
                cmdQuery.CommandTimeout = 30
                '   Create a DataAdapter to retrieve the data into a DataTable
                Using daQuery As New SqlClient.SqlDataAdapter(cmdQuery)
                    '   Create the row object and retrieve the data using the 
                    '   dataadapter
                    Using dtResults As New clsDtPackage
                        ' The returned row stays a member of dtResults, a table created inside
                        ' this method, not one the caller owns.
                        daQuery.Fill(dtResults)
                        ' With zero rows the Nothing set at the top is returned, so callers must
                        ' test for Nothing before using the row.
                        If dtResults.Rows.Count > 0 Then
                            ' This cast succeeds only if clsDtPackage creates its rows as
                            ' clsDrPackage. Otherwise the InvalidCastException is wrapped by the
                            ' general handler below.
                            GetDataRow = CType(dtResults.Rows(0), clsDrPackage)
                        End If
                    End Using
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            '   We have to rethrow a ThreadAbort
            Throw

        Catch ex As Exception
            '   Wrap and rethrow the exception object with a DAL-specific 
            '   message
            Throw New System.ApplicationException("clsDbPackage.GetDataRow: " & _
                                                  "Error retrieving data from table " & _
                                                  """Package"": " & ex.Message, ex)

        End Try

    End Function

#End Region

End Class
