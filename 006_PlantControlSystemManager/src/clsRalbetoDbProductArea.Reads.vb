' Reads rows of the ProductArea table, always the same four columns, into the typed table
' clsRalbetoDtProductArea or the typed DataSet clsRalbetoDsProductArea. Each method builds its
' SELECT text, opens its own connection from Connection.RalbetoConnectionString, runs the query
' with a 15-second timeout, and fills a new result object. Filtering methods turn each
' SqlParameter's name into a column condition and join the conditions with AND. The Like variants
' use LIKE for string values, and the Sort variants append an ORDER BY that CheckOrderBy must
' accept first. The methods share nothing but the connection string, so they can be called in any
' order, and every failure except a thread abort reaches the caller as an ApplicationException.
Option Explicit On
Option Strict On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbProductArea

#Region "   CheckOrderBy"

    ''' <summary>
    ''' Accepts an ORDER BY list only when the whole text matches the pattern below. It returns the
    ''' text unchanged, spacing included, so every Sort method can append it directly after ORDER
    ''' BY.
    ''' </summary>
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        ' One sort item is a bracketed name with no closing bracket inside it, or a run of word
        ' characters. It may be followed by a dot and a second such name, then optional whitespace
        ' and ASC or DESC. For example, [ProductArea].[ProductAreaSortOrder] DESC is a single
        ' item.
        Const strItem As String = "(\[[^\]]+\]|\w+)(\.(\[[^\]]+\]|\w+))?(\s+(ASC|DESC))?"
        ' The pattern is anchored at both ends and allows only commas between items, so any other
        ' character fails the match, and IgnoreCase lets asc or Desc through.
        ' "ProductAreaSortOrder DESC, ProductAreaDescription" passes. "ProductAreaID + 1", an
        ' empty string and an all-space string fail. Nothing is tested first so that it gets this
        ' message instead of the ArgumentNullException that Regex.IsMatch raises for a null input.
        If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, "^\s*" & strItem & "(\s*,\s*" & strItem & ")*\s*$", RegexOptions.IgnoreCase) Then
            Throw New ApplicationException("Invalid sort order: " & strOrderBy)
        End If
        ' Only the shape is checked. A well-formed name that is not a column passes here, and the
        ' server then rejects the query, which reaches the caller as a wrapped SqlException.
        Return strOrderBy
    End Function
#End Region

#Region "   GetDataTableLike"

    ''' <summary>
    ''' Returns the matching ProductArea rows as a typed table, with one condition per parameter
    ''' joined by AND. An empty argument list returns the whole table, unordered.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ParamArray ByVal aspParams() As SqlParameter) As clsRalbetoDtProductArea
        Dim recReturnValue As clsRalbetoDtProductArea
        Try
            ' These condition strings hold only column names and placeholders. The values
            ' themselves travel separately as command parameters.
            Dim astrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] FROM [ProductArea]"
            For Each sp As SqlParameter In aspParams
                ' Each parameter name doubles as the column name, so the leading @ is required.
                ' Trimming @ from both ends turns @ProductAreaActive into [ProductAreaActive]. A
                ' missing @ throws before any connection opens, and the catch below wraps that
                ' exception.
                If sp.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' The operator follows the runtime type of the value. A String gets LIKE, so the
                ' caller supplies any wildcards: Pack% matches descriptions beginning with Pack.
                ' Numbers, Booleans, Nothing and DBNull.Value are not String, so they get =.
                If TypeOf (sp.Value) Is String Then
                    astrWhere.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & sp.ParameterName)
                Else
                    astrWhere.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & sp.ParameterName)
                End If
            Next
            ' Example: @ProductAreaDescription = "Pack%" and @ProductAreaActive = True produce
            ' WHERE [ProductAreaDescription] LIKE @ProductAreaDescription AND [ProductAreaActive]
            ' = @ProductAreaActive. With no parameters, no WHERE clause is added.
            If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")

            ' Each call creates its own connection. The nested Using blocks dispose the adapter,
            ' command and connection even when Fill throws, so nothing stays open between calls.
            Using cn As New SqlConnection(Connection.RalbetoConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSQL, cn)
                    ' The timeout is in seconds. A query that runs longer raises a SqlException,
                    ' which the caller receives wrapped in an ApplicationException.
                    cm.CommandTimeout = 15
                    ' The caller's own SqlParameter objects are attached here, so their names
                    ' match the placeholders built above. SqlClient rejects a parameter already
                    ' held by another command's collection, so pass fresh parameter objects on
                    ' every call.
                    cm.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(cm)
                        recReturnValue = New clsRalbetoDtProductArea
                        ' The connection is already open, so Fill uses it and leaves it open for
                        ' the Close below. The table is created just before filling, so each call
                        ' returns only this query's rows.
                        da.Fill(recReturnValue)
                    End Using
                End Using
                ' Closing here returns the connection at once on the success path. On failure,
                ' disposal at End Using closes it instead.
                cn.Close()
            End Using
        Catch exUnused As System.Threading.ThreadAbortException
            'Do not embed this exception in an ApplicationException.
            Throw
        Catch ex As Exception
            ' Any failure, including the @ check, a timeout or a SQL error, is rethrown as an
            ' ApplicationException whose message carries the original text and whose
            ' InnerException is the original exception.
            Throw New ApplicationException("clsRalbetoDbProductArea.GetDataTable: Error retrieving data from table ""ProductArea"": " & ex.Message, ex)
        End Try
        ' This line is reached only after a successful Fill, so the result is never Nothing. Every
        ' failure leaves through the Throw above.
        Return recReturnValue

    End Function

    ''' <summary>
    ''' Applies the same filter as GetDataTableLike and then the checked ORDER BY. strOrderBy comes
    ''' first because a ParamArray must be the last parameter.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtProductArea
        Dim recReturnValue As clsRalbetoDtProductArea
        Try
            Dim astrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] FROM [ProductArea]"
            For Each sp As SqlParameter In aspParams
                If sp.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                If TypeOf (sp.Value) Is String Then
                    astrWhere.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & sp.ParameterName)
                Else
                    astrWhere.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & sp.ParameterName)
                End If
            Next
            If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            ' Validation runs while the SQL is still being built, before any connection opens. A
            ' rejected order becomes an ApplicationException that the catch below wraps in
            ' another, so its text follows the outer prefix.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using cn As New SqlConnection(Connection.RalbetoConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSQL, cn)
                    cm.CommandTimeout = 15
                    ' The parameters are attached only after the ORDER BY check has passed.
                    cm.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(cm)
                        recReturnValue = New clsRalbetoDtProductArea
                        da.Fill(recReturnValue)
                    End Using
                End Using
                cn.Close()
            End Using
        Catch exUnused As System.Threading.ThreadAbortException
            'Do not embed this exception in an ApplicationException.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductArea.GetDataTable: Error retrieving data from table ""ProductArea"": " & ex.Message, ex)
        End Try
        Return recReturnValue

    End Function
#End Region

#Region "   GetDataTable"

    ''' <summary>
    ''' Reads the rows whose ProductAreaID equals the given value into a typed table. When no row
    ''' matches, the result is an empty table, not Nothing.
    ''' </summary>
    Friend Overloads Shared Function GetDataTable(ByVal intProductAreaID As Integer) As clsRalbetoDtProductArea
        Dim recReturnValue As clsRalbetoDtProductArea
        Try
            ' The SQL is fixed text with one placeholder, and the ID is never written into the
            ' string.
            Dim strSQL As String = "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] FROM [ProductArea] WHERE [ProductAreaID] = @ProductAreaID"
            Using cn As New SqlConnection(Connection.RalbetoConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSQL, cn)
                    cm.CommandTimeout = 15
                    ' AddWithValue infers an int SQL type from the Integer argument, and that
                    ' value fills the @ProductAreaID placeholder.
                    cm.Parameters.AddWithValue("@ProductAreaID", intProductAreaID)
                    Using da As New SqlDataAdapter(cm)
                        recReturnValue = New clsRalbetoDtProductArea
                        da.Fill(recReturnValue)
                    End Using
                End Using
                cn.Close()
            End Using
        Catch exUnused As System.Threading.ThreadAbortException
            'Do not embed this exception in an ApplicationException.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductArea.GetDataTable: Error retrieving data from table ""ProductArea"": " & ex.Message, ex)
        End Try
        Return recReturnValue

    End Function

    ''' <summary>
    ''' Works like the single-ID GetDataTable but adds a checked ORDER BY, which applies to whatever
    ''' rows carry that ID.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal intProductAreaID As Integer) As clsRalbetoDtProductArea
        Dim recReturnValue As clsRalbetoDtProductArea
        Try
            ' CheckOrderBy runs while the string is built, so an invalid order throws before the
            ' connection is created.
            Dim strSQL As String = "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] FROM [ProductArea] WHERE [ProductAreaID] = @ProductAreaID ORDER BY " & CheckOrderBy(strOrderBy)
            Using cn As New SqlConnection(Connection.RalbetoConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSQL, cn)
                    cm.CommandTimeout = 15
                    cm.Parameters.AddWithValue("@ProductAreaID", intProductAreaID)
                    Using da As New SqlDataAdapter(cm)
                        recReturnValue = New clsRalbetoDtProductArea
                        da.Fill(recReturnValue)
                    End Using
                End Using
                cn.Close()
            End Using
        Catch exUnused As System.Threading.ThreadAbortException
            'Do not embed this exception in an ApplicationException.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductArea.GetDataTable: Error retrieving data from table ""ProductArea"": " & ex.Message, ex)
        End Try
        Return recReturnValue

    End Function
#End Region

#Region "   GetDataSet"

    ''' <summary>
    ''' Reads every row of ProductArea, unfiltered and unordered, into a typed DataSet. A call with
    ''' no arguments binds to this overload rather than the ParamArray one, and both run the same
    ''' query.
    ''' </summary>
    Friend Shared Function GetDataSet() As clsRalbetoDsProductArea
        Dim dsReturnValue As clsRalbetoDsProductArea
        Try
            Dim strSQL As String = "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] FROM [ProductArea]"
            Using cn As New SqlConnection(Connection.RalbetoConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSQL, cn)
                    cm.CommandTimeout = 15
                    Using da As New SqlDataAdapter(cm)
                        dsReturnValue = New clsRalbetoDsProductArea
                        ' Rows go into the DataSet table named ProductArea, so callers read the
                        ' results under that name. Every DataSet method in this class fills that
                        ' same name.
                        da.Fill(dsReturnValue, "ProductArea")
                    End Using
                End Using
                cn.Close()
            End Using
        Catch exUnused As System.Threading.ThreadAbortException
            'Do not embed this exception in an ApplicationException.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductArea.GetDataSet: Error retrieving data from table ""ProductArea"": " & ex.Message, ex)
        End Try
        Return dsReturnValue

    End Function

    ''' <summary>
    ''' Returns all rows, ordered by strOrderBy once CheckOrderBy has accepted it. Names in the list
    ''' refer to the four selected columns or to others in ProductArea.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsRalbetoDsProductArea
        Dim dsReturnValue As clsRalbetoDsProductArea
        Try
            ' The ORDER BY is appended straight onto the unfiltered SELECT, so
            ' "ProductAreaSortOrder, ProductAreaDescription" sorts the whole table by sort order
            ' and then by description.
            Dim strSQL As String = "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] FROM [ProductArea] ORDER BY " & CheckOrderBy(strOrderBy)
            Using cn As New SqlConnection(Connection.RalbetoConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSQL, cn)
                    cm.CommandTimeout = 15
                    Using da As New SqlDataAdapter(cm)
                        dsReturnValue = New clsRalbetoDsProductArea
                        da.Fill(dsReturnValue, "ProductArea")
                    End Using
                End Using
                cn.Close()
            End Using
        Catch exUnused As System.Threading.ThreadAbortException
            'Do not embed this exception in an ApplicationException.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductArea.GetDataSet: Error retrieving data from table ""ProductArea"": " & ex.Message, ex)
        End Try
        Return dsReturnValue

    End Function

    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsProductArea
        Dim dsReturnValue As clsRalbetoDsProductArea
        Try
            Dim astrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] FROM [ProductArea]"
            For Each sp As SqlParameter In aspParams
                If sp.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' Here @ProductAreaID = 3 yields [ProductAreaID] = @ProductAreaID. Two parameters
                ' with the same name would produce a duplicate placeholder, which the server
                ' rejects.
                astrWhere.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & sp.ParameterName)
            Next
            If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")

            Using cn As New SqlConnection(Connection.RalbetoConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSQL, cn)
                    cm.CommandTimeout = 15
                    ' These are the caller's parameter objects, subject to the same one-collection
                    ' rule as in GetDataTableLike.
                    cm.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(cm)
                        dsReturnValue = New clsRalbetoDsProductArea
                        da.Fill(dsReturnValue, "ProductArea")
                    End Using
                End Using
                cn.Close()
            End Using
        Catch exUnused As System.Threading.ThreadAbortException
            'Do not embed this exception in an ApplicationException.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductArea.GetDataSet: Error retrieving data from table ""ProductArea"": " & ex.Message, ex)
        End Try
        Return dsReturnValue

    End Function

    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsProductArea
        Dim dsReturnValue As clsRalbetoDsProductArea
        Try
            Dim astrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] FROM [ProductArea]"
            For Each sp As SqlParameter In aspParams
                If sp.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                astrWhere.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & sp.ParameterName)
            Next
            If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            ' The ORDER BY goes after the WHERE, as SQL requires. With no parameters, the query is
            ' the plain SELECT plus the ORDER BY.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using cn As New SqlConnection(Connection.RalbetoConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSQL, cn)
                    cm.CommandTimeout = 15
                    cm.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(cm)
                        dsReturnValue = New clsRalbetoDsProductArea
                        da.Fill(dsReturnValue, "ProductArea")
                    End Using
                End Using
                cn.Close()
            End Using
        Catch exUnused As System.Threading.ThreadAbortException
            'Do not embed this exception in an ApplicationException.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductArea.GetDataSet: Error retrieving data from table ""ProductArea"": " & ex.Message, ex)
        End Try
        Return dsReturnValue

    End Function

    ''' <summary>
    ''' DataSet counterpart of GetDataTableLike: string values filter with LIKE, all other values
    ''' with =, and the conditions are joined by AND.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsProductArea
        Dim dsReturnValue As clsRalbetoDsProductArea
        Try
            Dim astrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] FROM [ProductArea]"
            For Each sp As SqlParameter In aspParams
                If sp.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' The operator is chosen per parameter, so one call can combine LIKE on a
                ' description with = on an ID or an active flag.
                If TypeOf (sp.Value) Is String Then
                    astrWhere.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & sp.ParameterName)
                Else
                    astrWhere.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & sp.ParameterName)
                End If
            Next
            If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")

            Using cn As New SqlConnection(Connection.RalbetoConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSQL, cn)
                    cm.CommandTimeout = 15
                    cm.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(cm)
                        dsReturnValue = New clsRalbetoDsProductArea
                        da.Fill(dsReturnValue, "ProductArea")
                    End Using
                End Using
                cn.Close()
            End Using
        Catch exUnused As System.Threading.ThreadAbortException
            'Do not embed this exception in an ApplicationException.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductArea.GetDataSet: Error retrieving data from table ""ProductArea"": " & ex.Message, ex)
        End Try
        Return dsReturnValue

    End Function

    ''' <summary>
    ''' Applies the GetDataSetLike filter and then the checked ORDER BY, for example
    ''' "ProductAreaDescription DESC".
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsProductArea
        Dim dsReturnValue As clsRalbetoDsProductArea
        Try
            Dim astrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] FROM [ProductArea]"
            For Each sp As SqlParameter In aspParams
                If sp.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                If TypeOf (sp.Value) Is String Then
                    astrWhere.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & sp.ParameterName)
                Else
                    astrWhere.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & sp.ParameterName)
                End If
            Next
            If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            ' The ORDER BY is validated after the WHERE is built but still before any connection
            ' is opened.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using cn As New SqlConnection(Connection.RalbetoConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSQL, cn)
                    cm.CommandTimeout = 15
                    cm.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(cm)
                        dsReturnValue = New clsRalbetoDsProductArea
                        da.Fill(dsReturnValue, "ProductArea")
                    End Using
                End Using
                cn.Close()
            End Using
        Catch exUnused As System.Threading.ThreadAbortException
            'Do not embed this exception in an ApplicationException.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductArea.GetDataSet: Error retrieving data from table ""ProductArea"": " & ex.Message, ex)
        End Try
        Return dsReturnValue

    End Function

    ''' <summary>
    ''' Runs the same SQL as GetRecord(Integer) and returns the same DataSet. An ID with no row
    ''' leaves the ProductArea table empty.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal intProductAreaID As Integer) As clsRalbetoDsProductArea
        Dim dsReturnValue As clsRalbetoDsProductArea
        Try
            Dim strSQL As String = "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] FROM [ProductArea] WHERE [ProductAreaID] = @ProductAreaID"
            Using cn As New SqlConnection(Connection.RalbetoConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSQL, cn)
                    cm.CommandTimeout = 15
                    cm.Parameters.AddWithValue("@ProductAreaID", intProductAreaID)
                    Using da As New SqlDataAdapter(cm)
                        dsReturnValue = New clsRalbetoDsProductArea
                        da.Fill(dsReturnValue, "ProductArea")
                    End Using
                End Using
                cn.Close()
            End Using
        Catch exUnused As System.Threading.ThreadAbortException
            'Do not embed this exception in an ApplicationException.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductArea.GetDataSet: Error retrieving data from table ""ProductArea"": " & ex.Message, ex)
        End Try
        Return dsReturnValue

    End Function

    ''' <summary>
    ''' Single-ID DataSet read with a checked ORDER BY. The order text is validated before the ID
    ''' parameter is bound.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal intProductAreaID As Integer) As clsRalbetoDsProductArea
        Dim dsReturnValue As clsRalbetoDsProductArea
        Try
            ' A rejected order throws here, inside the Try, and is wrapped with the GetDataSet
            ' prefix.
            Dim strSQL As String = "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] FROM [ProductArea] WHERE [ProductAreaID] = @ProductAreaID ORDER BY " & CheckOrderBy(strOrderBy)
            Using cn As New SqlConnection(Connection.RalbetoConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSQL, cn)
                    cm.CommandTimeout = 15
                    cm.Parameters.AddWithValue("@ProductAreaID", intProductAreaID)
                    Using da As New SqlDataAdapter(cm)
                        dsReturnValue = New clsRalbetoDsProductArea
                        da.Fill(dsReturnValue, "ProductArea")
                    End Using
                End Using
                cn.Close()
            End Using
        Catch exUnused As System.Threading.ThreadAbortException
            'Do not embed this exception in an ApplicationException.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductArea.GetDataSet: Error retrieving data from table ""ProductArea"": " & ex.Message, ex)
        End Try
        Return dsReturnValue

    End Function
#End Region

#Region "   GetRecord"

    ''' <summary>
    ''' Reads by ProductAreaID into a DataSet with the same SQL and result as GetDataSet(Integer).
    ''' Only the GetRecord error prefix differs. Every matching row is returned, so a count of zero
    ''' means there is no record with that ID.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal intProductAreaID As Integer) As clsRalbetoDsProductArea
        Dim dsReturnValue As clsRalbetoDsProductArea
        Try
            Dim strSQL As String = "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] FROM [ProductArea] WHERE [ProductAreaID] = @ProductAreaID"
            Using cn As New SqlConnection(Connection.RalbetoConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSQL, cn)
                    cm.CommandTimeout = 15
                    cm.Parameters.AddWithValue("@ProductAreaID", intProductAreaID)
                    Using da As New SqlDataAdapter(cm)
                        dsReturnValue = New clsRalbetoDsProductArea
                        da.Fill(dsReturnValue, "ProductArea")
                    End Using
                End Using
                cn.Close()
            End Using
        Catch exUnused As System.Threading.ThreadAbortException
            'Do not embed this exception in an ApplicationException.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductArea.GetRecord: Error retrieving data from table ""ProductArea"": " & ex.Message, ex)
        End Try
        Return dsReturnValue

    End Function

    ''' <summary>
    ''' Exact-match filter built the same way as GetDataSet(ParamArray). GetRecord() with no
    ''' arguments resolves to this overload, because the other one needs an Integer, and so it
    ''' returns the whole table.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsProductArea
        Dim dsReturnValue As clsRalbetoDsProductArea
        Try
            Dim astrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] FROM [ProductArea]"
            For Each sp As SqlParameter In aspParams
                If sp.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' The same naming rule applies: @ProductAreaActive = False yields
                ' [ProductAreaActive] = @ProductAreaActive.
                astrWhere.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & sp.ParameterName)
            Next
            If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")

            Using cn As New SqlConnection(Connection.RalbetoConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSQL, cn)
                    cm.CommandTimeout = 15
                    cm.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(cm)
                        dsReturnValue = New clsRalbetoDsProductArea
                        da.Fill(dsReturnValue, "ProductArea")
                    End Using
                End Using
                cn.Close()
            End Using
        Catch exUnused As System.Threading.ThreadAbortException
            'Do not embed this exception in an ApplicationException.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductArea.GetRecord: Error retrieving data from table ""ProductArea"": " & ex.Message, ex)
        End Try
        Return dsReturnValue

    End Function

    ''' <summary>
    ''' LIKE-filter version of GetRecord. A string pattern such as "%Line%" can return many rows,
    ''' and all of them land in the ProductArea table.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsProductArea
        Dim dsReturnValue As clsRalbetoDsProductArea
        Try
            Dim astrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] FROM [ProductArea]"
            For Each sp As SqlParameter In aspParams
                If sp.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                If TypeOf (sp.Value) Is String Then
                    ' Only String values take LIKE, so an ID passed as an Integer still matches
                    ' exactly.
                    astrWhere.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & sp.ParameterName)
                Else
                    astrWhere.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & sp.ParameterName)
                End If
            Next
            If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")

            Using cn As New SqlConnection(Connection.RalbetoConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSQL, cn)
                    cm.CommandTimeout = 15
                    cm.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(cm)
                        dsReturnValue = New clsRalbetoDsProductArea
                        da.Fill(dsReturnValue, "ProductArea")
                    End Using
                End Using
                cn.Close()
            End Using
        Catch exUnused As System.Threading.ThreadAbortException
            'Do not embed this exception in an ApplicationException.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductArea.GetRecord: Error retrieving data from table ""ProductArea"": " & ex.Message, ex)
        End Try
        ' The DataSet may hold any number of rows, so a caller that expects a single record should
        ' check the row count.
        Return dsReturnValue

    End Function
#End Region

End Class
