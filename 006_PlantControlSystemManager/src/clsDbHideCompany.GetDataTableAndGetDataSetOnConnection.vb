' Reads rows of the [HideCompany] table through a SqlConnection supplied by the caller. Results
' come back either as a new clsDtHideCompany, filled as a DataTable, or as a new clsDsHideCompany,
' filled as a DataSet under the table name HideCompany. Every method builds the same column list
' as text, may add a WHERE clause and an ORDER BY clause, and runs the text with a SqlCommand and
' SqlDataAdapter that are disposed before it returns. Filters come either from one ID value or
' from SqlParameter objects whose names also serve as column names, joined with AND. The Like
' variants compare String values with LIKE, and the others compare with equality. Any failure
' other than a thread abort reaches the caller as an ApplicationException that keeps the original
' as its inner exception.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbHideCompany

#Region " Public Functions - Retrieve Data "

    ''' <summary>
    ''' Returns every row whose columns match all the supplied parameters. String values are
    ''' compared with LIKE and any other value with equality, and with no parameters the whole table
    ''' comes back. Each parameter name, minus its '@', becomes the column name, so it must be
    ''' spelled like a real column or SQL Server rejects the statement. Wildcards such as % must
    ''' already be in the String value, because nothing is added here.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDtHideCompany
        ' Purpose: select ALL records based on specified values.

        Dim dtHideCompany As clsDtHideCompany

        ' Try to build the SQL string and get the data.
        Try
            ' Build the SQL string.
            Dim strSQL As String
            ' Loop variable for the For Each below; each parameter it visits produces exactly one
            ' WHERE condition.
            Dim aspParam As SqlParameter
            ' Holds one condition text per parameter, in the order the caller passed them, ready
            ' to be joined with AND.
            Dim alstrParams As New List(Of String)

            ' The column list is the same in every method here: fifteen descriptive fields, then
            ' the weight bands. Bands 1 and 10 select only Min and Price, while bands 2 to 9 also
            ' select Max. Any change to the list has to be made in each copy so that all methods
            ' keep filling the same shape.
            strSQL = "SELECT [fldHideCompanyID], "
            strSQL &= "[fldHideCompanyCode], "
            strSQL &= "[fldHideCompanyName], "
            strSQL &= "[fldHideCompanyAddress], "
            strSQL &= "[fldHideCompanyCity], "
            strSQL &= "[fldHideCompanyState], "
            strSQL &= "[fldHideCompanyPostcode], "
            strSQL &= "[fldHideCompanyTel], "
            strSQL &= "[fldHideCompanyFax], "
            strSQL &= "[fldHideCompanyEmail], "
            strSQL &= "[fldHideCompanyWeb], "
            strSQL &= "[fldHideCompanyABN], "
            strSQL &= "[fldHideCompanyContact1], "
            strSQL &= "[fldHideCompanyContact2], "
            strSQL &= "[fldHideCompanyActive], "
            strSQL &= "[fldHideCompanyWeight1Min], "
            strSQL &= "[fldHideCompanyWeight1Price], "
            strSQL &= "[fldHideCompanyWeight2Min], "
            strSQL &= "[fldHideCompanyWeight2Max], "
            strSQL &= "[fldHideCompanyWeight2Price], "
            strSQL &= "[fldHideCompanyWeight3Min], "
            strSQL &= "[fldHideCompanyWeight3Max], "
            strSQL &= "[fldHideCompanyWeight3Price], "
            strSQL &= "[fldHideCompanyWeight4Min], "
            strSQL &= "[fldHideCompanyWeight4Max], "
            strSQL &= "[fldHideCompanyWeight4Price], "
            strSQL &= "[fldHideCompanyWeight5Min], "
            strSQL &= "[fldHideCompanyWeight5Max], "
            strSQL &= "[fldHideCompanyWeight5Price], "
            strSQL &= "[fldHideCompanyWeight6Min], "
            strSQL &= "[fldHideCompanyWeight6Max], "
            strSQL &= "[fldHideCompanyWeight6Price], "
            strSQL &= "[fldHideCompanyWeight7Min], "
            strSQL &= "[fldHideCompanyWeight7Max], "
            strSQL &= "[fldHideCompanyWeight7Price], "
            strSQL &= "[fldHideCompanyWeight8Min], "
            strSQL &= "[fldHideCompanyWeight8Max], "
            strSQL &= "[fldHideCompanyWeight8Price], "
            strSQL &= "[fldHideCompanyWeight9Min], "
            strSQL &= "[fldHideCompanyWeight9Max], "
            strSQL &= "[fldHideCompanyWeight9Price], "
            strSQL &= "[fldHideCompanyWeight10Min], "
            strSQL &= "[fldHideCompanyWeight10Price] "
            ' No space follows the table name, because the WHERE text added below brings its own
            ' leading space.
            strSQL &= "FROM [HideCompany]"

            ' Get the parameters.
            For Each aspParam In aspParams
                ' Check that the user has put the "@" at the beginning.
                If Not aspParam.ParameterName.StartsWith("@") Then
                    ' The check runs before any SQL is sent. Because it sits inside the Try, this
                    ' exception is caught by the general Catch below and reaches the caller
                    ' wrapped, with this text after the prefix and this exception as
                    ' InnerException. A ParameterName of Nothing fails on StartsWith and is
                    ' wrapped the same way.
                    Throw New ApplicationException(("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName))
                End If

                ' Only the runtime type of Value picks the operator. A Value of Nothing or DBNull
                ' is not a String, so it takes the equality form.
                With aspParam
                    If TypeOf .Value Is String Then
                        ' Trim removes '@' from both ends of the name. For example,
                        ' @fldHideCompanyName with Value 'Sm%' yields '[fldHideCompanyName] LIKE
                        ' @fldHideCompanyName'. The value itself stays a bound parameter and is
                        ' not pasted into the text.
                        alstrParams.Add("[" & .ParameterName.Trim("@"c) & "] LIKE " & .ParameterName)
                    Else
                        ' Non-string values, such as a Boolean for fldHideCompanyActive or a Long
                        ' ID, get exact matching, e.g. '[fldHideCompanyActive] =
                        ' @fldHideCompanyActive'.
                        alstrParams.Add("[" & .ParameterName.Trim("@"c) & "] = " & .ParameterName)
                    End If
                End With
            Next

            ' Now check if there was anything to "where".
            If alstrParams.Count > 0 Then
                ' Worked example: @fldHideCompanyCity = 'North%' and @fldHideCompanyActive = True
                ' give ' WHERE [fldHideCompanyCity] LIKE @fldHideCompanyCity AND
                ' [fldHideCompanyActive] = @fldHideCompanyActive'. Because the conditions are
                ' ANDed, each extra parameter can only narrow the result.
                strSQL &= " WHERE " + Join(alstrParams.ToArray, " AND ")
            End If

            ' Now run the sql.
            Using scmdSelect As SqlCommand = New SqlCommand(strSQL, scConnection)
                ' The timeout is in seconds. A query that runs longer raises a SqlException, which
                ' the Catch wraps.
                scmdSelect.CommandTimeout = 30
                ' The same parameter objects named in the WHERE text are attached here, so the
                ' names in the text and in the collection always agree. ADO.NET lets a
                ' SqlParameter belong to only one parameter collection at a time, so an object
                ' already added to another command makes AddRange throw.
                scmdSelect.Parameters.AddRange(aspParams)
                ' Both the command and the adapter are in Using blocks, so they are disposed even
                ' when Fill throws.
                Using sdaHideCompany As SqlDataAdapter = New SqlDataAdapter(scmdSelect)
                    ' A new table is made on every call, so callers never share an instance. A
                    ' filter that matches nothing gives an empty table, not Nothing.
                    dtHideCompany = New clsDtHideCompany
                    ' Fill opens the connection if it is closed and closes it again afterwards,
                    ' but leaves an already open connection open. The caller's connection state is
                    ' therefore the same after the call as before.
                    sdaHideCompany.Fill(dtHideCompany)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' A thread abort is rethrown as is, so it is not wrapped in an ApplicationException
            ' like the other failures.
            Throw

        Catch ex As Exception
            ' Every other failure is wrapped here with the table name in the message and the
            ' original kept as InnerException. That includes the missing-'@' check above, an
            ' unknown column name and a timeout.
            Throw New ApplicationException(("clsDbHideCompany.GetDataTable: Error retrieving data from table ""HideCompany"": " & ex.Message), ex)
        End Try

        ' Reached only after Fill has run, because every failure path above ends in a Throw.
        Return dtHideCompany
    End Function

    ''' <summary>
    ''' Filters the same way as GetDataTableLike, with String parameters matched by LIKE, and then
    ''' sorts by strOrderBy after it has passed CheckOrderBy. The sort text comes first in the
    ''' argument list because the ParamArray has to be last.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDtHideCompany
        ' Purpose: select ALL records based on specified values.

        Dim dtHideCompany As clsDtHideCompany

        ' Try to build the SQL string and get the data.
        Try
            ' Build the SQL string.
            Dim strSQL As String
            ' Loop variable; each parameter becomes one condition, as in GetDataTableLike.
            Dim aspParam As SqlParameter
            ' Condition texts, kept in the caller's order and joined with AND below.
            Dim alstrParams As New List(Of String)

            ' Same column list as GetDataTableLike, and the two must be kept in step.
            strSQL = "SELECT [fldHideCompanyID], "
            strSQL &= "[fldHideCompanyCode], "
            strSQL &= "[fldHideCompanyName], "
            strSQL &= "[fldHideCompanyAddress], "
            strSQL &= "[fldHideCompanyCity], "
            strSQL &= "[fldHideCompanyState], "
            strSQL &= "[fldHideCompanyPostcode], "
            strSQL &= "[fldHideCompanyTel], "
            strSQL &= "[fldHideCompanyFax], "
            strSQL &= "[fldHideCompanyEmail], "
            strSQL &= "[fldHideCompanyWeb], "
            strSQL &= "[fldHideCompanyABN], "
            strSQL &= "[fldHideCompanyContact1], "
            strSQL &= "[fldHideCompanyContact2], "
            strSQL &= "[fldHideCompanyActive], "
            strSQL &= "[fldHideCompanyWeight1Min], "
            strSQL &= "[fldHideCompanyWeight1Price], "
            strSQL &= "[fldHideCompanyWeight2Min], "
            strSQL &= "[fldHideCompanyWeight2Max], "
            strSQL &= "[fldHideCompanyWeight2Price], "
            strSQL &= "[fldHideCompanyWeight3Min], "
            strSQL &= "[fldHideCompanyWeight3Max], "
            strSQL &= "[fldHideCompanyWeight3Price], "
            strSQL &= "[fldHideCompanyWeight4Min], "
            strSQL &= "[fldHideCompanyWeight4Max], "
            strSQL &= "[fldHideCompanyWeight4Price], "
            strSQL &= "[fldHideCompanyWeight5Min], "
            strSQL &= "[fldHideCompanyWeight5Max], "
            strSQL &= "[fldHideCompanyWeight5Price], "
            strSQL &= "[fldHideCompanyWeight6Min], "
            strSQL &= "[fldHideCompanyWeight6Max], "
            strSQL &= "[fldHideCompanyWeight6Price], "
            strSQL &= "[fldHideCompanyWeight7Min], "
            strSQL &= "[fldHideCompanyWeight7Max], "
            strSQL &= "[fldHideCompanyWeight7Price], "
            strSQL &= "[fldHideCompanyWeight8Min], "
            strSQL &= "[fldHideCompanyWeight8Max], "
            strSQL &= "[fldHideCompanyWeight8Price], "
            strSQL &= "[fldHideCompanyWeight9Min], "
            strSQL &= "[fldHideCompanyWeight9Max], "
            strSQL &= "[fldHideCompanyWeight9Price], "
            strSQL &= "[fldHideCompanyWeight10Min], "
            strSQL &= "[fldHideCompanyWeight10Price] "
            strSQL &= "FROM [HideCompany]"

            ' Get the parameters.
            For Each aspParam In aspParams
                ' Check that the user has put the "@" at the beginning.
                If Not aspParam.ParameterName.StartsWith("@") Then
                    ' As in GetDataTableLike, this exception is caught by the general Catch and
                    ' rethrown wrapped.
                    Throw New ApplicationException(("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName))
                End If

                ' The operator is again chosen per parameter from the runtime type of its Value.
                With aspParam
                    If TypeOf .Value Is String Then
                        ' For example, @fldHideCompanyCode with Value 'A_1' becomes
                        ' '[fldHideCompanyCode] LIKE @fldHideCompanyCode'. Under LIKE, the '_' in
                        ' the value matches any single character.
                        alstrParams.Add("[" & .ParameterName.Trim("@"c) & "] LIKE " & .ParameterName)
                    Else
                        ' Values that are not String, including Nothing and DBNull, use the
                        ' equality form.
                        alstrParams.Add("[" & .ParameterName.Trim("@"c) & "] = " & .ParameterName)
                    End If
                End With
            Next

            ' Now check if there was anything to "where".
            If alstrParams.Count > 0 Then
                ' With no parameters this step is skipped, and the statement goes straight from
                ' FROM to ORDER BY, returning all rows sorted.
                strSQL &= " WHERE " + Join(alstrParams.ToArray, " AND ")
            End If

            ' Order the results.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            ' Now run the sql.
            Using scmdSelect As SqlCommand = New SqlCommand(strSQL, scConnection)
                ' By now the command text is final: the WHERE text comes first and the ORDER BY
                ' text after it, which is the order SQL requires.
                scmdSelect.CommandTimeout = 30
                ' Only the filter parameters are bound. The sort text is part of the command text
                ' itself, not a parameter.
                scmdSelect.Parameters.AddRange(aspParams)
                Using sdaHideCompany As SqlDataAdapter = New SqlDataAdapter(scmdSelect)
                    dtHideCompany = New clsDtHideCompany
                    ' Rows are added in the order the ORDER BY clause delivers them, so the
                    ' table's row collection keeps that order.
                    sdaHideCompany.Fill(dtHideCompany)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped, as in every method here.
            Throw

        Catch ex As Exception
            ' CheckOrderBy is called inside the Try, so anything it throws is wrapped here, along
            ' with a sort column that SQL Server rejects.
            Throw New ApplicationException(("clsDbHideCompany.GetDataTable: Error retrieving data from table ""HideCompany"": " & ex.Message), ex)
        End Try

        ' Holds rows sorted by strOrderBy, or no rows if nothing matched.
        Return dtHideCompany
    End Function

    ''' <summary>
    ''' Fetches the rows whose fldHideCompanyID equals the given value. The ID is bound as a
    ''' parameter and never concatenated into the text. An ID that matches nothing returns an empty
    ''' table, not Nothing, so callers should check the row count.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                                        ByVal lngfldHideCompanyID As Long _
                                        ) As clsDtHideCompany

        ' Assigned only inside the Using block; the Catch paths all throw, so it is never returned
        ' unassigned.
        Dim dtHideCompany As clsDtHideCompany

        ' Try to build the SQL string and get the data.
        Try
            ' Build the SQL string.
            Dim strSQL As String
            ' Same column set as the other methods, with the first four names written on one line.
            strSQL = "SELECT [fldHideCompanyID], [fldHideCompanyCode], [fldHideCompanyName], [fldHideCompanyAddress], "
            strSQL &= "[fldHideCompanyCity], "
            strSQL &= "[fldHideCompanyState], "
            strSQL &= "[fldHideCompanyPostcode], "
            strSQL &= "[fldHideCompanyTel], "
            strSQL &= "[fldHideCompanyFax], "
            strSQL &= "[fldHideCompanyEmail], "
            strSQL &= "[fldHideCompanyWeb], "
            strSQL &= "[fldHideCompanyABN], "
            strSQL &= "[fldHideCompanyContact1], "
            strSQL &= "[fldHideCompanyContact2], "
            strSQL &= "[fldHideCompanyActive], "
            strSQL &= "[fldHideCompanyWeight1Min], "
            strSQL &= "[fldHideCompanyWeight1Price], "
            strSQL &= "[fldHideCompanyWeight2Min], "
            strSQL &= "[fldHideCompanyWeight2Max], "
            strSQL &= "[fldHideCompanyWeight2Price], "
            strSQL &= "[fldHideCompanyWeight3Min], "
            strSQL &= "[fldHideCompanyWeight3Max], "
            strSQL &= "[fldHideCompanyWeight3Price], "
            strSQL &= "[fldHideCompanyWeight4Min], "
            strSQL &= "[fldHideCompanyWeight4Max], "
            strSQL &= "[fldHideCompanyWeight4Price], "
            strSQL &= "[fldHideCompanyWeight5Min], "
            strSQL &= "[fldHideCompanyWeight5Max], "
            strSQL &= "[fldHideCompanyWeight5Price], "
            strSQL &= "[fldHideCompanyWeight6Min], "
            strSQL &= "[fldHideCompanyWeight6Max], "
            strSQL &= "[fldHideCompanyWeight6Price], "
            strSQL &= "[fldHideCompanyWeight7Min], "
            strSQL &= "[fldHideCompanyWeight7Max], "
            strSQL &= "[fldHideCompanyWeight7Price], "
            strSQL &= "[fldHideCompanyWeight8Min], "
            strSQL &= "[fldHideCompanyWeight8Max], "
            strSQL &= "[fldHideCompanyWeight8Price], "
            strSQL &= "[fldHideCompanyWeight9Min], "
            strSQL &= "[fldHideCompanyWeight9Max], "
            strSQL &= "[fldHideCompanyWeight9Price], "
            strSQL &= "[fldHideCompanyWeight10Min], "
            strSQL &= "[fldHideCompanyWeight10Price] "
            strSQL &= "FROM [HideCompany] "
            ' The parameter name here must match the one added below exactly, including the '@';
            ' otherwise SQL Server reports an undeclared variable.
            strSQL &= "WHERE [fldHideCompanyID] = @fldHideCompanyID"

            ' Now run the sql.
            Using scmdSelect As SqlCommand = New SqlCommand(strSQL, scConnection)
                scmdSelect.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Long argument, which maps to bigint.
                ' For example, 42 runs the query with @fldHideCompanyID = 42.
                scmdSelect.Parameters.AddWithValue("@fldHideCompanyID", lngfldHideCompanyID)
                Using sdaHideCompany As SqlDataAdapter = New SqlDataAdapter(scmdSelect)
                    dtHideCompany = New clsDtHideCompany
                    ' A row count of 0 afterwards means no row has that ID.
                    sdaHideCompany.Fill(dtHideCompany)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Thread aborts are rethrown unwrapped.
            Throw

        Catch ex As Exception
            ' Connection, timeout and SQL errors are all wrapped with the table name and keep the
            ' original as InnerException.
            Throw New ApplicationException(("clsDbHideCompany.GetDataTable: Error retrieving data from table ""HideCompany"": " & ex.Message), ex)
        End Try

        ' Reached only after a successful Fill.
        Return dtHideCompany
    End Function

    ''' <summary>
    ''' Same single-ID lookup as GetDataTable, with an ORDER BY added after the WHERE clause. The
    ''' sort only decides the order among the rows that share that ID.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                            ByVal scConnection As SqlConnection, _
                                            ByVal lngfldHideCompanyID As Long _
                                            ) As clsDtHideCompany

        ' Assigned inside the Using block only; every failure path throws before the Return.
        Dim dtHideCompany As clsDtHideCompany

        ' Try to build the SQL string and get the data.
        Try
            ' Build the SQL string.
            Dim strSQL As String
            ' Same column list as GetDataTable.
            strSQL = "SELECT [fldHideCompanyID], [fldHideCompanyCode], [fldHideCompanyName], [fldHideCompanyAddress], "
            strSQL &= "[fldHideCompanyCity], "
            strSQL &= "[fldHideCompanyState], "
            strSQL &= "[fldHideCompanyPostcode], "
            strSQL &= "[fldHideCompanyTel], "
            strSQL &= "[fldHideCompanyFax], "
            strSQL &= "[fldHideCompanyEmail], "
            strSQL &= "[fldHideCompanyWeb], "
            strSQL &= "[fldHideCompanyABN], "
            strSQL &= "[fldHideCompanyContact1], "
            strSQL &= "[fldHideCompanyContact2], "
            strSQL &= "[fldHideCompanyActive], "
            strSQL &= "[fldHideCompanyWeight1Min], "
            strSQL &= "[fldHideCompanyWeight1Price], "
            strSQL &= "[fldHideCompanyWeight2Min], "
            strSQL &= "[fldHideCompanyWeight2Max], "
            strSQL &= "[fldHideCompanyWeight2Price], "
            strSQL &= "[fldHideCompanyWeight3Min], "
            strSQL &= "[fldHideCompanyWeight3Max], "
            strSQL &= "[fldHideCompanyWeight3Price], "
            strSQL &= "[fldHideCompanyWeight4Min], "
            strSQL &= "[fldHideCompanyWeight4Max], "
            strSQL &= "[fldHideCompanyWeight4Price], "
            strSQL &= "[fldHideCompanyWeight5Min], "
            strSQL &= "[fldHideCompanyWeight5Max], "
            strSQL &= "[fldHideCompanyWeight5Price], "
            strSQL &= "[fldHideCompanyWeight6Min], "
            strSQL &= "[fldHideCompanyWeight6Max], "
            strSQL &= "[fldHideCompanyWeight6Price], "
            strSQL &= "[fldHideCompanyWeight7Min], "
            strSQL &= "[fldHideCompanyWeight7Max], "
            strSQL &= "[fldHideCompanyWeight7Price], "
            strSQL &= "[fldHideCompanyWeight8Min], "
            strSQL &= "[fldHideCompanyWeight8Max], "
            strSQL &= "[fldHideCompanyWeight8Price], "
            strSQL &= "[fldHideCompanyWeight9Min], "
            strSQL &= "[fldHideCompanyWeight9Max], "
            strSQL &= "[fldHideCompanyWeight9Price], "
            strSQL &= "[fldHideCompanyWeight10Min], "
            strSQL &= "[fldHideCompanyWeight10Price] "
            strSQL &= "FROM [HideCompany] "
            strSQL &= "WHERE [fldHideCompanyID] = @fldHideCompanyID"
            ' Added after the WHERE text, because the statement would not parse with ORDER BY in
            ' front of it. CheckOrderBy runs inside the Try, so anything it throws is wrapped by
            ' the Catch below.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            ' Now run the sql.
            Using scmdSelect As SqlCommand = New SqlCommand(strSQL, scConnection)
                scmdSelect.CommandTimeout = 30
                ' Only the ID is a bound parameter. The sort text is already part of the command
                ' text.
                scmdSelect.Parameters.AddWithValue("@fldHideCompanyID", lngfldHideCompanyID)
                Using sdaHideCompany As SqlDataAdapter = New SqlDataAdapter(scmdSelect)
                    dtHideCompany = New clsDtHideCompany
                    ' Fill opens a closed connection itself and closes it again afterwards, as in
                    ' the other methods.
                    sdaHideCompany.Fill(dtHideCompany)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw

        Catch ex As Exception
            ' Every other error is wrapped with the table name, and the original is kept as
            ' InnerException.
            Throw New ApplicationException(("clsDbHideCompany.GetDataTable: Error retrieving data from table ""HideCompany"": " & ex.Message), ex)
        End Try

        Return dtHideCompany
    End Function

    ''' <summary>
    ''' Loads the whole HideCompany table, with no filter and no sort, into a new clsDsHideCompany.
    ''' A call that passes only a connection binds to this overload rather than the ParamArray one,
    ''' because VB prefers the candidate that needs no ParamArray expansion. Both build the same
    ''' statement when there are no parameters.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsHideCompany

        ' Assigned only after the adapter is created; a failure throws before Return.
        Dim dsHideCompany As clsDsHideCompany

        ' Try to build the SQL string and get the data.
        Try
            ' Build the SQL string.
            Dim strSQL As String
            ' Same column list as the table methods, so rows fill the same shape in the data set.
            strSQL = "SELECT [fldHideCompanyID], [fldHideCompanyCode], [fldHideCompanyName], [fldHideCompanyAddress], "
            strSQL &= "[fldHideCompanyCity], "
            strSQL &= "[fldHideCompanyState], "
            strSQL &= "[fldHideCompanyPostcode], "
            strSQL &= "[fldHideCompanyTel], "
            strSQL &= "[fldHideCompanyFax], "
            strSQL &= "[fldHideCompanyEmail], "
            strSQL &= "[fldHideCompanyWeb], "
            strSQL &= "[fldHideCompanyABN], "
            strSQL &= "[fldHideCompanyContact1], "
            strSQL &= "[fldHideCompanyContact2], "
            strSQL &= "[fldHideCompanyActive], "
            strSQL &= "[fldHideCompanyWeight1Min], "
            strSQL &= "[fldHideCompanyWeight1Price], "
            strSQL &= "[fldHideCompanyWeight2Min], "
            strSQL &= "[fldHideCompanyWeight2Max], "
            strSQL &= "[fldHideCompanyWeight2Price], "
            strSQL &= "[fldHideCompanyWeight3Min], "
            strSQL &= "[fldHideCompanyWeight3Max], "
            strSQL &= "[fldHideCompanyWeight3Price], "
            strSQL &= "[fldHideCompanyWeight4Min], "
            strSQL &= "[fldHideCompanyWeight4Max], "
            strSQL &= "[fldHideCompanyWeight4Price], "
            strSQL &= "[fldHideCompanyWeight5Min], "
            strSQL &= "[fldHideCompanyWeight5Max], "
            strSQL &= "[fldHideCompanyWeight5Price], "
            strSQL &= "[fldHideCompanyWeight6Min], "
            strSQL &= "[fldHideCompanyWeight6Max], "
            strSQL &= "[fldHideCompanyWeight6Price], "
            strSQL &= "[fldHideCompanyWeight7Min], "
            strSQL &= "[fldHideCompanyWeight7Max], "
            strSQL &= "[fldHideCompanyWeight7Price], "
            strSQL &= "[fldHideCompanyWeight8Min], "
            strSQL &= "[fldHideCompanyWeight8Max], "
            strSQL &= "[fldHideCompanyWeight8Price], "
            strSQL &= "[fldHideCompanyWeight9Min], "
            strSQL &= "[fldHideCompanyWeight9Max], "
            strSQL &= "[fldHideCompanyWeight9Price], "
            strSQL &= "[fldHideCompanyWeight10Min], "
            strSQL &= "[fldHideCompanyWeight10Price] "
            ' Neither WHERE nor ORDER BY follows, so SQL Server may return the rows in any order.
            strSQL &= "FROM [HideCompany]"

            ' Now run the sql.
            Using scmdSelect As SqlCommand = New SqlCommand(strSQL, scConnection)
                ' Timeout in seconds, the same as in every other method here.
                scmdSelect.CommandTimeout = 30
                Using sdaHideCompany As SqlDataAdapter = New SqlDataAdapter(scmdSelect)
                    dsHideCompany = New clsDsHideCompany
                    ' The table name argument makes Fill put the rows into the data set table
                    ' called HideCompany, creating that table if the data set has none. Code that
                    ' reads the result must look it up under that name.
                    sdaHideCompany.Fill(dsHideCompany, "HideCompany")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Thread aborts are rethrown unwrapped.
            Throw

        Catch ex As Exception
            ' Other errors are wrapped, with GetDataSet named in the message.
            Throw New ApplicationException(("clsDbHideCompany.GetDataSet: Error retrieving data from table ""HideCompany"": " & ex.Message), ex)
        End Try

        ' A new data set whose HideCompany table holds every row.
        Return dsHideCompany
    End Function

    ''' <summary>
    ''' Loads every row of the table, sorted by strOrderBy, into the HideCompany table of a new
    ''' clsDsHideCompany.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlConnection _
                                          ) As clsDsHideCompany

        ' Assigned inside the Using block only.
        Dim dsHideCompany As clsDsHideCompany

        ' Try to build the SQL string and get the data.
        Try
            ' Build the SQL string.
            Dim strSQL As String
            ' Same column list as GetDataSet.
            strSQL = "SELECT [fldHideCompanyID], [fldHideCompanyCode], [fldHideCompanyName], [fldHideCompanyAddress], "
            strSQL &= "[fldHideCompanyCity], "
            strSQL &= "[fldHideCompanyState], "
            strSQL &= "[fldHideCompanyPostcode], "
            strSQL &= "[fldHideCompanyTel], "
            strSQL &= "[fldHideCompanyFax], "
            strSQL &= "[fldHideCompanyEmail], "
            strSQL &= "[fldHideCompanyWeb], "
            strSQL &= "[fldHideCompanyABN], "
            strSQL &= "[fldHideCompanyContact1], "
            strSQL &= "[fldHideCompanyContact2], "
            strSQL &= "[fldHideCompanyActive], "
            strSQL &= "[fldHideCompanyWeight1Min], "
            strSQL &= "[fldHideCompanyWeight1Price], "
            strSQL &= "[fldHideCompanyWeight2Min], "
            strSQL &= "[fldHideCompanyWeight2Max], "
            strSQL &= "[fldHideCompanyWeight2Price], "
            strSQL &= "[fldHideCompanyWeight3Min], "
            strSQL &= "[fldHideCompanyWeight3Max], "
            strSQL &= "[fldHideCompanyWeight3Price], "
            strSQL &= "[fldHideCompanyWeight4Min], "
            strSQL &= "[fldHideCompanyWeight4Max], "
            strSQL &= "[fldHideCompanyWeight4Price], "
            strSQL &= "[fldHideCompanyWeight5Min], "
            strSQL &= "[fldHideCompanyWeight5Max], "
            strSQL &= "[fldHideCompanyWeight5Price], "
            strSQL &= "[fldHideCompanyWeight6Min], "
            strSQL &= "[fldHideCompanyWeight6Max], "
            strSQL &= "[fldHideCompanyWeight6Price], "
            strSQL &= "[fldHideCompanyWeight7Min], "
            strSQL &= "[fldHideCompanyWeight7Max], "
            strSQL &= "[fldHideCompanyWeight7Price], "
            strSQL &= "[fldHideCompanyWeight8Min], "
            strSQL &= "[fldHideCompanyWeight8Max], "
            strSQL &= "[fldHideCompanyWeight8Price], "
            strSQL &= "[fldHideCompanyWeight9Min], "
            strSQL &= "[fldHideCompanyWeight9Max], "
            strSQL &= "[fldHideCompanyWeight9Price], "
            strSQL &= "[fldHideCompanyWeight10Min], "
            strSQL &= "[fldHideCompanyWeight10Price] "
            strSQL &= "FROM [HideCompany]"
            ' The sort text is appended unchanged once CheckOrderBy accepts it. A null or empty
            ' value leaves the rows unsorted.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            ' Now run the sql.
            Using scmdSelect As SqlCommand = New SqlCommand(strSQL, scConnection)
                ' Timeout in seconds.
                scmdSelect.CommandTimeout = 30
                Using sdaHideCompany As SqlDataAdapter = New SqlDataAdapter(scmdSelect)
                    dsHideCompany = New clsDsHideCompany
                    ' Rows go into the table named HideCompany in the order the ORDER BY produces
                    ' them.
                    sdaHideCompany.Fill(dsHideCompany, "HideCompany")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw

        Catch ex As Exception
            ' A sort the database rejects and anything CheckOrderBy throws both end up wrapped
            ' here.
            Throw New ApplicationException(("clsDbHideCompany.GetDataSet: Error retrieving data from table ""HideCompany"": " & ex.Message), ex)
        End Try

        ' Reached only after a successful Fill.
        Return dsHideCompany
    End Function

    ''' <summary>
    ''' Filters by the given parameters as GetDataTableLike does, but always with equality, even for
    ''' String values. So a Value of 'North%' matches only that exact text, percent sign included.
    ''' Rows go into the HideCompany table of a new data set. With no parameters the statement has
    ''' no WHERE and returns all rows.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                      ByVal ParamArray aspParams() As SqlParameter _
                                      ) As clsDsHideCompany

        ' Assigned inside the Using block; every failure path throws.
        Dim dsHideCompany As clsDsHideCompany

        ' Try to build the SQL string and get the data.
        Try
            ' Build the SQL string.
            Dim strSQL As String
            ' Loop variable for building one equality condition per parameter.
            Dim aspParam As SqlParameter
            ' Condition texts in the caller's order, joined with AND below.
            Dim alstrParams As New List(Of String)

            ' Same column list as the other methods.
            strSQL = "SELECT [fldHideCompanyID], "
            strSQL &= "[fldHideCompanyCode], "
            strSQL &= "[fldHideCompanyName], "
            strSQL &= "[fldHideCompanyAddress], "
            strSQL &= "[fldHideCompanyCity], "
            strSQL &= "[fldHideCompanyState], "
            strSQL &= "[fldHideCompanyPostcode], "
            strSQL &= "[fldHideCompanyTel], "
            strSQL &= "[fldHideCompanyFax], "
            strSQL &= "[fldHideCompanyEmail], "
            strSQL &= "[fldHideCompanyWeb], "
            strSQL &= "[fldHideCompanyABN], "
            strSQL &= "[fldHideCompanyContact1], "
            strSQL &= "[fldHideCompanyContact2], "
            strSQL &= "[fldHideCompanyActive], "
            strSQL &= "[fldHideCompanyWeight1Min], "
            strSQL &= "[fldHideCompanyWeight1Price], "
            strSQL &= "[fldHideCompanyWeight2Min], "
            strSQL &= "[fldHideCompanyWeight2Max], "
            strSQL &= "[fldHideCompanyWeight2Price], "
            strSQL &= "[fldHideCompanyWeight3Min], "
            strSQL &= "[fldHideCompanyWeight3Max], "
            strSQL &= "[fldHideCompanyWeight3Price], "
            strSQL &= "[fldHideCompanyWeight4Min], "
            strSQL &= "[fldHideCompanyWeight4Max], "
            strSQL &= "[fldHideCompanyWeight4Price], "
            strSQL &= "[fldHideCompanyWeight5Min], "
            strSQL &= "[fldHideCompanyWeight5Max], "
            strSQL &= "[fldHideCompanyWeight5Price], "
            strSQL &= "[fldHideCompanyWeight6Min], "
            strSQL &= "[fldHideCompanyWeight6Max], "
            strSQL &= "[fldHideCompanyWeight6Price], "
            strSQL &= "[fldHideCompanyWeight7Min], "
            strSQL &= "[fldHideCompanyWeight7Max], "
            strSQL &= "[fldHideCompanyWeight7Price], "
            strSQL &= "[fldHideCompanyWeight8Min], "
            strSQL &= "[fldHideCompanyWeight8Max], "
            strSQL &= "[fldHideCompanyWeight8Price], "
            strSQL &= "[fldHideCompanyWeight9Min], "
            strSQL &= "[fldHideCompanyWeight9Max], "
            strSQL &= "[fldHideCompanyWeight9Price], "
            strSQL &= "[fldHideCompanyWeight10Min], "
            strSQL &= "[fldHideCompanyWeight10Price] "
            strSQL &= "FROM [HideCompany]"

            ' Get the parameters.
            For Each aspParam In aspParams
                ' Check that the user has put the "@" at the beginning.
                If Not aspParam.ParameterName.StartsWith("@") Then
                    ' This exception is also caught by the general Catch and rethrown wrapped.
                    Throw New ApplicationException(("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName))
                End If

                With aspParam
                    ' No LIKE branch here. For example, @fldHideCompanyState with Value 'QLD'
                    ' gives '[fldHideCompanyState] = @fldHideCompanyState', whatever the Value's
                    ' type.
                    alstrParams.Add("[" & .ParameterName.Trim("@"c) & "] = " & .ParameterName)
                End With
            Next

            ' Now check if there was anything to "where".
            If alstrParams.Count > 0 Then
                ' Two parameters give, for example, ' WHERE [fldHideCompanyState] =
                ' @fldHideCompanyState AND [fldHideCompanyActive] = @fldHideCompanyActive'.
                strSQL &= " WHERE " + Join(alstrParams.ToArray, " AND ")
            End If

            ' Now run the sql.
            Using scmdSelect As SqlCommand = New SqlCommand(strSQL, scConnection)
                scmdSelect.CommandTimeout = 30
                ' The same objects named in the text are bound here, so an object already held by
                ' another command's collection makes AddRange throw.
                scmdSelect.Parameters.AddRange(aspParams)
                Using sdaHideCompany As SqlDataAdapter = New SqlDataAdapter(scmdSelect)
                    dsHideCompany = New clsDsHideCompany
                    ' Fills the data set table named HideCompany, creating it if it is absent.
                    sdaHideCompany.Fill(dsHideCompany, "HideCompany")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Thread aborts are rethrown unwrapped.
            Throw

        Catch ex As Exception
            ' Every other failure, including the '@' check, is wrapped and keeps the original as
            ' InnerException.
            Throw New ApplicationException(("clsDbHideCompany.GetDataSet: Error retrieving data from table ""HideCompany"": " & ex.Message), ex)
        End Try

        ' A new data set holding only rows that equal every parameter.
        Return dsHideCompany
    End Function

    ''' <summary>
    ''' Filters with equality as the ParamArray GetDataSet does, then sorts by strOrderBy. A call
    ''' with no parameters binds to the two-argument GetDataSetSort, which builds the same
    ''' statement.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlConnection, _
                                          ByVal ParamArray aspParams() As SqlParameter _
                                          ) As clsDsHideCompany

        ' Assigned inside the Using block only.
        Dim dsHideCompany As clsDsHideCompany

        ' Try to build the SQL string and get the data.
        Try
            ' Build the SQL string.
            Dim strSQL As String
            ' Loop variable; one equality condition per parameter.
            Dim aspParam As SqlParameter
            ' Condition texts joined with AND below.
            Dim alstrParams As New List(Of String)

            ' Same column list as the other methods.
            strSQL = "SELECT [fldHideCompanyID], "
            strSQL &= "[fldHideCompanyCode], "
            strSQL &= "[fldHideCompanyName], "
            strSQL &= "[fldHideCompanyAddress], "
            strSQL &= "[fldHideCompanyCity], "
            strSQL &= "[fldHideCompanyState], "
            strSQL &= "[fldHideCompanyPostcode], "
            strSQL &= "[fldHideCompanyTel], "
            strSQL &= "[fldHideCompanyFax], "
            strSQL &= "[fldHideCompanyEmail], "
            strSQL &= "[fldHideCompanyWeb], "
            strSQL &= "[fldHideCompanyABN], "
            strSQL &= "[fldHideCompanyContact1], "
            strSQL &= "[fldHideCompanyContact2], "
            strSQL &= "[fldHideCompanyActive], "
            strSQL &= "[fldHideCompanyWeight1Min], "
            strSQL &= "[fldHideCompanyWeight1Price], "
            strSQL &= "[fldHideCompanyWeight2Min], "
            strSQL &= "[fldHideCompanyWeight2Max], "
            strSQL &= "[fldHideCompanyWeight2Price], "
            strSQL &= "[fldHideCompanyWeight3Min], "
            strSQL &= "[fldHideCompanyWeight3Max], "
            strSQL &= "[fldHideCompanyWeight3Price], "
            strSQL &= "[fldHideCompanyWeight4Min], "
            strSQL &= "[fldHideCompanyWeight4Max], "
            strSQL &= "[fldHideCompanyWeight4Price], "
            strSQL &= "[fldHideCompanyWeight5Min], "
            strSQL &= "[fldHideCompanyWeight5Max], "
            strSQL &= "[fldHideCompanyWeight5Price], "
            strSQL &= "[fldHideCompanyWeight6Min], "
            strSQL &= "[fldHideCompanyWeight6Max], "
            strSQL &= "[fldHideCompanyWeight6Price], "
            strSQL &= "[fldHideCompanyWeight7Min], "
            strSQL &= "[fldHideCompanyWeight7Max], "
            strSQL &= "[fldHideCompanyWeight7Price], "
            strSQL &= "[fldHideCompanyWeight8Min], "
            strSQL &= "[fldHideCompanyWeight8Max], "
            strSQL &= "[fldHideCompanyWeight8Price], "
            strSQL &= "[fldHideCompanyWeight9Min], "
            strSQL &= "[fldHideCompanyWeight9Max], "
            strSQL &= "[fldHideCompanyWeight9Price], "
            strSQL &= "[fldHideCompanyWeight10Min], "
            strSQL &= "[fldHideCompanyWeight10Price] "
            strSQL &= "FROM [HideCompany]"

            ' Get the parameters.
            For Each aspParam In aspParams
                ' Check that the user has put the "@" at the beginning.
                If Not aspParam.ParameterName.StartsWith("@") Then
                    ' Caught by the general Catch below and rethrown wrapped.
                    Throw New ApplicationException(("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName))
                End If

                With aspParam
                    ' Equality is used for every Value type here, String included.
                    alstrParams.Add("[" & .ParameterName.Trim("@"c) & "] = " & .ParameterName)
                End With
            Next

            ' Now check if there was anything to "where".
            If alstrParams.Count > 0 Then
                ' Skipped when no parameters were given, leaving FROM directly followed by ORDER
                ' BY.
                strSQL &= " WHERE " + Join(alstrParams.ToArray, " AND ")
            End If

            ' Added whether or not a WHERE clause was built, so the text always ends in FROM, an
            ' optional WHERE, then ORDER BY. CheckOrderBy runs inside the Try.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)
            ' Now run the sql.
            Using scmdSelect As SqlCommand = New SqlCommand(strSQL, scConnection)
                scmdSelect.CommandTimeout = 30
                ' Only the filter parameters are bound; the sort text is in the command text.
                scmdSelect.Parameters.AddRange(aspParams)
                Using sdaHideCompany As SqlDataAdapter = New SqlDataAdapter(scmdSelect)
                    dsHideCompany = New clsDsHideCompany
                    ' Rows land in the HideCompany table in the order the ORDER BY gives.
                    sdaHideCompany.Fill(dsHideCompany, "HideCompany")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw

        Catch ex As Exception
            ' Filter, sort and connection errors are all wrapped here.
            Throw New ApplicationException(("clsDbHideCompany.GetDataSet: Error retrieving data from table ""HideCompany"": " & ex.Message), ex)
        End Try

        ' Reached only after Fill succeeds.
        Return dsHideCompany
    End Function

    ''' <summary>
    ''' Data set counterpart of GetDataTableLike. It uses the same LIKE-for-String rule and the same
    ''' AND joining, and fills the rows into the HideCompany table of a new clsDsHideCompany instead
    ''' of a bare table.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
                                          ByVal ParamArray aspParams() As SqlParameter _
                                          ) As clsDsHideCompany

        ' Assigned inside the Using block only.
        Dim dsHideCompany As clsDsHideCompany

        ' Try to build the SQL string and get the data.
        Try
            ' Build the SQL string.
            Dim strSQL As String
            ' Loop variable; each parameter adds one condition.
            Dim aspParam As SqlParameter
            ' Condition texts in the caller's order.
            Dim alstrParams As New List(Of String)

            ' Same column list as the other methods.
            strSQL = "SELECT [fldHideCompanyID], "
            strSQL &= "[fldHideCompanyCode], "
            strSQL &= "[fldHideCompanyName], "
            strSQL &= "[fldHideCompanyAddress], "
            strSQL &= "[fldHideCompanyCity], "
            strSQL &= "[fldHideCompanyState], "
            strSQL &= "[fldHideCompanyPostcode], "
            strSQL &= "[fldHideCompanyTel], "
            strSQL &= "[fldHideCompanyFax], "
            strSQL &= "[fldHideCompanyEmail], "
            strSQL &= "[fldHideCompanyWeb], "
            strSQL &= "[fldHideCompanyABN], "
            strSQL &= "[fldHideCompanyContact1], "
            strSQL &= "[fldHideCompanyContact2], "
            strSQL &= "[fldHideCompanyActive], "
            strSQL &= "[fldHideCompanyWeight1Min], "
            strSQL &= "[fldHideCompanyWeight1Price], "
            strSQL &= "[fldHideCompanyWeight2Min], "
            strSQL &= "[fldHideCompanyWeight2Max], "
            strSQL &= "[fldHideCompanyWeight2Price], "
            strSQL &= "[fldHideCompanyWeight3Min], "
            strSQL &= "[fldHideCompanyWeight3Max], "
            strSQL &= "[fldHideCompanyWeight3Price], "
            strSQL &= "[fldHideCompanyWeight4Min], "
            strSQL &= "[fldHideCompanyWeight4Max], "
            strSQL &= "[fldHideCompanyWeight4Price], "
            strSQL &= "[fldHideCompanyWeight5Min], "
            strSQL &= "[fldHideCompanyWeight5Max], "
            strSQL &= "[fldHideCompanyWeight5Price], "
            strSQL &= "[fldHideCompanyWeight6Min], "
            strSQL &= "[fldHideCompanyWeight6Max], "
            strSQL &= "[fldHideCompanyWeight6Price], "
            strSQL &= "[fldHideCompanyWeight7Min], "
            strSQL &= "[fldHideCompanyWeight7Max], "
            strSQL &= "[fldHideCompanyWeight7Price], "
            strSQL &= "[fldHideCompanyWeight8Min], "
            strSQL &= "[fldHideCompanyWeight8Max], "
            strSQL &= "[fldHideCompanyWeight8Price], "
            strSQL &= "[fldHideCompanyWeight9Min], "
            strSQL &= "[fldHideCompanyWeight9Max], "
            strSQL &= "[fldHideCompanyWeight9Price], "
            strSQL &= "[fldHideCompanyWeight10Min], "
            strSQL &= "[fldHideCompanyWeight10Price] "
            strSQL &= "FROM [HideCompany]"

            ' Get the parameters.
            For Each aspParam In aspParams
                ' Check that the user has put the "@" at the beginning.
                If Not aspParam.ParameterName.StartsWith("@") Then
                    ' This exception is wrapped by the general Catch like any other failure.
                    Throw New ApplicationException(("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName))
                End If

                With aspParam
                    ' The runtime type of Value picks the operator, so a Nothing or DBNull Value
                    ' takes the equality form.
                    If TypeOf .Value Is String Then
                        ' For example, @fldHideCompanyEmail with Value '%@%' gives
                        ' '[fldHideCompanyEmail] LIKE @fldHideCompanyEmail'. The wildcards come
                        ' only from the value.
                        alstrParams.Add("[" & .ParameterName.Trim("@"c) & "] LIKE " & .ParameterName)
                    Else
                        ' Non-string values are matched exactly.
                        alstrParams.Add("[" & .ParameterName.Trim("@"c) & "] = " & .ParameterName)
                    End If
                End With
            Next

            ' Now check if there was anything to "where".
            If alstrParams.Count > 0 Then
                ' Each extra condition is ANDed on, so it can only narrow the result.
                strSQL &= " WHERE " + Join(alstrParams.ToArray, " AND ")
            End If

            ' Now run the sql.
            Using scmdSelect As SqlCommand = New SqlCommand(strSQL, scConnection)
                scmdSelect.CommandTimeout = 30
                ' The parameter objects must not already belong to another command's collection,
                ' or AddRange throws.
                scmdSelect.Parameters.AddRange(aspParams)
                Using sdaHideCompany As SqlDataAdapter = New SqlDataAdapter(scmdSelect)
                    dsHideCompany = New clsDsHideCompany
                    ' Rows go into the data set table named HideCompany.
                    sdaHideCompany.Fill(dsHideCompany, "HideCompany")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Thread aborts are rethrown unwrapped.
            Throw

        Catch ex As Exception
            ' Every other failure is wrapped and keeps the original as InnerException.
            Throw New ApplicationException(("clsDbHideCompany.GetDataSet: Error retrieving data from table ""HideCompany"": " & ex.Message), ex)
        End Try

        ' A new data set whose HideCompany table may be empty if nothing matched.
        Return dsHideCompany
    End Function

#End Region

End Class
