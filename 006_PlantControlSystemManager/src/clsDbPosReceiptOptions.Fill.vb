Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPosReceiptOptions

#Region "Fill Like Functions"

    ''' <summary>
    ''' Do a Select statement and return the result in the given data set.  The Select statement will have the form:
    ''' SELECT [ReceiptName], [ReceiptOptionName], [ReceiptOptionSortOrder], [ReceiptOptionValue] FROM [PosReceiptOptions] WHERE [Column1] LIKE @Column1 AND [Column2] LIKE @Column2 AND ...
    ''' String parameters are compared with LIKE, all other parameters with =.
    ''' </summary>
    ''' <param name="dsDataSet">The Data Set to put the table into.</param>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        ' The parameter check sits inside the Try, so a name without a leading '@' reaches the
        ' caller as an ApplicationException wrapping this one, with the "Fill" message prefix
        ' below.
        Try
            Dim strSelect As String
            Dim aswhereClauses As New Generic.List(Of String)
            strSelect = "SELECT [ReceiptName], [ReceiptOptionName], [ReceiptOptionSortOrder], [ReceiptOptionValue] FROM [PosReceiptOptions]"
            For Each spParam As SqlParameter In aspParams
                ' Each parameter name does double duty: it is the placeholder in the statement
                ' and, without its '@', the column it filters. A name with no '@' would leave a
                ' bare word where the placeholder belongs.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only a String value gets LIKE, so the caller can put % and _ wildcards in it. An
                ' Integer such as a sort order, a DBNull or a Nothing value falls to the = branch.
                If TypeOf (spParam.Value) Is String Then
                    ' Trim removes '@' from both ends of the name. Example: "@ReceiptName" with
                    ' value "Main%" gives "[ReceiptName] LIKE @ReceiptName".
                    aswhereClauses.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
                Else
                    aswhereClauses.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                End If
            Next
            ' With no parameters the WHERE is left off and every row of the table is read.
            If aswhereClauses.Count > 0 Then
                ' Clauses are joined with AND, so a row must match every parameter. Example:
                ' "@ReceiptName" = "Main%" and "@ReceiptOptionSortOrder" = 3 give "WHERE
                ' [ReceiptName] LIKE @ReceiptName AND [ReceiptOptionSortOrder] =
                ' @ReceiptOptionSortOrder".
                strSelect = strSelect & " WHERE " & Join(aswhereClauses.ToArray, " AND ")
            End If
            Using Cnt As New SqlConnection(Connection.PcsConnectionString)
                ' The connection is opened here, so the adapter uses it as it is rather than
                ' opening and closing it itself.
                Cnt.Open()
                Using Cmd As New SqlCommand(strSelect, Cnt)
                    ' Thirty seconds per command. A longer query ends in a timeout, which is
                    ' wrapped below.
                    Cmd.CommandTimeout = 30
                    ' The caller's SqlParameter objects are added to this command's collection. A
                    ' SqlParameter can sit in only one collection, so the same instances cannot be
                    ' passed to a second call unless they are first removed.
                    Cmd.Parameters.AddRange(aspParams)

                    Using Adp As New SqlDataAdapter(Cmd)
                        ' Rows go into the table named "PosReceiptOptions". If the data set
                        ' already has that table, the rows are added to it rather than replacing
                        ' it.
                        Adp.Fill(dsDataSet, "PosReceiptOptions")

                    End Using
                End Using
                Cnt.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            ' The thread abort is rethrown as it is, so it is not wrapped in the
            ' ApplicationException below.
            Throw
        Catch ex As Exception
            ' Every failure comes out as an ApplicationException with the original as its inner
            ' exception. All methods here use the same "Fill" prefix, so the message does not say
            ' which overload failed.
            Throw New ApplicationException("clsDbPosReceiptOptions.Fill: Error retrieving data from table ""PosReceiptOptions"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The same as FillLike but sorts the data.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        ' The filter is the same as in FillLike. The only difference is the ORDER BY added after
        ' the WHERE.
        Try
            Dim strSelect As String
            Dim aswhereClauses As New Generic.List(Of String)
            strSelect = "SELECT [ReceiptName], [ReceiptOptionName], [ReceiptOptionSortOrder], [ReceiptOptionValue] FROM [PosReceiptOptions]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf (spParam.Value) Is String Then
                    aswhereClauses.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
                Else
                    aswhereClauses.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                End If
            Next
            If aswhereClauses.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(aswhereClauses.ToArray, " AND ")
            End If
            ' strOrderBy goes in as SQL text, not as a parameter. It must be a valid ORDER BY list
            ' over the selected columns, such as "[ReceiptOptionSortOrder]".
            strSelect = strSelect & " ORDER BY " & OrderByTerm(strOrderBy)
            Using Cnt As New SqlConnection(Connection.PcsConnectionString)
                Cnt.Open()
                Using Cmd As New SqlCommand(strSelect, Cnt)
                    Cmd.CommandTimeout = 30
                    ' These are the same instances the caller passed in, so the one-collection
                    ' rule noted in FillLike applies.
                    Cmd.Parameters.AddRange(aspParams)

                    Using Adp As New SqlDataAdapter(Cmd)
                        Adp.Fill(dsDataSet, "PosReceiptOptions")

                    End Using
                End Using
                Cnt.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosReceiptOptions.Fill: Error retrieving data from table ""PosReceiptOptions"": " & ex.Message, ex)
        End Try
    End Sub

#End Region
#Region "Fills"

    ''' <summary>
    ''' Returns for selected 'PosReceiptOptions' a Data Set filled with the requested PosReceiptOptions table data.  The Dataset will contain a table called "PosReceiptOptions" 
    ''' </summary>
    ''' <param name="dsDataSet">The Data Set to put the table into.</param>
    ''' <param name="strReceiptName">The identifier of the PosReceiptOptions to select.</param>
    ''' <param name="strReceiptOptionName">The identifier of the PosReceiptOptions to select.</param>
    Friend Shared Overloads Sub Fill(ByVal dsDataSet As DataSet, ByVal strReceiptName As String, ByVal strReceiptOptionName As String)
        ' Both names are compared with =, so % and _ have no wildcard meaning here.
        Try
            Dim strSelect As String
            strSelect = "SELECT [ReceiptName], [ReceiptOptionName], [ReceiptOptionSortOrder], [ReceiptOptionValue] " & _
                        "FROM [PosReceiptOptions] " & _
                        "WHERE [ReceiptName] = @ReceiptName AND [ReceiptOptionName] = @ReceiptOptionName"
            Using Cnt As New SqlConnection(Connection.PcsConnectionString)
                Cnt.Open()
                Using Cmd As New SqlCommand(strSelect, Cnt)
                    Cmd.CommandTimeout = 30
                    ' AddWithValue sends a String as nvarchar. A Nothing name is sent with no
                    ' value, and the command fails rather than matching NULL rows.
                    Cmd.Parameters.AddWithValue("@ReceiptName", strReceiptName)
                    Cmd.Parameters.AddWithValue("@ReceiptOptionName", strReceiptOptionName)

                    Using Adp As New SqlDataAdapter(Cmd)
                        Adp.Fill(dsDataSet, "PosReceiptOptions")

                    End Using
                End Using
                Cnt.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosReceiptOptions.Fill: Error retrieving data from table ""PosReceiptOptions"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns for selected 'PosReceiptOptions' a Data Set filled with the requested PosReceiptOptions table data.  The Dataset will contain a table called
    '''     "PosReceiptOptions".    The data will be sorted according to given string.
    ''' </summary>
    ''' <param name="dsDataSet">The Data Set to put the table into.</param>
    ''' <param name="strOrderBy">The "ORDER BY" clause of the select.</param>
    ''' <param name="strReceiptName">The identifier of the PosReceiptOptions to select.</param>
    ''' <param name="strReceiptOptionName">The identifier of the PosReceiptOptions to select.</param>
    Friend Shared Overloads Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
            ByVal strReceiptName As String, ByVal strReceiptOptionName As String)
        Try
            Dim strSelect As String
            ' The ORDER BY follows the WHERE.
            strSelect = "SELECT [ReceiptName], [ReceiptOptionName], [ReceiptOptionSortOrder], [ReceiptOptionValue] " & _
                        "FROM [PosReceiptOptions] " & _
                        "WHERE [ReceiptName] = @ReceiptName AND [ReceiptOptionName] = @ReceiptOptionName" & _
                        " ORDER BY " & OrderByTerm(strOrderBy)
            Using Cnt As New SqlConnection(Connection.PcsConnectionString)
                Cnt.Open()
                Using Cmd As New SqlCommand(strSelect, Cnt)
                    Cmd.CommandTimeout = 30
                    ' A Nothing name makes the command fail, as in Fill.
                    Cmd.Parameters.AddWithValue("@ReceiptName", strReceiptName)
                    Cmd.Parameters.AddWithValue("@ReceiptOptionName", strReceiptOptionName)

                    Using Adp As New SqlDataAdapter(Cmd)
                        Adp.Fill(dsDataSet, "PosReceiptOptions")

                    End Using
                End Using
                Cnt.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosReceiptOptions.Fill: Error retrieving data from table ""PosReceiptOptions"": " & ex.Message, ex)
        End Try
    End Sub

#End Region
#Region "Fills With Connection"

    ''' <summary>
    ''' Returns for selected 'PosReceiptOptions' a Data Set filled with the requested PosReceiptOptions table data.  The Dataset will contain a table called "PosReceiptOptions" 
    ''' </summary>
    ''' <param name="dsDataSet">The Data Set to put the table into.</param>
    ''' <param name="scConnection">The Sql Connection to perform the commands on.</param>
    Friend Shared Overloads Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)
        ' Uses the caller's connection and leaves its state to the caller. The adapter opens a
        ' closed connection and closes it again after filling, and it leaves an open one open. If
        ' the connection has a pending transaction, use the transaction overloads instead, because
        ' SqlClient rejects a command on it that has no Transaction set.
        Try
            Dim strSelect As String
            strSelect = "SELECT [ReceiptName], [ReceiptOptionName], [ReceiptOptionSortOrder], [ReceiptOptionValue] " & _
                        "FROM [PosReceiptOptions]"
            ' With no WHERE, the whole table is read.
            Using Cmd As New SqlCommand(strSelect, scConnection)
                Cmd.CommandTimeout = 30

                Using Adp As New SqlDataAdapter(Cmd)
                    Adp.Fill(dsDataSet, "PosReceiptOptions")

                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosReceiptOptions.Fill: Error retrieving data from table ""PosReceiptOptions"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns for selected 'PosReceiptOptions' a Data Set filled with the requested PosReceiptOptions table data.  The Dataset will contain a table called "PosReceiptOptions"
    ''' </summary>
    ''' <param name="dsDataSet">The Data Set to put the table into.</param>
    ''' <param name="scConnection">The Sql Connection to perform the commands on.</param>
    ''' <param name="strOrderBy">The "ORDER BY" clause of the select.</param>
    Friend Shared Overloads Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection)
        Try
            Dim strSelect As String
            ' strOrderBy is SQL text, not a parameter.
            strSelect = "SELECT [ReceiptName], [ReceiptOptionName], [ReceiptOptionSortOrder], [ReceiptOptionValue] " & _
                        "FROM [PosReceiptOptions]" & _
                        " ORDER BY " & OrderByTerm(strOrderBy)
            Using Cmd As New SqlCommand(strSelect, scConnection)
                Cmd.CommandTimeout = 30

                Using Adp As New SqlDataAdapter(Cmd)
                    Adp.Fill(dsDataSet, "PosReceiptOptions")

                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosReceiptOptions.Fill: Error retrieving data from table ""PosReceiptOptions"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns for selected 'PosReceiptOptions' a Data Set filled with the requested PosReceiptOptions table data.  The Dataset will contain a table called "PosReceiptOptions"
    ''' </summary>
    ''' <param name="dsDataSet">The Data Set to put the table into.</param>
    ''' <param name="scConnection">The Sql Connection to perform the commands on.</param>
    ''' <param name="aspParams">Array of SQLParameters representing search criteria field Values.</param>
    Friend Shared Overloads Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        ' Unlike FillLike, every parameter here is compared with =, even a String, so % and _ in a
        ' value are not wildcards.
        Try
            Dim strSelect As String
            Dim aswhereClauses As New Generic.List(Of String)
            strSelect = "SELECT [ReceiptName], [ReceiptOptionName], [ReceiptOptionSortOrder], [ReceiptOptionValue] FROM [PosReceiptOptions]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Example: "@ReceiptName" gives "[ReceiptName] = @ReceiptName". The name without
                ' '@' must be a column of the table.
                aswhereClauses.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
            Next
            ' With no parameters, every row is read.
            If aswhereClauses.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(aswhereClauses.ToArray, " AND ")
            End If
            Using Cmd As New SqlCommand(strSelect, scConnection)
                Cmd.CommandTimeout = 30
                ' A SqlParameter can belong to only one collection, so these instances cannot be
                ' reused in a later call without being removed first.
                Cmd.Parameters.AddRange(aspParams)

                Using Adp As New SqlDataAdapter(Cmd)
                    Adp.Fill(dsDataSet, "PosReceiptOptions")

                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosReceiptOptions.Fill: Error retrieving data from table ""PosReceiptOptions"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns for selected 'PosReceiptOptions' a Data Set filled with the requested PosReceiptOptions table data.  The Dataset will contain a table called "PosReceiptOptions"
    ''' </summary>
    ''' <param name="dsDataSet">The Data Set to put the table into.</param>
    ''' <param name="strOrderBy">The "ORDER BY" clause of the select.</param>
    ''' <param name="scConnection">The Sql Connection to perform the commands on.</param>
    ''' <param name="aspParams">Array of SQLParameters representing search criteria field Values.</param>
    Friend Shared Overloads Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        ' This is the equality filter of Fill, followed by the caller's ORDER BY text.
        Try
            Dim strSelect As String
            Dim aswhereClauses As New Generic.List(Of String)
            strSelect = "SELECT [ReceiptName], [ReceiptOptionName], [ReceiptOptionSortOrder], [ReceiptOptionValue] FROM [PosReceiptOptions]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                aswhereClauses.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
            Next
            If aswhereClauses.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(aswhereClauses.ToArray, " AND ")
            End If
            ' strOrderBy must be a valid ORDER BY list. An empty string leaves the rows unsorted.
            strSelect = strSelect & " ORDER BY " & OrderByTerm(strOrderBy)
            Using Cmd As New SqlCommand(strSelect, scConnection)
                Cmd.CommandTimeout = 30
                Cmd.Parameters.AddRange(aspParams)

                Using Adp As New SqlDataAdapter(Cmd)
                    Adp.Fill(dsDataSet, "PosReceiptOptions")

                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosReceiptOptions.Fill: Error retrieving data from table ""PosReceiptOptions"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The same as FillLike but uses the given connection.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        ' Only String values get LIKE. Other values get =. The caller's connection is opened and
        ' closed by the adapter only if it was closed.
        Try
            Dim strSelect As String
            Dim aswhereClauses As New Generic.List(Of String)
            strSelect = "SELECT [ReceiptName], [ReceiptOptionName], [ReceiptOptionSortOrder], [ReceiptOptionValue] FROM [PosReceiptOptions]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The value's runtime type decides the operator, so the String "3" uses LIKE while
                ' the Integer 3 uses =.
                If TypeOf (spParam.Value) Is String Then
                    aswhereClauses.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
                Else
                    aswhereClauses.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                End If
            Next
            If aswhereClauses.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(aswhereClauses.ToArray, " AND ")
            End If
            Using Cmd As New SqlCommand(strSelect, scConnection)
                Cmd.CommandTimeout = 30
                Cmd.Parameters.AddRange(aspParams)

                Using Adp As New SqlDataAdapter(Cmd)
                    Adp.Fill(dsDataSet, "PosReceiptOptions")

                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosReceiptOptions.Fill: Error retrieving data from table ""PosReceiptOptions"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The same as FillLike but sorts the data.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        ' This is the LIKE and = filter of FillLike on the caller's connection, followed by the
        ' caller's ORDER BY text.
        Try
            Dim strSelect As String
            Dim aswhereClauses As New Generic.List(Of String)
            strSelect = "SELECT [ReceiptName], [ReceiptOptionName], [ReceiptOptionSortOrder], [ReceiptOptionValue] FROM [PosReceiptOptions]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf (spParam.Value) Is String Then
                    aswhereClauses.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
                Else
                    aswhereClauses.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                End If
            Next
            If aswhereClauses.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(aswhereClauses.ToArray, " AND ")
            End If
            ' strOrderBy is SQL text. An empty string leaves the rows unsorted.
            strSelect = strSelect & " ORDER BY " & OrderByTerm(strOrderBy)
            Using Cmd As New SqlCommand(strSelect, scConnection)
                Cmd.CommandTimeout = 30
                ' As in FillLike, the same SqlParameter instances cannot be added to another
                ' command while they are still in this one.
                Cmd.Parameters.AddRange(aspParams)

                Using Adp As New SqlDataAdapter(Cmd)
                    Adp.Fill(dsDataSet, "PosReceiptOptions")

                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosReceiptOptions.Fill: Error retrieving data from table ""PosReceiptOptions"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns for selected 'PosReceiptOptions' a Data Set filled with the requested PosReceiptOptions table data.  The Dataset will contain a table called "PosReceiptOptions" 
    ''' </summary>
    ''' <param name="dsDataSet">The Data Set to put the table into.</param>
    ''' <param name="scConnection">The Sql Connection to perform the commands on.</param>
    ''' <param name="strReceiptName">The identifier of the PosReceiptOptions to select.</param>
    ''' <param name="strReceiptOptionName">The identifier of the PosReceiptOptions to select.</param>
    Friend Shared Overloads Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal strReceiptName As String, ByVal strReceiptOptionName As String)
        ' Both names are compared with =. A Nothing name makes the command fail rather than
        ' matching NULL rows.
        Try
            Dim strSelect As String
            strSelect = "SELECT [ReceiptName], [ReceiptOptionName], [ReceiptOptionSortOrder], [ReceiptOptionValue] " & _
                        "FROM [PosReceiptOptions] " & _
                        "WHERE [ReceiptName] = @ReceiptName AND [ReceiptOptionName] = @ReceiptOptionName"
            Using Cmd As New SqlCommand(strSelect, scConnection)
                Cmd.CommandTimeout = 30
                Cmd.Parameters.AddWithValue("@ReceiptName", strReceiptName)
                Cmd.Parameters.AddWithValue("@ReceiptOptionName", strReceiptOptionName)

                Using Adp As New SqlDataAdapter(Cmd)
                    Adp.Fill(dsDataSet, "PosReceiptOptions")

                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosReceiptOptions.Fill: Error retrieving data from table ""PosReceiptOptions"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns for selected 'PosReceiptOptions' a Data Set filled with the requested PosReceiptOptions table data.  The Dataset will contain a table called "PosReceiptOptions"
    ''' </summary>
    ''' <param name="dsDataSet">The Data Set to put the table into.</param>
    ''' <param name="strOrderBy">The "ORDER BY" clause of the select.</param>
    ''' <param name="scConnection">The Sql Connection to perform the commands on.</param>
    ''' <param name="strReceiptName">The identifier of the PosReceiptOptions to select.</param>
    ''' <param name="strReceiptOptionName">The identifier of the PosReceiptOptions to select.</param>
    Friend Shared Overloads Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
            ByVal strReceiptName As String, ByVal strReceiptOptionName As String)
        Try
            Dim strSelect As String
            strSelect = "SELECT [ReceiptName], [ReceiptOptionName], [ReceiptOptionSortOrder], [ReceiptOptionValue] " & _
                        "FROM [PosReceiptOptions] " & _
                        "WHERE [ReceiptName] = @ReceiptName AND [ReceiptOptionName] = @ReceiptOptionName" & _
                        " ORDER BY " & OrderByTerm(strOrderBy)
            Using Cmd As New SqlCommand(strSelect, scConnection)
                Cmd.CommandTimeout = 30
                Cmd.Parameters.AddWithValue("@ReceiptName", strReceiptName)
                Cmd.Parameters.AddWithValue("@ReceiptOptionName", strReceiptOptionName)

                Using Adp As New SqlDataAdapter(Cmd)
                    Adp.Fill(dsDataSet, "PosReceiptOptions")

                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosReceiptOptions.Fill: Error retrieving data from table ""PosReceiptOptions"": " & ex.Message, ex)
        End Try
    End Sub

#End Region
#Region "Fills With Transaction"

    ''' <summary>
    ''' Returns for selected 'PosReceiptOptions' a Data Set filled with the requested PosReceiptOptions table data.  The Dataset will contain a table called "PosReceiptOptions"
    ''' </summary>
    ''' <param name="dsDataSet">The Data Set to put the table into.</param>
    ''' <param name="scConnection">The Sql Connection to perform the commands on.</param>
    ''' <param name="stTransaction">The Sql Transaction to perform the commands on.</param>
    Friend Shared Overloads Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        ' For reads inside a transaction. The transaction must belong to scConnection, and
        ' SqlClient requires it on every command run while it is pending. The read takes part in
        ' that transaction and sees its own uncommitted changes.
        Try
            Dim strSelect As String
            strSelect = "SELECT [ReceiptName], [ReceiptOptionName], [ReceiptOptionSortOrder], [ReceiptOptionValue] " & _
                        "FROM [PosReceiptOptions]"
            ' The transaction is passed to the command, so the adapter's select runs inside it.
            Using Cmd As New SqlCommand(strSelect, scConnection, stTransaction)
                Cmd.CommandTimeout = 30

                Using Adp As New SqlDataAdapter(Cmd)
                    Adp.Fill(dsDataSet, "PosReceiptOptions")

                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosReceiptOptions.Fill: Error retrieving data from table ""PosReceiptOptions"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns for selected 'PosReceiptOptions' a Data Set filled with the requested PosReceiptOptions table data.  The Dataset will contain a table called "PosReceiptOptions"
    ''' </summary>
    ''' <param name="dsDataSet">The Data Set to put the table into.</param>
    ''' <param name="strOrderBy">The "ORDER BY" clause of the select.</param>
    ''' <param name="scConnection">The Sql Connection to perform the commands on.</param>
    ''' <param name="stTransaction">The Sql Transaction to perform the commands on.</param>
    Friend Shared Overloads Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        Try
            Dim strSelect As String
            ' strOrderBy is SQL text, not a parameter.
            strSelect = "SELECT [ReceiptName], [ReceiptOptionName], [ReceiptOptionSortOrder], [ReceiptOptionValue] " & _
                        "FROM [PosReceiptOptions]" & _
                        " ORDER BY " & OrderByTerm(strOrderBy)
            Using Cmd As New SqlCommand(strSelect, scConnection, stTransaction)
                Cmd.CommandTimeout = 30

                Using Adp As New SqlDataAdapter(Cmd)
                    Adp.Fill(dsDataSet, "PosReceiptOptions")

                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosReceiptOptions.Fill: Error retrieving data from table ""PosReceiptOptions"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns for selected 'PosReceiptOptions' a Data Set filled with the requested PosReceiptOptions table data.  The Dataset will contain a table called "PosReceiptOptions"
    ''' </summary>
    ''' <param name="dsDataSet">The Data Set to put the table into.</param>
    ''' <param name="scConnection">The Sql Connection to perform the commands on.</param>
    ''' <param name="stTransaction">The Sql Transaction to perform the commands on.</param>
    ''' <param name="aspParams">Array of SQLParameters representing search criteria field Values.</param>
    Friend Shared Overloads Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        ' Every parameter is compared with =, even a String, as in the connection overload. There
        ' are no wildcards.
        Try
            Dim strSelect As String
            Dim aswhereClauses As New Generic.List(Of String)
            strSelect = "SELECT [ReceiptName], [ReceiptOptionName], [ReceiptOptionSortOrder], [ReceiptOptionValue] FROM [PosReceiptOptions]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The name without '@' becomes the column. Example: "@ReceiptOptionName" gives
                ' "[ReceiptOptionName] = @ReceiptOptionName".
                aswhereClauses.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
            Next
            If aswhereClauses.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(aswhereClauses.ToArray, " AND ")
            End If
            Using Cmd As New SqlCommand(strSelect, scConnection, stTransaction)
                Cmd.CommandTimeout = 30
                ' These instances join this command's collection and cannot be passed to another
                ' call until removed.
                Cmd.Parameters.AddRange(aspParams)

                Using Adp As New SqlDataAdapter(Cmd)
                    Adp.Fill(dsDataSet, "PosReceiptOptions")

                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosReceiptOptions.Fill: Error retrieving data from table ""PosReceiptOptions"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns for selected 'PosReceiptOptions' a Data Set filled with the requested PosReceiptOptions table data.  The Dataset will contain a table called "PosReceiptOptions"
    ''' </summary>
    ''' <param name="dsDataSet">The Data Set to put the table into.</param>
    ''' <param name="strOrderBy">The "ORDER BY" clause of the select.</param>
    ''' <param name="scConnection">The Sql Connection to perform the commands on.</param>
    ''' <param name="stTransaction">The Sql Transaction to perform the commands on.</param>
    ''' <param name="aspParams">Array of SQLParameters representing search criteria field Values.</param>
    Friend Shared Overloads Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter)
        ' This is the equality filter run inside the transaction, followed by the caller's ORDER
        ' BY text.
        Try
            Dim strSelect As String
            Dim aswhereClauses As New Generic.List(Of String)
            strSelect = "SELECT [ReceiptName], [ReceiptOptionName], [ReceiptOptionSortOrder], [ReceiptOptionValue] FROM [PosReceiptOptions]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                aswhereClauses.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
            Next
            If aswhereClauses.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(aswhereClauses.ToArray, " AND ")
            End If
            ' strOrderBy must be a valid ORDER BY list. An empty string leaves the rows unsorted.
            strSelect = strSelect & " ORDER BY " & OrderByTerm(strOrderBy)
            Using Cmd As New SqlCommand(strSelect, scConnection, stTransaction)
                Cmd.CommandTimeout = 30
                Cmd.Parameters.AddRange(aspParams)

                Using Adp As New SqlDataAdapter(Cmd)
                    Adp.Fill(dsDataSet, "PosReceiptOptions")

                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosReceiptOptions.Fill: Error retrieving data from table ""PosReceiptOptions"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

End Class
