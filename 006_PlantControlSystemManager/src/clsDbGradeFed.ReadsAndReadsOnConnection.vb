' Reads rows of the GradeFed table into the typed data set, data table and data row types, and
' every query selects the same three columns. Each read builds its SQL text, runs it through a
' SqlDataAdapter and wraps any failure except a thread abort in an ApplicationException labelled
' with a method name. The data set reads open and close their own connection from
' Connection.PcsConnectionString, while the data row and data table reads run on a connection the
' caller passes in. Overloads that take SqlParameter arrays turn each parameter name into a column
' filter joined with AND. The Like variants use LIKE for string values and = for all others, and
' the Sort variants add an ORDER BY built by OrderByTerm.
Partial Friend NotInheritable Class clsDbGradeFed

#Region " Shared Get DataSet Methods "

    ''' <summary>
    ''' Queries the database and returns a Typed DatseSet. Queries are made like clause, parameters in Where clause are connected with AND operator.
    ''' </summary>
    ''' <param name="strOrderBy">Sort expression (does not have to be a valid string in [Table]. [Column] ASC/DESC format).</param>
    ''' <returns>Typed DataSet.</returns>
    ''' <remarks>Queries table GradeFed.</remarks>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsGradeFed

        ' Stays Nothing only when the Catch path runs, and that path always throws, so a call that
        ' returns gives back a filled data set.
        Dim dsDataSet As clsDsGradeFed = Nothing
        Try

            Dim strSelectCmd As String
            ' Holds one condition per parameter, in the order the caller passed them, so the WHERE
            ' text follows the argument order.
            Dim astrConstraints As New System.Collections.Generic.List(Of String)

            strSelectCmd = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed]"

            ' Example: @fldGradeFedDescription = "Fe%" and @fldGradeFedActive = True give WHERE
            ' [fldGradeFedDescription] LIKE @fldGradeFedDescription AND [fldGradeFedActive] =
            ' @fldGradeFedActive.
            For Each spParameter As SqlClient.SqlParameter In aspParams

                ' The column name comes from the parameter name, so each name must be "@" plus an
                ' exact column name. This throw happens inside the Try, so the caller receives it
                ' wrapped a second time by the generic Catch below, with the GradeFed message
                ' prefix.
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If

                ' A String value is matched with LIKE, so % and _ in the value act as wildcards,
                ' and "Fe%" matches every description starting with Fe. Any other value type, such
                ' as a Boolean for the active flag, is compared with =.
                If TypeOf spParameter.Value Is String Then
                    ' Trim strips "@" from both ends to form the bracketed column name, and the
                    ' untrimmed name stays in the text as the placeholder the parameter binds to.
                    astrConstraints.Add("[" & spParameter.ParameterName.Trim("@") & "] LIKE " & spParameter.ParameterName)
                Else
                    astrConstraints.Add("[" & spParameter.ParameterName.Trim("@") & "] = " & spParameter.ParameterName)
                End If

            Next

            ' With an empty parameter array no WHERE is written and every row of GradeFed is read.
            If astrConstraints.Count > 0 Then
                ' Join places " AND " only between conditions, so a single parameter gives a
                ' single condition with no AND.
                strSelectCmd &= " WHERE " & Join(astrConstraints.ToArray, " AND ")
            End If

            ' The sort text is appended exactly as given, after the WHERE clause. It must be a
            ' valid ORDER BY list for the selected columns.
            strSelectCmd &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' The connection belongs to this call alone and the Using releases it even when Open
            ' or Fill throws.
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSelectCmd, scConnection)
                    ' A query that runs longer than 30 seconds raises a SqlException, which the
                    ' generic Catch wraps.
                    scCommand.CommandTimeout = 30

                    ' The caller's SqlParameter instances are added to this command. SqlClient
                    ' lets a SqlParameter belong to only one Parameters collection, so the same
                    ' instances must not be passed to a second read.
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

                        dsDataSet = New clsDsGradeFed
                        ' Rows go into the data set's table named GradeFed. The adapter matches
                        ' result columns to that table's columns by name.
                        sdaDataAdapter.Fill(dsDataSet, "GradeFed")

                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch exc As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged, so it is never wrapped into an
            ' ApplicationException like the other errors.
            Throw
        Catch exc As Exception
            ' The original exception is kept as InnerException. This sorted LIKE read shares the
            ' GetDataSet label with the other data set reads.
            Throw New ApplicationException("clsDbGradeFed.GetDataSet: Error retrieving data from table ""GradeFed"": " & exc.Message, exc)
        End Try

        Return dsDataSet

    End Function

    ''' <summary>
    ''' Queries the database and returns a Typed DataSet. Queries are made as equals (=) where the parameters combined with AND operator.
    ''' </summary>
    ''' <param name="strfldGradeFedCode">Pk, Varchar 50</param>
    ''' <returns>Typed DataSet.</returns>
    ''' <remarks>Queries table GradeFed.</remarks>
    Friend Shared Function GetDataSet(ByVal strfldGradeFedCode As String) As clsDsGradeFed

        ' Runs the same statement as GetRecord(String), so both return the rows whose code equals
        ' the argument and differ only in their error label.
        Dim dsDataSet As clsDsGradeFed = Nothing
        Try

            Dim strSelectCmd As String

            strSelectCmd = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed] WHERE [fldGradeFedCode] = @fldGradeFedCode"

            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSelectCmd, scConnection)
                    scCommand.CommandTimeout = 30
                    ' AddWithValue infers the parameter type from the String. A Nothing code
                    ' leaves the parameter without a value, which SqlClient rejects when the
                    ' command runs, and the Catch wraps that error.
                    scCommand.Parameters.AddWithValue("@fldGradeFedCode", strfldGradeFedCode)

                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

                        dsDataSet = New clsDsGradeFed
                        sdaDataAdapter.Fill(dsDataSet, "GradeFed")

                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            ' The message names GetDataSet, and the InnerException carries the SqlClient detail.
            Throw New ApplicationException("clsDbGradeFed.GetDataSet: Error retrieving data from table ""GradeFed"": " & exc.Message, exc)
        End Try

        Return dsDataSet

    End Function

    ''' <summary>
    ''' Queries the database and returns a Typed DataSet. Queries are made as equals (=) where the parameters combined with AND operator.
    ''' </summary>
    ''' <param name="strOrderBy">Sort expression (does not have to be a valid string in [Table]. [Column] ASC/DESC format).</param>
    ''' <param name="strfldGradeFedCode">Pk, Varchar 50</param>
    ''' <returns>Typed DataSet.</returns>
    ''' <remarks>Queries table GradeFed.</remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal strfldGradeFedCode As String) As clsDsGradeFed

        Dim dsDataSet As clsDsGradeFed = Nothing
        Try

            Dim strSelectCmd As String

            ' The fixed WHERE comes before ORDER BY, and the sort text passes through OrderByTerm
            ' before it is appended.
            strSelectCmd = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed] WHERE [fldGradeFedCode] = @fldGradeFedCode ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSelectCmd, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The code is bound as a parameter and never concatenated into the statement,
                    ' unlike the sort text.
                    scCommand.Parameters.AddWithValue("@fldGradeFedCode", strfldGradeFedCode)

                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

                        dsDataSet = New clsDsGradeFed
                        sdaDataAdapter.Fill(dsDataSet, "GradeFed")

                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            ' This sorted read also reports itself as GetDataSet.
            Throw New ApplicationException("clsDbGradeFed.GetDataSet: Error retrieving data from table ""GradeFed"": " & exc.Message, exc)
        End Try

        Return dsDataSet

    End Function

#End Region

#Region " Shared Get Record Methods "
    ''' <summary>
    ''' Queries the Database and returns a Typed DataSet with a SINGLE record. Parameters in Where clause are connected with AND operator.
    ''' </summary>
    ''' <param name="strfldGradeFedCode">Pk, Varchar 50</param>
    ''' <returns>Typed DataSet with a single record.</returns>
    ''' <remarks>Queries table GradeFed.</remarks>
    Friend Shared Function GetRecord(ByVal strfldGradeFedCode As String) As clsDsGradeFed

        ' Returns every row whose code equals the argument. If fldGradeFedCode is the key, as the
        ' parameter note says, that is at most one row. When nothing matches, the data set comes
        ' back with an empty GradeFed table rather than Nothing.
        Dim dsDataSet As clsDsGradeFed = Nothing
        Try

            Dim strSelectCmd As String

            strSelectCmd = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed] WHERE [fldGradeFedCode] = @fldGradeFedCode"

            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSelectCmd, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@fldGradeFedCode", strfldGradeFedCode)

                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

                        dsDataSet = New clsDsGradeFed
                        sdaDataAdapter.Fill(dsDataSet, "GradeFed")

                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbGradeFed.GetRecord: Error retrieving data from table ""GradeFed"": " & exc.Message, exc)
        End Try

        Return dsDataSet

    End Function

    ''' <summary>
    ''' Queries the Database and returns a Typed DataSet with a SINGLE record.Parameters in Where clause are connected with AND operator.
    ''' </summary>
    ''' <returns>Typed DataSet with a single record.</returns>
    ''' <remarks>Queries table GradeFed.</remarks>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsGradeFed

        ' Nothing here limits the result to one row. Called with no parameters it writes no WHERE
        ' and loads the whole table, and several matching rows are all returned.
        Dim dsDataSet As clsDsGradeFed = Nothing
        Try

            Dim strSelectCmd As String
            Dim astrConstraints As New System.Collections.Generic.List(Of String)

            strSelectCmd = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed]"

            For Each spParameter As SqlClient.SqlParameter In aspParams

                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If

                ' Every value, strings included, is compared with =, so % or _ in a string value
                ' has no wildcard meaning here.
                astrConstraints.Add("[" & spParameter.ParameterName.Trim("@") & "] = " & spParameter.ParameterName)

            Next

            If astrConstraints.Count > 0 Then
                strSelectCmd &= " WHERE " & Join(astrConstraints.ToArray, " AND ")
            End If

            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSelectCmd, scConnection)
                    scCommand.CommandTimeout = 30
                    ' These parameter objects now belong to this command's collection, so the
                    ' caller needs fresh instances for another read.
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

                        dsDataSet = New clsDsGradeFed
                        sdaDataAdapter.Fill(dsDataSet, "GradeFed")

                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbGradeFed.GetRecord: Error retrieving data from table ""GradeFed"": " & exc.Message, exc)
        End Try

        Return dsDataSet

    End Function

    ''' <summary>
    ''' Queries the Database and returns a Typed DataSet with a SINGLE record. Queries are made like clause, parameters in Where clause are connected with AND operator.
    ''' </summary>
    ''' <returns>Typed DataSet with a single record.</returns>
    ''' <remarks>Queries table GradeFed.</remarks>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsGradeFed

        ' Same filter building as GetDataSetLikeSort but with no ORDER BY, so the rows come in
        ' whatever order the server returns them.
        Dim dsDataSet As clsDsGradeFed = Nothing
        Try

            Dim strSelectCmd As String
            Dim astrConstraints As New System.Collections.Generic.List(Of String)

            strSelectCmd = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed]"

            For Each spParameter As SqlClient.SqlParameter In aspParams

                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If

                ' Strings go through LIKE, so a value without wildcards behaves as an equality
                ' match, and "G%" returns every code starting with G.
                If TypeOf spParameter.Value Is String Then
                    astrConstraints.Add("[" & spParameter.ParameterName.Trim("@") & "] LIKE " & spParameter.ParameterName)
                Else
                    astrConstraints.Add("[" & spParameter.ParameterName.Trim("@") & "] = " & spParameter.ParameterName)
                End If

            Next

            If astrConstraints.Count > 0 Then
                strSelectCmd &= " WHERE " & Join(astrConstraints.ToArray, " AND ")
            End If

            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSelectCmd, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

                        dsDataSet = New clsDsGradeFed
                        sdaDataAdapter.Fill(dsDataSet, "GradeFed")

                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            ' The message label reads GetRecord, the same as the equality overloads, so the log
            ' text does not tell them apart.
            Throw New ApplicationException("clsDbGradeFed.GetRecord: Error retrieving data from table ""GradeFed"": " & exc.Message, exc)
        End Try

        Return dsDataSet

    End Function

#End Region

#Region " Shared Get DataRow Methods "

    ''' <summary>
    ''' Queries the database and returns the first record of the result in a typed datarow. Parameters in where clause are connected with AND operator.
    ''' </summary>
    ''' <param name="scConnection">SqlClient.SqlConnection</param>
    ''' <returns>DataBase datarow.</returns>
    ''' <remarks>Queries table GradeFed.</remarks>
    Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection) As clsDbGradeFed.clsDrGradeFed

        ' Without a WHERE or ORDER BY, the row returned is simply the first one the server sends.
        Dim drDataRow As clsDbGradeFed.clsDrGradeFed = Nothing
        Try

            Dim strSql As String

            strSql = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed]"

            ' The caller's connection is neither opened nor closed here. Fill opens a closed
            ' connection and closes it again, and leaves an already open one open. The command has
            ' no Transaction set, so the connection must not have a pending local SqlTransaction.
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' A new typed table is built on every call, so the returned row belongs to a
                    ' table no other caller holds.
                    Using dtTable As New clsDtGradeFed

                        sdaAdapter.Fill(dtTable)

                        ' An empty result leaves drDataRow as Nothing, and callers must test for
                        ' that before reading columns.
                        If dtTable.Rows.Count > 0 Then
                            ' Rows(0) is cast to the typed row class, the row type the typed table
                            ' creates as Fill adds each row.
                            drDataRow = CType(dtTable.Rows(0), clsDrGradeFed)
                        End If

                    End Using
                End Using
            End Using

        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbGradeFed.GetDataRow: Error retrieving data from table ""GradeFed"": " & exc.Message, exc)
        End Try

        Return drDataRow

    End Function

    ''' <summary>
    ''' Queries the database and returns the first record of the result in a typed datarow. Parameters in where clause are connected with AND operator.
    ''' </summary>
    ''' <param name="scConnection">SqlClient.SqlConnection</param>
    ''' <returns>Database datarow.</returns>
    ''' <remarks>Queries table GradeFed.</remarks>
    Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbGradeFed.clsDrGradeFed

        Dim drDataRow As clsDbGradeFed.clsDrGradeFed = Nothing
        Try

            Dim strSql As String
            Dim astrConstraints As New System.Collections.Generic.List(Of String)

            strSql = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed]"

            For Each spParameter As SqlClient.SqlParameter In aspParams

                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If

                ' Equality only, so a string value must match the stored text exactly, apart from
                ' SQL Server's usual collation and trailing-space rules.
                astrConstraints.Add("[" & spParameter.ParameterName.Trim("@") & "] = " & spParameter.ParameterName)

            Next

            If astrConstraints.Count > 0 Then
                strSql &= " WHERE " & Join(astrConstraints.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                ' The parameters are added after the WHERE text is built, and each placeholder in
                ' that text must have a matching parameter here.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtTable As New clsDtGradeFed

                        sdaAdapter.Fill(dtTable)

                        If dtTable.Rows.Count > 0 Then
                            ' When several rows match, only the first is kept and the rest are
                            ' dropped with the table.
                            drDataRow = CType(dtTable.Rows(0), clsDrGradeFed)
                        End If

                    End Using
                End Using
            End Using

        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbGradeFed.GetDataRow: Error retrieving data from table ""GradeFed"": " & exc.Message, exc)
        End Try

        Return drDataRow

    End Function

    ''' <summary>
    ''' Queries the database and returns the first record of the result in a typed datarow. Queries are made like clause, parameters in where clause are connected with AND operator.
    ''' </summary>
    ''' <param name="scConnection">SqlClient.SqlConnection</param>
    ''' <returns>Database datarow.</returns>
    ''' <remarks>Queries table GradeFed.</remarks>
    Friend Overloads Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbGradeFed.clsDrGradeFed

        Dim drDataRow As clsDbGradeFed.clsDrGradeFed = Nothing
        Try

            Dim strSql As String
            Dim astrConstraints As New System.Collections.Generic.List(Of String)

            strSql = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed]"

            For Each spParameter As SqlClient.SqlParameter In aspParams

                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If

                ' The LIKE or = choice follows the runtime type of Value, so DBNull.Value or
                ' Nothing falls to the = branch.
                If TypeOf spParameter.Value Is String Then
                    astrConstraints.Add("[" & spParameter.ParameterName.Trim("@") & "] LIKE " & spParameter.ParameterName)
                Else
                    astrConstraints.Add("[" & spParameter.ParameterName.Trim("@") & "] = " & spParameter.ParameterName)
                End If

            Next

            If astrConstraints.Count > 0 Then
                strSql &= " WHERE " & Join(astrConstraints.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtTable As New clsDtGradeFed

                        sdaAdapter.Fill(dtTable)

                        If dtTable.Rows.Count > 0 Then
                            drDataRow = CType(dtTable.Rows(0), clsDrGradeFed)
                        End If

                    End Using
                End Using
            End Using

        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            ' The error label is GetDataRow, shared with the non-LIKE overloads.
            Throw New ApplicationException("clsDbGradeFed.GetDataRow: Error retrieving data from table ""GradeFed"": " & exc.Message, exc)
        End Try

        Return drDataRow

    End Function

    ''' <summary>
    ''' Queries the database and returns the first record of the result in a typed datarow.
    ''' </summary>
    ''' <param name="scConnection">SqlClient.SqlConnection</param>
    ''' <param name="strfldGradeFedCode">Pk, Varchar 50</param>
    ''' <returns>Database datarow.</returns>
    ''' <remarks>Queries table GradeFed.</remarks>
    Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal strfldGradeFedCode As String) As clsDbGradeFed.clsDrGradeFed

        Dim drDataRow As clsDbGradeFed.clsDrGradeFed = Nothing
        Try

            Dim strSql As String

            ' Matching on the single code, so this returns Nothing when the code is absent, not an
            ' exception.
            strSql = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed] WHERE [fldGradeFedCode] = @fldGradeFedCode"

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                ' A Nothing code fails at execution, and that failure reaches the caller wrapped
                ' by the Catch.
                scCommand.Parameters.AddWithValue("@fldGradeFedCode", strfldGradeFedCode)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtTable As New clsDtGradeFed

                        sdaAdapter.Fill(dtTable)

                        If dtTable.Rows.Count > 0 Then
                            drDataRow = CType(dtTable.Rows(0), clsDrGradeFed)
                        End If

                    End Using
                End Using
            End Using

        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbGradeFed.GetDataRow: Error retrieving data from table ""GradeFed"": " & exc.Message, exc)
        End Try

        Return drDataRow

    End Function

#End Region

#Region " Shared Get DataTable Methods "

    ''' <summary>
    ''' Queries the database and returns the results in a typed datatable.
    ''' </summary>
    ''' <param name="scConnection">SqlClient.SqlConnection</param>
    ''' <returns>Database datatable.</returns>
    ''' <remarks>Queries table GradeFed.</remarks>
    Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection) As clsDbGradeFed.clsDtGradeFed

        ' There is no result variable outside the Try. The table is returned from inside the
        ' Usings, which still dispose the command and adapter on the way out.
        Try

            Dim strSql As String

            strSql = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed]"

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' Declared with Dim instead of Using because the table is handed to the caller
                    ' and must stay usable after this method ends.
                    Dim dtTable As New clsDtGradeFed

                    ' An empty result still returns a table with no rows, never Nothing.
                    sdaAdapter.Fill(dtTable)

                    Return dtTable
                End Using
            End Using

        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbGradeFed.GetDataTable: Error retrieving data from table ""GradeFed"": " & exc.Message, exc)
        End Try

    End Function

    ''' <summary>
    ''' Queries the database and returns the results in a typed datatable.
    ''' </summary>
    ''' <param name="strOrderBy">Sort expression (does not have to be a valid string in [Table]. [Column] ASC/DESC format).</param>
    ''' <param name="scConnection">SqlClient.SqlConnection</param>
    ''' <returns>Database datatable.</returns>
    ''' <remarks>Queries table GradeFed.</remarks>
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As clsDbGradeFed.clsDtGradeFed

        Try

            Dim strSql As String

            ' The sort part goes through OrderByTerm before being concatenated, and it is the only
            ' part of this statement not fixed in the code.
            strSql = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed] ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dtTable As New clsDtGradeFed

                    sdaAdapter.Fill(dtTable)

                    Return dtTable
                End Using
            End Using

        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            ' This sorted read reports itself as GetDataTable.
            Throw New ApplicationException("clsDbGradeFed.GetDataTable: Error retrieving data from table ""GradeFed"": " & exc.Message, exc)
        End Try

    End Function

    ''' <summary>
    ''' Queries the database and returns the results in a typed datatable. Parameters in Where clause are connected with AND operator.
    ''' </summary>
    ''' <param name="scConnection">SqlClient.SqlConnection</param>
    ''' <returns>Database datatable.</returns>
    ''' <remarks>Queries table GradeFed.</remarks>
    Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbGradeFed.clsDtGradeFed

        Try

            Dim strSql As String
            Dim astrConstraints As New System.Collections.Generic.List(Of String)

            strSql = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed]"

            For Each spParameter As SqlClient.SqlParameter In aspParams

                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If

                ' Each parameter adds an equality condition, so a filter on code and active flag
                ' returns rows matching both.
                astrConstraints.Add("[" & spParameter.ParameterName.Trim("@") & "] = " & spParameter.ParameterName)

            Next

            If astrConstraints.Count > 0 Then
                strSql &= " WHERE " & Join(astrConstraints.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                ' The caller's parameters join this command's collection and cannot be added to
                ' another command afterwards.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dtTable As New clsDtGradeFed

                    sdaAdapter.Fill(dtTable)

                    Return dtTable
                End Using
            End Using

        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbGradeFed.GetDataTable: Error retrieving data from table ""GradeFed"": " & exc.Message, exc)
        End Try

    End Function

    ''' <summary>
    ''' Queries the database and returns the results in a typed datatable. Parameters in Where clause are connected with AND operator.
    ''' </summary>
    ''' <param name="strOrderBy">Sort expression (does not have to be a valid string in [Table]. [Column] ASC/DESC format).</param>
    ''' <param name="scConnection">SqlClient.SqlConnection</param>
    ''' <returns>Database datatable.</returns>
    ''' <remarks>Queries table GradeFed.</remarks>
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbGradeFed.clsDtGradeFed

        Try

            Dim strSql As String
            Dim astrConstraints As New System.Collections.Generic.List(Of String)

            strSql = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed]"

            For Each spParameter As SqlClient.SqlParameter In aspParams

                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If

                ' Conditions are built before the sort so that WHERE precedes ORDER BY in the
                ' final text.
                astrConstraints.Add("[" & spParameter.ParameterName.Trim("@") & "] = " & spParameter.ParameterName)

            Next

            If astrConstraints.Count > 0 Then
                strSql &= " WHERE " & Join(astrConstraints.ToArray, " AND ")
            End If

            ' With an empty parameter array the statement becomes SELECT ... FROM [GradeFed] ORDER
            ' BY ..., with no WHERE.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dtTable As New clsDtGradeFed

                    sdaAdapter.Fill(dtTable)

                    Return dtTable
                End Using
            End Using

        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            ' The label reads GetDataTable even though the method is GetDataTableSort.
            Throw New ApplicationException("clsDbGradeFed.GetDataTable: Error retrieving data from table ""GradeFed"": " & exc.Message, exc)
        End Try

    End Function

    ''' <summary>
    ''' Queries the database and returns the results in a typed datatable. Queries are made like clause, parameters in Where clause are connected with AND operator.
    ''' </summary>
    ''' <param name="scConnection">SqlClient.SqlConnection</param>
    ''' <returns>Database datatable.</returns>
    ''' <remarks>Queries table GradeFed.</remarks>
    Friend Overloads Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbGradeFed.clsDtGradeFed

        Try

            Dim strSql As String
            Dim astrConstraints As New System.Collections.Generic.List(Of String)

            strSql = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed]"

            For Each spParameter As SqlClient.SqlParameter In aspParams

                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If

                ' As in the other Like readers, only String values switch to LIKE, and the active
                ' flag or other non-string values still use =.
                If TypeOf spParameter.Value Is String Then
                    astrConstraints.Add("[" & spParameter.ParameterName.Trim("@") & "] LIKE " & spParameter.ParameterName)
                Else
                    astrConstraints.Add("[" & spParameter.ParameterName.Trim("@") & "] = " & spParameter.ParameterName)
                End If

            Next

            If astrConstraints.Count > 0 Then
                strSql &= " WHERE " & Join(astrConstraints.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                ' Values stay in the parameters and the statement holds only their names, so
                ' wildcard characters are read by LIKE and never run as SQL.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dtTable As New clsDtGradeFed

                    sdaAdapter.Fill(dtTable)

                    Return dtTable
                End Using
            End Using

        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            ' This LIKE read shares the GetDataTable label and keeps the original error as
            ' InnerException.
            Throw New ApplicationException("clsDbGradeFed.GetDataTable: Error retrieving data from table ""GradeFed"": " & exc.Message, exc)
        End Try

    End Function

#End Region

End Class
