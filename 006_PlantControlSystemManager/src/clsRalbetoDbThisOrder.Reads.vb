' Reads the ThisOrder table into the typed row, table and data-set classes used with
' clsRalbetoDbThisOrder, each method opening its own SqlConnection for a single SELECT over the
' same fixed column list. The filtering methods turn each SqlParameter into a WHERE term whose
' column name is the parameter name without its '@', and join the terms with AND; the Like
' variants use LIKE instead of = for string values. The Sort variants append an ORDER BY text only
' after SafeOrderBy has matched it against a pattern of plain column names with optional ASC or
' DESC. No state is kept between calls. Every failure other than a thread abort reaches the caller
' as an ApplicationException that holds the original exception as its inner exception.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbThisOrder

    ''' <summary>
    ''' Performs a query on the table "ThisOrder". Returns a clsRalbetoDrThisOrder object populated with the first row returned.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbThisOrder.clsRalbetoDrThisOrder
        ' Stays Nothing when the query returns no rows, so callers must test for Nothing before
        ' reading any field. When several rows match, only the first one is used.
        Dim dr As clsRalbetoDbThisOrder.clsRalbetoDrThisOrder = Nothing
        Try
            Dim strSql As String
            Dim asp As SqlParameter
            ' Holds one "[column] = @name" term per parameter. With no parameters it stays empty,
            ' which leaves the query unfiltered and makes the method return the first row of the
            ' whole table.
            Dim astrWhere As New List(Of String)
            ' Every method carries its own copy of this column list. Adding or renaming a column
            ' means editing each copy and keeping clsRalbetoDtThisOrder in step with it.
            strSql = "SELECT " _
                    & "[bfqty], " _
                    & "[bfcomment], " _
                    & "[bfhalfqty], " _
                    & "[bfhalfcomment], " _
                    & "[tloinqty], " _
                    & "[tloincomment], " _
                    & "[tloinhalfqty], " _
                    & "[tloinhalfcomment], " _
                    & "[dsqty], " _
                    & "[dscomment], " _
                    & "[dshalfqty], " _
                    & "[dshalfcomment], " _
                    & "[wqty], " _
                    & "[wcomment], " _
                    & "[whalfqty], " _
                    & "[whalfcomment], " _
                    & "[saqty], " _
                    & "[sacomment], " _
                    & "[sahalfqty], " _
                    & "[sahalfcomment], " _
                    & "[thfqty], " _
                    & "[thfcomment], " _
                    & "[thfhalfqty], " _
                    & "[thfhalfcomment], " _
                    & "[dicedqty], " _
                    & "[dicedcomment], " _
                    & "[dicedhalfqty], " _
                    & "[dicehalfcomment], " _
                    & "[birdqty], " _
                    & "[birdcomment], " _
                    & "[birdhalfqty], " _
                    & "[birdhalfcomment], " _
                    & "[birdsqty], " _
                    & "[birdscomment], " _
                    & "[birdshalfqty], " _
                    & "[birdshalfcomment], " _
                    & "[plucodes] " _
                & "FROM [ThisOrder]"
            ' The parameter name doubles as the column name, so a parameter called "@bfqty"
            ' filters on [bfqty]. A name that is not a column passes this loop and fails only when
            ' the server parses the query.
            For Each asp In aspParams
                ' The leading '@' is required because the same string is written into the SQL as
                ' the placeholder. The exception thrown here is raised inside the Try, so the
                ' caller receives it wrapped in the outer ApplicationException rather than on its
                ' own.
                If asp.ParameterName.StartsWith("@") = False Then

                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                End If
                ' Trim removes every '@' from both ends of the name, not only the first. Worked
                ' example: "@tloinqty" becomes "[tloinqty] = @tloinqty". Two parameters for the
                ' same column produce two terms that must both hold.
                astrWhere.Add("[" & asp.ParameterName.Trim("@"c) & "] = " & asp.ParameterName)
            Next asp
            ' Every term must match because they are joined with AND. Worked example: "@bfqty" = 2
            ' and "@wqty" = 0 give " WHERE [bfqty] = @bfqty AND [wqty] = @wqty".
            If astrWhere.Count > 0 Then strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            ' The connection string is read again on each call. The Using releases the connection
            ' even when Open, Fill or the command throws.
            Using cn As New SqlConnection(Connection.RalbetoConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSql, cn)
                    ' The limit is 15 seconds. A slower query raises a SqlException, which the
                    ' Catch below wraps like any other error.
                    cm.CommandTimeout = 15
                    ' The caller's own SqlParameter objects are added to this command. ADO.NET
                    ' refuses a parameter that already belongs to another command's collection, so
                    ' each call needs parameter objects that have not been added to another
                    ' command.
                    cm.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(cm)
                        ' The typed table supplies the column schema. Fill matches the result
                        ' columns to the table's columns by name.
                        Using dt As New clsRalbetoDtThisOrder
                            da.Fill(dt)
                            If dt.Rows.Count > 0 Then
                                ' Rows(0) is the first row in the order the server returned. The
                                ' query has no ORDER BY, so when several rows match, which one
                                ' comes back is not fixed.
                                dr = dt.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                ' The explicit Close runs only on the success path. When an exception skips it,
                ' the enclosing Using still closes and releases the connection.
                cn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' A ThreadAbortException is rethrown unchanged, which keeps it out of the wrapping
            ' below so that abort handling sees the original type.
            Throw
        Catch ex As Exception
            ' Every other failure is rewrapped with the original kept as InnerException: a bad
            ' parameter name, a connection or SQL error, or a timeout. Callers therefore catch
            ' ApplicationException and look inside it for the cause.
            Throw New ApplicationException("clsRalbetoDbThisOrder.GetDataRow: Error retrieving data from table ""ThisOrder"": " & ex.Message, ex)
        End Try
        ' The method returns either the first matching row or Nothing. When an error occurs,
        ' control never reaches this line.
        Return dr
    End Function


    ''' <summary>
    ''' Performs a query on the table "ThisOrder". Returns a clsRalbetoDrThisOrder object populated with the first row returned.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbThisOrder.clsRalbetoDrThisOrder
        ' As in GetDataRow, Nothing here means no row matched the filters.
        Dim dr As clsRalbetoDbThisOrder.clsRalbetoDrThisOrder = Nothing
        Try
            Dim strSql As String
            Dim asp As SqlParameter
            Dim astrWhere As New List(Of String)
            strSql = "SELECT " _
                    & "[bfqty], " _
                    & "[bfcomment], " _
                    & "[bfhalfqty], " _
                    & "[bfhalfcomment], " _
                    & "[tloinqty], " _
                    & "[tloincomment], " _
                    & "[tloinhalfqty], " _
                    & "[tloinhalfcomment], " _
                    & "[dsqty], " _
                    & "[dscomment], " _
                    & "[dshalfqty], " _
                    & "[dshalfcomment], " _
                    & "[wqty], " _
                    & "[wcomment], " _
                    & "[whalfqty], " _
                    & "[whalfcomment], " _
                    & "[saqty], " _
                    & "[sacomment], " _
                    & "[sahalfqty], " _
                    & "[sahalfcomment], " _
                    & "[thfqty], " _
                    & "[thfcomment], " _
                    & "[thfhalfqty], " _
                    & "[thfhalfcomment], " _
                    & "[dicedqty], " _
                    & "[dicedcomment], " _
                    & "[dicedhalfqty], " _
                    & "[dicehalfcomment], " _
                    & "[birdqty], " _
                    & "[birdcomment], " _
                    & "[birdhalfqty], " _
                    & "[birdhalfcomment], " _
                    & "[birdsqty], " _
                    & "[birdscomment], " _
                    & "[birdshalfqty], " _
                    & "[birdshalfcomment], " _
                    & "[plucodes] " _
                & "FROM [ThisOrder]"
            ' The same '@' check and column-from-name rule as GetDataRow apply. Only the operator
            ' chosen per parameter differs.
            For Each asp In aspParams
                If asp.ParameterName.StartsWith("@") = False Then

                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                End If
                ' Only a parameter whose Value is a String gets LIKE, so the caller chooses the
                ' wildcards. Worked example: "@plucodes" set to "12%" gives "[plucodes] LIKE
                ' @plucodes" and matches values that begin with 12. "12" with no wildcard matches
                ' much as equality would.
                If TypeOf asp.Value Is String Then
                    astrWhere.Add("[" & asp.ParameterName.Trim("@"c) & "] LIKE " & asp.ParameterName)
                Else
                    ' Numbers, dates, DBNull and a Nothing value all fall here and get "=". A
                    ' DBNull value yields "= @name", and under default SQL comparison rules that
                    ' matches no row, not even rows whose column is NULL.
                    astrWhere.Add("[" & asp.ParameterName.Trim("@"c) & "] = " & asp.ParameterName)
                End If
            Next asp
            ' String and non-string terms mix freely. Worked example: "@bfcomment" = "%late%" and
            ' "@bfqty" = 3 give " WHERE [bfcomment] LIKE @bfcomment AND [bfqty] = @bfqty".
            If astrWhere.Count > 0 Then strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            Using cn As New SqlConnection(Connection.RalbetoConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSql, cn)
                    cm.CommandTimeout = 15
                    ' The LIKE pattern travels as a parameter value, so any % or _ in it acts as a
                    ' wildcard rather than as a literal character.
                    cm.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(cm)
                        Using dt As New clsRalbetoDtThisOrder
                            da.Fill(dt)
                            If dt.Rows.Count > 0 Then
                                ' With LIKE, several rows can easily match. Only the first in
                                ' server order is kept.
                                dr = dt.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                cn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbThisOrder.GetDataRow: Error retrieving data from table ""ThisOrder"": " & ex.Message, ex)
        End Try
        Return dr
    End Function


    ''' <summary>
    ''' Performs a query on the table "ThisOrder". Returns a clsRalbetoDtThisOrder object populated with the rows returned.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsRalbetoDbThisOrder.clsRalbetoDtThisOrder
        ' The table is assigned only inside the Try. Any failure leaves through the Catch, so the
        ' Return never sees it unassigned.
        Dim dt As clsRalbetoDbThisOrder.clsRalbetoDtThisOrder
        Try
            Dim strSql As String
            ' There is no WHERE and no ORDER BY, so every row of the table comes back in whatever
            ' order the server produces.
            strSql = "SELECT " _
                    & "[bfqty], " _
                    & "[bfcomment], " _
                    & "[bfhalfqty], " _
                    & "[bfhalfcomment], " _
                    & "[tloinqty], " _
                    & "[tloincomment], " _
                    & "[tloinhalfqty], " _
                    & "[tloinhalfcomment], " _
                    & "[dsqty], " _
                    & "[dscomment], " _
                    & "[dshalfqty], " _
                    & "[dshalfcomment], " _
                    & "[wqty], " _
                    & "[wcomment], " _
                    & "[whalfqty], " _
                    & "[whalfcomment], " _
                    & "[saqty], " _
                    & "[sacomment], " _
                    & "[sahalfqty], " _
                    & "[sahalfcomment], " _
                    & "[thfqty], " _
                    & "[thfcomment], " _
                    & "[thfhalfqty], " _
                    & "[thfhalfcomment], " _
                    & "[dicedqty], " _
                    & "[dicedcomment], " _
                    & "[dicedhalfqty], " _
                    & "[dicehalfcomment], " _
                    & "[birdqty], " _
                    & "[birdcomment], " _
                    & "[birdhalfqty], " _
                    & "[birdhalfcomment], " _
                    & "[birdsqty], " _
                    & "[birdscomment], " _
                    & "[birdshalfqty], " _
                    & "[birdshalfcomment], " _
                    & "[plucodes] " _
                & "FROM [ThisOrder]"
            Using cn As New SqlConnection(Connection.RalbetoConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSql, cn)
                    cm.CommandTimeout = 15
                    Using da As New SqlDataAdapter(cm)
                        ' A new typed table is created on each call. With zero rows it is returned
                        ' empty rather than as Nothing.
                        dt = New clsRalbetoDtThisOrder
                        da.Fill(dt)
                    End Using
                End Using
                cn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbThisOrder.GetDataTable: Error retrieving data from table ""ThisOrder"": " & ex.Message, ex)
        End Try

        Return dt
    End Function


    ''' <summary>
    ''' Performs a query on the table "ThisOrder". Returns a clsRalbetoDtThisOrder object populated with the rows returned.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsRalbetoDbThisOrder.clsRalbetoDtThisOrder
        Dim dt As clsRalbetoDbThisOrder.clsRalbetoDtThisOrder
        Try
            Dim strSql As String
            ' SafeOrderBy runs while the string is being built, before any connection opens, so a
            ' rejected sort order costs no round trip. Its ArgumentException is wrapped by the
            ' Catch like any other error.
            strSql = "SELECT " _
                    & "[bfqty], " _
                    & "[bfcomment], " _
                    & "[bfhalfqty], " _
                    & "[bfhalfcomment], " _
                    & "[tloinqty], " _
                    & "[tloincomment], " _
                    & "[tloinhalfqty], " _
                    & "[tloinhalfcomment], " _
                    & "[dsqty], " _
                    & "[dscomment], " _
                    & "[dshalfqty], " _
                    & "[dshalfcomment], " _
                    & "[wqty], " _
                    & "[wcomment], " _
                    & "[whalfqty], " _
                    & "[whalfcomment], " _
                    & "[saqty], " _
                    & "[sacomment], " _
                    & "[sahalfqty], " _
                    & "[sahalfcomment], " _
                    & "[thfqty], " _
                    & "[thfcomment], " _
                    & "[thfhalfqty], " _
                    & "[thfhalfcomment], " _
                    & "[dicedqty], " _
                    & "[dicedcomment], " _
                    & "[dicedhalfqty], " _
                    & "[dicehalfcomment], " _
                    & "[birdqty], " _
                    & "[birdcomment], " _
                    & "[birdhalfqty], " _
                    & "[birdhalfcomment], " _
                    & "[birdsqty], " _
                    & "[birdscomment], " _
                    & "[birdshalfqty], " _
                    & "[birdshalfcomment], " _
                    & "[plucodes] " _
                & "FROM [ThisOrder] ORDER BY " & SafeOrderBy(strOrderBy)
            Using cn As New SqlConnection(Connection.RalbetoConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSql, cn)
                    cm.CommandTimeout = 15
                    Using da As New SqlDataAdapter(cm)
                        ' The table keeps the server's ORDER BY sequence, because Fill adds rows
                        ' in the order they are read.
                        dt = New clsRalbetoDtThisOrder
                        da.Fill(dt)
                    End Using
                End Using
                cn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbThisOrder.GetDataTable: Error retrieving data from table ""ThisOrder"": " & ex.Message, ex)
        End Try

        Return dt
    End Function


    ''' <summary>
    ''' Performs a query on the table "ThisOrder". Returns a clsRalbetoDtThisOrder object populated with the rows returned.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbThisOrder.clsRalbetoDtThisOrder
        ' The filter is built the same way as in GetDataRow, but this method returns every
        ' matching row. An empty parameter list returns the whole table.
        Dim dt As clsRalbetoDbThisOrder.clsRalbetoDtThisOrder
        Try
            Dim strSql As String
            Dim asp As SqlParameter
            Dim astrWhere As New List(Of String)
            strSql = "SELECT " _
                    & "[bfqty], " _
                    & "[bfcomment], " _
                    & "[bfhalfqty], " _
                    & "[bfhalfcomment], " _
                    & "[tloinqty], " _
                    & "[tloincomment], " _
                    & "[tloinhalfqty], " _
                    & "[tloinhalfcomment], " _
                    & "[dsqty], " _
                    & "[dscomment], " _
                    & "[dshalfqty], " _
                    & "[dshalfcomment], " _
                    & "[wqty], " _
                    & "[wcomment], " _
                    & "[whalfqty], " _
                    & "[whalfcomment], " _
                    & "[saqty], " _
                    & "[sacomment], " _
                    & "[sahalfqty], " _
                    & "[sahalfcomment], " _
                    & "[thfqty], " _
                    & "[thfcomment], " _
                    & "[thfhalfqty], " _
                    & "[thfhalfcomment], " _
                    & "[dicedqty], " _
                    & "[dicedcomment], " _
                    & "[dicedhalfqty], " _
                    & "[dicehalfcomment], " _
                    & "[birdqty], " _
                    & "[birdcomment], " _
                    & "[birdhalfqty], " _
                    & "[birdhalfcomment], " _
                    & "[birdsqty], " _
                    & "[birdscomment], " _
                    & "[birdshalfqty], " _
                    & "[birdshalfcomment], " _
                    & "[plucodes] " _
                & "FROM [ThisOrder]"
            For Each asp In aspParams
                If asp.ParameterName.StartsWith("@") = False Then

                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                End If
                astrWhere.Add("[" & asp.ParameterName.Trim("@"c) & "] = " & asp.ParameterName)
            Next asp
            If astrWhere.Count > 0 Then strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            Using cn As New SqlConnection(Connection.RalbetoConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSql, cn)
                    cm.CommandTimeout = 15
                    ' The same rule on fresh parameter objects applies as in GetDataRow, because
                    ' these objects join this command's collection.
                    cm.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(cm)
                        dt = New clsRalbetoDtThisOrder
                        ' When no row matches, the table comes back empty rather than as Nothing.
                        da.Fill(dt)
                    End Using
                End Using
                cn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbThisOrder.GetDataTable: Error retrieving data from table ""ThisOrder"": " & ex.Message, ex)
        End Try
        Return dt
    End Function


    ''' <summary>
    ''' Performs a query on the table "ThisOrder". Returns a clsRalbetoDtThisOrder object populated with the rows returned.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbThisOrder.clsRalbetoDtThisOrder
        Dim dt As clsRalbetoDbThisOrder.clsRalbetoDtThisOrder
        Try
            Dim strSql As String
            Dim asp As SqlParameter
            Dim astrWhere As New List(Of String)
            strSql = "SELECT " _
                    & "[bfqty], " _
                    & "[bfcomment], " _
                    & "[bfhalfqty], " _
                    & "[bfhalfcomment], " _
                    & "[tloinqty], " _
                    & "[tloincomment], " _
                    & "[tloinhalfqty], " _
                    & "[tloinhalfcomment], " _
                    & "[dsqty], " _
                    & "[dscomment], " _
                    & "[dshalfqty], " _
                    & "[dshalfcomment], " _
                    & "[wqty], " _
                    & "[wcomment], " _
                    & "[whalfqty], " _
                    & "[whalfcomment], " _
                    & "[saqty], " _
                    & "[sacomment], " _
                    & "[sahalfqty], " _
                    & "[sahalfcomment], " _
                    & "[thfqty], " _
                    & "[thfcomment], " _
                    & "[thfhalfqty], " _
                    & "[thfhalfcomment], " _
                    & "[dicedqty], " _
                    & "[dicedcomment], " _
                    & "[dicedhalfqty], " _
                    & "[dicehalfcomment], " _
                    & "[birdqty], " _
                    & "[birdcomment], " _
                    & "[birdhalfqty], " _
                    & "[birdhalfcomment], " _
                    & "[birdsqty], " _
                    & "[birdscomment], " _
                    & "[birdshalfqty], " _
                    & "[birdshalfcomment], " _
                    & "[plucodes] " _
                & "FROM [ThisOrder]"
            ' The parameter names are checked before SafeOrderBy runs. When both a name and the
            ' sort text are wrong, the name error is the one reported.
            For Each asp In aspParams
                If asp.ParameterName.StartsWith("@") = False Then

                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                End If
                astrWhere.Add("[" & asp.ParameterName.Trim("@"c) & "] = " & asp.ParameterName)
            Next asp
            ' T-SQL requires WHERE before ORDER BY, so the filter is appended first. Worked
            ' example: "@wqty" = 0 with "bfqty DESC" gives "... FROM [ThisOrder] WHERE [wqty] =
            ' @wqty ORDER BY bfqty DESC".
            If astrWhere.Count > 0 Then strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            ' The sort text is concatenated into the SQL rather than passed as a parameter, which
            ' is why it goes through SafeOrderBy. Its column names are not checked against the
            ' table, so the server rejects an unknown name and the caller receives an
            ' ApplicationException.
            strSql &= " ORDER BY " & SafeOrderBy(strOrderBy)
            Using cn As New SqlConnection(Connection.RalbetoConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSql, cn)
                    cm.CommandTimeout = 15
                    cm.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(cm)
                        dt = New clsRalbetoDtThisOrder
                        da.Fill(dt)
                    End Using
                End Using
                cn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbThisOrder.GetDataTable: Error retrieving data from table ""ThisOrder"": " & ex.Message, ex)
        End Try
        Return dt
    End Function


    ''' <summary>
    ''' Performs a query on the table "ThisOrder". Returns a clsRalbetoDtThisOrder object populated with the rows returned.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbThisOrder.clsRalbetoDtThisOrder
        ' Combines the LIKE rule of GetDataRowLike with returning every matching row instead of
        ' only the first.
        Dim dt As clsRalbetoDbThisOrder.clsRalbetoDtThisOrder
        Try
            Dim strSql As String
            Dim asp As SqlParameter
            Dim astrWhere As New List(Of String)
            strSql = "SELECT " _
                    & "[bfqty], " _
                    & "[bfcomment], " _
                    & "[bfhalfqty], " _
                    & "[bfhalfcomment], " _
                    & "[tloinqty], " _
                    & "[tloincomment], " _
                    & "[tloinhalfqty], " _
                    & "[tloinhalfcomment], " _
                    & "[dsqty], " _
                    & "[dscomment], " _
                    & "[dshalfqty], " _
                    & "[dshalfcomment], " _
                    & "[wqty], " _
                    & "[wcomment], " _
                    & "[whalfqty], " _
                    & "[whalfcomment], " _
                    & "[saqty], " _
                    & "[sacomment], " _
                    & "[sahalfqty], " _
                    & "[sahalfcomment], " _
                    & "[thfqty], " _
                    & "[thfcomment], " _
                    & "[thfhalfqty], " _
                    & "[thfhalfcomment], " _
                    & "[dicedqty], " _
                    & "[dicedcomment], " _
                    & "[dicedhalfqty], " _
                    & "[dicehalfcomment], " _
                    & "[birdqty], " _
                    & "[birdcomment], " _
                    & "[birdhalfqty], " _
                    & "[birdhalfcomment], " _
                    & "[birdsqty], " _
                    & "[birdscomment], " _
                    & "[birdshalfqty], " _
                    & "[birdshalfcomment], " _
                    & "[plucodes] " _
                & "FROM [ThisOrder]"
            For Each asp In aspParams
                If asp.ParameterName.StartsWith("@") = False Then

                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                End If
                ' The operator is chosen per parameter, so one call can run a pattern search on a
                ' comment column and an exact match on a quantity column.
                If TypeOf asp.Value Is String Then
                    astrWhere.Add("[" & asp.ParameterName.Trim("@"c) & "] LIKE " & asp.ParameterName)
                Else
                    astrWhere.Add("[" & asp.ParameterName.Trim("@"c) & "] = " & asp.ParameterName)
                End If
            Next asp
            If astrWhere.Count > 0 Then strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            Using cn As New SqlConnection(Connection.RalbetoConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSql, cn)
                    cm.CommandTimeout = 15
                    cm.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(cm)
                        dt = New clsRalbetoDtThisOrder
                        ' When nothing matches the patterns, the table comes back empty rather
                        ' than as Nothing.
                        da.Fill(dt)
                    End Using
                End Using
                cn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbThisOrder.GetDataTable: Error retrieving data from table ""ThisOrder"": " & ex.Message, ex)
        End Try
        Return dt
    End Function


    ''' <summary>
    ''' Performs a query on the table "ThisOrder". Returns a clsRalbetoDtThisOrder object populated with the rows returned.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbThisOrder.clsRalbetoDtThisOrder
        ' Combines LIKE filtering with a checked ORDER BY. This is the only way in this class to
        ' get pattern matches in a fixed order.
        Dim dt As clsRalbetoDbThisOrder.clsRalbetoDtThisOrder
        Try
            Dim strSql As String
            Dim asp As SqlParameter
            Dim astrWhere As New List(Of String)
            strSql = "SELECT " _
                    & "[bfqty], " _
                    & "[bfcomment], " _
                    & "[bfhalfqty], " _
                    & "[bfhalfcomment], " _
                    & "[tloinqty], " _
                    & "[tloincomment], " _
                    & "[tloinhalfqty], " _
                    & "[tloinhalfcomment], " _
                    & "[dsqty], " _
                    & "[dscomment], " _
                    & "[dshalfqty], " _
                    & "[dshalfcomment], " _
                    & "[wqty], " _
                    & "[wcomment], " _
                    & "[whalfqty], " _
                    & "[whalfcomment], " _
                    & "[saqty], " _
                    & "[sacomment], " _
                    & "[sahalfqty], " _
                    & "[sahalfcomment], " _
                    & "[thfqty], " _
                    & "[thfcomment], " _
                    & "[thfhalfqty], " _
                    & "[thfhalfcomment], " _
                    & "[dicedqty], " _
                    & "[dicedcomment], " _
                    & "[dicedhalfqty], " _
                    & "[dicehalfcomment], " _
                    & "[birdqty], " _
                    & "[birdcomment], " _
                    & "[birdhalfqty], " _
                    & "[birdhalfcomment], " _
                    & "[birdsqty], " _
                    & "[birdscomment], " _
                    & "[birdshalfqty], " _
                    & "[birdshalfcomment], " _
                    & "[plucodes] " _
                & "FROM [ThisOrder]"
            For Each asp In aspParams
                If asp.ParameterName.StartsWith("@") = False Then

                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                End If
                ' String values again get LIKE and other values get =, exactly as in
                ' GetDataTableLike.
                If TypeOf asp.Value Is String Then
                    astrWhere.Add("[" & asp.ParameterName.Trim("@"c) & "] LIKE " & asp.ParameterName)
                Else
                    astrWhere.Add("[" & asp.ParameterName.Trim("@"c) & "] = " & asp.ParameterName)
                End If
            Next asp
            If astrWhere.Count > 0 Then strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            ' The sort is appended after the WHERE. Worked example: "@birdcomment" = "%wing%" with
            ' "plucodes" gives " WHERE [birdcomment] LIKE @birdcomment ORDER BY plucodes".
            strSql &= " ORDER BY " & SafeOrderBy(strOrderBy)
            Using cn As New SqlConnection(Connection.RalbetoConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSql, cn)
                    cm.CommandTimeout = 15
                    cm.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(cm)
                        dt = New clsRalbetoDtThisOrder
                        ' The rows land in the typed table in the requested order, so callers can
                        ' read them by index without sorting again.
                        da.Fill(dt)
                    End Using
                End Using
                cn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbThisOrder.GetDataTable: Error retrieving data from table ""ThisOrder"": " & ex.Message, ex)
        End Try
        Return dt
    End Function
    ''' <summary>
    ''' Performs a query on the table "ThisOrder". Returns a clsRalbetoDsThisOrder containing the table "ThisOrder" matching the rows returned.
    ''' </summary>
    Friend Shared Function GetDataSet() As clsRalbetoDsThisOrder
        ' Fills a new clsRalbetoDsThisOrder with every row, unordered. The data set holds an empty
        ' table rather than Nothing when there are no rows.
        Dim ds As clsRalbetoDsThisOrder
        Try
            Dim strSql As String
            strSql = "SELECT " _
                    & "[bfqty], " _
                    & "[bfcomment], " _
                    & "[bfhalfqty], " _
                    & "[bfhalfcomment], " _
                    & "[tloinqty], " _
                    & "[tloincomment], " _
                    & "[tloinhalfqty], " _
                    & "[tloinhalfcomment], " _
                    & "[dsqty], " _
                    & "[dscomment], " _
                    & "[dshalfqty], " _
                    & "[dshalfcomment], " _
                    & "[wqty], " _
                    & "[wcomment], " _
                    & "[whalfqty], " _
                    & "[whalfcomment], " _
                    & "[saqty], " _
                    & "[sacomment], " _
                    & "[sahalfqty], " _
                    & "[sahalfcomment], " _
                    & "[thfqty], " _
                    & "[thfcomment], " _
                    & "[thfhalfqty], " _
                    & "[thfhalfcomment], " _
                    & "[dicedqty], " _
                    & "[dicedcomment], " _
                    & "[dicedhalfqty], " _
                    & "[dicehalfcomment], " _
                    & "[birdqty], " _
                    & "[birdcomment], " _
                    & "[birdhalfqty], " _
                    & "[birdhalfcomment], " _
                    & "[birdsqty], " _
                    & "[birdscomment], " _
                    & "[birdshalfqty], " _
                    & "[birdshalfcomment], " _
                    & "[plucodes] " _
                & "FROM [ThisOrder]"
            Using cn As New SqlConnection(Connection.RalbetoConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSql, cn)
                    cm.CommandTimeout = 15
                    Using da As New SqlDataAdapter(cm)
                        ' A new data set is created on each call, so earlier results held by the
                        ' caller are never overwritten.
                        ds = New clsRalbetoDsThisOrder
                        ' Fill writes into the data-set table named "ThisOrder". If the typed data
                        ' set already defines a table with that name, its schema is used;
                        ' otherwise the adapter creates one.
                        da.Fill(ds, "ThisOrder")
                    End Using
                End Using
                cn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbThisOrder.GetDataSet: Error retrieving data from table ""ThisOrder"": " & ex.Message, ex)
        End Try
        Return ds
    End Function


    ''' <summary>
    ''' Performs a query on the table "ThisOrder". Returns a clsRalbetoDsThisOrder containing the table "ThisOrder" matching the rows returned.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsRalbetoDsThisOrder
        Dim ds As clsRalbetoDsThisOrder
        Try
            Dim strSql As String
            ' The sort text is validated here the same way as in GetDataTableSort, and the filled
            ' "ThisOrder" table keeps the server's order.
            strSql = "SELECT " _
                    & "[bfqty], " _
                    & "[bfcomment], " _
                    & "[bfhalfqty], " _
                    & "[bfhalfcomment], " _
                    & "[tloinqty], " _
                    & "[tloincomment], " _
                    & "[tloinhalfqty], " _
                    & "[tloinhalfcomment], " _
                    & "[dsqty], " _
                    & "[dscomment], " _
                    & "[dshalfqty], " _
                    & "[dshalfcomment], " _
                    & "[wqty], " _
                    & "[wcomment], " _
                    & "[whalfqty], " _
                    & "[whalfcomment], " _
                    & "[saqty], " _
                    & "[sacomment], " _
                    & "[sahalfqty], " _
                    & "[sahalfcomment], " _
                    & "[thfqty], " _
                    & "[thfcomment], " _
                    & "[thfhalfqty], " _
                    & "[thfhalfcomment], " _
                    & "[dicedqty], " _
                    & "[dicedcomment], " _
                    & "[dicedhalfqty], " _
                    & "[dicehalfcomment], " _
                    & "[birdqty], " _
                    & "[birdcomment], " _
                    & "[birdhalfqty], " _
                    & "[birdhalfcomment], " _
                    & "[birdsqty], " _
                    & "[birdscomment], " _
                    & "[birdshalfqty], " _
                    & "[birdshalfcomment], " _
                    & "[plucodes] " _
                & "FROM [ThisOrder] ORDER BY " & SafeOrderBy(strOrderBy)
            Using cn As New SqlConnection(Connection.RalbetoConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSql, cn)
                    cm.CommandTimeout = 15
                    Using da As New SqlDataAdapter(cm)
                        ds = New clsRalbetoDsThisOrder
                        ' The table name passed here must be the same one the other GetDataSet
                        ' methods use, so callers can read the result the same way whichever
                        ' method they called.
                        da.Fill(ds, "ThisOrder")
                    End Using
                End Using
                cn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbThisOrder.GetDataSet: Error retrieving data from table ""ThisOrder"": " & ex.Message, ex)
        End Try
        Return ds
    End Function
    ''' <summary>
    ''' Performs a query on the table "ThisOrder". Returns a clsRalbetoDsThisOrder containing the table "ThisOrder" matching the rows returned.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsThisOrder
        ' Filtering works as in GetDataTable with parameters, but the rows arrive inside a data
        ' set under the table name "ThisOrder".
        Dim ds As clsRalbetoDsThisOrder
        Try
            Dim strSql As String
            Dim asp As SqlParameter
            Dim astrWhere As New List(Of String)
            strSql = "SELECT " _
                    & "[bfqty], " _
                    & "[bfcomment], " _
                    & "[bfhalfqty], " _
                    & "[bfhalfcomment], " _
                    & "[tloinqty], " _
                    & "[tloincomment], " _
                    & "[tloinhalfqty], " _
                    & "[tloinhalfcomment], " _
                    & "[dsqty], " _
                    & "[dscomment], " _
                    & "[dshalfqty], " _
                    & "[dshalfcomment], " _
                    & "[wqty], " _
                    & "[wcomment], " _
                    & "[whalfqty], " _
                    & "[whalfcomment], " _
                    & "[saqty], " _
                    & "[sacomment], " _
                    & "[sahalfqty], " _
                    & "[sahalfcomment], " _
                    & "[thfqty], " _
                    & "[thfcomment], " _
                    & "[thfhalfqty], " _
                    & "[thfhalfcomment], " _
                    & "[dicedqty], " _
                    & "[dicedcomment], " _
                    & "[dicedhalfqty], " _
                    & "[dicehalfcomment], " _
                    & "[birdqty], " _
                    & "[birdcomment], " _
                    & "[birdhalfqty], " _
                    & "[birdhalfcomment], " _
                    & "[birdsqty], " _
                    & "[birdscomment], " _
                    & "[birdshalfqty], " _
                    & "[birdshalfcomment], " _
                    & "[plucodes] " _
                & "FROM [ThisOrder]"
            For Each asp In aspParams
                If asp.ParameterName.StartsWith("@") = False Then

                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                End If
                ' The same "[column] = @name" term is built as in GetDataRow. Exact equality is
                ' used even for string values.
                astrWhere.Add("[" & asp.ParameterName.Trim("@"c) & "] = " & asp.ParameterName)
            Next asp
            ' When no parameters are given, no WHERE clause is added, and this call behaves like
            ' GetDataSet without arguments.
            If astrWhere.Count > 0 Then strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            Using cn As New SqlConnection(Connection.RalbetoConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSql, cn)
                    cm.CommandTimeout = 15
                    cm.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(cm)
                        ds = New clsRalbetoDsThisOrder
                        ' With no matching rows, the "ThisOrder" table still exists in the data
                        ' set, just empty.
                        da.Fill(ds, "ThisOrder")
                    End Using
                End Using
                cn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbThisOrder.GetDataSet: Error retrieving data from table ""ThisOrder"": " & ex.Message, ex)
        End Try
        Return ds
    End Function


    ''' <summary>
    ''' Accepts only a list of column names, each optionally followed by ASC or DESC.
    ''' </summary>
    Private Shared Function SafeOrderBy(ByVal strOrderBy As String) As String
        ' OrElse stops before Regex.IsMatch when the text is Nothing, so Nothing is rejected here
        ' rather than by the regex call. Each sort item is an optional '[', one or more word
        ' characters, an optional ']' and an optional ASC or DESC; items are separated by commas,
        ' and case is ignored. "bfqty DESC, [plucodes] asc" passes. "bfqty; DELETE" fails at ';',
        ' "dbo.bfqty" fails at '.', and an empty or all-blank text fails because \w+ needs at
        ' least one character.
        If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, "^\s*\[?\w+\]?(\s+(ASC|DESC))?\s*(,\s*\[?\w+\]?(\s+(ASC|DESC))?\s*)*$", RegexOptions.IgnoreCase) Then
            ' When strOrderBy is Nothing, the message ends right after the colon. Every caller
            ' invokes this function inside its Try, so the ArgumentException reaches the caller
            ' wrapped in an ApplicationException.
            Throw New ArgumentException("Invalid sort order: " & strOrderBy)
        End If
        ' The input is returned unchanged, with its spacing and case, so the text placed in the
        ' SQL is exactly the text that was checked.
        Return strOrderBy
    End Function
End Class
