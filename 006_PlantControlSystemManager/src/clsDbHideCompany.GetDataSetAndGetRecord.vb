' Reads rows of the HideCompany table into a new clsDsHideCompany dataset through a set of shared
' query methods that differ only in how they filter and sort. Each method builds one SELECT over
' the same column list. It may add a WHERE clause, either from the names of the SqlParameters
' passed in or as a fixed test on fldHideCompanyID, and it may append an ORDER BY built by
' OrderByTerm. It then opens its own connection from Connection.PcsConnectionString, fills the
' HideCompany table and returns the dataset. No state is kept between calls, and every failure
' other than a thread abort reaches the caller as an ApplicationException that wraps the original
' error.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbHideCompany

#Region "Methods - Internal - SELECT"

    ''' <summary>
    ''' Returns every row of HideCompany sorted by strOrderBy. strOrderBy is appended to the SQL
    ''' exactly as given, so it must be a valid ORDER BY list such as "[fldHideCompanyName]" or
    ''' "[fldHideCompanyCode] DESC". An empty string leaves the rows unsorted.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsHideCompany

        ' Assigned only inside the innermost Using, once the adapter exists. Any failure before
        ' that leaves through the Catch blocks, so the Return at the end runs only with a filled
        ' dataset.
        Dim dsHideCompany As clsDsHideCompany

        ' Building the SQL, opening the connection and filling the dataset all sit in one Try, so
        ' an error at any of these steps reaches the same wrapping Catch.
        Try

            Dim strSql As String

            ' The column list is fixed and is written out again in every method of this class. It
            ' has 15 descriptive columns, then weight bands: bands 1 and 10 select only Min and
            ' Price, while bands 2 to 9 select Min, Max and Price, 43 columns in all. Whatever
            ' OrderByTerm returns is placed after ORDER BY as literal SQL text, because T-SQL
            ' cannot take column names as parameters, so it has to form a valid ORDER BY list.
            strSql = "SELECT " & _
                        "[fldHideCompanyID], " & _
                        "[fldHideCompanyCode], " & _
                        "[fldHideCompanyName], " & _
                        "[fldHideCompanyAddress], " & _
                        "[fldHideCompanyCity], " & _
                        "[fldHideCompanyState], " & _
                        "[fldHideCompanyPostcode], " & _
                        "[fldHideCompanyTel], " & _
                        "[fldHideCompanyFax], " & _
                        "[fldHideCompanyEmail], " & _
                        "[fldHideCompanyWeb], " & _
                        "[fldHideCompanyABN], " & _
                        "[fldHideCompanyContact1], " & _
                        "[fldHideCompanyContact2], " & _
                        "[fldHideCompanyActive], " & _
                        "[fldHideCompanyWeight1Min], " & _
                        "[fldHideCompanyWeight1Price], " & _
                        "[fldHideCompanyWeight2Min], " & _
                        "[fldHideCompanyWeight2Max], " & _
                        "[fldHideCompanyWeight2Price], " & _
                        "[fldHideCompanyWeight3Min], " & _
                        "[fldHideCompanyWeight3Max], " & _
                        "[fldHideCompanyWeight3Price], " & _
                        "[fldHideCompanyWeight4Min], " & _
                        "[fldHideCompanyWeight4Max], " & _
                        "[fldHideCompanyWeight4Price], " & _
                        "[fldHideCompanyWeight5Min], " & _
                        "[fldHideCompanyWeight5Max], " & _
                        "[fldHideCompanyWeight5Price], " & _
                        "[fldHideCompanyWeight6Min], " & _
                        "[fldHideCompanyWeight6Max], " & _
                        "[fldHideCompanyWeight6Price], " & _
                        "[fldHideCompanyWeight7Min], " & _
                        "[fldHideCompanyWeight7Max], " & _
                        "[fldHideCompanyWeight7Price], " & _
                        "[fldHideCompanyWeight8Min], " & _
                        "[fldHideCompanyWeight8Max], " & _
                        "[fldHideCompanyWeight8Price], " & _
                        "[fldHideCompanyWeight9Min], " & _
                        "[fldHideCompanyWeight9Max], " & _
                        "[fldHideCompanyWeight9Price], " & _
                        "[fldHideCompanyWeight10Min], " & _
                        "[fldHideCompanyWeight10Price] " & _
                    "FROM [HideCompany] " & _
                    "ORDER BY " & OrderByTerm(strOrderBy)

            ' Each call creates its own connection. The Using disposes it even when Open or Fill
            ' throws, so no connection outlives the call.
            Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)

                ' Opened explicitly before the adapter runs. SqlDataAdapter.Fill leaves an already
                ' open connection open and does not close it itself.
                sqlConnection.Open()

                ' No parameters are attached here, because this overload's SQL has no
                ' placeholders.
                Using sqlCommand As New SqlCommand(strSql, sqlConnection)

                    ' The limit is 30 seconds. A slower query fails with a timeout SqlException,
                    ' which the general Catch wraps.
                    sqlCommand.CommandTimeout = 30

                    Using sqlAdapter As New SqlDataAdapter(sqlCommand)

                        ' A fresh dataset on every call, so the result never holds rows left from
                        ' an earlier query.
                        dsHideCompany = New clsDsHideCompany

                        ' Fill loads the result set into the table named HideCompany. When nothing
                        ' matches, that table has zero rows and the dataset is still returned,
                        ' never Nothing.
                        sqlAdapter.Fill(dsHideCompany, "HideCompany")

                    End Using

                End Using

                ' End Using would close the connection anyway. This Close only ends it a step
                ' earlier on the success path.
                sqlConnection.Close()

            End Using

        Catch Exp As System.Threading.ThreadAbortException
            ' Rethrown unwrapped, so a thread abort keeps its own type and is not turned into
            ' ApplicationException. This Catch has to stay above the general one, or the general
            ' one would catch the abort first.
            Throw

        Catch Exp As Exception
            ' Every other failure is wrapped, with the original kept as InnerException and its
            ' message copied into the text. Callers therefore see ApplicationException rather than
            ' SqlException.
            Throw New ApplicationException("clsDbHideCompany.GetDataSet: " & _
                "Error retrieving data from table ""HideCompany"": " & Exp.Message, Exp)

        End Try

        Return dsHideCompany

    End Function

    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsHideCompany

        Dim dsHideCompany As clsDsHideCompany

        Try

            Dim strSql As String
            ' Holds one condition text per parameter, in the order the parameters were passed.
            Dim alCriteria As New List(Of String)

            strSql = "SELECT " & _
                        "[fldHideCompanyID], " & _
                        "[fldHideCompanyCode], " & _
                        "[fldHideCompanyName], " & _
                        "[fldHideCompanyAddress], " & _
                        "[fldHideCompanyCity], " & _
                        "[fldHideCompanyState], " & _
                        "[fldHideCompanyPostcode], " & _
                        "[fldHideCompanyTel], " & _
                        "[fldHideCompanyFax], " & _
                        "[fldHideCompanyEmail], " & _
                        "[fldHideCompanyWeb], " & _
                        "[fldHideCompanyABN], " & _
                        "[fldHideCompanyContact1], " & _
                        "[fldHideCompanyContact2], " & _
                        "[fldHideCompanyActive], " & _
                        "[fldHideCompanyWeight1Min], " & _
                        "[fldHideCompanyWeight1Price], " & _
                        "[fldHideCompanyWeight2Min], " & _
                        "[fldHideCompanyWeight2Max], " & _
                        "[fldHideCompanyWeight2Price], " & _
                        "[fldHideCompanyWeight3Min], " & _
                        "[fldHideCompanyWeight3Max], " & _
                        "[fldHideCompanyWeight3Price], " & _
                        "[fldHideCompanyWeight4Min], " & _
                        "[fldHideCompanyWeight4Max], " & _
                        "[fldHideCompanyWeight4Price], " & _
                        "[fldHideCompanyWeight5Min], " & _
                        "[fldHideCompanyWeight5Max], " & _
                        "[fldHideCompanyWeight5Price], " & _
                        "[fldHideCompanyWeight6Min], " & _
                        "[fldHideCompanyWeight6Max], " & _
                        "[fldHideCompanyWeight6Price], " & _
                        "[fldHideCompanyWeight7Min], " & _
                        "[fldHideCompanyWeight7Max], " & _
                        "[fldHideCompanyWeight7Price], " & _
                        "[fldHideCompanyWeight8Min], " & _
                        "[fldHideCompanyWeight8Max], " & _
                        "[fldHideCompanyWeight8Price], " & _
                        "[fldHideCompanyWeight9Min], " & _
                        "[fldHideCompanyWeight9Max], " & _
                        "[fldHideCompanyWeight9Price], " & _
                        "[fldHideCompanyWeight10Min], " & _
                        "[fldHideCompanyWeight10Price] " & _
                    "FROM [HideCompany]"

            ' A Nothing element in aspParams fails on ParameterName with a NullReferenceException,
            ' which the general Catch wraps like any other error.
            For Each sqlParam In aspParams
                ' The '@' is required because the parameter name is also written into the SQL text
                ' as the placeholder.
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    ' Thrown inside the Try, so the general Catch wraps it a second time. The
                    ' caller gets an ApplicationException whose message holds both the method
                    ' prefix and this text.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                Else
                    ' Trim drops '@' from both ends of the name, so '@fldHideCompanyName' gives
                    ' the column [fldHideCompanyName]. The part after '@' must therefore be an
                    ' exact column name of HideCompany, or SQL Server rejects the statement.
                    alCriteria.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
                End If
            Next
            ' A count of zero means an empty ParamArray. The statement then stays unfiltered,
            ' which is how callers fetch the whole table.
            If alCriteria.Count > 0 Then
                ' Strings.Join puts ' AND ' only between conditions, so a single parameter yields
                ' one condition with no stray AND.
                strSql &= " WHERE " & Strings.Join(alCriteria.ToArray, " AND ")
            End If

            Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)

                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSql, sqlConnection)

                    sqlCommand.CommandTimeout = 30
                    ' The caller's own SqlParameter objects supply the values for the placeholders
                    ' written above, which keeps names and values paired. A SqlParameter can
                    ' belong to only one SqlParameterCollection at a time, so each call should get
                    ' new parameter objects.
                    sqlCommand.Parameters.AddRange(aspParams)

                    Using sqlAdapter As New SqlDataAdapter(sqlCommand)

                        dsHideCompany = New clsDsHideCompany

                        ' The filled table holds only rows meeting every condition. If none match,
                        ' it is empty rather than missing.
                        sqlAdapter.Fill(dsHideCompany, "HideCompany")

                    End Using

                End Using

                sqlConnection.Close()

            End Using

        Catch Exp As System.Threading.ThreadAbortException
            Throw

        Catch Exp As Exception
            Throw New ApplicationException("clsDbHideCompany.GetDataSet: " & _
                "Error retrieving data from table ""HideCompany"": " & Exp.Message, Exp)

        End Try

        Return dsHideCompany

    End Function

    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsHideCompany

        Dim dsHideCompany As clsDsHideCompany

        Try

            Dim strSql As String
            Dim alCriteria As New List(Of String)

            strSql = "SELECT " & _
                        "[fldHideCompanyID], " & _
                        "[fldHideCompanyCode], " & _
                        "[fldHideCompanyName], " & _
                        "[fldHideCompanyAddress], " & _
                        "[fldHideCompanyCity], " & _
                        "[fldHideCompanyState], " & _
                        "[fldHideCompanyPostcode], " & _
                        "[fldHideCompanyTel], " & _
                        "[fldHideCompanyFax], " & _
                        "[fldHideCompanyEmail], " & _
                        "[fldHideCompanyWeb], " & _
                        "[fldHideCompanyABN], " & _
                        "[fldHideCompanyContact1], " & _
                        "[fldHideCompanyContact2], " & _
                        "[fldHideCompanyActive], " & _
                        "[fldHideCompanyWeight1Min], " & _
                        "[fldHideCompanyWeight1Price], " & _
                        "[fldHideCompanyWeight2Min], " & _
                        "[fldHideCompanyWeight2Max], " & _
                        "[fldHideCompanyWeight2Price], " & _
                        "[fldHideCompanyWeight3Min], " & _
                        "[fldHideCompanyWeight3Max], " & _
                        "[fldHideCompanyWeight3Price], " & _
                        "[fldHideCompanyWeight4Min], " & _
                        "[fldHideCompanyWeight4Max], " & _
                        "[fldHideCompanyWeight4Price], " & _
                        "[fldHideCompanyWeight5Min], " & _
                        "[fldHideCompanyWeight5Max], " & _
                        "[fldHideCompanyWeight5Price], " & _
                        "[fldHideCompanyWeight6Min], " & _
                        "[fldHideCompanyWeight6Max], " & _
                        "[fldHideCompanyWeight6Price], " & _
                        "[fldHideCompanyWeight7Min], " & _
                        "[fldHideCompanyWeight7Max], " & _
                        "[fldHideCompanyWeight7Price], " & _
                        "[fldHideCompanyWeight8Min], " & _
                        "[fldHideCompanyWeight8Max], " & _
                        "[fldHideCompanyWeight8Price], " & _
                        "[fldHideCompanyWeight9Min], " & _
                        "[fldHideCompanyWeight9Max], " & _
                        "[fldHideCompanyWeight9Price], " & _
                        "[fldHideCompanyWeight10Min], " & _
                        "[fldHideCompanyWeight10Price] " & _
                    "FROM [HideCompany]"

            ' The same name check and condition building as in GetDataSet. Each method keeps its
            ' own copy, so a change to this rule has to be repeated in every one.
            For Each sqlParam In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                Else
                    alCriteria.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
                End If
            Next
            ' With no parameters, the statement goes straight from FROM to ORDER BY and returns
            ' every row, sorted.
            If alCriteria.Count > 0 Then
                strSql &= " WHERE " & Strings.Join(alCriteria.ToArray, " AND ")
            End If

            ' Appended after the criteria step because T-SQL requires ORDER BY to come after
            ' WHERE. Moving it earlier would make invalid SQL whenever any parameter is passed.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)

                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSql, sqlConnection)

                    sqlCommand.CommandTimeout = 30
                    ' Parameters are attached once the text is complete. What matters is that
                    ' every placeholder written into the WHERE clause has a parameter of the same
                    ' name in this collection.
                    sqlCommand.Parameters.AddRange(aspParams)

                    Using sqlAdapter As New SqlDataAdapter(sqlCommand)

                        dsHideCompany = New clsDsHideCompany

                        ' Rows arrive in the order set by the ORDER BY clause, and the DataTable
                        ' keeps that order.
                        sqlAdapter.Fill(dsHideCompany, "HideCompany")

                    End Using

                End Using

                sqlConnection.Close()

            End Using

        Catch Exp As System.Threading.ThreadAbortException
            Throw

        Catch Exp As Exception
            Throw New ApplicationException("clsDbHideCompany.GetDataSet: " & _
                "Error retrieving data from table ""HideCompany"": " & Exp.Message, Exp)

        End Try

        Return dsHideCompany

    End Function

    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsHideCompany

        Dim dsHideCompany As clsDsHideCompany

        Try

            Dim strSql As String
            ' Filled in parameter order, with one LIKE or = condition per parameter.
            Dim alCriteria As New List(Of String)

            strSql = "SELECT " & _
                        "[fldHideCompanyID], " & _
                        "[fldHideCompanyCode], " & _
                        "[fldHideCompanyName], " & _
                        "[fldHideCompanyAddress], " & _
                        "[fldHideCompanyCity], " & _
                        "[fldHideCompanyState], " & _
                        "[fldHideCompanyPostcode], " & _
                        "[fldHideCompanyTel], " & _
                        "[fldHideCompanyFax], " & _
                        "[fldHideCompanyEmail], " & _
                        "[fldHideCompanyWeb], " & _
                        "[fldHideCompanyABN], " & _
                        "[fldHideCompanyContact1], " & _
                        "[fldHideCompanyContact2], " & _
                        "[fldHideCompanyActive], " & _
                        "[fldHideCompanyWeight1Min], " & _
                        "[fldHideCompanyWeight1Price], " & _
                        "[fldHideCompanyWeight2Min], " & _
                        "[fldHideCompanyWeight2Max], " & _
                        "[fldHideCompanyWeight2Price], " & _
                        "[fldHideCompanyWeight3Min], " & _
                        "[fldHideCompanyWeight3Max], " & _
                        "[fldHideCompanyWeight3Price], " & _
                        "[fldHideCompanyWeight4Min], " & _
                        "[fldHideCompanyWeight4Max], " & _
                        "[fldHideCompanyWeight4Price], " & _
                        "[fldHideCompanyWeight5Min], " & _
                        "[fldHideCompanyWeight5Max], " & _
                        "[fldHideCompanyWeight5Price], " & _
                        "[fldHideCompanyWeight6Min], " & _
                        "[fldHideCompanyWeight6Max], " & _
                        "[fldHideCompanyWeight6Price], " & _
                        "[fldHideCompanyWeight7Min], " & _
                        "[fldHideCompanyWeight7Max], " & _
                        "[fldHideCompanyWeight7Price], " & _
                        "[fldHideCompanyWeight8Min], " & _
                        "[fldHideCompanyWeight8Max], " & _
                        "[fldHideCompanyWeight8Price], " & _
                        "[fldHideCompanyWeight9Min], " & _
                        "[fldHideCompanyWeight9Max], " & _
                        "[fldHideCompanyWeight9Price], " & _
                        "[fldHideCompanyWeight10Min], " & _
                        "[fldHideCompanyWeight10Price] " & _
                    "FROM [HideCompany]"

            ' Each parameter is sorted into LIKE or = by the runtime type of its Value, not by its
            ' SqlDbType.
            For Each sqlParam In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    ' A bad name is rejected before its value type is checked, so it fails the
                    ' same way as in the equality-only methods.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                ElseIf TypeOf sqlParam.Value Is String Then
                    ' A string value gives '[Column] LIKE @Column'. Any %, _ or [ inside the value
                    ' is read as a pattern character, so the caller must escape any that are meant
                    ' literally.
                    alCriteria.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] LIKE " & sqlParam.ParameterName)
                Else
                    ' Every value that is not a String gets an equality test, including numbers,
                    ' Booleans, DBNull.Value and Nothing, since TypeOf Nothing Is String is False.
                    ' For example, @fldHideCompanyActive = True gives [fldHideCompanyActive] =
                    ' @fldHideCompanyActive.
                    alCriteria.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
                End If
            Next
            ' An empty ParamArray skips the WHERE clause, so every row is returned, as with
            ' GetDataSet.
            If alCriteria.Count > 0 Then
                strSql &= " WHERE " & Strings.Join(alCriteria.ToArray, " AND ")
            End If

            Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)

                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSql, sqlConnection)

                    sqlCommand.CommandTimeout = 30
                    ' The same parameter objects provide both the LIKE patterns and the equality
                    ' values. The pattern text travels as a parameter value, not as part of the
                    ' SQL.
                    sqlCommand.Parameters.AddRange(aspParams)

                    Using sqlAdapter As New SqlDataAdapter(sqlCommand)

                        dsHideCompany = New clsDsHideCompany

                        sqlAdapter.Fill(dsHideCompany, "HideCompany")

                    End Using

                End Using

                sqlConnection.Close()

            End Using

        Catch Exp As System.Threading.ThreadAbortException
            Throw

        Catch Exp As Exception
            Throw New ApplicationException("clsDbHideCompany.GetDataSet: " & _
                "Error retrieving data from table ""HideCompany"": " & Exp.Message, Exp)

        End Try

        Return dsHideCompany

    End Function

    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsHideCompany

        Dim dsHideCompany As clsDsHideCompany

        Try

            Dim strSql As String
            Dim alCriteria As New List(Of String)

            strSql = "SELECT " & _
                        "[fldHideCompanyID], " & _
                        "[fldHideCompanyCode], " & _
                        "[fldHideCompanyName], " & _
                        "[fldHideCompanyAddress], " & _
                        "[fldHideCompanyCity], " & _
                        "[fldHideCompanyState], " & _
                        "[fldHideCompanyPostcode], " & _
                        "[fldHideCompanyTel], " & _
                        "[fldHideCompanyFax], " & _
                        "[fldHideCompanyEmail], " & _
                        "[fldHideCompanyWeb], " & _
                        "[fldHideCompanyABN], " & _
                        "[fldHideCompanyContact1], " & _
                        "[fldHideCompanyContact2], " & _
                        "[fldHideCompanyActive], " & _
                        "[fldHideCompanyWeight1Min], " & _
                        "[fldHideCompanyWeight1Price], " & _
                        "[fldHideCompanyWeight2Min], " & _
                        "[fldHideCompanyWeight2Max], " & _
                        "[fldHideCompanyWeight2Price], " & _
                        "[fldHideCompanyWeight3Min], " & _
                        "[fldHideCompanyWeight3Max], " & _
                        "[fldHideCompanyWeight3Price], " & _
                        "[fldHideCompanyWeight4Min], " & _
                        "[fldHideCompanyWeight4Max], " & _
                        "[fldHideCompanyWeight4Price], " & _
                        "[fldHideCompanyWeight5Min], " & _
                        "[fldHideCompanyWeight5Max], " & _
                        "[fldHideCompanyWeight5Price], " & _
                        "[fldHideCompanyWeight6Min], " & _
                        "[fldHideCompanyWeight6Max], " & _
                        "[fldHideCompanyWeight6Price], " & _
                        "[fldHideCompanyWeight7Min], " & _
                        "[fldHideCompanyWeight7Max], " & _
                        "[fldHideCompanyWeight7Price], " & _
                        "[fldHideCompanyWeight8Min], " & _
                        "[fldHideCompanyWeight8Max], " & _
                        "[fldHideCompanyWeight8Price], " & _
                        "[fldHideCompanyWeight9Min], " & _
                        "[fldHideCompanyWeight9Max], " & _
                        "[fldHideCompanyWeight9Price], " & _
                        "[fldHideCompanyWeight10Min], " & _
                        "[fldHideCompanyWeight10Price] " & _
                    "FROM [HideCompany]"

            ' This sorting of each parameter into LIKE or = is the same as in GetDataSetLike. A
            ' change to one method has to be copied to the other by hand.
            For Each sqlParam In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                ElseIf TypeOf sqlParam.Value Is String Then
                    alCriteria.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] LIKE " & sqlParam.ParameterName)
                Else
                    alCriteria.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
                End If
            Next
            ' If there are no conditions, the SQL runs from FROM directly to the ORDER BY added
            ' next.
            If alCriteria.Count > 0 Then
                strSql &= " WHERE " & Strings.Join(alCriteria.ToArray, " AND ")
            End If

            ' Has to stay after the WHERE step, for the same T-SQL ordering reason as in
            ' GetDataSetSort.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)

                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSql, sqlConnection)

                    sqlCommand.CommandTimeout = 30
                    ' Parameter names must match the placeholders built above one for one, which
                    ' the name check already enforces.
                    sqlCommand.Parameters.AddRange(aspParams)

                    Using sqlAdapter As New SqlDataAdapter(sqlCommand)

                        dsHideCompany = New clsDsHideCompany

                        sqlAdapter.Fill(dsHideCompany, "HideCompany")

                    End Using

                End Using

                sqlConnection.Close()

            End Using

        Catch Exp As System.Threading.ThreadAbortException
            Throw

        Catch Exp As Exception
            Throw New ApplicationException("clsDbHideCompany.GetDataSet: " & _
                "Error retrieving data from table ""HideCompany"": " & Exp.Message, Exp)

        End Try

        Return dsHideCompany

    End Function

    ''' <summary>
    ''' Looks up rows by fldHideCompanyID through a fixed WHERE clause instead of the ParamArray
    ''' path, so no '@' name check applies. The result is always a dataset. If no row has that ID,
    ''' its HideCompany table is empty and no exception is raised.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal lngfldHideCompanyID As Long) As clsDsHideCompany

        Dim dsHideCompany As clsDsHideCompany

        Try

            Dim strSql As String

            ' The key test is written directly into the text with a named placeholder. The caller
            ' never supplies column names, so this SQL text is the same on every call.
            strSql = "SELECT " & _
                        "[fldHideCompanyID], " & _
                        "[fldHideCompanyCode], " & _
                        "[fldHideCompanyName], " & _
                        "[fldHideCompanyAddress], " & _
                        "[fldHideCompanyCity], " & _
                        "[fldHideCompanyState], " & _
                        "[fldHideCompanyPostcode], " & _
                        "[fldHideCompanyTel], " & _
                        "[fldHideCompanyFax], " & _
                        "[fldHideCompanyEmail], " & _
                        "[fldHideCompanyWeb], " & _
                        "[fldHideCompanyABN], " & _
                        "[fldHideCompanyContact1], " & _
                        "[fldHideCompanyContact2], " & _
                        "[fldHideCompanyActive], " & _
                        "[fldHideCompanyWeight1Min], " & _
                        "[fldHideCompanyWeight1Price], " & _
                        "[fldHideCompanyWeight2Min], " & _
                        "[fldHideCompanyWeight2Max], " & _
                        "[fldHideCompanyWeight2Price], " & _
                        "[fldHideCompanyWeight3Min], " & _
                        "[fldHideCompanyWeight3Max], " & _
                        "[fldHideCompanyWeight3Price], " & _
                        "[fldHideCompanyWeight4Min], " & _
                        "[fldHideCompanyWeight4Max], " & _
                        "[fldHideCompanyWeight4Price], " & _
                        "[fldHideCompanyWeight5Min], " & _
                        "[fldHideCompanyWeight5Max], " & _
                        "[fldHideCompanyWeight5Price], " & _
                        "[fldHideCompanyWeight6Min], " & _
                        "[fldHideCompanyWeight6Max], " & _
                        "[fldHideCompanyWeight6Price], " & _
                        "[fldHideCompanyWeight7Min], " & _
                        "[fldHideCompanyWeight7Max], " & _
                        "[fldHideCompanyWeight7Price], " & _
                        "[fldHideCompanyWeight8Min], " & _
                        "[fldHideCompanyWeight8Max], " & _
                        "[fldHideCompanyWeight8Price], " & _
                        "[fldHideCompanyWeight9Min], " & _
                        "[fldHideCompanyWeight9Max], " & _
                        "[fldHideCompanyWeight9Price], " & _
                        "[fldHideCompanyWeight10Min], " & _
                        "[fldHideCompanyWeight10Price] " & _
                    "FROM [HideCompany] " & _
                    "WHERE [fldHideCompanyID] = @fldHideCompanyID"

            Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)

                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSql, sqlConnection)

                    sqlCommand.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the Long argument, so the key is sent
                    ' as bigint. The name given here has to match the @fldHideCompanyID
                    ' placeholder in the text exactly.
                    sqlCommand.Parameters.AddWithValue("@fldHideCompanyID", lngfldHideCompanyID)

                    Using sqlAdapter As New SqlDataAdapter(sqlCommand)

                        dsHideCompany = New clsDsHideCompany

                        ' For a single key the filled table normally holds zero or one row.
                        ' Callers should check the row count before reading the first row.
                        sqlAdapter.Fill(dsHideCompany, "HideCompany")

                    End Using

                End Using

                sqlConnection.Close()

            End Using

        Catch Exp As System.Threading.ThreadAbortException
            Throw

        Catch Exp As Exception
            Throw New ApplicationException("clsDbHideCompany.GetDataSet: " & _
                "Error retrieving data from table ""HideCompany"": " & Exp.Message, Exp)

        End Try

        Return dsHideCompany

    End Function

    ''' -------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieve record(s) from table "HideCompany"
    ''' </summary>
    ''' <param name="strOrderBy">Column name to order by</param>
    ''' <param name="lngfldHideCompanyID">[fldHideCompanyID], Primary Key</param>
    ''' <returns>ADO.NET Dataset</returns>
    ''' -------------------------------------------------------------------------------------------
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal lngfldHideCompanyID As Long) As clsDsHideCompany

        Dim dsHideCompany As clsDsHideCompany

        Try

            Dim strSql As String

            ' Filters on the key, then sorts. The ORDER BY follows the fixed WHERE clause and only
            ' changes the result when more than one row shares the ID.
            strSql = "SELECT " & _
                        "[fldHideCompanyID], " & _
                        "[fldHideCompanyCode], " & _
                        "[fldHideCompanyName], " & _
                        "[fldHideCompanyAddress], " & _
                        "[fldHideCompanyCity], " & _
                        "[fldHideCompanyState], " & _
                        "[fldHideCompanyPostcode], " & _
                        "[fldHideCompanyTel], " & _
                        "[fldHideCompanyFax], " & _
                        "[fldHideCompanyEmail], " & _
                        "[fldHideCompanyWeb], " & _
                        "[fldHideCompanyABN], " & _
                        "[fldHideCompanyContact1], " & _
                        "[fldHideCompanyContact2], " & _
                        "[fldHideCompanyActive], " & _
                        "[fldHideCompanyWeight1Min], " & _
                        "[fldHideCompanyWeight1Price], " & _
                        "[fldHideCompanyWeight2Min], " & _
                        "[fldHideCompanyWeight2Max], " & _
                        "[fldHideCompanyWeight2Price], " & _
                        "[fldHideCompanyWeight3Min], " & _
                        "[fldHideCompanyWeight3Max], " & _
                        "[fldHideCompanyWeight3Price], " & _
                        "[fldHideCompanyWeight4Min], " & _
                        "[fldHideCompanyWeight4Max], " & _
                        "[fldHideCompanyWeight4Price], " & _
                        "[fldHideCompanyWeight5Min], " & _
                        "[fldHideCompanyWeight5Max], " & _
                        "[fldHideCompanyWeight5Price], " & _
                        "[fldHideCompanyWeight6Min], " & _
                        "[fldHideCompanyWeight6Max], " & _
                        "[fldHideCompanyWeight6Price], " & _
                        "[fldHideCompanyWeight7Min], " & _
                        "[fldHideCompanyWeight7Max], " & _
                        "[fldHideCompanyWeight7Price], " & _
                        "[fldHideCompanyWeight8Min], " & _
                        "[fldHideCompanyWeight8Max], " & _
                        "[fldHideCompanyWeight8Price], " & _
                        "[fldHideCompanyWeight9Min], " & _
                        "[fldHideCompanyWeight9Max], " & _
                        "[fldHideCompanyWeight9Price], " & _
                        "[fldHideCompanyWeight10Min], " & _
                        "[fldHideCompanyWeight10Price] " & _
                    "FROM [HideCompany] " & _
                    "WHERE [fldHideCompanyID] = @fldHideCompanyID " & _
                    "ORDER BY " & OrderByTerm(strOrderBy)

            Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)

                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSql, sqlConnection)

                    sqlCommand.CommandTimeout = 30
                    ' The same bigint key parameter as in GetDataSet(Long), bound to the
                    ' placeholder inside the WHERE clause that comes before the ORDER BY.
                    sqlCommand.Parameters.AddWithValue("@fldHideCompanyID", lngfldHideCompanyID)

                    Using sqlAdapter As New SqlDataAdapter(sqlCommand)

                        dsHideCompany = New clsDsHideCompany

                        sqlAdapter.Fill(dsHideCompany, "HideCompany")

                    End Using

                End Using

                sqlConnection.Close()

            End Using

        Catch Exp As System.Threading.ThreadAbortException
            Throw

        Catch Exp As Exception
            Throw New ApplicationException("clsDbHideCompany.GetDataSet: " & _
                "Error retrieving data from table ""HideCompany"": " & Exp.Message, Exp)

        End Try

        Return dsHideCompany

    End Function


    ''' -------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieve record from table "HideCompany"
    ''' </summary>
    ''' <param name="lngfldHideCompanyID">[fldHideCompanyID], Primary Key</param>
    ''' <returns>ADO.NET Dataset</returns>
    ''' -------------------------------------------------------------------------------------------
    Friend Shared Function GetRecord(ByVal lngfldHideCompanyID As Long) As clsDsHideCompany

        Dim dsHideCompany As clsDsHideCompany

        Try

            Dim strSql As String

            ' The statement and parameter are the same as in GetDataSet(Long), so both return the
            ' same dataset for the same ID.
            strSql = "SELECT " & _
                        "[fldHideCompanyID], " & _
                        "[fldHideCompanyCode], " & _
                        "[fldHideCompanyName], " & _
                        "[fldHideCompanyAddress], " & _
                        "[fldHideCompanyCity], " & _
                        "[fldHideCompanyState], " & _
                        "[fldHideCompanyPostcode], " & _
                        "[fldHideCompanyTel], " & _
                        "[fldHideCompanyFax], " & _
                        "[fldHideCompanyEmail], " & _
                        "[fldHideCompanyWeb], " & _
                        "[fldHideCompanyABN], " & _
                        "[fldHideCompanyContact1], " & _
                        "[fldHideCompanyContact2], " & _
                        "[fldHideCompanyActive], " & _
                        "[fldHideCompanyWeight1Min], " & _
                        "[fldHideCompanyWeight1Price], " & _
                        "[fldHideCompanyWeight2Min], " & _
                        "[fldHideCompanyWeight2Max], " & _
                        "[fldHideCompanyWeight2Price], " & _
                        "[fldHideCompanyWeight3Min], " & _
                        "[fldHideCompanyWeight3Max], " & _
                        "[fldHideCompanyWeight3Price], " & _
                        "[fldHideCompanyWeight4Min], " & _
                        "[fldHideCompanyWeight4Max], " & _
                        "[fldHideCompanyWeight4Price], " & _
                        "[fldHideCompanyWeight5Min], " & _
                        "[fldHideCompanyWeight5Max], " & _
                        "[fldHideCompanyWeight5Price], " & _
                        "[fldHideCompanyWeight6Min], " & _
                        "[fldHideCompanyWeight6Max], " & _
                        "[fldHideCompanyWeight6Price], " & _
                        "[fldHideCompanyWeight7Min], " & _
                        "[fldHideCompanyWeight7Max], " & _
                        "[fldHideCompanyWeight7Price], " & _
                        "[fldHideCompanyWeight8Min], " & _
                        "[fldHideCompanyWeight8Max], " & _
                        "[fldHideCompanyWeight8Price], " & _
                        "[fldHideCompanyWeight9Min], " & _
                        "[fldHideCompanyWeight9Max], " & _
                        "[fldHideCompanyWeight9Price], " & _
                        "[fldHideCompanyWeight10Min], " & _
                        "[fldHideCompanyWeight10Price] " & _
                    "FROM [HideCompany] " & _
                    "WHERE [fldHideCompanyID] = @fldHideCompanyID"

            Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)

                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSql, sqlConnection)

                    sqlCommand.CommandTimeout = 30
                    ' The key is bound as bigint through AddWithValue, and its name matches the
                    ' WHERE placeholder above.
                    sqlCommand.Parameters.AddWithValue("@fldHideCompanyID", lngfldHideCompanyID)

                    Using sqlAdapter As New SqlDataAdapter(sqlCommand)

                        dsHideCompany = New clsDsHideCompany

                        sqlAdapter.Fill(dsHideCompany, "HideCompany")

                    End Using

                End Using

                sqlConnection.Close()

            End Using

        Catch Exp As System.Threading.ThreadAbortException
            Throw

        Catch Exp As Exception
            ' The message prefix names GetRecord, which separates its failures from those of the
            ' GetDataSet overloads.
            Throw New ApplicationException("clsDbHideCompany.GetRecord: " & _
                "Error retrieving data from table ""HideCompany"": " & Exp.Message, Exp)

        End Try

        Return dsHideCompany

    End Function


    ''' -------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieve record from table "HideCompany"
    ''' </summary>
    ''' <param name="aspParams">Array of type SqlParameter to query on. Pass in no parameters to retrieve all rows</param>
    ''' <returns>ADO.NET Dataset</returns>
    ''' -------------------------------------------------------------------------------------------
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsHideCompany

        Dim dsHideCompany As clsDsHideCompany

        Try

            Dim strSql As String
            Dim alCriteria As New List(Of String)

            ' Builds the same equality-only filter as the ParamArray GetDataSet. Matching several
            ' rows is not an error here, and every matching row is returned.
            strSql = "SELECT " & _
                        "[fldHideCompanyID], " & _
                        "[fldHideCompanyCode], " & _
                        "[fldHideCompanyName], " & _
                        "[fldHideCompanyAddress], " & _
                        "[fldHideCompanyCity], " & _
                        "[fldHideCompanyState], " & _
                        "[fldHideCompanyPostcode], " & _
                        "[fldHideCompanyTel], " & _
                        "[fldHideCompanyFax], " & _
                        "[fldHideCompanyEmail], " & _
                        "[fldHideCompanyWeb], " & _
                        "[fldHideCompanyABN], " & _
                        "[fldHideCompanyContact1], " & _
                        "[fldHideCompanyContact2], " & _
                        "[fldHideCompanyActive], " & _
                        "[fldHideCompanyWeight1Min], " & _
                        "[fldHideCompanyWeight1Price], " & _
                        "[fldHideCompanyWeight2Min], " & _
                        "[fldHideCompanyWeight2Max], " & _
                        "[fldHideCompanyWeight2Price], " & _
                        "[fldHideCompanyWeight3Min], " & _
                        "[fldHideCompanyWeight3Max], " & _
                        "[fldHideCompanyWeight3Price], " & _
                        "[fldHideCompanyWeight4Min], " & _
                        "[fldHideCompanyWeight4Max], " & _
                        "[fldHideCompanyWeight4Price], " & _
                        "[fldHideCompanyWeight5Min], " & _
                        "[fldHideCompanyWeight5Max], " & _
                        "[fldHideCompanyWeight5Price], " & _
                        "[fldHideCompanyWeight6Min], " & _
                        "[fldHideCompanyWeight6Max], " & _
                        "[fldHideCompanyWeight6Price], " & _
                        "[fldHideCompanyWeight7Min], " & _
                        "[fldHideCompanyWeight7Max], " & _
                        "[fldHideCompanyWeight7Price], " & _
                        "[fldHideCompanyWeight8Min], " & _
                        "[fldHideCompanyWeight8Max], " & _
                        "[fldHideCompanyWeight8Price], " & _
                        "[fldHideCompanyWeight9Min], " & _
                        "[fldHideCompanyWeight9Max], " & _
                        "[fldHideCompanyWeight9Price], " & _
                        "[fldHideCompanyWeight10Min], " & _
                        "[fldHideCompanyWeight10Price] " & _
                    "FROM [HideCompany]"

            ' A name without '@' is rejected here, and the general Catch wraps that error again
            ' under the GetRecord prefix.
            For Each sqlParam In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                Else
                    alCriteria.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
                End If
            Next
            ' Any number of conditions may be joined with AND. Nothing limits how many parameters
            ' are passed.
            If alCriteria.Count > 0 Then
                strSql &= " WHERE " & Strings.Join(alCriteria.ToArray, " AND ")
            End If

            Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)

                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSql, sqlConnection)

                    sqlCommand.CommandTimeout = 30
                    ' Attaches the caller's parameter objects. As in GetDataSet, each call should
                    ' get its own new SqlParameter instances.
                    sqlCommand.Parameters.AddRange(aspParams)

                    Using sqlAdapter As New SqlDataAdapter(sqlCommand)

                        dsHideCompany = New clsDsHideCompany

                        sqlAdapter.Fill(dsHideCompany, "HideCompany")

                    End Using

                End Using

                sqlConnection.Close()

            End Using

        Catch Exp As System.Threading.ThreadAbortException
            Throw

        Catch Exp As Exception
            Throw New ApplicationException("clsDbHideCompany.GetRecord: " & _
                "Error retrieving data from table ""HideCompany"": " & Exp.Message, Exp)

        End Try

        ' Returned only after a successful fill. Every failure has already left through one of the
        ' Catch blocks.
        Return dsHideCompany

    End Function

#End Region

End Class
