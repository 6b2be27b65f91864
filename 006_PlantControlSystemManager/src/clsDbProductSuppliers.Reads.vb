' Reads rows from the ProductSuppliers table through a family of shared query functions that
' differ only in filter, sort and result container. Every function builds one SELECT of the same
' six columns and opens its own connection from Connection.PcsConnectionString. It runs the
' command with a 30-second timeout and lets a SqlDataAdapter fill a new clsDtProductSuppliers or
' clsDsProductSuppliers. Filters come either from a single Guid or from caller-supplied
' SqlParameter objects whose names also serve as column names. The Sort variants append an ORDER
' BY text that CheckOrderBy screens before any connection opens. No state is kept between calls.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbProductSuppliers

#Region " Public Methods "

#Region " Get "

    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDtProductSuppliers
        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strSql = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive]" & _
              " FROM [ProductSuppliers]"
            For Each spParam In aspParams
                ' The name is checked first because it goes into the SQL text both as the column
                ' and as the placeholder. This exception is raised inside the Try, so the caller
                ' receives it wrapped in the outer ApplicationException.
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only a String value gets LIKE, so % and _ in it act as wildcards, and a value
                ' without them behaves like an equality test. A DBNull value is not a String and
                ' produces "= @name", which SQL never treats as true, so that condition matches no
                ' rows.
                If (TypeOf spParam.Value Is String) Then
                    ' Trim strips '@' from both ends of the name, so "@fldProductCode" becomes
                    ' [fldProductCode]. The name must therefore match a real column, or the server
                    ' rejects the query.
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                End If
            Next
            ' Conditions follow the argument order and are joined by " AND ", so two parameters
            ' give "[A] LIKE @A AND [B] = @B".
            If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' Each call opens and owns its own connection. If Fill throws, the Close below is
            ' skipped, but leaving the Using block still disposes the connection.
            Using cnDatabase As New SqlConnection(Connection.PcsConnectionString)
                cnDatabase.Open()
                Using cmdSelect As New SqlCommand(strSql, cnDatabase)
                    ' A query slower than thirty seconds raises a timeout, which the Catch below
                    ' wraps like any other failure.
                    cmdSelect.CommandTimeout = 30
                    ' The caller's own SqlParameter objects are attached to this command, and
                    ' ADO.NET lets a SqlParameter belong to only one parameter collection at a
                    ' time.
                    cmdSelect.Parameters.AddRange(aspParams)
                    Using adpSelect As New SqlDataAdapter(cmdSelect)
                        ' Assigning to the function name sets the return value. Fill leaves the
                        ' already open connection open, so the explicit Close follows.
                        GetDataTableLike = New clsDtProductSuppliers()
                        adpSelect.Fill(GetDataTableLike)
                    End Using
                End Using
                cnDatabase.Close()
            End Using

        Catch exp As Threading.ThreadAbortException
            ' ThreadAbortException is caught first and rethrown unchanged, so the general handler
            ' below does not wrap it.
            Throw
        Catch exp As Exception
            ' Every other failure, including the '@' check and a rejected sort text, becomes an
            ' ApplicationException that keeps the original as InnerException and puts its message
            ' after a fixed prefix.
            Throw New ApplicationException("clsDbProductSuppliers.GetDataTable: Error retrieving data from table ""ProductSuppliers"": " & exp.Message, exp)
        End Try
    End Function

    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtProductSuppliers
        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strSql = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive]" & _
              " FROM [ProductSuppliers]"
            For Each spParam In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If (TypeOf spParam.Value Is String) Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            ' ORDER BY must follow WHERE, so it is appended last. CheckOrderBy throws here, before
            ' any connection is opened, when the text is not a plain column list.
            strSql &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using cnDatabase As New SqlConnection(Connection.PcsConnectionString)
                cnDatabase.Open()
                Using cmdSelect As New SqlCommand(strSql, cnDatabase)
                    cmdSelect.CommandTimeout = 30
                    cmdSelect.Parameters.AddRange(aspParams)
                    Using adpSelect As New SqlDataAdapter(cmdSelect)
                        GetDataTableLikeSort = New clsDtProductSuppliers()
                        adpSelect.Fill(GetDataTableLikeSort)
                    End Using
                End Using
                cnDatabase.Close()
            End Using

        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbProductSuppliers.GetDataTable: Error retrieving data from table ""ProductSuppliers"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' Returns the rows whose ProductSuppliersID equals the given Guid. An unknown ID gives an
    ''' empty table rather than an error.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal guidProductSuppliersID As Guid) As clsDtProductSuppliers
        Try
            Dim strSql As String

            strSql = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive]" & _
              " FROM [ProductSuppliers]" & _
              " WHERE [ProductSuppliersID] = @ProductSuppliersID"

            Using cnDatabase As New SqlConnection(Connection.PcsConnectionString)
                cnDatabase.Open()
                Using cmdSelect As New SqlCommand(strSql, cnDatabase)
                    cmdSelect.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the Guid value, so the placeholder is
                    ' sent as a uniqueidentifier.
                    cmdSelect.Parameters.AddWithValue("@ProductSuppliersID", guidProductSuppliersID)
                    Using adpSelect As New SqlDataAdapter(cmdSelect)
                        GetDataTable = New clsDtProductSuppliers()
                        adpSelect.Fill(GetDataTable)
                    End Using
                End Using
                cnDatabase.Close()
            End Using

        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbProductSuppliers.GetDataTable: Error retrieving data from table ""ProductSuppliers"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' Performs the ID lookup with a checked sort; the sort text comes first in the argument list.
    ''' Because the WHERE fixes a single ID, the ORDER BY only affects rows that share that ID.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal guidProductSuppliersID As Guid) As clsDtProductSuppliers
        Try
            Dim strSql As String

            strSql = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive]" & _
              " FROM [ProductSuppliers]" & _
              " WHERE [ProductSuppliersID] = @ProductSuppliersID" & _
              " ORDER BY " & CheckOrderBy(strOrderBy)

            Using cnDatabase As New SqlConnection(Connection.PcsConnectionString)
                cnDatabase.Open()
                Using cmdSelect As New SqlCommand(strSql, cnDatabase)
                    cmdSelect.CommandTimeout = 30
                    cmdSelect.Parameters.AddWithValue("@ProductSuppliersID", guidProductSuppliersID)
                    Using adpSelect As New SqlDataAdapter(cmdSelect)
                        GetDataTableSort = New clsDtProductSuppliers()
                        adpSelect.Fill(GetDataTableSort)
                    End Using
                End Using
                cnDatabase.Close()
            End Using

        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbProductSuppliers.GetDataTable: Error retrieving data from table ""ProductSuppliers"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' Loads the whole table into a dataset with no filter and no sort, so row order is whatever
    ''' the server returns.
    ''' </summary>
    Friend Shared Function GetDataSet() As clsDsProductSuppliers
        Try
            Dim strSql As String

            strSql = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive]" & _
              " FROM [ProductSuppliers]"

            Using cnDatabase As New SqlConnection(Connection.PcsConnectionString)
                cnDatabase.Open()
                Using cmdSelect As New SqlCommand(strSql, cnDatabase)
                    cmdSelect.CommandTimeout = 30
                    Using adpSelect As New SqlDataAdapter(cmdSelect)
                        GetDataSet = New clsDsProductSuppliers()
                        ' Fill puts the rows into the set's table named ProductSuppliers and
                        ' creates that table if the set has none by that name.
                        adpSelect.Fill(GetDataSet, "ProductSuppliers")
                    End Using
                End Using
                cnDatabase.Close()
            End Using

        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbProductSuppliers.GetDataSet: Error retrieving data from table ""ProductSuppliers"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' Returns the whole table sorted. A positional sort such as "2 DESC" also passes CheckOrderBy
    ''' because digits match \w, and SQL Server then sorts by the second selected column,
    ''' fldProductCode.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsProductSuppliers
        Try
            Dim strSql As String

            strSql = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive]" & _
              " FROM [ProductSuppliers]" & _
              " ORDER BY " & CheckOrderBy(strOrderBy)

            Using cnDatabase As New SqlConnection(Connection.PcsConnectionString)
                cnDatabase.Open()
                Using cmdSelect As New SqlCommand(strSql, cnDatabase)
                    cmdSelect.CommandTimeout = 30
                    Using adpSelect As New SqlDataAdapter(cmdSelect)
                        GetDataSetSort = New clsDsProductSuppliers()
                        adpSelect.Fill(GetDataSetSort, "ProductSuppliers")
                    End Using
                End Using
                cnDatabase.Close()
            End Using

        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbProductSuppliers.GetDataSet: Error retrieving data from table ""ProductSuppliers"": " & exp.Message, exp)
        End Try
    End Function

    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsProductSuppliers
        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strSql = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive]" & _
              " FROM [ProductSuppliers]"
            For Each spParam In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using cnDatabase As New SqlConnection(Connection.PcsConnectionString)
                cnDatabase.Open()
                Using cmdSelect As New SqlCommand(strSql, cnDatabase)
                    cmdSelect.CommandTimeout = 30
                    ' The placeholders in the WHERE text come from these same parameter names, so
                    ' each one written into the SQL is supplied here.
                    cmdSelect.Parameters.AddRange(aspParams)
                    Using adpSelect As New SqlDataAdapter(cmdSelect)
                        GetDataSet = New clsDsProductSuppliers()
                        adpSelect.Fill(GetDataSet, "ProductSuppliers")
                    End Using
                End Using
                cnDatabase.Close()
            End Using

        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbProductSuppliers.GetDataSet: Error retrieving data from table ""ProductSuppliers"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' Applies the exact-match filter, then a checked ORDER BY. With no parameters, the result is
    ''' the whole table sorted.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductSuppliers
        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strSql = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive]" & _
              " FROM [ProductSuppliers]"
            For Each spParam In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            ' The sort text is validated only after the WHERE list is built, so a missing '@' is
            ' reported before a bad sort order.
            strSql &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using cnDatabase As New SqlConnection(Connection.PcsConnectionString)
                cnDatabase.Open()
                Using cmdSelect As New SqlCommand(strSql, cnDatabase)
                    cmdSelect.CommandTimeout = 30
                    cmdSelect.Parameters.AddRange(aspParams)
                    Using adpSelect As New SqlDataAdapter(cmdSelect)
                        GetDataSetSort = New clsDsProductSuppliers()
                        adpSelect.Fill(GetDataSetSort, "ProductSuppliers")
                    End Using
                End Using
                cnDatabase.Close()
            End Using

        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbProductSuppliers.GetDataSet: Error retrieving data from table ""ProductSuppliers"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' Works like GetDataTableLike but returns a dataset: text parameters use LIKE, the others use
    ''' '=', and the rows land in the set's ProductSuppliers table.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsProductSuppliers
        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strSql = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive]" & _
              " FROM [ProductSuppliers]"
            For Each spParam In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If (TypeOf spParam.Value Is String) Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using cnDatabase As New SqlConnection(Connection.PcsConnectionString)
                cnDatabase.Open()
                Using cmdSelect As New SqlCommand(strSql, cnDatabase)
                    cmdSelect.CommandTimeout = 30
                    ' Parameters are added only after the SQL text is complete, so each name
                    ' already appears in the WHERE as a placeholder.
                    cmdSelect.Parameters.AddRange(aspParams)
                    Using adpSelect As New SqlDataAdapter(cmdSelect)
                        GetDataSetLike = New clsDsProductSuppliers()
                        adpSelect.Fill(GetDataSetLike, "ProductSuppliers")
                    End Using
                End Using
                cnDatabase.Close()
            End Using

        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbProductSuppliers.GetDataSet: Error retrieving data from table ""ProductSuppliers"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' Builds the pattern filter and then the sort into a dataset, in that order because WHERE must
    ''' come before ORDER BY.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductSuppliers
        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strSql = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive]" & _
              " FROM [ProductSuppliers]"
            For Each spParam In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If (TypeOf spParam.Value Is String) Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            ' For example, "fldSupplierCode ASC" passes the check and is appended unchanged after
            ' the WHERE.
            strSql &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using cnDatabase As New SqlConnection(Connection.PcsConnectionString)
                cnDatabase.Open()
                Using cmdSelect As New SqlCommand(strSql, cnDatabase)
                    cmdSelect.CommandTimeout = 30
                    cmdSelect.Parameters.AddRange(aspParams)
                    Using adpSelect As New SqlDataAdapter(cmdSelect)
                        GetDataSetLikeSort = New clsDsProductSuppliers()
                        adpSelect.Fill(GetDataSetLikeSort, "ProductSuppliers")
                    End Using
                End Using
                cnDatabase.Close()
            End Using

        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbProductSuppliers.GetDataSet: Error retrieving data from table ""ProductSuppliers"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' Performs the ID lookup into a dataset; a missing ID leaves the ProductSuppliers table empty.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal guidProductSuppliersID As Guid) As clsDsProductSuppliers
        Try
            Dim strSql As String

            strSql = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive]" & _
              " FROM [ProductSuppliers]" & _
              " WHERE [ProductSuppliersID] = @ProductSuppliersID"

            Using cnDatabase As New SqlConnection(Connection.PcsConnectionString)
                cnDatabase.Open()
                Using cmdSelect As New SqlCommand(strSql, cnDatabase)
                    cmdSelect.CommandTimeout = 30
                    cmdSelect.Parameters.AddWithValue("@ProductSuppliersID", guidProductSuppliersID)
                    Using adpSelect As New SqlDataAdapter(cmdSelect)
                        GetDataSet = New clsDsProductSuppliers()
                        adpSelect.Fill(GetDataSet, "ProductSuppliers")
                    End Using
                End Using
                cnDatabase.Close()
            End Using

        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbProductSuppliers.GetDataSet: Error retrieving data from table ""ProductSuppliers"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' Performs the ID lookup with a checked sort into a dataset. CheckOrderBy runs while the SQL
    ''' text is assembled, so an invalid sort fails before any connection is made.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal guidProductSuppliersID As Guid) As clsDsProductSuppliers
        Try
            Dim strSql As String

            strSql = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive]" & _
              " FROM [ProductSuppliers]" & _
              " WHERE [ProductSuppliersID] = @ProductSuppliersID" & _
              " ORDER BY " & CheckOrderBy(strOrderBy)

            Using cnDatabase As New SqlConnection(Connection.PcsConnectionString)
                cnDatabase.Open()
                Using cmdSelect As New SqlCommand(strSql, cnDatabase)
                    cmdSelect.CommandTimeout = 30
                    cmdSelect.Parameters.AddWithValue("@ProductSuppliersID", guidProductSuppliersID)
                    Using adpSelect As New SqlDataAdapter(cmdSelect)
                        GetDataSetSort = New clsDsProductSuppliers()
                        adpSelect.Fill(GetDataSetSort, "ProductSuppliers")
                    End Using
                End Using
                cnDatabase.Close()
            End Using

        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbProductSuppliers.GetDataSet: Error retrieving data from table ""ProductSuppliers"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' Runs the same ID query as GetDataSet(Guid). No match returns a set with an empty table, not
    ''' Nothing, so callers must check the row count.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal guidProductSuppliersID As Guid) As clsDsProductSuppliers
        Try
            Dim strSql As String

            strSql = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive]" & _
              " FROM [ProductSuppliers]" & _
              " WHERE [ProductSuppliersID] = @ProductSuppliersID"

            Using cnDatabase As New SqlConnection(Connection.PcsConnectionString)
                cnDatabase.Open()
                Using cmdSelect As New SqlCommand(strSql, cnDatabase)
                    cmdSelect.CommandTimeout = 30
                    cmdSelect.Parameters.AddWithValue("@ProductSuppliersID", guidProductSuppliersID)
                    Using adpSelect As New SqlDataAdapter(cmdSelect)
                        GetRecord = New clsDsProductSuppliers()
                        adpSelect.Fill(GetRecord, "ProductSuppliers")
                    End Using
                End Using
                cnDatabase.Close()
            End Using

        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbProductSuppliers.GetRecord: Error retrieving data from table ""ProductSuppliers"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' Applies only exact matches and can return many rows despite its name; with no parameters it
    ''' returns the whole table.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsProductSuppliers
        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strSql = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive]" & _
              " FROM [ProductSuppliers]"
            For Each spParam In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using cnDatabase As New SqlConnection(Connection.PcsConnectionString)
                cnDatabase.Open()
                Using cmdSelect As New SqlCommand(strSql, cnDatabase)
                    cmdSelect.CommandTimeout = 30
                    cmdSelect.Parameters.AddRange(aspParams)
                    Using adpSelect As New SqlDataAdapter(cmdSelect)
                        GetRecord = New clsDsProductSuppliers()
                        adpSelect.Fill(GetRecord, "ProductSuppliers")
                    End Using
                End Using
                cnDatabase.Close()
            End Using

        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbProductSuppliers.GetRecord: Error retrieving data from table ""ProductSuppliers"": " & exp.Message, exp)
        End Try
    End Function

#End Region

#End Region

#Region " Private Methods "

    ' Accepts only column names, optionally bracketed or table-qualified, each with an optional ASC or DESC.
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        ' Null or empty text gives a term that leaves the rows unsorted.
        If String.IsNullOrEmpty(strOrderBy) Then Return "(SELECT NULL)"
        ' Each comma-separated item is checked on its own. A trailing comma, as in
        ' "fldProductCode,", leaves an empty item that fails because \w+ needs at least one
        ' character.
        For Each strItem As String In strOrderBy.Split(","c)
            ' Each item may have an optional qualifier ending in a dot, a name of letters, digits
            ' or underscores with optional brackets, an optional direction in any letter case, and
            ' surrounding spaces. Parentheses, operators or extra words fail the match. For
            ' example, " [ProductSuppliers].[ProductSuppliersOrder] desc" passes.
            If Not Regex.IsMatch(strItem, "^\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?\s*$", RegexOptions.IgnoreCase) Then
                ' The message shows the whole sort text, not just the failing item, and the
                ' calling query wraps this exception again.
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
        Next
        ' The text is returned exactly as given, with its spaces and letter case, because the loop
        ' only checks it and does not rewrite it.
        Return strOrderBy
    End Function

#End Region

End Class
