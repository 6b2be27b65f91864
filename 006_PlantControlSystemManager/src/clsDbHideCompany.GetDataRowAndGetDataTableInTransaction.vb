' Reads rows of the HideCompany table into the typed table clsDtHideCompany, and every method runs
' its SELECT on a connection and transaction the caller supplies, so a read inside a transaction
' sees changes made earlier in that same transaction. Each method builds the same column list and
' may add a WHERE clause, which matches by ID, by equality on named parameters, or by LIKE for
' string parameters. Some methods also append an ORDER BY built from what CheckOrderBy returns. A
' SqlDataAdapter then fills a new table, or in GetDataRow picks out a single row. No method here
' calls Open, Commit or Rollback, so the caller owns the connection and the transaction's outcome.
' Failures reach the caller as an ApplicationException that wraps the original error, except a
' thread abort, which passes through unchanged.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports System.Threading

Partial Friend NotInheritable Class clsDbHideCompany
#Region " Methods "

#Region " Get "

    ''' <summary>
    ''' Looks up one row by fldHideCompanyID and returns it as a clsDrHideCompany, or Nothing when
    ''' no row has that ID. If several rows came back, only the first filled row is returned.
    ''' GetDataTable with the same ID argument runs the same query but returns the whole table,
    ''' which is empty rather than Nothing on a miss.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldHideCompanyID As Int64) As clsDrHideCompany
        ' Starts as Nothing so that an empty result reaches the Return unchanged; callers must
        ' test for Nothing before reading fields.
        Dim drData As clsDrHideCompany = Nothing

        Try
            ' This column list is repeated word for word in every method of this file. Adding,
            ' renaming or removing a column means editing each copy and keeping clsDtHideCompany's
            ' columns in step, because Fill matches result columns to table columns by name.
            Dim strSelect As String = "SELECT " _
                & "[fldHideCompanyID], " _
                & "[fldHideCompanyCode], " _
                & "[fldHideCompanyName], " _
                & "[fldHideCompanyAddress], " _
                & "[fldHideCompanyCity], " _
                & "[fldHideCompanyState], " _
                & "[fldHideCompanyPostcode], " _
                & "[fldHideCompanyTel], " _
                & "[fldHideCompanyFax], " _
                & "[fldHideCompanyEmail], " _
                & "[fldHideCompanyWeb], " _
                & "[fldHideCompanyABN], " _
                & "[fldHideCompanyContact1], " _
                & "[fldHideCompanyContact2], " _
                & "[fldHideCompanyActive], " _
                & "[fldHideCompanyWeight1Min], " _
                & "[fldHideCompanyWeight1Price], " _
                & "[fldHideCompanyWeight2Min], " _
                & "[fldHideCompanyWeight2Max], " _
                & "[fldHideCompanyWeight2Price], " _
                & "[fldHideCompanyWeight3Min], " _
                & "[fldHideCompanyWeight3Max], " _
                & "[fldHideCompanyWeight3Price], " _
                & "[fldHideCompanyWeight4Min], " _
                & "[fldHideCompanyWeight4Max], " _
                & "[fldHideCompanyWeight4Price], " _
                & "[fldHideCompanyWeight5Min], " _
                & "[fldHideCompanyWeight5Max], " _
                & "[fldHideCompanyWeight5Price], " _
                & "[fldHideCompanyWeight6Min], " _
                & "[fldHideCompanyWeight6Max], " _
                & "[fldHideCompanyWeight6Price], " _
                & "[fldHideCompanyWeight7Min], " _
                & "[fldHideCompanyWeight7Max], " _
                & "[fldHideCompanyWeight7Price], " _
                & "[fldHideCompanyWeight8Min], " _
                & "[fldHideCompanyWeight8Max], " _
                & "[fldHideCompanyWeight8Price], " _
                & "[fldHideCompanyWeight9Min], " _
                & "[fldHideCompanyWeight9Max], " _
                & "[fldHideCompanyWeight9Price], " _
                & "[fldHideCompanyWeight10Min], " _
                & "[fldHideCompanyWeight10Price] " _
                & "FROM [HideCompany] " _
                & "WHERE [fldHideCompanyID] = @fldHideCompanyID"
            ' Passing stTransaction binds the command to the caller's transaction. SqlClient
            ' refuses to run a command on a connection that has a pending local transaction unless
            ' the command carries that transaction, and the transaction must belong to
            ' scConnection.
            Using cmSelect As New SqlCommand(strSelect, scConnection, stTransaction)
                ' The timeout is in seconds. A query that runs longer raises a SqlException, which
                ' the general Catch below wraps like any other failure.
                cmSelect.CommandTimeout = 30
                ' AddWithValue infers BigInt from the Int64 argument, so the ID travels as a typed
                ' parameter and is never written into the SQL text.
                cmSelect.Parameters.AddWithValue("@fldHideCompanyID", lngfldHideCompanyID)

                ' Fill opens scConnection if it is closed and closes it again afterwards, but
                ' leaves an already open connection open. A connection carrying a live transaction
                ' is expected to be open already.
                Using daData As New SqlDataAdapter(cmSelect)
                    ' The typed table is disposed when this block ends. The row taken from it
                    ' keeps its values and its Table reference, so the returned row can still be
                    ' read.
                    Using dtData As New clsDtHideCompany
                        daData.Fill(dtData)
                        ' Zero rows leaves drData as Nothing. For example, an ID of 42 with no
                        ' matching row returns Nothing and raises no error.
                        If dtData.Rows.Count > 0 Then
                            ' The assignment needs the filled row to be a clsDrHideCompany
                            ' instance. Any cast failure here is caught and wrapped by the general
                            ' handler below.
                            drData = dtData.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch x As ThreadAbortException
            ' The ThreadAbortException is caught before the general handler and rethrown with a
            ' bare Throw, which keeps its stack trace. This stops an abort from being reported as
            ' a data error.
            Throw
        Catch ex As Exception
            ' Every other failure, whether a SQL error, a timeout or a cast, becomes an
            ' ApplicationException. Its message names the method and the table and then the
            ' original message, and the original exception is kept as InnerException for callers
            ' that need the SqlException details.
            Throw New ApplicationException("clsDbHideCompany.GetDataRow: " _
            & "Error retrieving data from table ""HideCompany"": " _
            & ex.Message _
            , ex)
        End Try

        ' Reached only on success, with either the matched row or Nothing.
        Return drData
    End Function


    ''' <summary>
    ''' Returns every row of HideCompany with no filter. The query has no ORDER BY, so row order is
    ''' whatever the server produces. An empty table yields an empty clsDtHideCompany, never
    ''' Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDtHideCompany
        ' Assigned only inside the Try. Every path that skips the assignment ends in a throw, so
        ' the Return never sees it unset.
        Dim dtData As clsDtHideCompany

        Try
            Dim strSelect As String = "SELECT " _
                & "[fldHideCompanyID], " _
                & "[fldHideCompanyCode], " _
                & "[fldHideCompanyName], " _
                & "[fldHideCompanyAddress], " _
                & "[fldHideCompanyCity], " _
                & "[fldHideCompanyState], " _
                & "[fldHideCompanyPostcode], " _
                & "[fldHideCompanyTel], " _
                & "[fldHideCompanyFax], " _
                & "[fldHideCompanyEmail], " _
                & "[fldHideCompanyWeb], " _
                & "[fldHideCompanyABN], " _
                & "[fldHideCompanyContact1], " _
                & "[fldHideCompanyContact2], " _
                & "[fldHideCompanyActive], " _
                & "[fldHideCompanyWeight1Min], " _
                & "[fldHideCompanyWeight1Price], " _
                & "[fldHideCompanyWeight2Min], " _
                & "[fldHideCompanyWeight2Max], " _
                & "[fldHideCompanyWeight2Price], " _
                & "[fldHideCompanyWeight3Min], " _
                & "[fldHideCompanyWeight3Max], " _
                & "[fldHideCompanyWeight3Price], " _
                & "[fldHideCompanyWeight4Min], " _
                & "[fldHideCompanyWeight4Max], " _
                & "[fldHideCompanyWeight4Price], " _
                & "[fldHideCompanyWeight5Min], " _
                & "[fldHideCompanyWeight5Max], " _
                & "[fldHideCompanyWeight5Price], " _
                & "[fldHideCompanyWeight6Min], " _
                & "[fldHideCompanyWeight6Max], " _
                & "[fldHideCompanyWeight6Price], " _
                & "[fldHideCompanyWeight7Min], " _
                & "[fldHideCompanyWeight7Max], " _
                & "[fldHideCompanyWeight7Price], " _
                & "[fldHideCompanyWeight8Min], " _
                & "[fldHideCompanyWeight8Max], " _
                & "[fldHideCompanyWeight8Price], " _
                & "[fldHideCompanyWeight9Min], " _
                & "[fldHideCompanyWeight9Max], " _
                & "[fldHideCompanyWeight9Price], " _
                & "[fldHideCompanyWeight10Min], " _
                & "[fldHideCompanyWeight10Price] " _
                & "FROM [HideCompany]"
            ' Same command setup as GetDataRow, but with no parameters, since the statement has no
            ' placeholders.
            Using cmSelect As New SqlCommand(strSelect, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                Using daData As New SqlDataAdapter(cmSelect)
                    ' Created inside the adapter block but not disposed here, because it is the
                    ' return value and the caller takes ownership of it.
                    dtData = New clsDtHideCompany
                    daData.Fill(dtData)
                End Using
            End Using

        Catch x As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbHideCompany.GetDataTable: " _
            & "Error retrieving data from table ""HideCompany"": " _
            & ex.Message _
            , ex)
        End Try

        ' Always a new table instance per call, so callers may modify it without affecting other
        ' readers.
        Return dtData
    End Function

    ''' <summary>
    ''' Same full-table read as the parameterless GetDataTable, but ordered. The value from
    ''' CheckOrderBy is concatenated into the SQL text after ORDER BY rather than sent as a
    ''' parameter. Whatever it returns must therefore form a valid ORDER BY list, or the server
    ''' rejects the statement and the error comes back wrapped.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                            ByVal scConnection As SqlConnection, _
                                            ByVal stTransaction As SqlTransaction _
                                            ) As clsDtHideCompany
        Dim dtData As clsDtHideCompany

        Try
            ' CheckOrderBy is called while this string is being built, inside the Try, so any
            ' exception it raises is also wrapped by the general handler below.
            Dim strSelect As String = "SELECT " _
                & "[fldHideCompanyID], " _
                & "[fldHideCompanyCode], " _
                & "[fldHideCompanyName], " _
                & "[fldHideCompanyAddress], " _
                & "[fldHideCompanyCity], " _
                & "[fldHideCompanyState], " _
                & "[fldHideCompanyPostcode], " _
                & "[fldHideCompanyTel], " _
                & "[fldHideCompanyFax], " _
                & "[fldHideCompanyEmail], " _
                & "[fldHideCompanyWeb], " _
                & "[fldHideCompanyABN], " _
                & "[fldHideCompanyContact1], " _
                & "[fldHideCompanyContact2], " _
                & "[fldHideCompanyActive], " _
                & "[fldHideCompanyWeight1Min], " _
                & "[fldHideCompanyWeight1Price], " _
                & "[fldHideCompanyWeight2Min], " _
                & "[fldHideCompanyWeight2Max], " _
                & "[fldHideCompanyWeight2Price], " _
                & "[fldHideCompanyWeight3Min], " _
                & "[fldHideCompanyWeight3Max], " _
                & "[fldHideCompanyWeight3Price], " _
                & "[fldHideCompanyWeight4Min], " _
                & "[fldHideCompanyWeight4Max], " _
                & "[fldHideCompanyWeight4Price], " _
                & "[fldHideCompanyWeight5Min], " _
                & "[fldHideCompanyWeight5Max], " _
                & "[fldHideCompanyWeight5Price], " _
                & "[fldHideCompanyWeight6Min], " _
                & "[fldHideCompanyWeight6Max], " _
                & "[fldHideCompanyWeight6Price], " _
                & "[fldHideCompanyWeight7Min], " _
                & "[fldHideCompanyWeight7Max], " _
                & "[fldHideCompanyWeight7Price], " _
                & "[fldHideCompanyWeight8Min], " _
                & "[fldHideCompanyWeight8Max], " _
                & "[fldHideCompanyWeight8Price], " _
                & "[fldHideCompanyWeight9Min], " _
                & "[fldHideCompanyWeight9Max], " _
                & "[fldHideCompanyWeight9Price], " _
                & "[fldHideCompanyWeight10Min], " _
                & "[fldHideCompanyWeight10Price] " _
                & "FROM [HideCompany] " _
                & "ORDER BY " & CheckOrderBy(strOrderBy)

            ' Runs on the caller's connection and transaction exactly as in GetDataTable, with no
            ' parameters because the ORDER BY text carries none.
            Using cmSelect As New SqlCommand(strSelect, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                Using daData As New SqlDataAdapter(cmSelect)
                    dtData = New clsDtHideCompany
                    ' The table is filled in the order the server returns rows, so the DataTable
                    ' keeps the ORDER BY sequence.
                    daData.Fill(dtData)
                End Using 'daData
            End Using 'cmSelect

        Catch x As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbHideCompany.GetDataTable: " _
                & "Error retrieving data from table ""HideCompany"": " _
                & ex.Message _
                , ex)
        End Try

        ' A new, caller-owned table, possibly empty.
        Return dtData
    End Function


    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                                        ByVal stTransaction As SqlTransaction, _
                                        ByVal ParamArray aspParams As SqlParameter() _
                                        ) As clsDtHideCompany
        Dim dtData As clsDtHideCompany

        Try
            ' Collects one condition string per parameter and stays empty when the ParamArray is
            ' empty.
            Dim strWhere As New Collections.Generic.List(Of String)
            Dim strSelect As String = "SELECT " _
                & "[fldHideCompanyID], " _
                & "[fldHideCompanyCode], " _
                & "[fldHideCompanyName], " _
                & "[fldHideCompanyAddress], " _
                & "[fldHideCompanyCity], " _
                & "[fldHideCompanyState], " _
                & "[fldHideCompanyPostcode], " _
                & "[fldHideCompanyTel], " _
                & "[fldHideCompanyFax], " _
                & "[fldHideCompanyEmail], " _
                & "[fldHideCompanyWeb], " _
                & "[fldHideCompanyABN], " _
                & "[fldHideCompanyContact1], " _
                & "[fldHideCompanyContact2], " _
                & "[fldHideCompanyActive], " _
                & "[fldHideCompanyWeight1Min], " _
                & "[fldHideCompanyWeight1Price], " _
                & "[fldHideCompanyWeight2Min], " _
                & "[fldHideCompanyWeight2Max], " _
                & "[fldHideCompanyWeight2Price], " _
                & "[fldHideCompanyWeight3Min], " _
                & "[fldHideCompanyWeight3Max], " _
                & "[fldHideCompanyWeight3Price], " _
                & "[fldHideCompanyWeight4Min], " _
                & "[fldHideCompanyWeight4Max], " _
                & "[fldHideCompanyWeight4Price], " _
                & "[fldHideCompanyWeight5Min], " _
                & "[fldHideCompanyWeight5Max], " _
                & "[fldHideCompanyWeight5Price], " _
                & "[fldHideCompanyWeight6Min], " _
                & "[fldHideCompanyWeight6Max], " _
                & "[fldHideCompanyWeight6Price], " _
                & "[fldHideCompanyWeight7Min], " _
                & "[fldHideCompanyWeight7Max], " _
                & "[fldHideCompanyWeight7Price], " _
                & "[fldHideCompanyWeight8Min], " _
                & "[fldHideCompanyWeight8Max], " _
                & "[fldHideCompanyWeight8Price], " _
                & "[fldHideCompanyWeight9Min], " _
                & "[fldHideCompanyWeight9Max], " _
                & "[fldHideCompanyWeight9Price], " _
                & "[fldHideCompanyWeight10Min], " _
                & "[fldHideCompanyWeight10Price] " _
                & "FROM [HideCompany]"

            ' If the caller passes Nothing in place of the array itself, For Each raises a
            ' NullReferenceException, which the general handler wraps.
            For Each spParam As SqlParameter In aspParams
                ' The '@' check runs before any SQL is sent. Because this throw sits inside the
                ' Try, the caller receives it wrapped again, as "clsDbHideCompany.GetDataTable:
                ' Error retrieving data from table "HideCompany": Parameter name missing leading
                ' '@'. ...".
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                    & spParam.ParameterName)

                End If
                ' Trim("@") strips '@' characters from both ends of the name. For example,
                ' "@fldHideCompanyCode" gives "[fldHideCompanyCode] = @fldHideCompanyCode". The
                ' column name is written into the SQL text, and only the value travels as a
                ' parameter. A name that matches no column fails at the server with a wrapped
                ' SqlException.
                strWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
            Next
            ' Adding WHERE only when there are conditions keeps an empty parameter list from
            ' producing "WHERE" with nothing after it.
            If strWhere.Count > 0 Then
                ' Join here is the Visual Basic Strings.Join. For example, @fldHideCompanyActive
                ' and @fldHideCompanyState give " WHERE [fldHideCompanyActive] =
                ' @fldHideCompanyActive AND [fldHideCompanyState] = @fldHideCompanyState".
                strSelect &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            Using cmSelect As New SqlCommand(strSelect, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                ' The caller's own SqlParameter objects are attached, and SqlClient binds them by
                ' name, so their order does not matter. A SqlParameter can belong to only one
                ' command's collection at a time, so each call needs parameter objects that are
                ' not already attached to another command.
                cmSelect.Parameters.AddRange(aspParams)

                Using daData As New SqlDataAdapter(cmSelect)
                    dtData = New clsDtHideCompany
                    ' Fills the same way as the unfiltered overload. A filter that matches nothing
                    ' yields an empty table, not Nothing.
                    daData.Fill(dtData)
                End Using
            End Using

        Catch x As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbHideCompany.GetDataTable: " _
                & "Error retrieving data from table ""HideCompany"": " _
                & ex.Message _
                , ex)
        End Try

        Return dtData
    End Function

    ''' <summary>
    ''' Combines the equality filter of the ParamArray GetDataTable with an ORDER BY from
    ''' CheckOrderBy. With no parameters it behaves like the unfiltered GetDataTableSort.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                            ByVal scConnection As SqlConnection, _
                                            ByVal stTransaction As SqlTransaction, _
                                            ByVal ParamArray aspParams As SqlParameter() _
                                            ) As clsDtHideCompany
        Dim dtData As clsDtHideCompany

        Try
            ' Receives one "column = @name" entry per parameter, in the order the parameters were
            ' passed.
            Dim strWhere As New Collections.Generic.List(Of String)
            Dim strSelect As String = "SELECT " _
                & "[fldHideCompanyID], " _
                & "[fldHideCompanyCode], " _
                & "[fldHideCompanyName], " _
                & "[fldHideCompanyAddress], " _
                & "[fldHideCompanyCity], " _
                & "[fldHideCompanyState], " _
                & "[fldHideCompanyPostcode], " _
                & "[fldHideCompanyTel], " _
                & "[fldHideCompanyFax], " _
                & "[fldHideCompanyEmail], " _
                & "[fldHideCompanyWeb], " _
                & "[fldHideCompanyABN], " _
                & "[fldHideCompanyContact1], " _
                & "[fldHideCompanyContact2], " _
                & "[fldHideCompanyActive], " _
                & "[fldHideCompanyWeight1Min], " _
                & "[fldHideCompanyWeight1Price], " _
                & "[fldHideCompanyWeight2Min], " _
                & "[fldHideCompanyWeight2Max], " _
                & "[fldHideCompanyWeight2Price], " _
                & "[fldHideCompanyWeight3Min], " _
                & "[fldHideCompanyWeight3Max], " _
                & "[fldHideCompanyWeight3Price], " _
                & "[fldHideCompanyWeight4Min], " _
                & "[fldHideCompanyWeight4Max], " _
                & "[fldHideCompanyWeight4Price], " _
                & "[fldHideCompanyWeight5Min], " _
                & "[fldHideCompanyWeight5Max], " _
                & "[fldHideCompanyWeight5Price], " _
                & "[fldHideCompanyWeight6Min], " _
                & "[fldHideCompanyWeight6Max], " _
                & "[fldHideCompanyWeight6Price], " _
                & "[fldHideCompanyWeight7Min], " _
                & "[fldHideCompanyWeight7Max], " _
                & "[fldHideCompanyWeight7Price], " _
                & "[fldHideCompanyWeight8Min], " _
                & "[fldHideCompanyWeight8Max], " _
                & "[fldHideCompanyWeight8Price], " _
                & "[fldHideCompanyWeight9Min], " _
                & "[fldHideCompanyWeight9Max], " _
                & "[fldHideCompanyWeight9Price], " _
                & "[fldHideCompanyWeight10Min], " _
                & "[fldHideCompanyWeight10Price] " _
                & "FROM [HideCompany]"

            ' Same loop as the unsorted overload, and the same '@' rule applies, so a bad name is
            ' reported wrapped twice.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                    & spParam.ParameterName)

                End If
                ' Column name from the parameter name, value from the parameter itself, as in the
                ' unsorted overload; for example "@fldHideCompanyCity" gives "[fldHideCompanyCity]
                ' = @fldHideCompanyCity".
                strWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
            Next
            If strWhere.Count > 0 Then
                ' Conditions are joined by AND, so each extra parameter can only narrow the
                ' result.
                strSelect &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            ' ORDER BY is appended after any WHERE clause, the order SQL requires. With no
            ' parameters the statement is the full SELECT followed directly by ORDER BY.
            strSelect &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using cmSelect As New SqlCommand(strSelect, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                ' Parameters are attached after the text is complete. SqlClient matches them to
                ' the placeholders written above by name.
                cmSelect.Parameters.AddRange(aspParams)
                Using daData As New SqlDataAdapter(cmSelect)
                    dtData = New clsDtHideCompany
                    daData.Fill(dtData)
                End Using
            End Using

        Catch x As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbHideCompany.GetDataTable: " _
                & "Error retrieving data from table ""HideCompany"": " _
                & ex.Message _
                , ex)
        End Try

        ' A new, caller-owned table, sorted by the ORDER BY clause.
        Return dtData
    End Function

    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, _
                                            ByVal stTransaction As SqlTransaction, _
                                            ByVal ParamArray aspParams As SqlParameter() _
                                            ) As clsDtHideCompany
        Dim dtData As clsDtHideCompany

        Try
            ' Holds one condition per parameter, either LIKE or =, chosen in the loop below.
            Dim strWhere As New Collections.Generic.List(Of String)
            Dim strSelect As String = "SELECT " _
                & "[fldHideCompanyID], " _
                & "[fldHideCompanyCode], " _
                & "[fldHideCompanyName], " _
                & "[fldHideCompanyAddress], " _
                & "[fldHideCompanyCity], " _
                & "[fldHideCompanyState], " _
                & "[fldHideCompanyPostcode], " _
                & "[fldHideCompanyTel], " _
                & "[fldHideCompanyFax], " _
                & "[fldHideCompanyEmail], " _
                & "[fldHideCompanyWeb], " _
                & "[fldHideCompanyABN], " _
                & "[fldHideCompanyContact1], " _
                & "[fldHideCompanyContact2], " _
                & "[fldHideCompanyActive], " _
                & "[fldHideCompanyWeight1Min], " _
                & "[fldHideCompanyWeight1Price], " _
                & "[fldHideCompanyWeight2Min], " _
                & "[fldHideCompanyWeight2Max], " _
                & "[fldHideCompanyWeight2Price], " _
                & "[fldHideCompanyWeight3Min], " _
                & "[fldHideCompanyWeight3Max], " _
                & "[fldHideCompanyWeight3Price], " _
                & "[fldHideCompanyWeight4Min], " _
                & "[fldHideCompanyWeight4Max], " _
                & "[fldHideCompanyWeight4Price], " _
                & "[fldHideCompanyWeight5Min], " _
                & "[fldHideCompanyWeight5Max], " _
                & "[fldHideCompanyWeight5Price], " _
                & "[fldHideCompanyWeight6Min], " _
                & "[fldHideCompanyWeight6Max], " _
                & "[fldHideCompanyWeight6Price], " _
                & "[fldHideCompanyWeight7Min], " _
                & "[fldHideCompanyWeight7Max], " _
                & "[fldHideCompanyWeight7Price], " _
                & "[fldHideCompanyWeight8Min], " _
                & "[fldHideCompanyWeight8Max], " _
                & "[fldHideCompanyWeight8Price], " _
                & "[fldHideCompanyWeight9Min], " _
                & "[fldHideCompanyWeight9Max], " _
                & "[fldHideCompanyWeight9Price], " _
                & "[fldHideCompanyWeight10Min], " _
                & "[fldHideCompanyWeight10Price] " _
                & "FROM [HideCompany]"

            ' Validates and classifies each parameter in turn. An empty array leaves strWhere
            ' empty and returns every row.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' The same '@' rule as the equality overloads. This exception is raised inside
                    ' the Try and so arrives wrapped in the general ApplicationException.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                            & spParam.ParameterName)

                End If
                ' The choice depends on the runtime type of Value, not on the parameter's DbType.
                ' A Value that is DBNull, Nothing, a number, a Boolean, a Date or a Char gets "=".
                If TypeOf spParam.Value Is String Then
                    ' Because the pattern arrives as a parameter value, '%' and '_' inside it act
                    ' as wildcards. A literal percent sign in a search must be escaped in the
                    ' value, for example "[%]".
                    strWhere.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
                Else
                    ' Non-string values fall back to exact equality, for example
                    ' @fldHideCompanyActive = True gives "[fldHideCompanyActive] =
                    ' @fldHideCompanyActive".
                    strWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                End If
            Next
            If strWhere.Count > 0 Then
                ' Mixed conditions join with AND, for example "[fldHideCompanyName] LIKE
                ' @fldHideCompanyName AND [fldHideCompanyActive] = @fldHideCompanyActive".
                strSelect &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            Using cmSelect As New SqlCommand(strSelect, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                ' The string parameters carry their wildcard patterns unchanged. The server
                ' applies them under the column's collation, which decides case sensitivity.
                cmSelect.Parameters.AddRange(aspParams)

                Using daData As New SqlDataAdapter(cmSelect)
                    dtData = New clsDtHideCompany
                    daData.Fill(dtData)
                End Using
            End Using

        Catch x As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbHideCompany.GetDataTable: " _
                & "Error retrieving data from table ""HideCompany"": " _
                & ex.Message _
                , ex)
        End Try

        ' A new table holding every row that satisfies all the conditions.
        Return dtData
    End Function

    ''' <summary>
    ''' The LIKE-or-equality filter of GetDataTableLike followed by an ORDER BY from CheckOrderBy.
    ''' With no parameters it reads the whole table sorted.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
                        ByVal scConnection As SqlConnection, _
                        ByVal stTransaction As SqlTransaction, _
                        ByVal ParamArray aspParams As SqlParameter() _
                        ) As clsDtHideCompany
        Dim dtData As clsDtHideCompany

        Try
            ' Built exactly as in GetDataTableLike, one entry per parameter.
            Dim strWhere As New Collections.Generic.List(Of String)
            Dim strSelect As String = "SELECT " _
                & "[fldHideCompanyID], " _
                & "[fldHideCompanyCode], " _
                & "[fldHideCompanyName], " _
                & "[fldHideCompanyAddress], " _
                & "[fldHideCompanyCity], " _
                & "[fldHideCompanyState], " _
                & "[fldHideCompanyPostcode], " _
                & "[fldHideCompanyTel], " _
                & "[fldHideCompanyFax], " _
                & "[fldHideCompanyEmail], " _
                & "[fldHideCompanyWeb], " _
                & "[fldHideCompanyABN], " _
                & "[fldHideCompanyContact1], " _
                & "[fldHideCompanyContact2], " _
                & "[fldHideCompanyActive], " _
                & "[fldHideCompanyWeight1Min], " _
                & "[fldHideCompanyWeight1Price], " _
                & "[fldHideCompanyWeight2Min], " _
                & "[fldHideCompanyWeight2Max], " _
                & "[fldHideCompanyWeight2Price], " _
                & "[fldHideCompanyWeight3Min], " _
                & "[fldHideCompanyWeight3Max], " _
                & "[fldHideCompanyWeight3Price], " _
                & "[fldHideCompanyWeight4Min], " _
                & "[fldHideCompanyWeight4Max], " _
                & "[fldHideCompanyWeight4Price], " _
                & "[fldHideCompanyWeight5Min], " _
                & "[fldHideCompanyWeight5Max], " _
                & "[fldHideCompanyWeight5Price], " _
                & "[fldHideCompanyWeight6Min], " _
                & "[fldHideCompanyWeight6Max], " _
                & "[fldHideCompanyWeight6Price], " _
                & "[fldHideCompanyWeight7Min], " _
                & "[fldHideCompanyWeight7Max], " _
                & "[fldHideCompanyWeight7Price], " _
                & "[fldHideCompanyWeight8Min], " _
                & "[fldHideCompanyWeight8Max], " _
                & "[fldHideCompanyWeight8Price], " _
                & "[fldHideCompanyWeight9Min], " _
                & "[fldHideCompanyWeight9Max], " _
                & "[fldHideCompanyWeight9Price], " _
                & "[fldHideCompanyWeight10Min], " _
                & "[fldHideCompanyWeight10Price] " _
                & "FROM [HideCompany]"

            ' Same validation and classification as GetDataTableLike, applied in the order the
            ' parameters were passed.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                            & spParam.ParameterName)

                End If
                ' String values use LIKE and all others use "=", so passing a number as a String
                ' switches that column to a LIKE comparison.
                If TypeOf spParam.Value Is String Then
                    strWhere.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                End If
            Next
            If strWhere.Count > 0 Then
                ' Conditions are ANDed, so every LIKE pattern and every equality test must hold
                ' for a row to be returned.
                strSelect &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            ' The ORDER BY text goes after the WHERE clause and is not parameterised, so it must
            ' be complete SQL as returned by CheckOrderBy.
            strSelect &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using cmSelect As New SqlCommand(strSelect, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                ' The parameter objects become owned by this command's collection for its
                ' lifetime, and their names must match the placeholders written above.
                cmSelect.Parameters.AddRange(aspParams)

                Using daData As New SqlDataAdapter(cmSelect)
                    dtData = New clsDtHideCompany
                    daData.Fill(dtData)
                End Using
            End Using

        Catch x As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbHideCompany.GetDataTable: " _
                & "Error retrieving data from table ""HideCompany"": " _
                & ex.Message _
                , ex)
        End Try

        ' A new, caller-owned table, filtered and sorted.
        Return dtData
    End Function

    ''' <summary>
    ''' The same ID lookup as GetDataRow, but the result is returned as a whole table. No match
    ''' gives an empty table instead of Nothing, which suits callers that bind or loop over rows.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldHideCompanyID As Int64) As clsDtHideCompany
        Dim dtData As clsDtHideCompany

        Try
            Dim strSelect As String = "SELECT " _
                & "[fldHideCompanyID], " _
                & "[fldHideCompanyCode], " _
                & "[fldHideCompanyName], " _
                & "[fldHideCompanyAddress], " _
                & "[fldHideCompanyCity], " _
                & "[fldHideCompanyState], " _
                & "[fldHideCompanyPostcode], " _
                & "[fldHideCompanyTel], " _
                & "[fldHideCompanyFax], " _
                & "[fldHideCompanyEmail], " _
                & "[fldHideCompanyWeb], " _
                & "[fldHideCompanyABN], " _
                & "[fldHideCompanyContact1], " _
                & "[fldHideCompanyContact2], " _
                & "[fldHideCompanyActive], " _
                & "[fldHideCompanyWeight1Min], " _
                & "[fldHideCompanyWeight1Price], " _
                & "[fldHideCompanyWeight2Min], " _
                & "[fldHideCompanyWeight2Max], " _
                & "[fldHideCompanyWeight2Price], " _
                & "[fldHideCompanyWeight3Min], " _
                & "[fldHideCompanyWeight3Max], " _
                & "[fldHideCompanyWeight3Price], " _
                & "[fldHideCompanyWeight4Min], " _
                & "[fldHideCompanyWeight4Max], " _
                & "[fldHideCompanyWeight4Price], " _
                & "[fldHideCompanyWeight5Min], " _
                & "[fldHideCompanyWeight5Max], " _
                & "[fldHideCompanyWeight5Price], " _
                & "[fldHideCompanyWeight6Min], " _
                & "[fldHideCompanyWeight6Max], " _
                & "[fldHideCompanyWeight6Price], " _
                & "[fldHideCompanyWeight7Min], " _
                & "[fldHideCompanyWeight7Max], " _
                & "[fldHideCompanyWeight7Price], " _
                & "[fldHideCompanyWeight8Min], " _
                & "[fldHideCompanyWeight8Max], " _
                & "[fldHideCompanyWeight8Price], " _
                & "[fldHideCompanyWeight9Min], " _
                & "[fldHideCompanyWeight9Max], " _
                & "[fldHideCompanyWeight9Price], " _
                & "[fldHideCompanyWeight10Min], " _
                & "[fldHideCompanyWeight10Price] " _
                & "FROM [HideCompany] " _
                & "WHERE [fldHideCompanyID] = @fldHideCompanyID"
            ' Same pattern as GetDataRow, with the command variable named scSelect here.
            Using scSelect As New SqlCommand(strSelect, scConnection, stTransaction)
                scSelect.CommandTimeout = 30
                ' The ID is sent as a BigInt parameter, matching the placeholder in the WHERE
                ' clause.
                scSelect.Parameters.AddWithValue("@fldHideCompanyID", lngfldHideCompanyID)

                Using daData As New SqlDataAdapter(scSelect)
                    dtData = New clsDtHideCompany
                    ' If the ID is absent, Fill adds no rows and the empty table is still
                    ' returned.
                    daData.Fill(dtData)
                End Using
            End Using

        Catch x As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbHideCompany.GetDataTable: " _
            & "Error retrieving data from table ""HideCompany"": " _
            & ex.Message _
            , ex)
        End Try

        Return dtData
    End Function

    ''' <summary>
    ''' The ID filter plus an ORDER BY from CheckOrderBy. The ordering only changes the result when
    ''' more than one row carries the same ID.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                            ByVal scConnection As SqlConnection, _
                                            ByVal stTransaction As SqlTransaction, _
                                            ByVal lngfldHideCompanyID As Int64 _
                                            ) As clsDtHideCompany
        Dim dtData As clsDtHideCompany

        Try
            ' The ORDER BY text is appended after the fixed WHERE clause in the same expression,
            ' so CheckOrderBy runs inside the Try and its failures are wrapped too.
            Dim strSelect As String = "SELECT " _
                & "[fldHideCompanyID], " _
                & "[fldHideCompanyCode], " _
                & "[fldHideCompanyName], " _
                & "[fldHideCompanyAddress], " _
                & "[fldHideCompanyCity], " _
                & "[fldHideCompanyState], " _
                & "[fldHideCompanyPostcode], " _
                & "[fldHideCompanyTel], " _
                & "[fldHideCompanyFax], " _
                & "[fldHideCompanyEmail], " _
                & "[fldHideCompanyWeb], " _
                & "[fldHideCompanyABN], " _
                & "[fldHideCompanyContact1], " _
                & "[fldHideCompanyContact2], " _
                & "[fldHideCompanyActive], " _
                & "[fldHideCompanyWeight1Min], " _
                & "[fldHideCompanyWeight1Price], " _
                & "[fldHideCompanyWeight2Min], " _
                & "[fldHideCompanyWeight2Max], " _
                & "[fldHideCompanyWeight2Price], " _
                & "[fldHideCompanyWeight3Min], " _
                & "[fldHideCompanyWeight3Max], " _
                & "[fldHideCompanyWeight3Price], " _
                & "[fldHideCompanyWeight4Min], " _
                & "[fldHideCompanyWeight4Max], " _
                & "[fldHideCompanyWeight4Price], " _
                & "[fldHideCompanyWeight5Min], " _
                & "[fldHideCompanyWeight5Max], " _
                & "[fldHideCompanyWeight5Price], " _
                & "[fldHideCompanyWeight6Min], " _
                & "[fldHideCompanyWeight6Max], " _
                & "[fldHideCompanyWeight6Price], " _
                & "[fldHideCompanyWeight7Min], " _
                & "[fldHideCompanyWeight7Max], " _
                & "[fldHideCompanyWeight7Price], " _
                & "[fldHideCompanyWeight8Min], " _
                & "[fldHideCompanyWeight8Max], " _
                & "[fldHideCompanyWeight8Price], " _
                & "[fldHideCompanyWeight9Min], " _
                & "[fldHideCompanyWeight9Max], " _
                & "[fldHideCompanyWeight9Price], " _
                & "[fldHideCompanyWeight10Min], " _
                & "[fldHideCompanyWeight10Price] " _
                & "FROM [HideCompany] " _
                & "WHERE [fldHideCompanyID] = @fldHideCompanyID " _
                & "ORDER BY " & CheckOrderBy(strOrderBy)
            Using scSelect As New SqlCommand(strSelect, scConnection, stTransaction)
                scSelect.CommandTimeout = 30
                ' Only the ID is a parameter; the ORDER BY text was already written into the
                ' command text above.
                scSelect.Parameters.AddWithValue("@fldHideCompanyID", lngfldHideCompanyID)

                Using daData As New SqlDataAdapter(scSelect)
                    dtData = New clsDtHideCompany
                    daData.Fill(dtData)
                End Using
            End Using

        Catch x As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbHideCompany.GetDataTable: " _
            & "Error retrieving data from table ""HideCompany"": " _
            & ex.Message _
            , ex)
        End Try

        ' A new, caller-owned table, empty when no row has the ID.
        Return dtData
    End Function


#End Region 'Get

#End Region 'Methods

End Class
