' Reads rows of the [Specie] table into a DataSet and deletes rows from it, through shared
' overloads that differ in filtering, sorting, LIKE matching and whether the caller supplies a
' connection or transaction. Filtered overloads use each SqlParameter's name as both the column
' and the placeholder, and join the conditions with AND. Sorting overloads pass the sort text
' through IsSafeOrderBy before OrderByTerm appends it after ORDER BY. Every fill writes into the
' DataSet table named "Specie", so repeated calls add to one table. Errors other than thread
' aborts reach the caller as ApplicationException, with the original kept as the inner exception.
Imports Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows
Imports System.Reflection
Imports System.Collections.Generic
Imports PlantControlSystemManager.modGlobals

Partial Friend NotInheritable Class clsRalbetoDbSpecie
    ''' <summary>
    ''' Selects the three [Specie] columns, filtered by equality on each passed parameter, and adds
    ''' the rows to dsDataSet. With no parameters, every row is read. The caller's connection is
    ''' used as is: the data adapter opens a closed connection for the call and closes it again, and
    ''' leaves an open connection open.
    ''' </summary>
    Friend Shared Sub Fill( _
                            ByVal dsDataSet As DataSet, _
                            ByVal scConnection As SqlConnection, _
                            ByVal ParamArray aspParams() As SqlParameter _
                          )
        ' The parameter-name check also sits inside this Try, so a bad name reaches the caller as
        ' an ApplicationException whose inner exception holds the "missing leading '@'" message.
        Try
            'Query the database
            Dim strSelect As String
            ' Holds one "[Column] = @Column" entry per parameter, in parameter order; the entries
            ' are later joined with AND.
            Dim asWhere As New List(Of String) 'List to hold the WHERE statement
            Dim spCurrent As SqlParameter

            ' Build SELECT query
            strSelect = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] FROM [Specie]"

            ' Build WHERE statement by adding items from the parameters array
            For Each spCurrent In aspParams
                ' Ensure name starts with @
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    ' Thrown before any SQL is sent. The catch below wraps it, so the message the
                    ' caller sees starts with "clsRalbetoDbSpecie.Fill: Error retrieving data".
                    Throw New System.ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName _
                      )
                End If
                ' The parameter name supplies both sides of the condition: "@SpecieActive" becomes
                ' "[SpecieActive] = @SpecieActive". Trim removes every '@' at both ends, so
                ' "@Code@" also yields "[Code]". The name must match a column of [Specie], or the
                ' server rejects the query.
                asWhere.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
            Next

            ' Add WHERE statement to SELECT query
            If asWhere.Count > 0 Then
                ' For parameters @SpecieActive and @SpecieCode this gives "... FROM [Specie] WHERE
                ' [SpecieActive] = @SpecieActive AND [SpecieCode] = @SpecieCode". An empty list
                ' leaves the query without a WHERE clause.
                strSelect = strSelect & " WHERE " & Join(asWhere.ToArray, " AND ")
            End If

            ' The command is disposed at End Using. The connection belongs to the caller and is
            ' not disposed.
            Using scmCommand As New SqlCommand(strSelect, scConnection)
                ' The timeout is in seconds. A query that runs longer raises a SqlException, which
                ' the catch below wraps.
                scmCommand.CommandTimeout = 15
                ' The caller's parameter objects are attached directly. A SqlParameter can belong
                ' to only one parameter collection, so callers should build new parameters for
                ' each call.
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    ' Rows go into the table named "Specie", which is created on first use. New
                    ' rows are appended; if that table has a primary key, rows with a matching key
                    ' are refreshed instead of duplicated.
                    sdaDataAdapter.Fill(dsDataSet, "Specie")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown unwrapped, so a thread abort keeps its own type instead of becoming an
            ' ApplicationException.
            Throw
        Catch ex As Exception
            ' Any other failure (connection, SQL, timeout or the name check above) is wrapped with
            ' the table name in the message. The original exception is kept as the inner
            ' exception, with its details and stack.
            Throw New System.ApplicationException( _
                "clsRalbetoDbSpecie.Fill: Error retrieving data from table ""Specie"": " & ex.Message, _
                ex
              )
        End Try
    End Sub

    ''' <summary>
    ''' Filters the same way as Fill with parameters and adds an ORDER BY taken from strOrderBy. The
    ''' sort text is checked only after the WHERE list is built, so a bad parameter name is reported
    ''' before a bad sort.
    ''' </summary>
    Friend Shared Sub FillSort( _
                        ByVal dsDataSet As DataSet, _
                        ByVal strOrderBy As String, _
                        ByVal scConnection As SqlConnection, _
                        ByVal ParamArray aspParams() As SqlParameter _
                      )
        Try
            'Query the database
            Dim strSelect As String
            Dim asWhere As New List(Of String) 'List to hold the WHERE statement
            Dim spCurrent As SqlParameter

            ' Build SELECT query
            strSelect = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] FROM [Specie]"

            ' Build WHERE statement by adding items from the parameters array
            For Each spCurrent In aspParams
                ' Ensure name starts with @
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    ' This overload uses equality only, whatever the type of each value.
                    Throw New System.ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName _
                      )
                End If
                ' For example, "@SpecieCode" adds the condition "[SpecieCode] = @SpecieCode".
                asWhere.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
            Next

            ' Add WHERE statement to SELECT query
            If asWhere.Count > 0 Then
                ' WHERE must come before ORDER BY in the statement, which is why the sort is
                ' appended only after this step.
                strSelect = strSelect & " WHERE " & Join(asWhere.ToArray, " AND ")
            End If

            ' Add ORDER BY
            If Not IsSafeOrderBy(strOrderBy) Then
                ' Raised inside the Try, so it arrives wrapped: the caller's message starts with
                ' "clsRalbetoDbSpecie.Fill:" and the inner exception carries "Invalid ORDER BY
                ' clause".
                Throw New System.ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            ' The text after ORDER BY comes from OrderByTerm, not from strOrderBy as given. By
            ' this point IsSafeOrderBy has accepted strOrderBy.
            strSelect = strSelect & " ORDER BY " & OrderByTerm(strOrderBy)

            Using scmCommand As New SqlCommand(strSelect, scConnection)
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    ' New rows are appended in the order the server returns them, so the sort
                    ' affects only rows added by this call; rows already in the table keep their
                    ' places.
                    sdaDataAdapter.Fill(dsDataSet, "Specie")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The message names Fill for this overload as well. The inner exception shows which
            ' step actually failed.
            Throw New System.ApplicationException( _
                "clsRalbetoDbSpecie.Fill: Error retrieving data from table ""Specie"": " & ex.Message, _
                ex
              )
        End Try
    End Sub

    ''' <summary>
    ''' Works like Fill with parameters, except that string-valued parameters are matched with LIKE,
    ''' so the value can carry SQL wildcards. All other values still use equality.
    ''' </summary>
    Friend Shared Sub FillLike( _
                            ByVal dsDataSet As DataSet, _
                            ByVal scConnection As SqlConnection, _
                            ByVal ParamArray aspParams() As SqlParameter _
                          )
        Try
            'Query the database
            Dim strSelect As String
            Dim asWhere As New List(Of String) 'List to hold the WHERE statement
            Dim spCurrent As SqlParameter

            ' Build SELECT query
            strSelect = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] FROM [Specie]"

            ' Build WHERE statement by adding items from the parameters array
            For Each spCurrent In aspParams
                ' Ensure name starts with @
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    ' Checked for every parameter before any condition is added, so one bad name
                    ' stops the whole query.
                    Throw New System.ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName _
                      )
                End If
                ' The choice depends on the runtime type of Value, not on the parameter's
                ' SqlDbType. A String value "Oak%" gives "[SpecieDescription] LIKE
                ' @SpecieDescription" and matches descriptions starting with Oak; a Short value 3
                ' gives "[SpecieCode] = @SpecieCode".
                If TypeOf spCurrent.Value Is String Then
                    ' No wildcards are added here. A string without % or _ matches only the text
                    ' itself.
                    asWhere.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spCurrent.ParameterName)
                Else
                    ' Nothing and DBNull.Value are not String, so they also land here. Under SQL
                    ' Server's default ANSI_NULLS setting, "= NULL" is never true, so such a
                    ' parameter returns no rows.
                    asWhere.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
                End If
            Next

            ' Add WHERE statement to SELECT query
            If asWhere.Count > 0 Then
                ' Conditions of both kinds are joined with AND, so every one of them must hold for
                ' a row to be read.
                strSelect = strSelect & " WHERE " & Join(asWhere.ToArray, " AND ")
            End If

            Using scmCommand As New SqlCommand(strSelect, scConnection)
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    sdaDataAdapter.Fill(dsDataSet, "Specie")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException( _
                "clsRalbetoDbSpecie.Fill: Error retrieving data from table ""Specie"": " & ex.Message, _
                ex
              )
        End Try
    End Sub

    ''' <summary>
    ''' Combines FillLike's per-type choice between LIKE and equality with FillSort's checked ORDER
    ''' BY.
    ''' </summary>
    Friend Shared Sub FillLikeSort( _
                        ByVal dsDataSet As DataSet, _
                        ByVal strOrderBy As String, _
                        ByVal scConnection As SqlConnection, _
                        ByVal ParamArray aspParams() As SqlParameter _
                      )
        Try
            'Query the database
            Dim strSelect As String
            Dim asWhere As New List(Of String) 'List to hold the WHERE statement
            Dim spCurrent As SqlParameter

            ' Build SELECT query
            strSelect = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] FROM [Specie]"

            ' Build WHERE statement by adding items from the parameters array
            For Each spCurrent In aspParams
                ' Ensure name starts with @
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName _
                      )
                End If
                ' Uses the same type test as FillLike: any String value, even one without a
                ' wildcard, produces LIKE.
                If TypeOf spCurrent.Value Is String Then
                    asWhere.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spCurrent.ParameterName)
                Else
                    asWhere.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
                End If
            Next

            ' Add WHERE statement to SELECT query
            If asWhere.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(asWhere.ToArray, " AND ")
            End If

            ' Add ORDER BY
            If Not IsSafeOrderBy(strOrderBy) Then
                ' Checked after the filter is built. Both kinds of failure end up wrapped by the
                ' catch below.
                Throw New System.ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            ' The clauses stay in the order SQL requires: WHERE first, then ORDER BY.
            strSelect = strSelect & " ORDER BY " & OrderByTerm(strOrderBy)

            Using scmCommand As New SqlCommand(strSelect, scConnection)
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    sdaDataAdapter.Fill(dsDataSet, "Specie")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException( _
                "clsRalbetoDbSpecie.Fill: Error retrieving data from table ""Specie"": " & ex.Message, _
                ex
              )
        End Try
    End Sub

    ''' <summary>
    ''' Reads the rows whose SpecieCode equals shtSpecieCode. For example, 12 adds the rows with
    ''' code 12 to "Specie", or adds nothing if there are none. The SQL here is fixed, so no name
    ''' checks are needed.
    ''' </summary>
    Friend Shared Sub Fill( _
                            ByVal dsDataSet As DataSet, _
                            ByVal scConnection As SqlConnection, _
                            ByVal shtSpecieCode As Short _
                          )
        Try
            Dim strSelect As String

            'Query the database
            strSelect = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] FROM [Specie] WHERE [SpecieCode] = @SpecieCode"

            Using scmCommand As New SqlCommand(strSelect, scConnection)
                scmCommand.CommandTimeout = 15
                ' AddWithValue infers SqlDbType.SmallInt from the Short value.
                scmCommand.Parameters.AddWithValue("@SpecieCode", shtSpecieCode)
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    sdaDataAdapter.Fill(dsDataSet, "Specie")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException( _
                "clsRalbetoDbSpecie.Fill: Error retrieving data from table ""Specie"": " & ex.Message, _
                ex
              )
        End Try
    End Sub

    ''' <summary>
    ''' Reads the rows for one SpecieCode, ordered by the checked strOrderBy.
    ''' </summary>
    Friend Shared Sub FillSort( _
                        ByVal dsDataSet As DataSet, _
                        ByVal strOrderBy As String, _
                        ByVal scConnection As SqlConnection, _
                        ByVal shtSpecieCode As Short _
                      )
        Try
            Dim strSelect As String

            ' Unlike the parameter-list overloads, this one checks the sort text before building
            ' any SQL.
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New System.ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            'Query the database
            strSelect = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] FROM [Specie] WHERE [SpecieCode] = @SpecieCode ORDER BY " & OrderByTerm(strOrderBy)

            Using scmCommand As New SqlCommand(strSelect, scConnection)
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddWithValue("@SpecieCode", shtSpecieCode)
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    sdaDataAdapter.Fill(dsDataSet, "Specie")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException( _
                "clsRalbetoDbSpecie.Fill: Error retrieving data from table ""Specie"": " & ex.Message, _
                ex
              )
        End Try
    End Sub


    ''' <summary>
    ''' Reads every row of [Specie], unfiltered, inside the caller's transaction. Rows that the
    ''' transaction has written but not yet committed are visible to it.
    ''' </summary>
    Friend Shared Sub Fill( _
                            ByVal dsDataSet As DataSet, _
                            ByVal scConnection As SqlConnection, _
                            ByVal stTransaction As SqlTransaction _
                          )
        Try
            Dim strSelect As String

            strSelect = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] FROM [Specie]"

            ' While the connection has a pending local transaction, a SqlCommand must be given
            ' that transaction or execution fails. stTransaction must belong to scConnection.
            Using scmCommand As New SqlCommand(strSelect, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    sdaDataAdapter.Fill(dsDataSet, "Specie")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException( _
                "clsRalbetoDbSpecie.Fill: Error retrieving data from table ""Specie"": " & ex.Message, _
                ex
              )
        End Try
    End Sub

    ''' <summary>
    ''' Reads all rows, sorted by the checked strOrderBy, inside the caller's transaction.
    ''' </summary>
    Friend Shared Sub FillSort( _
                        ByVal dsDataSet As DataSet, _
                        ByVal strOrderBy As String, _
                        ByVal scConnection As SqlConnection, _
                        ByVal stTransaction As SqlTransaction _
                      )
        Try
            Dim strSelect As String

            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New System.ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            ' This overload has no WHERE clause, so ORDER BY follows FROM directly.
            strSelect = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] FROM [Specie] ORDER BY " & OrderByTerm(strOrderBy)

            Using scmCommand As New SqlCommand(strSelect, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    sdaDataAdapter.Fill(dsDataSet, "Specie")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException( _
                "clsRalbetoDbSpecie.Fill: Error retrieving data from table ""Specie"": " & ex.Message, _
                ex
              )
        End Try
    End Sub

    ''' <summary>
    ''' Filters with the parameter list by equality, inside the caller's transaction.
    ''' </summary>
    Friend Shared Sub Fill( _
                            ByVal dsDataSet As DataSet, _
                            ByVal scConnection As SqlConnection, _
                            ByVal stTransaction As SqlTransaction, _
                            ByVal ParamArray aspParams() As SqlParameter _
                          )
        Try
            'Query the database
            Dim strSelect As String
            Dim asWhere As New List(Of String) 'List to hold the WHERE statement
            Dim spCurrent As SqlParameter

            ' Build SELECT query
            strSelect = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] FROM [Specie]"

            ' Build WHERE statement by adding items from the parameters array
            For Each spCurrent In aspParams
                ' Ensure name starts with @
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName _
                      )
                End If
                ' Equality only, even for String values; FillLike is the variant that switches to
                ' LIKE.
                asWhere.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
            Next

            ' Add WHERE statement to SELECT query
            If asWhere.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(asWhere.ToArray, " AND ")
            End If

            ' The transaction is set on the command, and the adapter below runs that same command.
            Using scmCommand As New SqlCommand(strSelect, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    sdaDataAdapter.Fill(dsDataSet, "Specie")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException( _
                "clsRalbetoDbSpecie.Fill: Error retrieving data from table ""Specie"": " & ex.Message, _
                ex
              )
        End Try
    End Sub

    ''' <summary>
    ''' Filters by equality and sorts by the checked strOrderBy, inside the caller's transaction.
    ''' </summary>
    Friend Shared Sub FillSort( _
                        ByVal dsDataSet As DataSet, _
                        ByVal strOrderBy As String, _
                        ByVal scConnection As SqlConnection, _
                        ByVal stTransaction As SqlTransaction, _
                        ByVal ParamArray aspParams() As SqlParameter _
                      )
        Try
            'Query the database
            Dim strSelect As String
            Dim asWhere As New List(Of String) 'List to hold the WHERE statement
            Dim spCurrent As SqlParameter

            ' Build SELECT query
            strSelect = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] FROM [Specie]"

            ' Build WHERE statement by adding items from the parameters array
            For Each spCurrent In aspParams
                ' Ensure name starts with @
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName _
                      )
                End If
                asWhere.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
            Next

            ' Add WHERE statement to SELECT query
            If asWhere.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(asWhere.ToArray, " AND ")
            End If

            ' Add ORDER BY
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New System.ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            strSelect = strSelect & " ORDER BY " & OrderByTerm(strOrderBy)

            Using scmCommand As New SqlCommand(strSelect, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    sdaDataAdapter.Fill(dsDataSet, "Specie")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException( _
                "clsRalbetoDbSpecie.Fill: Error retrieving data from table ""Specie"": " & ex.Message, _
                ex
              )
        End Try
    End Sub

    ''' <summary>
    ''' Applies the LIKE-for-strings matching of FillLike inside the caller's transaction.
    ''' </summary>
    Friend Shared Sub FillLike( _
                            ByVal dsDataSet As DataSet, _
                            ByVal scConnection As SqlConnection, _
                            ByVal stTransaction As SqlTransaction, _
                            ByVal ParamArray aspParams() As SqlParameter _
                          )
        Try
            'Query the database
            Dim strSelect As String
            Dim asWhere As New List(Of String) 'List to hold the WHERE statement
            Dim spCurrent As SqlParameter

            ' Build SELECT query
            strSelect = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] FROM [Specie]"

            ' Build WHERE statement by adding items from the parameters array
            For Each spCurrent In aspParams
                ' Ensure name starts with @
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName _
                      )
                End If
                ' % and _ in a String value act as patterns. To match them literally, the caller
                ' must escape them in the value itself, for example "[_]".
                If TypeOf spCurrent.Value Is String Then
                    asWhere.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spCurrent.ParameterName)
                Else
                    asWhere.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
                End If
            Next

            ' Add WHERE statement to SELECT query
            If asWhere.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(asWhere.ToArray, " AND ")
            End If

            Using scmCommand As New SqlCommand(strSelect, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    sdaDataAdapter.Fill(dsDataSet, "Specie")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException( _
                "clsRalbetoDbSpecie.Fill: Error retrieving data from table ""Specie"": " & ex.Message, _
                ex
              )
        End Try
    End Sub

    ''' <summary>
    ''' Applies LIKE-for-strings filtering and the checked sort together, inside the caller's
    ''' transaction.
    ''' </summary>
    Friend Shared Sub FillLikeSort( _
                        ByVal dsDataSet As DataSet, _
                        ByVal strOrderBy As String, _
                        ByVal scConnection As SqlConnection, _
                        ByVal stTransaction As SqlTransaction, _
                        ByVal ParamArray aspParams() As SqlParameter _
                      )
        Try
            'Query the database
            Dim strSelect As String
            Dim asWhere As New List(Of String) 'List to hold the WHERE statement
            Dim spCurrent As SqlParameter

            ' Build SELECT query
            strSelect = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] FROM [Specie]"

            ' Build WHERE statement by adding items from the parameters array
            For Each spCurrent In aspParams
                ' Ensure name starts with @
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName _
                      )
                End If
                If TypeOf spCurrent.Value Is String Then
                    asWhere.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spCurrent.ParameterName)
                Else
                    asWhere.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
                End If
            Next

            ' Add WHERE statement to SELECT query
            If asWhere.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(asWhere.ToArray, " AND ")
            End If

            ' Add ORDER BY
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New System.ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            strSelect = strSelect & " ORDER BY " & OrderByTerm(strOrderBy)

            Using scmCommand As New SqlCommand(strSelect, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    sdaDataAdapter.Fill(dsDataSet, "Specie")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException( _
                "clsRalbetoDbSpecie.Fill: Error retrieving data from table ""Specie"": " & ex.Message, _
                ex
              )
        End Try
    End Sub

    ''' <summary>
    ''' Reads the rows for one SpecieCode inside the caller's transaction.
    ''' </summary>
    Friend Shared Sub Fill( _
                            ByVal dsDataSet As DataSet, _
                            ByVal scConnection As SqlConnection, _
                            ByVal stTransaction As SqlTransaction, _
                            ByVal shtSpecieCode As Short _
                          )
        Try
            Dim strSelect As String

            'Query the database
            strSelect = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] FROM [Specie] WHERE [SpecieCode] = @SpecieCode"

            Using scmCommand As New SqlCommand(strSelect, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddWithValue("@SpecieCode", shtSpecieCode)
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    sdaDataAdapter.Fill(dsDataSet, "Specie")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException( _
                "clsRalbetoDbSpecie.Fill: Error retrieving data from table ""Specie"": " & ex.Message, _
                ex
              )
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the rows whose SpecieCode equals shtSpecieCode, on a connection this method opens
    ''' and disposes itself. The count of affected rows is discarded, so a code with no rows
    ''' finishes without error.
    ''' </summary>
    Friend Shared Sub Delete( _
                            ByVal shtSpecieCode As Short _
                            )

        Try
            Dim strDelete As String

            'Query the database
            strDelete = "DELETE FROM [Specie] WHERE [SpecieCode] = @SpecieCode"

            ' This overload opens its own connection from Connection.RalbetoConnectionString. The
            ' delete therefore commits on its own, outside any transaction the caller holds.
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                ' ExecuteNonQuery needs an already open connection; unlike the adapter in the fill
                ' methods, it does not open one itself.
                scConnection.Open()
                Using scmCommand As New SqlCommand(strDelete, scConnection)
                    scmCommand.CommandTimeout = 15
                    scmCommand.Parameters.AddWithValue("@SpecieCode", shtSpecieCode)
                    scmCommand.ExecuteNonQuery()
                End Using
                ' Reached only on success. After an exception, the Using block's Dispose closes
                ' the connection instead.
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException( _
                "clsRalbetoDbSpecie.Delete: Error deleting data from table ""Specie"": " & ex.Message, _
                ex
              )
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the rows matching every parameter by equality, on a connection this method opens
    ''' itself. With no parameters, no WHERE is added and every row of [Specie] is deleted.
    ''' </summary>
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strDelete As String
            Dim asWhere As New List(Of String) 'List to hold the WHERE statement
            Dim spCurrent As SqlParameter

            ' Build DELETE command
            strDelete = "DELETE FROM [Specie]"

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                ' The connection is opened before the parameter names are checked, so a name
                ' without '@' still costs one connection that is opened and then disposed.
                scConnection.Open()

                ' Build WHERE statement by adding items from the parameters array
                For Each spCurrent In aspParams
                    ' Ensure name starts with @
                    If Not spCurrent.ParameterName.StartsWith("@") Then
                        Throw New System.ApplicationException( _
                                "Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName _
                              )
                    End If
                    ' For example, "@SpecieActive" with value False gives "DELETE FROM [Specie]
                    ' WHERE [SpecieActive] = @SpecieActive".
                    asWhere.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
                Next

                ' Add WHERE statement to DELETE command
                If asWhere.Count > 0 Then
                    strDelete = strDelete & " WHERE " & Join(asWhere.ToArray, " AND ")
                End If

                ' Delete the value from the table
                Using scmCommand As New SqlCommand(strDelete, scConnection)
                    With scmCommand
                        .CommandTimeout = 15
                        ' The same rule as in the fill methods applies: each SqlParameter can sit
                        ' in only one collection, so pass new objects each call.
                        .Parameters.AddRange(aspParams)
                        .ExecuteNonQuery()
                    End With
                End Using

                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException( _
                "clsRalbetoDbSpecie.Delete: Error deleting data from table ""Specie"": " & ex.Message, _
                ex
              )
        End Try
    End Sub

    ''' <summary>
    ''' Deletes by SpecieCode on the caller's connection, which must already be open and is left
    ''' open. If that connection has a pending local transaction, use the overload that takes it,
    ''' since a command without the transaction fails in that state.
    ''' </summary>
    Friend Shared Sub Delete( _
                      ByVal scConnection As SqlConnection, _
                      ByVal shtSpecieCode As Short _
                      )

        Try
            Dim strDelete As String

            'Query the database
            strDelete = "DELETE FROM [Specie] WHERE [SpecieCode] = @SpecieCode"

            Using scmCommand As New SqlCommand(strDelete, scConnection)
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddWithValue("@SpecieCode", shtSpecieCode)
                scmCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException( _
                "clsRalbetoDbSpecie.Delete: Error deleting data from table ""Specie"": " & ex.Message, _
                ex
              )
        End Try

    End Sub

    ''' <summary>
    ''' Deletes by equality on every parameter, on the caller's open connection, with the same name
    ''' rules as the fill methods. An empty list deletes all rows.
    ''' </summary>
    Friend Shared Sub Delete( _
                            ByVal scConnection As SqlConnection, _
                            ByVal ParamArray aspParams() As SqlParameter _
                          )
        Try
            Dim strDelete As String
            Dim asWhere As New List(Of String) 'List to hold the WHERE statement
            Dim spCurrent As SqlParameter

            ' Build DELETE command
            strDelete = "DELETE FROM [Specie]"

            ' Build WHERE statement by adding items from the parameters array
            For Each spCurrent In aspParams
                ' Ensure name starts with @
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException( _
                            "Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName _
                          )
                End If
                ' Any parameter name that is not a [Specie] column makes the server reject the
                ' whole DELETE, so no rows are removed.
                asWhere.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
            Next

            ' Add WHERE statement to DELETE command
            If asWhere.Count > 0 Then
                strDelete = strDelete & " WHERE " & Join(asWhere.ToArray, " AND ")
            End If

            ' Delete the value from the table
            Using scmCommand As New SqlCommand(strDelete, scConnection)
                With scmCommand
                    .CommandTimeout = 15
                    .Parameters.AddRange(aspParams)
                    ' The affected row count is ignored, so zero matching rows is not an error.
                    .ExecuteNonQuery()
                End With
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException( _
                "clsRalbetoDbSpecie.Delete: Error deleting data from table ""Specie"": " & ex.Message, _
                ex
              )
        End Try
    End Sub

    ''' <summary>
    ''' Deletes by SpecieCode inside the caller's transaction, so the delete takes effect only when
    ''' the caller commits and is undone by a rollback.
    ''' </summary>
    Friend Shared Sub Delete( _
                            ByVal scConnection As SqlConnection, _
                            ByVal stTransaction As SqlTransaction, _
                            ByVal shtSpecieCode As Short _
                          )

        Try
            Dim strDelete As String

            'Query the database
            strDelete = "DELETE FROM [Specie] WHERE [SpecieCode] = @SpecieCode"

            Using scmCommand As New SqlCommand(strDelete, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddWithValue("@SpecieCode", shtSpecieCode)
                scmCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException( _
                "clsRalbetoDbSpecie.Delete: Error deleting data from table ""Specie"": " & ex.Message, _
                ex
              )
        End Try

    End Sub

    ' Allows only column names, brackets, commas, dots, underscores and spaces (e.g. "[SpecieDescription] DESC")
    Private Shared Function IsSafeOrderBy(ByVal strOrderBy As String) As Boolean
        ' Nothing and empty both return True. The check looks at the ordering syntax, a list of
        ' column names each with an optional ASC or DESC, not at whether the words are real
        ' columns. Such errors fail on the server and come back wrapped in the callers'
        ' ApplicationException.
        If String.IsNullOrEmpty(strOrderBy) Then
            ' Returning here also keeps Nothing away from Regex.IsMatch, which throws
            ' ArgumentNullException for a null input.
            Return True
        End If
        ' Quotes, semicolons, hyphens, parentheses, all other symbols and other words are rejected.
        Return System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern)
    End Function

End Class
