' Reads rows of the KillDestination table from SQL Server into a typed data table, a typed dataset
' or a single typed row, always on a connection the caller supplies. Every query selects the same
' fifteen columns and filters either by one ID value or by a WHERE clause built from the caller's
' SqlParameter names, joined with AND. The "Like" variants switch to LIKE for parameters holding
' String values. Each Sort variant checks the caller's sort text with ValidateOrderBy before any
' SQL is built, then appends OrderByTerm's result after ORDER BY. Failures other than thread
' aborts come back as an ApplicationException that carries the original as its inner exception.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbKillDestination
#Region " Shared Functions that Return a strongly typed DtKillDestination "
    ''' <summary>
    ''' Guards the one piece of SQL text taken straight from the caller, because an ORDER BY cannot
    ''' be passed as a command parameter. It returns quietly when the text is acceptable and throws
    ''' otherwise. Each Sort method calls it inside its own Try, so a rejected string reaches the
    ''' caller wrapped in that method's "Error retrieving data" ApplicationException.
    ''' </summary>
    Private Shared Sub ValidateOrderBy(ByVal strOrderBy As String)
        ' Null or empty passes without any check, and the caller then leaves the rows unsorted.
        If String.IsNullOrEmpty(strOrderBy) Then
            Return
        End If
        ' Only a comma-separated list of column names (plain or bracketed, optionally dotted), each
        ' optionally followed by ASC or DESC, passes, so
        ' "[fldKillDestinationName] DESC, fldKillDestinationCode" is accepted. Quotes, parentheses,
        ' semicolons, hyphens and any other extra words are rejected, so no comment, further
        ' statement or function call can reach the ORDER BY.
        Const strItem As String = "(?:(?:\[[\w\s]+\]|\w+)\.)*(?:\[[\w\s]+\]|\w+)(?:\s+(?:ASC|DESC))?"
        ' The ^ and $ anchors force the whole string to match, not just a prefix. With IgnoreCase,
        ' "asc" and "Desc" pass as well. A bracketed item may hold spaces, so "[Kill Destination
        ' Name] DESC" passes, but "[a-b]" fails because '-' is neither a word character nor
        ' whitespace.
        If Not Regex.IsMatch(strOrderBy, "^\s*" & strItem & "(?:\s*,\s*" & strItem & ")*\s*$", RegexOptions.IgnoreCase) Then
            ' The rejected text is echoed in the message, so the wrapping caller's message shows
            ' what was refused.
            Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
        End If
    End Sub

    ''' <summary>
    ''' Returns a typed DataTable rather than a dataset, holding only the rows whose ID equals
    ''' lngfldKillDestinationID, sorted by the validated expression. An ID that matches nothing
    ''' yields an empty table, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataTableSort _
        ( _
            ByVal strOrderBy As String _
            , ByVal scConnection As SqlConnection _
            , ByVal lngfldKillDestinationID As Long _
        ) _
         As clsDtKillDestination
        Try
            ' Validation must come before the command text is built, so that a rejected sort
            ' string never reaches the server.
            ValidateOrderBy(strOrderBy)
            ' The constant ends in "ORDER BY " with a trailing space, so OrderByTerm's result is
            ' appended with no separator of its own.
            Const strSQL As String = "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] FROM [KillDestination] WHERE [fldKillDestinationID] = @fldKillDestinationID ORDER BY "

            Using scmdCommand As _
             New SqlCommand( _
             strSQL & OrderByTerm(strOrderBy), scConnection)
                ' Each query gives the server at most 30 seconds before the command fails and
                ' lands in the general Catch.
                scmdCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the .NET Long, which maps to bigint. This
                ' keeps the ID a bound value rather than text in the SQL.
                scmdCommand.Parameters.AddWithValue( _
                 "@fldKillDestinationID", lngfldKillDestinationID)

                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    Dim dtData As New clsDtKillDestination()
                    ' Fill opens scConnection if it is closed and closes it again afterwards; an
                    ' already open connection is left open.
                    sdaAdapter.Fill(dtData)
                    Return dtData
                End Using
            End Using
        Catch x As Threading.ThreadAbortException
            ' A thread abort is rethrown as is, so that it is not turned into an
            ' ApplicationException by the next Catch.
            Throw
        Catch x As Exception
            ' The original exception is kept as InnerException, and its message is appended so the
            ' caller can see the server's reason.
            Throw New ApplicationException("clsDbKillDestination.GetDataTable: Error retrieving data from table ""KillDestination"": " & x.Message, x)
        End Try
    End Function

    ''' <summary>
    ''' Loads every row of the table with no filter and no ORDER BY, so the order in which the
    ''' server returns rows is not fixed.
    ''' </summary>
    Friend Shared Function GetDataSet _
    ( _
        ByVal scConnection As SqlConnection _
    ) _
     As clsDsKillDestination
        Try
            Const strSQL As String = "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] FROM [KillDestination]"
            Using scmdCommand As _
             New SqlClient.SqlCommand(strSQL, scConnection)
                scmdCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                    Dim dsData As New clsDsKillDestination()
                    ' Rows go into the dataset's DataTable named "KillDestination"; Fill creates a
                    ' table by that name if the dataset lacks one.
                    sdaAdapter.Fill(dsData, "KillDestination")
                    Return dsData
                End Using
            End Using
        Catch x As Threading.ThreadAbortException
            Throw
        Catch x As Exception
            Throw New ApplicationException("clsDbKillDestination.GetDataSet: Error retrieving data from table ""KillDestination"": " & x.Message, x)
        End Try
    End Function

    ''' <summary>
    ''' Loads the whole table like GetDataSet, but sorted by the caller's validated expression.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetSort _
    ( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection _
    ) _
     As clsDsKillDestination
        Try
            ' Runs before the command exists, so an invalid sort string costs no round trip to the
            ' server.
            ValidateOrderBy(strOrderBy)
            Const strSQL As String = "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] FROM [KillDestination] ORDER BY "
            Using scmdCommand As _
             New SqlClient.SqlCommand(strSQL & OrderByTerm(strOrderBy), scConnection)
                scmdCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                    Dim dsData As New clsDsKillDestination()
                    sdaAdapter.Fill(dsData, "KillDestination")
                    Return dsData
                End Using
            End Using
        Catch x As Threading.ThreadAbortException
            Throw
        Catch x As Exception
            Throw New ApplicationException("clsDbKillDestination.GetDataSet: Error retrieving data from table ""KillDestination"": " & x.Message, x)
        End Try
    End Function

    Friend Shared Function GetDataSet _
    ( _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter _
    ) _
     As clsDsKillDestination
        Try
            Dim strSQL As String
            Dim splParam As SqlParameter
            Dim lstParams As New List(Of String)

            strSQL = "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] FROM [KillDestination]"

            ' The loop only builds text; values are bound later through AddRange, so no value is
            ' ever placed in the SQL string.
            For Each splParam In aspParams
                ' A name without the leading '@' would not match a placeholder, so it is refused
                ' before any SQL runs. The exception is caught below and arrives wrapped.
                If (Not splParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException( _
                     "Parameter name missing leading '@'. " & _
                     "Parameter: " & splParam.ParameterName)
                Else
                    ' Trim removes '@' from both ends of the name, so "@fldKillDestinationCity"
                    ' becomes the column "[fldKillDestinationCity]" while the placeholder keeps
                    ' the full "@fldKillDestinationCity".
                    lstParams.Add( _
                     "[" & splParam.ParameterName.Trim(New Char() {"@"c}) & _
                     "] = " & splParam.ParameterName)
                End If
            Next splParam

            ' With no parameters the list stays empty, so no WHERE is added and every row is
            ' returned.
            If lstParams.Count > 0 Then
                strSQL &= " WHERE " & Join(lstParams.ToArray(), " AND ")
            End If
            Using scmdCommand As _
             New SqlClient.SqlCommand(strSQL, scConnection)
                scmdCommand.CommandTimeout = 30
                ' The same SqlParameter objects named in the WHERE text are attached here, so each
                ' placeholder finds its value by name.
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                    Dim dsData As New clsDsKillDestination()
                    sdaAdapter.Fill(dsData, "KillDestination")
                    Return dsData
                End Using
            End Using
        Catch x As Threading.ThreadAbortException
            Throw
        Catch x As Exception
            Throw New ApplicationException("clsDbKillDestination.GetDataSet: Error retrieving data from table ""KillDestination"": " & x.Message, x)
        End Try
    End Function

    ''' <summary>
    ''' Combines the parameter-built WHERE clause with a validated sort, in that order, as SQL
    ''' requires WHERE before ORDER BY.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetSort _
    ( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter _
    ) _
     As clsDsKillDestination
        Try
            Dim strSQL As String
            Dim splParam As SqlParameter
            Dim lstParams As New List(Of String)

            ' The sort text is checked before the parameter names, so a bad sort string is
            ' reported even when a parameter name is also wrong.
            ValidateOrderBy(strOrderBy)
            strSQL = "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] FROM [KillDestination]"

            For Each splParam In aspParams
                If (Not splParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException( _
                     "Parameter name missing leading '@'. " & _
                     "Parameter: " & splParam.ParameterName)
                Else
                    lstParams.Add( _
                     "[" & splParam.ParameterName.Trim(New Char() {"@"c}) & _
                     "] = " & splParam.ParameterName)
                End If
            Next splParam

            If lstParams.Count > 0 Then
                strSQL &= " WHERE " & Join(lstParams.ToArray(), " AND ")
            End If
            ' Appended after the optional WHERE, so the clause order stays valid whether or not
            ' any parameters were given.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scmdCommand As _
             New SqlClient.SqlCommand(strSQL, scConnection)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                    Dim dsData As New clsDsKillDestination()
                    sdaAdapter.Fill(dsData, "KillDestination")
                    Return dsData
                End Using
            End Using
        Catch x As Threading.ThreadAbortException
            Throw
        Catch x As Exception
            Throw New ApplicationException("clsDbKillDestination.GetDataSet: Error retrieving data from table ""KillDestination"": " & x.Message, x)
        End Try
    End Function

    ''' <summary>
    ''' Same filter building as the parameter GetDataSet, except that a parameter whose Value is a
    ''' String is compared with LIKE. The caller's value therefore supplies any wildcards, for
    ''' example "Port%".
    ''' </summary>
    Friend Overloads Shared Function GetDataSetLike _
    ( _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter _
    ) _
     As clsDsKillDestination
        Try
            Dim strSQL As String
            Dim splParam As SqlParameter
            Dim lstParams As New List(Of String)

            strSQL = "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] FROM [KillDestination]"

            For Each splParam In aspParams
                If (Not splParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException( _
                     "Parameter name missing leading '@'. " & _
                     "Parameter: " & splParam.ParameterName)
                ElseIf TypeOf splParam.Value Is String Then
                    ' For example, @fldKillDestinationName = "Port%" yields
                    ' "[fldKillDestinationName] LIKE @fldKillDestinationName", which matches every
                    ' name that begins with "Port".
                    lstParams.Add( _
                     "[" & splParam.ParameterName.Trim(New Char() {"@"c}) & _
                     "] LIKE " & splParam.ParameterName)
                Else
                    ' Values that are not strings keep the plain equality used by the non-Like
                    ' methods.
                    lstParams.Add( _
                     "[" & splParam.ParameterName.Trim(New Char() {"@"c}) & _
                     "] = " & splParam.ParameterName)
                End If
            Next splParam

            If lstParams.Count > 0 Then
                strSQL &= " WHERE " & Join(lstParams.ToArray(), " AND ")
            End If
            Using scmdCommand As _
             New SqlClient.SqlCommand(strSQL, scConnection)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                    Dim dsData As New clsDsKillDestination()
                    sdaAdapter.Fill(dsData, "KillDestination")
                    Return dsData
                End Using
            End Using
        Catch x As Threading.ThreadAbortException
            Throw
        Catch x As Exception
            Throw New ApplicationException("clsDbKillDestination.GetDataSet: Error retrieving data from table ""KillDestination"": " & x.Message, x)
        End Try
    End Function

    ''' <summary>
    ''' The LIKE-capable filter of GetDataSetLike followed by a validated ORDER BY, so pattern
    ''' matches come back sorted.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetLikeSort _
    ( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter _
    ) _
     As clsDsKillDestination
        Try
            Dim strSQL As String
            Dim splParam As SqlParameter
            Dim lstParams As New List(Of String)

            ' Validated first, so that a rejected sort stops the call before any parameter name is
            ' checked.
            ValidateOrderBy(strOrderBy)
            strSQL = "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] FROM [KillDestination]"

            For Each splParam In aspParams
                If (Not splParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException( _
                     "Parameter name missing leading '@'. " & _
                     "Parameter: " & splParam.ParameterName)
                ElseIf TypeOf splParam.Value Is String Then
                    lstParams.Add( _
                     "[" & splParam.ParameterName.Trim(New Char() {"@"c}) & _
                     "] LIKE " & splParam.ParameterName)
                Else
                    lstParams.Add( _
                     "[" & splParam.ParameterName.Trim(New Char() {"@"c}) & _
                     "] = " & splParam.ParameterName)
                End If
            Next splParam

            If lstParams.Count > 0 Then
                strSQL &= " WHERE " & Join(lstParams.ToArray(), " AND ")
            End If
            ' The sort is appended after the mixed LIKE and equality conditions, which keeps the
            ' clause order valid when no parameters are given.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scmdCommand As _
             New SqlClient.SqlCommand(strSQL, scConnection)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                    Dim dsData As New clsDsKillDestination()
                    sdaAdapter.Fill(dsData, "KillDestination")
                    Return dsData
                End Using
            End Using
        Catch x As Threading.ThreadAbortException
            Throw
        Catch x As Exception
            Throw New ApplicationException("clsDbKillDestination.GetDataSet: Error retrieving data from table ""KillDestination"": " & x.Message, x)
        End Try
    End Function

    ''' <summary>
    ''' Filters on a single ID through a fixed placeholder, so the caller needs no SqlParameter. A
    ''' missing ID gives an empty KillDestination table in the returned dataset.
    ''' </summary>
    Friend Shared Function GetDataSet _
    ( _
        ByVal scConnection As SqlConnection, _
        ByVal lngfldKillDestinationID As Long _
    ) _
     As clsDsKillDestination
        Try
            Const strSQL As String = "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] FROM [KillDestination] WHERE [fldKillDestinationID] = @fldKillDestinationID"
            Using scmdCommand As _
             New SqlClient.SqlCommand(strSQL, scConnection)
                scmdCommand.CommandTimeout = 30
                ' The name passed here must match the placeholder in strSQL exactly, or the server
                ' reports an undeclared variable.
                scmdCommand.Parameters.AddWithValue( _
                 "@fldKillDestinationID", lngfldKillDestinationID)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                    Dim dsData As New clsDsKillDestination()
                    sdaAdapter.Fill(dsData, "KillDestination")
                    Return dsData
                End Using
            End Using
        Catch x As Threading.ThreadAbortException
            Throw
        Catch x As Exception
            Throw New ApplicationException("clsDbKillDestination.GetDataSet: Error retrieving data from table ""KillDestination"": " & x.Message, x)
        End Try
    End Function

    ''' <summary>
    ''' Like the ID overload of GetDataSet, but the ID-filtered rows are also ordered by the
    ''' validated sort text.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetSort _
    ( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal lngfldKillDestinationID As Long _
    ) _
     As clsDsKillDestination
        Try
            ' Called before the constant is joined with OrderByTerm, so only text that passed the
            ' pattern is appended.
            ValidateOrderBy(strOrderBy)
            Const strSQL As String = "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] FROM [KillDestination] WHERE [fldKillDestinationID] = @fldKillDestinationID ORDER BY "
            Using scmdCommand As _
             New SqlClient.SqlCommand(strSQL & OrderByTerm(strOrderBy), scConnection)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddWithValue( _
                 "@fldKillDestinationID", lngfldKillDestinationID)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                    Dim dsData As New clsDsKillDestination()
                    sdaAdapter.Fill(dsData, "KillDestination")
                    Return dsData
                End Using
            End Using
        Catch x As Threading.ThreadAbortException
            Throw
        Catch x As Exception
            Throw New ApplicationException("clsDbKillDestination.GetDataSet: Error retrieving data from table ""KillDestination"": " & x.Message, x)
        End Try
    End Function

    ''' <summary>
    ''' Runs the same ID query as GetDataSet(scConnection, lngfldKillDestinationID). It differs only
    ''' in the method name reported in the error message, and it still returns a whole dataset that
    ''' may hold no rows.
    ''' </summary>
    Friend Overloads Shared Function GetRecord _
    ( _
        ByVal scConnection As SqlConnection, _
        ByVal lngfldKillDestinationID As Long _
    ) _
     As clsDsKillDestination
        Try
            Const strSQL As String = "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] FROM [KillDestination] WHERE [fldKillDestinationID] = @fldKillDestinationID"
            Using scmdCommand As _
             New SqlClient.SqlCommand(strSQL, scConnection)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddWithValue( _
                 "@fldKillDestinationID", lngfldKillDestinationID)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                    Dim dsData As New clsDsKillDestination()
                    sdaAdapter.Fill(dsData, "KillDestination")
                    Return dsData
                End Using
            End Using
        Catch x As Threading.ThreadAbortException
            Throw
        Catch x As Exception
            Throw New ApplicationException("clsDbKillDestination.GetRecord: Error retrieving data from table ""KillDestination"": " & x.Message, x)
        End Try
    End Function

    ''' <summary>
    ''' Equality filter built from the parameter names, as in the parameter GetDataSet. It returns
    ''' every matching row in a dataset rather than just one record.
    ''' </summary>
    Friend Overloads Shared Function GetRecord _
    ( _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter _
    ) _
     As clsDsKillDestination
        Try
            Dim strSQL As String
            Dim splParam As SqlParameter
            Dim lstParams As New List(Of String)

            strSQL = "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] FROM [KillDestination]"

            For Each splParam In aspParams
                If (Not splParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException( _
                     "Parameter name missing leading '@'. " & _
                     "Parameter: " & splParam.ParameterName)
                Else
                    lstParams.Add( _
                     "[" & splParam.ParameterName.Trim(New Char() {"@"c}) & _
                     "] = " & splParam.ParameterName)
                End If
            Next splParam

            ' As elsewhere, calling with no parameters removes the filter and returns the whole
            ' table.
            If lstParams.Count > 0 Then
                strSQL &= " WHERE " & Join(lstParams.ToArray(), " AND ")
            End If
            Using scmdCommand As _
             New SqlClient.SqlCommand(strSQL, scConnection)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                    Dim dsData As New clsDsKillDestination()
                    sdaAdapter.Fill(dsData, "KillDestination")
                    Return dsData
                End Using
            End Using
        Catch x As Threading.ThreadAbortException
            Throw
        Catch x As Exception
            Throw New ApplicationException("clsDbKillDestination.GetRecord: Error retrieving data from table ""KillDestination"": " & x.Message, x)
        End Try
    End Function

    ''' <summary>
    ''' Same LIKE-for-strings filter as GetDataSetLike, with errors reported under the GetRecord
    ''' name.
    ''' </summary>
    Friend Overloads Shared Function GetRecordLike _
    ( _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter _
    ) _
     As clsDsKillDestination
        Try
            Dim strSQL As String
            Dim splParam As SqlParameter
            Dim lstParams As New List(Of String)

            strSQL = "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] FROM [KillDestination]"

            For Each splParam In aspParams
                If (Not splParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException( _
                     "Parameter name missing leading '@'. " & _
                     "Parameter: " & splParam.ParameterName)
                ElseIf TypeOf splParam.Value Is String Then
                    lstParams.Add( _
                     "[" & splParam.ParameterName.Trim(New Char() {"@"c}) & _
                     "] LIKE " & splParam.ParameterName)
                Else
                    lstParams.Add( _
                     "[" & splParam.ParameterName.Trim(New Char() {"@"c}) & _
                     "] = " & splParam.ParameterName)
                End If
            Next splParam

            If lstParams.Count > 0 Then
                strSQL &= " WHERE " & Join(lstParams.ToArray(), " AND ")
            End If
            Using scmdCommand As _
             New SqlClient.SqlCommand(strSQL, scConnection)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                    Dim dsData As New clsDsKillDestination()
                    sdaAdapter.Fill(dsData, "KillDestination")
                    Return dsData
                End Using
            End Using
        Catch x As Threading.ThreadAbortException
            Throw
        Catch x As Exception
            Throw New ApplicationException("clsDbKillDestination.GetRecord: Error retrieving data from table ""KillDestination"": " & x.Message, x)
        End Try
    End Function

#End Region

#Region " Shared Functions that Return an DrKillDestination "
    ''' <summary>
    ''' Reads the table inside the caller's transaction and returns only the first row that was
    ''' filled, or Nothing when the table is empty. With no WHERE and no ORDER BY, which row comes
    ''' first is up to the server.
    ''' </summary>
    Friend Shared Function GetDataRow _
    ( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction _
    ) _
     As clsDrKillDestination
        ' Starts as Nothing, so an empty result falls through to the final Return without a
        ' separate branch.
        Dim drData As clsDrKillDestination = Nothing
        Try
            Const strSQL As String = "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] FROM [KillDestination]"
            Using scmdCommand As _
             New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                    Using dtData As New clsDtKillDestination()
                        sdaAdapter.Fill(dtData)
                        If (dtData.Rows.Count > 0) Then
                            ' The cast relies on the typed table producing rows of type
                            ' clsDrKillDestination. drData still refers to that row after the
                            ' Using block for dtData ends.
                            drData = CType(dtData.Rows(0), clsDbKillDestination.clsDrKillDestination)
                        End If
                    End Using
                End Using
            End Using
        Catch x As Threading.ThreadAbortException
            Throw
        Catch x As Exception
            Throw New ApplicationException("clsDbKillDestination.GetDataRow: Error retrieving data from table ""KillDestination"": " & x.Message, x)
        End Try
        ' Returned after the Try so both the found and not-found paths leave through one exit.
        Return drData
    End Function

    ''' <summary>
    ''' Adds the parameter-built equality filter to the transactional first-row read. If several
    ''' rows match, only the first one filled is returned and the rest are dropped.
    ''' </summary>
    Friend Shared Function GetDataRow _
    ( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter _
    ) _
     As clsDrKillDestination

        Dim drData As clsDrKillDestination = Nothing
        Try
            Dim strSQL As String
            Dim splParam As SqlParameter
            Dim lstParams As New List(Of String)

            strSQL = "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] FROM [KillDestination]"

            For Each splParam In aspParams
                ' A bad name raises here, inside the Try, so the caller sees it wrapped under the
                ' GetDataRow message.
                If (Not splParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException( _
                     "Parameter name missing leading '@'. " & _
                     "Parameter: " & splParam.ParameterName)
                Else
                    ' For example, @fldKillDestinationCode becomes "[fldKillDestinationCode] =
                    ' @fldKillDestinationCode", the same mapping of name to column as the other
                    ' parameter methods.
                    lstParams.Add( _
                     "[" & splParam.ParameterName.Trim(New Char() {"@"c}) & _
                     "] = " & splParam.ParameterName)
                End If
            Next splParam

            If lstParams.Count > 0 Then
                strSQL &= " WHERE " & Join(lstParams.ToArray(), " AND ")
            End If
            Using scmdCommand As _
             New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                ' Parameters are bound to the transactional command, so the filter values and the
                ' transaction travel together in one request.
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                    Using dtData As New clsDtKillDestination()
                        sdaAdapter.Fill(dtData)
                        ' An empty result leaves drData as Nothing, so callers must test for
                        ' Nothing rather than expect an exception when nothing matches.
                        If (dtData.Rows.Count > 0) Then
                            drData = CType(dtData.Rows(0), clsDbKillDestination.clsDrKillDestination)
                        End If
                    End Using
                End Using
            End Using
        Catch x As Threading.ThreadAbortException
            Throw
        Catch x As Exception
            Throw New ApplicationException("clsDbKillDestination.GetDataRow: Error retrieving data from table ""KillDestination"": " & x.Message, x)
        End Try
        ' Reached only when no exception escaped, so the value is either the first matching row or
        ' Nothing.
        Return drData
    End Function

#End Region

End Class
