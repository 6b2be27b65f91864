' Reads rows of the CreditLines table into typed data sets, typed tables or a single typed row,
' always selecting the same seven columns. The parameterised overloads turn each SqlParameter into
' a WHERE condition on the column named like the parameter, joined with AND; the Like variants use
' LIKE instead of = when a parameter's value is a String, and the Sort variants append ORDER BY
' text that ValidateOrderBy has checked first. Methods returning a data set open and close their
' own connection from modGlobals.Connection.RalbetoConnectionString, while the row and table
' methods run on a connection the caller passes in and owns. Every method wraps failures in an
' ApplicationException that keeps the original as inner exception, except ThreadAbortException,
' which is rethrown unchanged.
#Region "Imports"
Imports System.Data.SqlClient
#End Region
Partial Friend NotInheritable Class clsRalbetoDbCreditLines
#Region "OrderBy"
    ''' <summary>
    ''' Columns a sort order may name; they match the column list of every SELECT below. A column
    ''' added to the selects is only sortable once it is also listed here, because ValidateOrderBy
    ''' rejects any other name.
    ''' </summary>
    Private Shared ReadOnly astrOrderByColumns() As String = {"CreditLineID", "CreditID", "ProductID", "RequestedQuantity", "RequestedLineTotalExTax", "AcceptedQuantity", "AcceptedLineTotalExTax"}

    ' *********************************************************************************
    ' Procedure:        ValidateOrderBy
    ' Description:      Checks that the sort order only names columns of the table,
    '                   each optionally followed by ASC or DESC, and returns it unchanged
    ' *********************************************************************************
    Private Shared Function ValidateOrderBy(ByVal strOrderBy As String) As String
        ' Commas separate sort keys. A null order is treated as empty, and an empty string still
        ' yields one empty item, which fails the part count below, so every Sort overload needs at
        ' least one key; a trailing comma, as in "CreditID,", also throws.
        For Each strItem As String In If(strOrderBy, "").Split(","c)
            ' Spaces and tabs separate a column from its direction, and empty entries are dropped,
            ' so extra blanks are allowed: " CreditID  DESC" gives the parts "CreditID" and
            ' "DESC".
            Dim astrParts() As String = strItem.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            ' Only "column" or "column direction" is accepted. An empty item gives zero parts and
            ' "CreditID DESC X" gives three, and both are rejected.
            Dim blnValid As Boolean = astrParts.Length >= 1 AndAlso astrParts.Length <= 2
            If blnValid Then
                ' Leading "[" and trailing "]" characters are stripped before the lookup, and case
                ' is ignored, so "[ProductID]" and "productid" both match ProductID.
                blnValid = astrOrderByColumns.Contains(astrParts(0).TrimStart("["c).TrimEnd("]"c), StringComparer.OrdinalIgnoreCase)
            End If
            If blnValid AndAlso astrParts.Length = 2 Then
                ' The direction, when present, must be ASC or DESC in any letter case; anything
                ' else, such as "DOWN", fails.
                blnValid = String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase)
            End If
            If Not blnValid Then
                ' The message carries the whole order string rather than the single bad key.
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
        Next
        ' The text is returned exactly as given, not rebuilt, so it goes into the SQL verbatim.
        ' For example, "CreditID DESC, [ProductID]" passes both keys and is appended as is.
        Return strOrderBy
    End Function
#End Region
#Region "GetDataSet"
    ' *********************************************************************************
    ' Procedure:        GetDataSet Overloads
    ' Description:      Retrieves all rows form the database that match the parameters given,
    '                   sorts them where an order is given and returns a clsRalbetoDsCreditLines object containing these rows
    ' *********************************************************************************
#Region "GetDataSetSort"
    ''' <summary>
    ''' Returns every row whose columns equal all the given parameter values, sorted by strOrderBy.
    ''' With no parameters there is no WHERE clause, so the whole table comes back sorted.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsCreditLines
        Dim dsCreditLines As clsRalbetoDsCreditLines
        Try
            ' Holds one "column = @name" condition per parameter; despite its prefix it is a list,
            ' joined later.
            Dim strbSQL As New List(Of String)
            Dim strSQL As String = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity], [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines]"
            For Each spParam As SqlParameter In aspParams
                ' The parameter name doubles as the SQL placeholder, so it must start with "@". A
                ' name such as "CreditID" is rejected before any connection is opened.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The column name comes from the parameter name with "@" trimmed from both ends:
                ' "@CreditID" becomes "[CreditID] = @CreditID". Parameter names must therefore
                ' match column names for the query to run.
                strbSQL.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If strbSQL.Count > 0 Then
                ' With @CreditID and @ProductID this appends " WHERE [CreditID] = @CreditID AND
                ' [ProductID] = @ProductID".
                strSQL &= " WHERE " & Join(strbSQL.ToArray, " AND ")
            End If
            ' The order is checked inside the Try, before the connection opens. An invalid order
            ' therefore reaches the caller wrapped by the general Catch below, not as the bare
            ' exception from ValidateOrderBy.
            strSQL &= " ORDER BY " & ValidateOrderBy(strOrderBy)
            ' This method owns the connection; the Using block disposes it even when opening,
            ' querying or filling fails.
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scmdCommand As New SqlCommand(strSQL, scConnection)
                    ' Fifteen seconds per query before a timeout is raised; the same limit is used
                    ' by every method here.
                    scmdCommand.CommandTimeout = 15
                    ' The caller's SqlParameter objects are added to this command's collection.
                    ' ADO.NET rejects a parameter that another collection already holds, so
                    ' callers should pass new parameter objects on each call.
                    scmdCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                        dsCreditLines = New clsRalbetoDsCreditLines
                        ' Rows load into the data set's table named "CreditLines". When nothing
                        ' matches, that table is empty and the data set is still returned, not
                        ' Nothing.
                        sdaAdapter.Fill(dsCreditLines, "CreditLines")
                    End Using
                End Using
                ' Closes the connection explicitly; disposal at End Using would close it as well.
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped, so code that watches for them still sees the
            ' original exception type.
            Throw
        Catch ex As Exception
            ' Every other failure is wrapped here, including the "@" check and the SQL Server
            ' errors. The original exception is kept as InnerException and its message is added to
            ' the text.
            Throw New ApplicationException("clsRalbetoDbCreditLines.GetDataSet: Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
        End Try
        ' Only reached when the fill succeeded, because every failure leaves through a Throw.
        Return dsCreditLines
    End Function
#End Region
#Region "GetDataSetLike"
    ''' <summary>
    ''' Filters without sorting. String values are compared with LIKE, so a caller can put % or _
    ''' wildcards in the value; other values are compared with =.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsCreditLines
        Dim dsCreditLines As clsRalbetoDsCreditLines
        Try
            Dim strbSQL As New List(Of String)
            Dim strSQL As String = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity], [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The runtime type of Value picks the operator. With @ProductID = 5 the condition
                ' is "[ProductID] = @ProductID", and with @CreditID = "12%" it is "[CreditID] LIKE
                ' @CreditID".
                If TypeOf spParam.Value Is String Then
                    strbSQL.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    strbSQL.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If strbSQL.Count > 0 Then
                strSQL &= " WHERE " & Join(strbSQL.ToArray, " AND ")
            End If
            ' The connection opens only after the WHERE clause is built, so a bad parameter name
            ' costs no round trip.
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scmdCommand As New SqlCommand(strSQL, scConnection)
                    scmdCommand.CommandTimeout = 15
                    scmdCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                        dsCreditLines = New clsRalbetoDsCreditLines
                        sdaAdapter.Fill(dsCreditLines, "CreditLines")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCreditLines.GetDataSet: Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
        End Try
        Return dsCreditLines
    End Function
#End Region
#Region "GetDataSetLikeSort"
    ''' <summary>
    ''' Combines the LIKE filtering of GetDataSetLike with the checked ORDER BY of GetDataSetSort.
    ''' The order comes first because the parameters are a ParamArray and must be last.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsCreditLines
        Dim dsCreditLines As clsRalbetoDsCreditLines
        Try
            Dim strbSQL As New List(Of String)
            Dim strSQL As String = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity], [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' A String value selects LIKE and any other value selects =, as in GetDataSetLike.
                If TypeOf spParam.Value Is String Then
                    strbSQL.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    strbSQL.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If strbSQL.Count > 0 Then
                strSQL &= " WHERE " & Join(strbSQL.ToArray, " AND ")
            End If
            ' Appended after the WHERE clause, as SQL requires; a bad order is wrapped by the
            ' Catch below.
            strSQL &= " ORDER BY " & ValidateOrderBy(strOrderBy)
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scmdCommand As New SqlCommand(strSQL, scConnection)
                    scmdCommand.CommandTimeout = 15
                    scmdCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                        dsCreditLines = New clsRalbetoDsCreditLines
                        sdaAdapter.Fill(dsCreditLines, "CreditLines")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCreditLines.GetDataSet: Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
        End Try
        Return dsCreditLines
    End Function
#End Region
#Region "GetDataSetPKey"
    ''' <summary>
    ''' Fetches by CreditLineID into a full data set; the table holds the rows with that key, or
    ''' none.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal intCreditLineID As Int32) As clsRalbetoDsCreditLines
        Dim dsCreditLines As clsRalbetoDsCreditLines
        Try
            Dim strSQL As String = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity], [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines] WHERE [CreditLineID] = @CreditLineID"
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scmdCommand As New SqlCommand(strSQL, scConnection)
                    scmdCommand.CommandTimeout = 15
                    ' AddWithValue takes its SQL type from the Int32 argument, so the key is sent
                    ' as an int parameter and never as text.
                    scmdCommand.Parameters.AddWithValue("@CreditLineID", intCreditLineID)
                    Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                        dsCreditLines = New clsRalbetoDsCreditLines
                        sdaAdapter.Fill(dsCreditLines, "CreditLines")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCreditLines.GetDataSet: Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
        End Try
        Return dsCreditLines
    End Function
#End Region
#Region "GetDataSetPKeySort"
    ''' <summary>
    ''' A second GetDataSetSort overload, told apart from the ParamArray one by its Int32 key
    ''' argument. The ORDER BY only arranges the rows that share this CreditLineID.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal intCreditLineID As Int32) As clsRalbetoDsCreditLines
        Dim dsCreditLines As clsRalbetoDsCreditLines
        Try
            ' The checked order is joined straight onto the fixed key query, with the key itself
            ' passed as a parameter.
            Dim strSQL As String = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity], [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines] WHERE [CreditLineID] = @CreditLineID ORDER BY " & ValidateOrderBy(strOrderBy)
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scmdCommand As New SqlCommand(strSQL, scConnection)
                    scmdCommand.CommandTimeout = 15
                    scmdCommand.Parameters.AddWithValue("@CreditLineID", intCreditLineID)
                    Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                        dsCreditLines = New clsRalbetoDsCreditLines
                        sdaAdapter.Fill(dsCreditLines, "CreditLines")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCreditLines.GetDataSet: Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
        End Try
        Return dsCreditLines
    End Function
#End Region
#End Region
#Region "GetRecord"
    ' *********************************************************************************
    ' Procedure:        GetRecord Overloads
    ' Description:      Retrieves the rows form the database that match the parameters given,
    '                   if any, and returns a clsRalbetoDsCreditLines object containing these rows
    ' *********************************************************************************
#Region "GetRecordPKey"
    ''' <summary>
    ''' Runs the same key query as GetDataSet(Int32) into a data set; failures are reported under
    ''' the GetRecord name.
    ''' </summary>
    Friend Overloads Shared Function GetRecord(ByVal intCreditLineID As Int32) As clsRalbetoDsCreditLines
        Dim dsCreditLines As clsRalbetoDsCreditLines
        Try
            Dim strSQL As String = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity], [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines] WHERE [CreditLineID] = @CreditLineID"
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scmdCommand As New SqlCommand(strSQL, scConnection)
                    scmdCommand.CommandTimeout = 15
                    ' Typed Int32 parameter; the placeholder name matches the one in strSQL
                    ' exactly.
                    scmdCommand.Parameters.AddWithValue("@CreditLineID", intCreditLineID)
                    Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                        dsCreditLines = New clsRalbetoDsCreditLines
                        sdaAdapter.Fill(dsCreditLines, "CreditLines")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCreditLines.GetRecord: Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
        End Try
        Return dsCreditLines
    End Function

#End Region
#Region "GetRecord"
    ''' <summary>
    ''' Equality filtering on every given parameter, with no ordering. With no parameters it returns
    ''' the whole table in a data set.
    ''' </summary>
    Friend Overloads Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsCreditLines
        Dim dsCreditLines As clsRalbetoDsCreditLines
        Try
            Dim strbSQL As New List(Of String)
            Dim strSQL As String = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity], [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Builds "[column] = @column" from the parameter name, as in GetDataSetSort.
                strbSQL.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If strbSQL.Count > 0 Then
                strSQL &= " WHERE " & Join(strbSQL.ToArray, " AND ")
            End If
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scmdCommand As New SqlCommand(strSQL, scConnection)
                    scmdCommand.CommandTimeout = 15
                    scmdCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                        dsCreditLines = New clsRalbetoDsCreditLines
                        sdaAdapter.Fill(dsCreditLines, "CreditLines")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCreditLines.GetRecord: Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
        End Try
        Return dsCreditLines
    End Function
#End Region
#Region "GetRecordLike"
    ''' <summary>
    ''' The LIKE-for-strings filtering of GetDataSetLike, reported under the GetRecord name; no sort
    ''' order is applied.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsCreditLines
        Dim dsCreditLines As clsRalbetoDsCreditLines
        Try
            Dim strbSQL As New List(Of String)
            Dim strSQL As String = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity], [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' String values turn into LIKE conditions and others into equality, so "%" inside
                ' a string value matches any text.
                If TypeOf spParam.Value Is String Then
                    strbSQL.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    strbSQL.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If strbSQL.Count > 0 Then
                strSQL &= " WHERE " & Join(strbSQL.ToArray, " AND ")
            End If
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scmdCommand As New SqlCommand(strSQL, scConnection)
                    scmdCommand.CommandTimeout = 15
                    scmdCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                        dsCreditLines = New clsRalbetoDsCreditLines
                        sdaAdapter.Fill(dsCreditLines, "CreditLines")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCreditLines.GetRecord: Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
        End Try
        Return dsCreditLines
    End Function
#End Region
#End Region
#Region "GetDataRow"
    ' *********************************************************************************
    ' Procedure:        GetDataRow Overloads
    ' Description:      Retrieves the first row form the database that matches the parameters given,
    '                   if any, and returns a clsRalbetoDbCreditLines.clsRalbetoDrCreditLines object containing these data
    ' *********************************************************************************
#Region "GetDataRow"
    ''' <summary>
    ''' Returns the first row of the unfiltered table on the caller's connection, or Nothing for an
    ''' empty table. With no ORDER BY, which row comes first is left to the server.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsRalbetoDrCreditLines
        Dim drCreditLines As clsRalbetoDrCreditLines = Nothing
        Try
            Dim strSQL As String = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity], [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines]"
            ' Runs on the caller's connection. SqlDataAdapter.Fill opens a closed connection and
            ' closes it again afterwards, and leaves an open connection open, so the caller keeps
            ' control of its state.
            Using scmdCommand As New SqlCommand(strSQL, scConnection)
                scmdCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    Using dtCreditLines As New clsRalbetoDtCreditLines
                        ' Fills a typed table directly; no data set is involved, unlike the
                        ' GetDataSet and GetRecord methods.
                        sdaAdapter.Fill(dtCreditLines)
                        If dtCreditLines.Rows.Count > 0 Then
                            ' Only row 0 is kept, converted to the typed row class. drCreditLines
                            ' stays Nothing when the query found no rows.
                            drCreditLines = CType(dtCreditLines.Rows(0), clsRalbetoDrCreditLines)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCreditLines.GetDataRow: Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
        End Try
        Return drCreditLines
    End Function
#End Region
#Region "GetDataRow"
    ''' <summary>
    ''' Applies equality filters on the caller's connection and returns the first matching row, or
    ''' Nothing. Parameter names must equal column names and start with "@".
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrCreditLines
        Dim drCreditLines As clsRalbetoDrCreditLines = Nothing
        Try
            Dim strbSQL As New List(Of String)
            Dim strSQL As String = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity], [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' One equality condition per parameter, joined with AND below.
                strbSQL.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If strbSQL.Count > 0 Then
                strSQL &= " WHERE " & Join(strbSQL.ToArray, " AND ")
            End If
            Using scmdCommand As New SqlCommand(strSQL, scConnection)
                scmdCommand.CommandTimeout = 15
                ' The parameters join this command's collection, so new instances are needed for
                ' each call.
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    Using dtCreditLines As New clsRalbetoDtCreditLines
                        sdaAdapter.Fill(dtCreditLines)
                        If dtCreditLines.Rows.Count > 0 Then
                            drCreditLines = CType(dtCreditLines.Rows(0), clsRalbetoDrCreditLines)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCreditLines.GetDataRow: Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
        End Try
        Return drCreditLines
    End Function
#End Region
#Region "GetDataRowLike"
    ''' <summary>
    ''' The single-row form of the LIKE search: string values use LIKE, others use =, and only the
    ''' first match is returned.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrCreditLines
        Dim drCreditLines As clsRalbetoDrCreditLines = Nothing
        Try
            Dim strbSQL As New List(Of String)
            Dim strSQL As String = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity], [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' A DBNull or numeric value is not a String, so it gets the "=" form.
                If TypeOf spParam.Value Is String Then
                    strbSQL.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    strbSQL.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If strbSQL.Count > 0 Then
                strSQL &= " WHERE " & Join(strbSQL.ToArray, " AND ")
            End If
            Using scmdCommand As New SqlCommand(strSQL, scConnection)
                scmdCommand.CommandTimeout = 15
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    Using dtCreditLines As New clsRalbetoDtCreditLines
                        sdaAdapter.Fill(dtCreditLines)
                        ' When several rows match the pattern, only the first one in server order
                        ' is returned.
                        If dtCreditLines.Rows.Count > 0 Then
                            drCreditLines = CType(dtCreditLines.Rows(0), clsRalbetoDrCreditLines)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCreditLines.GetDataRow: Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
        End Try
        Return drCreditLines
    End Function
#End Region
#Region "GetDataRowPKey"
    ''' <summary>
    ''' Looks up a row by CreditLineID on the caller's connection; Nothing means no row has that
    ''' key.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal intCreditLineID As Int32) As clsRalbetoDrCreditLines
        Dim drCreditLines As clsRalbetoDrCreditLines = Nothing
        Try
            Dim strSQL As String = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity], [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines] WHERE [CreditLineID] = @CreditLineID"
            Using scmdCommand As New SqlCommand(strSQL, scConnection)
                scmdCommand.CommandTimeout = 15
                ' The key is sent as a typed Int32 parameter named @CreditLineID, matching the
                ' placeholder in strSQL.
                scmdCommand.Parameters.AddWithValue("@CreditLineID", intCreditLineID)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    Using dtCreditLines As New clsRalbetoDtCreditLines
                        sdaAdapter.Fill(dtCreditLines)
                        If dtCreditLines.Rows.Count > 0 Then
                            drCreditLines = CType(dtCreditLines.Rows(0), clsRalbetoDrCreditLines)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCreditLines.GetDataRow: Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
        End Try
        Return drCreditLines
    End Function
#End Region
#End Region
#Region "GetDataTable"
    ' *********************************************************************************
    ' Procedure:        GetDataTable Overloads
    ' Description:      Retrieves all rows form the database that match the parameters given,
    '                   if any, and returns a clsRalbetoDbCreditLines.clsRalbetoDtCreditLines object containing these data
    ' *********************************************************************************
#Region "GetDataTable Overloads"
    ''' <summary>
    ''' Loads the whole table through the caller's connection and returns it as a typed table the
    ''' caller then owns.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsRalbetoDtCreditLines
        Try
            Dim strSQL As String = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity], [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines]"
            Using scmdCommand As New SqlCommand(strSQL, scConnection)
                scmdCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    Dim dtCreditLines As New clsRalbetoDtCreditLines
                    sdaAdapter.Fill(dtCreditLines)
                    ' Returning inside the Using blocks still disposes the command and adapter;
                    ' only the filled table leaves the method.
                    Return dtCreditLines
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Failures are wrapped with this method's name, and a thread abort passes through
            ' unchanged.
            Throw New ApplicationException("clsRalbetoDbCreditLines.GetDataTable: Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
        End Try
    End Function
#End Region
#Region "GetDataTableSort"
    ''' <summary>
    ''' Takes the order before the connection, unlike the other connection overloads. The order is
    ''' checked before the command is created.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsRalbetoDtCreditLines
        Try
            ' An invalid order throws inside the Try and is wrapped by the Catch below.
            Dim strSQL As String = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity], [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines] ORDER BY " & ValidateOrderBy(strOrderBy)
            Using scmdCommand As New SqlCommand(strSQL, scConnection)
                scmdCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    Dim dtCreditLines As New clsRalbetoDtCreditLines
                    sdaAdapter.Fill(dtCreditLines)
                    Return dtCreditLines
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCreditLines.GetDataTable: Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
        End Try
    End Function
#End Region
#Region "GetDataTable Overloads"
    ''' <summary>
    ''' Returns every row that equals all given parameters, using the caller's connection; with no
    ''' parameters this gives the same result as GetDataTable(scConnection).
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtCreditLines
        Try
            Dim strbSQL As New List(Of String)
            Dim strSQL As String = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity], [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' "@AcceptedQuantity" becomes "[AcceptedQuantity] = @AcceptedQuantity", so the
                ' parameter name selects the column.
                strbSQL.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If strbSQL.Count > 0 Then
                strSQL &= " WHERE " & Join(strbSQL.ToArray, " AND ")
            End If
            Using scmdCommand As New SqlCommand(strSQL, scConnection)
                scmdCommand.CommandTimeout = 15
                ' The caller's parameters are attached after the SQL text is set, so the
                ' placeholders and parameters always come from the same array.
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    Dim dtCreditLines As New clsRalbetoDtCreditLines
                    sdaAdapter.Fill(dtCreditLines)
                    ' The command and adapter are disposed on return; the table goes to the caller
                    ' and is empty when nothing matches.
                    Return dtCreditLines
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCreditLines.GetDataTable: Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
        End Try
    End Function
#End Region
#End Region
End Class
