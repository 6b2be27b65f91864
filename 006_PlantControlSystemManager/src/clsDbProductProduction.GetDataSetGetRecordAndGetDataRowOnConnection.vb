' Reads rows from the ProductProduction table with SqlClient, and every query selects the same
' nine columns, differing only in how its WHERE and ORDER BY parts are built. The GetDataSet and
' GetRecord overloads open their own connection from Connection.PcsConnectionString and fill a new
' clsDsProductProduction. The GetDataRow overloads run on a connection the caller supplies and
' return only the first row as a clsDrProductProduction, or Nothing. In the ParamArray overloads
' each parameter name becomes a column filter, so "@fldProductProductionMachine" filters
' [fldProductProductionMachine]; the Like overloads test String values with LIKE and all other
' values with =. Any failure other than a thread abort is rethrown as an ApplicationException that
' names the method group and keeps the original exception as InnerException.
Partial Friend NotInheritable Class clsDbProductProduction

#Region "Methods"

#Region "GetDataSet"
    ''' <summary>
    ''' This method uses an SQL query on the database to gets a set of data
    '''     from the ProductProduction table into a clsDsProductProduction object. 
    ''' </summary>
    ''' <returns>A clsDsProductProduction object filled with data</returns>
    Friend Overloads Shared Function GetDataSetSort( _
                            ByVal strOrderBy As String) _
                            As clsDsProductProduction
        ' Left unassigned here; the Return at the end is reached only after Fill has run, because
        ' every failure inside the Try leaves the method through a Throw.
        Dim dsProductProduction As clsDsProductProduction
        Try
            Dim strSQL As String
            ' strOrderBy is appended exactly as given, so it must be valid ORDER BY text such as
            ' "[fldProductCode], [fldProductProductionMachine] DESC".
            strSQL = "SELECT" & _
                " [fldProductCode]" & _
                ", [fldProductProductionMachine]" & _
                ", [fldProductProductionPackedQTY]" & _
                ", [fldProductProductionPackedWeight]" & _
                ", [fldProductProductionPackets]" & _
                ", [fldProductProductionTargetQTY]" & _
                ", [fldProductProductionTargetWGT]" & _
                ", [fldProductProductionPicked]" & _
                ", [fldProductProductionConfigCode]" & _
                " FROM [ProductProduction]" & _
                " ORDER BY " & OrderByTerm(strOrderBy)

            ' The connection exists only for this call, and Using disposes it even when Open or
            ' Fill throws, so the error path also gives the connection back.
            Using scConnection As New SqlClient.SqlConnection( _
                                        Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    ' Thirty seconds is the limit for the query to run on the server; a slower
                    ' query raises a timeout SqlException, which the general Catch below wraps.
                    scCommand.CommandTimeout = 30
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        dsProductProduction = New clsDsProductProduction
                        ' Fill loads the result into the dataset table named "ProductProduction".
                        ' A query with no matching rows still returns the dataset, with that table
                        ' empty rather than Nothing.
                        sdaDataAdapter.Fill(dsProductProduction, "ProductProduction")
                    End Using
                End Using
                ' The explicit Close hands the connection back as soon as the data is read; End
                ' Using would also close it, including on the exception path.
                scConnection.Close()
            End Using
        Catch Exp As Threading.ThreadAbortException
            ' Do nothing here, a Thread.Abort method has been called from some where to close form being filled.
            Throw
        Catch Exp As Exception
            ' Any other failure, such as a SqlException or unusable ORDER BY text, is wrapped
            ' here, so callers catch one exception type whose Message names the table and whose
            ' InnerException holds the cause. The ThreadAbortException Catch must stay above this
            ' one, because VB runs only the first Catch that matches and this one would otherwise
            ' wrap the abort.
            Throw New ApplicationException("clsDbProductProduction.GetDataSet: Error retrieving data from table ""ProductProduction"": " & _
                Exp.Message, Exp)
        End Try

        Return dsProductProduction

    End Function
    ''' <summary>
    ''' This method uses an SQL query on the database to gets a set of data
    '''     from the ProductProduction table into a clsDsProductProduction object. 
    ''' </summary>
    ''' <returns>A clsDsProductProduction object filled with data</returns>
    Friend Overloads Shared Function GetDataSet( _
                                         ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
                                         As clsDsProductProduction
        Dim dsProductProduction As clsDsProductProduction
        Dim strSQL As String
        ' Holds one "[column] = @name" term per parameter, so the terms can be joined with AND
        ' once every name has been checked.
        Dim alParameters As New List(Of String)
        Try
            strSQL = "SELECT" & _
                " [fldProductCode]" & _
                ", [fldProductProductionMachine]" & _
                ", [fldProductProductionPackedQTY]" & _
                ", [fldProductProductionPackedWeight]" & _
                ", [fldProductProductionPackets]" & _
                ", [fldProductProductionTargetQTY]" & _
                ", [fldProductProductionTargetWGT]" & _
                ", [fldProductProductionPicked]" & _
                ", [fldProductProductionConfigCode]" & _
                " FROM [ProductProduction]"
            ' With no parameters the loop does nothing, no WHERE clause is added, and every row of
            ' the table is loaded.
            For Each spParameter As SqlClient.SqlParameter In aspParams
                ' Names are checked before anything touches the database. This Throw is inside the
                ' Try, so it reaches the caller wrapped by the general Catch, with this text after
                ' the "Error retrieving data" prefix.
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                ' The column name is the parameter name with '@' trimmed from both ends, so
                ' "@fldProductCode" gives "[fldProductCode] = @fldProductCode". Each parameter
                ' must therefore be named exactly after a ProductProduction column, or SQL Server
                ' rejects the query with an invalid column error.
                alParameters.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
            Next
            If alParameters.Count > 0 Then
                ' With @fldProductCode and @fldProductProductionMachine this appends " WHERE
                ' [fldProductCode] = @fldProductCode AND [fldProductProductionMachine] =
                ' @fldProductProductionMachine".
                strSQL &= " WHERE " & Join(alParameters.ToArray, " AND ")
            End If

            Using scConnection As New SqlClient.SqlConnection( _
                                            Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The same SqlParameter objects that named the filters also supply the values,
                    ' so the names in the SQL text and in the collection match. A SqlParameter can
                    ' sit in only one parameter collection, so passing the same objects to a later
                    ' call can fail.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        dsProductProduction = New clsDsProductProduction
                        sdaDataAdapter.Fill(dsProductProduction, "ProductProduction")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch Exp As Threading.ThreadAbortException
            ' Do nothing here, a Thread.Abort method has been called from some where to close form being filled.
            Throw
        Catch Exp As Exception
            ' Filter errors, such as a name without its leading '@', also end up here and carry
            ' the same GetDataSet prefix as database errors.
            Throw New ApplicationException("clsDbProductProduction.GetDataSet: Error retrieving data from table ""ProductProduction"": " & _
                Exp.Message, Exp)
        End Try

        Return dsProductProduction

    End Function
    ''' <summary>
    ''' This method uses an SQL query on the database to gets a set of data
    '''     from the ProductProduction table into a clsDsProductProduction object. 
    ''' </summary>
    ''' <returns>A clsDsProductProduction object filled with data</returns>
    Friend Overloads Shared Function GetDataSetSort( _
                                         ByVal strOrderBy As String, _
                                         ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
                                         As clsDsProductProduction
        Dim dsProductProduction As clsDsProductProduction
        Dim strSQL As String
        Dim alParameters As New List(Of String)
        Try
            strSQL = "SELECT" & _
                " [fldProductCode]" & _
                ", [fldProductProductionMachine]" & _
                ", [fldProductProductionPackedQTY]" & _
                ", [fldProductProductionPackedWeight]" & _
                ", [fldProductProductionPackets]" & _
                ", [fldProductProductionTargetQTY]" & _
                ", [fldProductProductionTargetWGT]" & _
                ", [fldProductProductionPicked]" & _
                ", [fldProductProductionConfigCode]" & _
                " FROM [ProductProduction]"
            ' Filters are built as in the unsorted ParamArray GetDataSet: each "@name" becomes an
            ' equality test on the column of the same name.
            For Each spParameter As SqlClient.SqlParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                alParameters.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
            Next
            If alParameters.Count > 0 Then
                strSQL &= " WHERE " & Join(alParameters.ToArray, " AND ")
            End If
            ' ORDER BY goes after the optional WHERE clause because SQL requires that order. With
            ' no parameters the statement is the plain SELECT followed by the ORDER BY. The sort
            ' text becomes part of the statement itself, while filter values are bound as
            ' parameters.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlClient.SqlConnection( _
                                            Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' Parameters are added only after the SQL text is complete; their order in the
                    ' collection doesn't matter, because SqlClient matches them to the text by
                    ' name.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        dsProductProduction = New clsDsProductProduction
                        sdaDataAdapter.Fill(dsProductProduction, "ProductProduction")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch Exp As Threading.ThreadAbortException
            ' Do nothing here, a Thread.Abort method has been called from some where to close form being filled.
            Throw
        Catch Exp As Exception
            ' All sorted and unsorted GetDataSet overloads share this message prefix.
            Throw New ApplicationException("clsDbProductProduction.GetDataSet: Error retrieving data from table ""ProductProduction"": " & _
                Exp.Message, Exp)
        End Try

        Return dsProductProduction

    End Function
    ''' <summary>
    ''' This method uses an SQL query on the database to gets a set of data
    '''     from the ProductProduction table into a clsDsProductProduction object. 
    ''' </summary>
    ''' <returns>A clsDsProductProduction object filled with data</returns>
    Friend Overloads Shared Function GetDataSetLike( _
                                         ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
                                         As clsDsProductProduction
        Dim dsProductProduction As clsDsProductProduction
        Dim strSQL As String
        Dim alParameters As New List(Of String)
        Try
            strSQL = "SELECT" & _
                " [fldProductCode]" & _
                ", [fldProductProductionMachine]" & _
                ", [fldProductProductionPackedQTY]" & _
                ", [fldProductProductionPackedWeight]" & _
                ", [fldProductProductionPackets]" & _
                ", [fldProductProductionTargetQTY]" & _
                ", [fldProductProductionTargetWGT]" & _
                ", [fldProductProductionPicked]" & _
                ", [fldProductProductionConfigCode]" & _
                " FROM [ProductProduction]"
            For Each spParameter As SqlClient.SqlParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                ' The choice depends on the runtime type of Value. A String becomes a LIKE test,
                ' so wildcards the caller puts in it take effect: "AB%" for @fldProductCode
                ' matches every code starting with "AB". Numbers, dates and other types keep an
                ' exact = test, and so does a Value of Nothing or DBNull, since neither is a
                ' String.
                If TypeOf spParameter.Value Is String Then
                    alParameters.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParameter.ParameterName)
                Else
                    alParameters.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
                End If
            Next
            If alParameters.Count > 0 Then
                ' For @fldProductCode = "AB%" and an Integer @fldProductProductionPicked = 1 this
                ' gives " WHERE [fldProductCode] LIKE @fldProductCode AND
                ' [fldProductProductionPicked] = @fldProductProductionPicked".
                strSQL &= " WHERE " & Join(alParameters.ToArray, " AND ")
            End If

            Using scConnection As New SqlClient.SqlConnection( _
                                            Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The pattern travels as a parameter value, so SQL Server reads the wildcards
                    ' from the bound value, not from the statement text.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        dsProductProduction = New clsDsProductProduction
                        sdaDataAdapter.Fill(dsProductProduction, "ProductProduction")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch Exp As Threading.ThreadAbortException
            ' Do nothing here, a Thread.Abort method has been called from some where to close form being filled.
            Throw
        Catch Exp As Exception
            ' Like filters fail the same way as equality filters and share the GetDataSet prefix.
            Throw New ApplicationException("clsDbProductProduction.GetDataSet: Error retrieving data from table ""ProductProduction"": " & _
                Exp.Message, Exp)
        End Try

        Return dsProductProduction

    End Function
    ''' <summary>
    ''' This method uses an SQL query on the database to gets a set of data
    '''     from the ProductProduction table into a clsDsProductProduction object. 
    ''' </summary>
    ''' <returns>A clsDsProductProduction object filled with data</returns>
    Friend Overloads Shared Function GetDataSetLikeSort( _
                                         ByVal strOrderBy As String, _
                                         ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
                                         As clsDsProductProduction
        Dim dsProductProduction As clsDsProductProduction
        Dim strSQL As String
        Dim alParameters As New List(Of String)
        Try
            strSQL = "SELECT" & _
                " [fldProductCode]" & _
                ", [fldProductProductionMachine]" & _
                ", [fldProductProductionPackedQTY]" & _
                ", [fldProductProductionPackedWeight]" & _
                ", [fldProductProductionPackets]" & _
                ", [fldProductProductionTargetQTY]" & _
                ", [fldProductProductionTargetWGT]" & _
                ", [fldProductProductionPicked]" & _
                ", [fldProductProductionConfigCode]" & _
                " FROM [ProductProduction]"
            For Each spParameter As SqlClient.SqlParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                ' Same LIKE rule as GetDataSetLike. Every '%' or '_' inside a String value is read
                ' as a wildcard, so such a value can match more rows than its literal text.
                If TypeOf spParameter.Value Is String Then
                    alParameters.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParameter.ParameterName)
                Else
                    alParameters.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
                End If
            Next
            If alParameters.Count > 0 Then
                strSQL &= " WHERE " & Join(alParameters.ToArray, " AND ")
            End If
            ' The sort is appended after the mixed LIKE and = terms, which keeps the statement
            ' valid whether or not any filter was added.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)


            Using scConnection As New SqlClient.SqlConnection( _
                                            Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        dsProductProduction = New clsDsProductProduction
                        sdaDataAdapter.Fill(dsProductProduction, "ProductProduction")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch Exp As Threading.ThreadAbortException
            ' Do nothing here, a Thread.Abort method has been called from some where to close form being filled.
            Throw
        Catch Exp As Exception
            ' Wraps filter-building and database errors alike, under the shared GetDataSet prefix.
            Throw New ApplicationException("clsDbProductProduction.GetDataSet: Error retrieving data from table ""ProductProduction"": " & _
                Exp.Message, Exp)
        End Try

        Return dsProductProduction

    End Function
    ''' <summary>
    ''' This method uses an SQL query on the database to gets a set of data
    '''     from the ProductProduction table into a clsDsProductProduction object. 
    ''' </summary>
    ''' <returns>A clsDsProductProduction object filled with data</returns>
    Friend Overloads Shared Function GetDataSet( _
                                        ByVal strfldProductCode As String, _
                                        ByVal strfldProductProductionMachine As String) _
                                        As clsDsProductProduction
        Dim dsProductProduction As clsDsProductProduction
        Try
            Dim strSQL As String
            ' Runs the same fixed two-key query as GetRecord(String, String), and only the error
            ' prefix differs. Names and values are set in this method, so the '@' check of the
            ' ParamArray overloads isn't needed.
            strSQL = "SELECT" & _
                " [fldProductCode]" & _
                ", [fldProductProductionMachine]" & _
                ", [fldProductProductionPackedQTY]" & _
                ", [fldProductProductionPackedWeight]" & _
                ", [fldProductProductionPackets]" & _
                ", [fldProductProductionTargetQTY]" & _
                ", [fldProductProductionTargetWGT]" & _
                ", [fldProductProductionPicked]" & _
                ", [fldProductProductionConfigCode]" & _
                " FROM [ProductProduction]" & _
                " WHERE [fldProductCode] = @fldProductCode" & _
                " AND [fldProductProductionMachine] = @fldProductProductionMachine"

            Using scConnection As New SqlClient.SqlConnection( _
                                        Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the .NET String and sends it as
                    ' NVarChar. If an argument is Nothing, the parameter has no value, and SQL
                    ' Server rejects the query for a parameter that was not supplied; the caller
                    ' sees this as the wrapped ApplicationException.
                    scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                    scCommand.Parameters.AddWithValue("@fldProductProductionMachine", strfldProductProductionMachine)
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        dsProductProduction = New clsDsProductProduction
                        sdaDataAdapter.Fill(dsProductProduction, "ProductProduction")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch Exp As Threading.ThreadAbortException
            ' Do nothing here, a Thread.Abort method has been called from some where to close form being filled.
            Throw
        Catch Exp As Exception
            ' Errors from the two-key query carry the GetDataSet prefix, while the same query run
            ' through GetRecord reports GetRecord.
            Throw New ApplicationException("clsDbProductProduction.GetDataSet: Error retrieving data from table ""ProductProduction"": " & _
                Exp.Message, Exp)
        End Try

        Return dsProductProduction

    End Function
    ''' <summary>
    ''' This method uses an SQL query on the database to gets a set of data
    '''     from the ProductProduction table into a clsDsProductProduction object. 
    ''' </summary>
    ''' <returns>A clsDsProductProduction object filled with data</returns>
    Friend Overloads Shared Function GetDataSetSort( _
                                        ByVal strOrderBy As String, _
                                        ByVal strfldProductCode As String, _
                                        ByVal strfldProductProductionMachine As String) _
                                        As clsDsProductProduction
        Dim dsProductProduction As clsDsProductProduction
        Try
            Dim strSQL As String
            ' The two key values are bound as parameters, while the result of OrderByTerm becomes
            ' part of the statement after the fixed WHERE clause.
            strSQL = "SELECT" & _
                " [fldProductCode]" & _
                ", [fldProductProductionMachine]" & _
                ", [fldProductProductionPackedQTY]" & _
                ", [fldProductProductionPackedWeight]" & _
                ", [fldProductProductionPackets]" & _
                ", [fldProductProductionTargetQTY]" & _
                ", [fldProductProductionTargetWGT]" & _
                ", [fldProductProductionPicked]" & _
                ", [fldProductProductionConfigCode]" & _
                " FROM [ProductProduction]" & _
                " WHERE [fldProductCode] = @fldProductCode" & _
                " AND [fldProductProductionMachine] = @fldProductProductionMachine" & _
                " ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlClient.SqlConnection( _
                                        Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' Both parameter names must match the placeholders in the fixed SQL text
                    ' above; renaming one without the other leaves a placeholder with no value.
                    scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                    scCommand.Parameters.AddWithValue("@fldProductProductionMachine", strfldProductProductionMachine)
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        dsProductProduction = New clsDsProductProduction
                        sdaDataAdapter.Fill(dsProductProduction, "ProductProduction")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch Exp As Threading.ThreadAbortException
            ' Do nothing here, a Thread.Abort method has been called from some where to close form being filled.
            Throw
        Catch Exp As Exception
            ' Shares the GetDataSet prefix with the other sorted overloads.
            Throw New ApplicationException("clsDbProductProduction.GetDataSet: Error retrieving data from table ""ProductProduction"": " & _
                Exp.Message, Exp)
        End Try

        Return dsProductProduction

    End Function

#End Region

#Region "GetRecord"
    ''' <summary>
    ''' This method uses an SQL query on the database to gets a specific record
    '''     from the ProductProduction table into a clsDsProductProduction object. 
    ''' </summary>
    ''' <returns>A clsDsProductProduction object filled with a record</returns>
    Friend Overloads Shared Function GetRecord( _
                                           ByVal strfldProductCode As String, _
                                           ByVal strfldProductProductionMachine As String) _
                                           As clsDsProductProduction
        Dim dsProductProduction As clsDsProductProduction
        Try
            Dim strSQL As String
            ' The result is a dataset, not a single row: if several rows share this code and
            ' machine pair, all of them are loaded, and if none does, the table is empty.
            strSQL = "SELECT" & _
                " [fldProductCode]" & _
                ", [fldProductProductionMachine]" & _
                ", [fldProductProductionPackedQTY]" & _
                ", [fldProductProductionPackedWeight]" & _
                ", [fldProductProductionPackets]" & _
                ", [fldProductProductionTargetQTY]" & _
                ", [fldProductProductionTargetWGT]" & _
                ", [fldProductProductionPicked]" & _
                ", [fldProductProductionConfigCode]" & _
                " FROM [ProductProduction]" & _
                " WHERE [fldProductCode] = @fldProductCode" & _
                " AND [fldProductProductionMachine] = @fldProductProductionMachine"

            Using scConnection As New SqlClient.SqlConnection( _
                                           Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' Both arguments are sent as NVarChar by AddWithValue; a Nothing argument
                    ' makes SQL Server report a missing parameter.
                    scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                    scCommand.Parameters.AddWithValue("@fldProductProductionMachine", strfldProductProductionMachine)
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        dsProductProduction = New clsDsProductProduction
                        sdaDataAdapter.Fill(dsProductProduction, "ProductProduction")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch Exp As Threading.ThreadAbortException
            ' Do nothing here, a Thread.Abort method has been called from some where to close form being filled.
            Throw
        Catch Exp As Exception
            ' GetRecord failures use their own prefix, which separates them from GetDataSet errors
            ' in logs.
            Throw New ApplicationException("clsDbProductProduction.GetRecord: Error retrieving data from table ""ProductProduction"": " & _
                Exp.Message, Exp)
        End Try

        ' Callers must check the row count of the returned table themselves, because an empty
        ' result isn't reported as an error.
        Return dsProductProduction

    End Function
    ''' <summary>
    ''' This method uses an SQL query on the database to gets a specific record
    '''     from the ProductProduction table into a clsDsProductProduction object. 
    ''' </summary>
    ''' <returns>A clsDsProductProduction object filled with a record</returns>
    Friend Overloads Shared Function GetRecord( _
                                         ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
                                         As clsDsProductProduction
        Dim dsProductProduction As clsDsProductProduction
        Dim strSQL As String
        Dim alParameters As New List(Of String)
        Try
            strSQL = "SELECT" & _
                " [fldProductCode]" & _
                ", [fldProductProductionMachine]" & _
                ", [fldProductProductionPackedQTY]" & _
                ", [fldProductProductionPackedWeight]" & _
                ", [fldProductProductionPackets]" & _
                ", [fldProductProductionTargetQTY]" & _
                ", [fldProductProductionTargetWGT]" & _
                ", [fldProductProductionPicked]" & _
                ", [fldProductProductionConfigCode]" & _
                " FROM [ProductProduction]"
            ' Any column can be filtered here, so whether one record comes back depends on the
            ' parameters the caller passes; with none, every row is loaded.
            For Each spParameter As SqlClient.SqlParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                ' As in GetDataSet, "@fldProductProductionMachine" yields
                ' "[fldProductProductionMachine] = @fldProductProductionMachine", joined to the
                ' other terms with AND.
                alParameters.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
            Next
            If alParameters.Count > 0 Then
                strSQL &= " WHERE " & Join(alParameters.ToArray, " AND ")
            End If

            Using scConnection As New SqlClient.SqlConnection( _
                                           Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' These must be the same parameter objects whose names built the WHERE text,
                    ' so that every placeholder gets a value.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        dsProductProduction = New clsDsProductProduction
                        sdaDataAdapter.Fill(dsProductProduction, "ProductProduction")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch Exp As Threading.ThreadAbortException
            ' Do nothing here, a Thread.Abort method has been called from some where to close form being filled.
            Throw
        Catch Exp As Exception
            ' Name checks and database errors both arrive here under the GetRecord prefix.
            Throw New ApplicationException("clsDbProductProduction.GetRecord: Error retrieving data from table ""ProductProduction"": " & _
                Exp.Message, Exp)
        End Try

        Return dsProductProduction

    End Function
    ''' <summary>
    ''' This method uses an SQL query on the database to gets a specific record
    '''     from the ProductProduction table into a clsDsProductProduction object. 
    ''' </summary>
    ''' <returns>A clsDsProductProduction object filled with a record</returns>
    Friend Overloads Shared Function GetRecordLike( _
                                         ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
                                         As clsDsProductProduction
        Dim dsProductProduction As clsDsProductProduction
        Dim strSQL As String
        Dim alParameters As New List(Of String)
        Try
            strSQL = "SELECT" & _
                " [fldProductCode]" & _
                ", [fldProductProductionMachine]" & _
                ", [fldProductProductionPackedQTY]" & _
                ", [fldProductProductionPackedWeight]" & _
                ", [fldProductProductionPackets]" & _
                ", [fldProductProductionTargetQTY]" & _
                ", [fldProductProductionTargetWGT]" & _
                ", [fldProductProductionPicked]" & _
                ", [fldProductProductionConfigCode]" & _
                " FROM [ProductProduction]"
            For Each spParameter As SqlClient.SqlParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                ' String values become LIKE tests, so a pattern such as "AB%" can return several
                ' rows even though the method is named for one record.
                If TypeOf spParameter.Value Is String Then
                    alParameters.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParameter.ParameterName)
                Else
                    alParameters.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
                End If
            Next
            If alParameters.Count > 0 Then
                strSQL &= " WHERE " & Join(alParameters.ToArray, " AND ")
            End If

            Using scConnection As New SqlClient.SqlConnection( _
                                           Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The collection receives the parameter objects exactly as passed, including
                    ' their LIKE patterns as values.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        dsProductProduction = New clsDsProductProduction
                        sdaDataAdapter.Fill(dsProductProduction, "ProductProduction")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch Exp As Threading.ThreadAbortException
            ' Do nothing here, a Thread.Abort method has been called from some where to close form being filled.
            Throw
        Catch Exp As Exception
            ' Shares the GetRecord prefix with the other GetRecord overloads.
            Throw New ApplicationException("clsDbProductProduction.GetRecord: Error retrieving data from table ""ProductProduction"": " & _
                Exp.Message, Exp)
        End Try

        Return dsProductProduction

    End Function

#End Region

#Region "GetDataRow"

    ''' <summary>
    ''' This method uses an SQL query on the database to gets a specific record
    '''     from the ProductProduction table into a clsDrProductProduction object. 
    ''' </summary>
    ''' <returns>A clsDrProductProduction object filled with a record</returns>
    Friend Overloads Shared Function GetDataRow( _
                                           ByVal scConnection As SqlClient.SqlConnection) _
                                           As clsDrProductProduction
        ' Stays Nothing when the query returns no rows, so callers must test for Nothing before
        ' using the result.
        Dim drProductProduction As clsDrProductProduction = Nothing
        Try
            Dim strSQL As String
            ' There is no WHERE clause: every row of the table is read into memory and only the
            ' first is kept.
            strSQL = "SELECT" & _
                " [fldProductCode]" & _
                ", [fldProductProductionMachine]" & _
                ", [fldProductProductionPackedQTY]" & _
                ", [fldProductProductionPackedWeight]" & _
                ", [fldProductProductionPackets]" & _
                ", [fldProductProductionTargetQTY]" & _
                ", [fldProductProductionTargetWGT]" & _
                ", [fldProductProductionPicked]" & _
                ", [fldProductProductionConfigCode]" & _
                " FROM [ProductProduction]"

            ' The caller owns scConnection, and this method neither opens nor closes it. Fill
            ' opens a closed connection for the duration of the call and closes it again, and
            ' leaves an open one open.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' A standalone typed table is used here, not a dataset; Fill without a table
                    ' name loads the rows straight into it.
                    Using dtProductProduction As New clsDtProductProduction
                        sdaDataAdapter.Fill(dtProductProduction)
                        ' Without ORDER BY, SQL Server doesn't promise which row comes first, so
                        ' the row chosen here can differ between calls.
                        If dtProductProduction.Rows.Count > 0 Then
                            ' The CType relies on clsDtProductProduction creating rows of type
                            ' clsDrProductProduction, and otherwise throws InvalidCastException,
                            ' which the Catch below wraps. The returned row still belongs to the
                            ' table created here through its Table property.
                            drProductProduction = CType(dtProductProduction.Rows(0), clsDrProductProduction)
                        End If
                    End Using
                End Using
            End Using
        Catch Exp As Threading.ThreadAbortException
            ' Do nothing here, a Thread.Abort method has been called from some where to close form being filled.
            Throw
        Catch Exp As Exception
            ' Errors from the caller's connection, for example a closed connection that fails to
            ' open, are wrapped with this prefix.
            Throw New ApplicationException("clsDbProductProduction.GetDataRow: Error retrieving data from table ""ProductProduction"": " & _
                Exp.Message, Exp)
        End Try
        ' Returns Nothing on an empty table and otherwise the first row loaded.
        Return drProductProduction
    End Function
    ''' <summary>
    ''' This method uses an SQL query on the database to gets a specific record
    '''     from the ProductProduction table into a clsDrProductProduction object. 
    ''' </summary>
    ''' <returns>A clsDrProductProduction object filled with a record</returns>
    Friend Overloads Shared Function GetDataRow( _
                                           ByVal scConnection As SqlClient.SqlConnection, _
                                           ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
                                           As clsDrProductProduction
        Dim drProductProduction As clsDrProductProduction = Nothing
        Try
            Dim strSQL As String
            Dim alParameters As New List(Of String)
            strSQL = "SELECT" & _
                " [fldProductCode]" & _
                ", [fldProductProductionMachine]" & _
                ", [fldProductProductionPackedQTY]" & _
                ", [fldProductProductionPackedWeight]" & _
                ", [fldProductProductionPackets]" & _
                ", [fldProductProductionTargetQTY]" & _
                ", [fldProductProductionTargetWGT]" & _
                ", [fldProductProductionPicked]" & _
                ", [fldProductProductionConfigCode]" & _
                " FROM [ProductProduction]"
            ' Builds "[column] = @name" terms exactly as GetDataSet does, including the check for
            ' the leading '@'.
            For Each spParameter As SqlClient.SqlParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                ' "@fldProductCode" becomes "[fldProductCode] = @fldProductCode"; a name that
                ' doesn't match a column makes the query fail once Fill runs.
                alParameters.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
            Next
            If alParameters.Count > 0 Then
                strSQL &= " WHERE " & Join(alParameters.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' The command runs on the caller's connection, so these parameters bind inside
                ' whatever connection state the caller has set up.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtProductProduction As New clsDtProductProduction
                        sdaDataAdapter.Fill(dtProductProduction)
                        ' Only the first matching row is returned, even when the filters match
                        ' several; with no parameters this is the first row of the whole table.
                        If dtProductProduction.Rows.Count > 0 Then
                            drProductProduction = CType(dtProductProduction.Rows(0), clsDrProductProduction)
                        End If
                    End Using
                End Using
            End Using
        Catch Exp As Threading.ThreadAbortException
            ' Do nothing here, a Thread.Abort method has been called from some where to close form being filled.
            Throw
        Catch Exp As Exception
            ' Name checks and database errors are both reported under the GetDataRow prefix.
            Throw New ApplicationException("clsDbProductProduction.GetDataRow: Error retrieving data from table ""ProductProduction"": " & _
                Exp.Message, Exp)
        End Try
        ' Nothing means no row matched the filters.
        Return drProductProduction
    End Function

    ''' <summary>
    ''' This method uses an SQL query on the database to gets a specific record
    '''     from the ProductProduction table into a clsDrProductProduction object. 
    ''' </summary>
    ''' <returns>A clsDrProductProduction object filled with a record</returns>
    Friend Overloads Shared Function GetDataRowLike( _
                                           ByVal scConnection As SqlClient.SqlConnection, _
                                           ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
                                           As clsDrProductProduction
        Dim drProductProduction As clsDrProductProduction = Nothing
        Try
            Dim strSQL As String
            Dim alParameters As New List(Of String)
            strSQL = "SELECT" & _
                " [fldProductCode]" & _
                ", [fldProductProductionMachine]" & _
                ", [fldProductProductionPackedQTY]" & _
                ", [fldProductProductionPackedWeight]" & _
                ", [fldProductProductionPackets]" & _
                ", [fldProductProductionTargetQTY]" & _
                ", [fldProductProductionTargetWGT]" & _
                ", [fldProductProductionPicked]" & _
                ", [fldProductProductionConfigCode]" & _
                " FROM [ProductProduction]"
            For Each spParameter As SqlClient.SqlParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                ' As in the other Like overloads, String values use LIKE and all other values use
                ' =, so "AB%" for @fldProductCode matches any code starting with "AB".
                If TypeOf spParameter.Value Is String Then
                    alParameters.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParameter.ParameterName)
                Else
                    alParameters.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
                End If
            Next
            If alParameters.Count > 0 Then
                strSQL &= " WHERE " & Join(alParameters.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' The pattern values bind by name to the LIKE and = terms built above.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtProductProduction As New clsDtProductProduction
                        sdaDataAdapter.Fill(dtProductProduction)
                        ' A pattern can match many rows, and only the first one the server returns
                        ' is kept, with no ORDER BY to fix which one that is.
                        If dtProductProduction.Rows.Count > 0 Then
                            drProductProduction = CType(dtProductProduction.Rows(0), clsDrProductProduction)
                        End If
                    End Using
                End Using
            End Using
        Catch Exp As Threading.ThreadAbortException
            ' Do nothing here, a Thread.Abort method has been called from some where to close form being filled.
            Throw
        Catch Exp As Exception
            ' Shares the GetDataRow prefix with the equality overloads.
            Throw New ApplicationException("clsDbProductProduction.GetDataRow: Error retrieving data from table ""ProductProduction"": " & _
                Exp.Message, Exp)
        End Try
        ' Returns Nothing when no row matched any of the patterns.
        Return drProductProduction
    End Function

#End Region

#End Region

End Class
