' Reads rows from the PosSpecialProducts table through ADO.NET and returns them as a typed
' DataTable or a typed DataSet. Each method opens its own connection from
' Connection.PcsConnectionString, runs one SELECT of the four columns and disposes everything
' before returning. Filters arrive in one of two forms. The first is a Guid matched against
' SpecialProductID. The second is a set of SqlParameter objects whose validated names become both
' the column names and the placeholders of an AND-joined WHERE clause; the Like variants compare
' String values with LIKE and all other values with =. The Sort variants append ORDER BY text only
' after it passes ValidateOrderBy, and any failure other than a thread abort comes back as an
' ApplicationException that wraps the original.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbPosSpecialProducts

#Region " DataTable LIKE filters "
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) _
      As clsDbPosSpecialProducts.clsDtPosSpecialProducts
        Dim strSql As String
        ' dt is assigned only just before Fill, and any exception leaves the method through the
        ' Catch, so a normal return always carries a table, possibly empty.
        Dim dt As clsDbPosSpecialProducts.clsDtPosSpecialProducts

        Try
            ' Holds one condition per parameter, in argument order, ready to be joined with AND.
            Dim strWheres As New List(Of String)()

            strSql = _
               "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], " & _
               "[SpecialProductQuantity] " & _
               "FROM [PosSpecialProducts]"
            ' Passing Nothing as the whole ParamArray, or a Nothing element, makes this loop
            ' throw; the outer Catch wraps that like any other error.
            For Each sqlParam As SqlParameter In aspParams
                ' Checked apart from the pattern below so that a name such as "SpecialProductID"
                ' gets a message naming the missing prefix.
                If Not sqlParam.ParameterName.StartsWith("@") Then _
                   Throw New ApplicationException( _
                      "Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                ' The name is pasted into the SQL text as a column name, so it must be '@'
                ' followed only by word characters (letters, digits, underscore); "@Code]; x"
                ' fails here. This throw happens inside the Try, so the caller receives it wrapped
                ' by the Catch below.
                If Not Regex.IsMatch(sqlParam.ParameterName, "^@\w+$") Then _
                   Throw New ApplicationException("Invalid parameter name. Parameter: " & sqlParam.ParameterName)

                ' The choice depends on the runtime type of Value. Only a String gets LIKE, and
                ' the wildcards % and _ must already be in the value, because none are added here.
                If TypeOf sqlParam.Value Is String Then
                    ' Trim('@'c) strips the prefix, and the pattern check guarantees no other '@'
                    ' remains, so the bracketed text is exactly the word after it.
                    strWheres.Add( _
                       "[" & sqlParam.ParameterName.Trim("@"c) & _
                       "] LIKE " & sqlParam.ParameterName)
                Else
                    ' Guids, numbers, dates and DBNull values all take this equality branch.
                    strWheres.Add( _
                       "[" & sqlParam.ParameterName.Trim("@"c) & _
                       "] = " & sqlParam.ParameterName)
                End If
            Next
            ' Join puts " AND " between conditions, so two parameters give "WHERE [A] LIKE @A AND
            ' [B] = @B", and a row must meet all of them.
            If strWheres.Count > 0 Then strSql = strSql & _
               " WHERE " & Join(strWheres.ToArray, " AND ")

            ' The connection belongs to this call alone; the Using disposes it even when Fill
            ' throws.
            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()

                Using cmd As New SqlCommand(strSql, cn)
                    ' Limits the query to 30 seconds; a timeout surfaces as an exception that the
                    ' Catch wraps.
                    cmd.CommandTimeout = 30
                    ' The same SqlParameter objects that named the columns now supply the values,
                    ' so every placeholder in the WHERE text has a matching parameter. AddRange
                    ' rejects a SqlParameter that is already held by another command's collection,
                    ' so callers should pass new parameter objects for each call.
                    cmd.Parameters.AddRange(aspParams)

                    Using da As New SqlDataAdapter(cmd)
                        dt = New clsDbPosSpecialProducts.clsDtPosSpecialProducts()
                        ' Fill maps result columns by name onto the typed table's columns and adds
                        ' one row per record returned.
                        da.Fill(dt)
                    End Using
                End Using

                ' Closes the connection explicitly before the Using block disposes it.
                cn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged rather than wrapped, so it keeps its own type.
            Throw
        Catch ex As Exception
            ' Any other failure, including the name checks above and SQL errors, becomes an
            ' ApplicationException. Its message adds the table name, and its InnerException keeps
            ' the original exception.
            Throw New ApplicationException( _
               "clsDbPosSpecialProducts.GetDataTable: Error retrieving data from table ""PosSpecialProducts"": " & ex.Message, ex)
        End Try

        ' Reached only after a successful Fill; an empty table means no row matched.
        Return dt
    End Function

    ''' <summary>
    ''' Filters exactly as GetDataTableLike does, then sorts by strOrderBy. Both the name checks and
    ''' the sort check run inside the Try before any connection is opened, so a bad parameter name
    ''' or a bad sort text comes back as a wrapped ApplicationException without touching the
    ''' database.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) _
      As clsDbPosSpecialProducts.clsDtPosSpecialProducts
        Dim strSql As String
        Dim dt As clsDbPosSpecialProducts.clsDtPosSpecialProducts

        Try
            Dim strWheres As New List(Of String)()

            strSql = _
               "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], " & _
               "[SpecialProductQuantity] " & _
               "FROM [PosSpecialProducts]"
            ' Same per-parameter validation and LIKE-or-= choice as GetDataTableLike.
            For Each sqlParam As SqlParameter In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then _
                   Throw New ApplicationException( _
                      "Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                If Not Regex.IsMatch(sqlParam.ParameterName, "^@\w+$") Then _
                   Throw New ApplicationException("Invalid parameter name. Parameter: " & sqlParam.ParameterName)

                ' Only String values get LIKE; every other value type gets =.
                If TypeOf sqlParam.Value Is String Then
                    strWheres.Add( _
                       "[" & sqlParam.ParameterName.Trim("@"c) & _
                       "] LIKE " & sqlParam.ParameterName)
                Else
                    strWheres.Add( _
                       "[" & sqlParam.ParameterName.Trim("@"c) & _
                       "] = " & sqlParam.ParameterName)
                End If
            Next
            ' Without parameters no WHERE is added, and the ORDER BY below then applies to the
            ' whole table.
            If strWheres.Count > 0 Then strSql = strSql & " WHERE " & Join(strWheres.ToArray, " AND ")
            ' ORDER BY must follow WHERE. For example, with strOrderBy "SpecialProductQuantity
            ' DESC" and no parameters, the query ends "FROM [PosSpecialProducts] ORDER BY
            ' SpecialProductQuantity DESC". Because Nothing or empty sort text is rejected, this
            ' method never returns unsorted rows.
            strSql = strSql & " ORDER BY " & ValidateOrderBy(strOrderBy)

            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()

                Using cmd As New SqlCommand(strSql, cn)
                    cmd.CommandTimeout = 30
                    ' Supplies the values for the placeholders built from the same parameter
                    ' names.
                    cmd.Parameters.AddRange(aspParams)

                    Using da As New SqlDataAdapter(cmd)
                        dt = New clsDbPosSpecialProducts.clsDtPosSpecialProducts()
                        da.Fill(dt)
                    End Using
                End Using

                cn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
               "clsDbPosSpecialProducts.GetDataTable: Error retrieving data from table ""PosSpecialProducts"": " & ex.Message, ex)
        End Try

        Return dt
    End Function
#End Region

#Region " DataTable filters "
    ''' <summary>
    ''' Returns the rows whose SpecialProductID equals the given Guid as a typed DataTable; an ID
    ''' with no match gives an empty table, not an error.
    ''' </summary>
    Friend Shared Overloads Function GetDataTable(ByVal guidSpecialProductID As Guid) _
      As clsDbPosSpecialProducts.clsDtPosSpecialProducts
        Dim strSql As String
        Dim dt As clsDbPosSpecialProducts.clsDtPosSpecialProducts

        Try
            ' The only placeholder in this query is the fixed @SpecialProductID, so no name
            ' validation is needed.
            strSql = _
               "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], " & _
               "[SpecialProductQuantity] " & _
               "FROM [PosSpecialProducts] " & _
               "WHERE [SpecialProductID] = @SpecialProductID"

            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()

                Using cmd As New SqlCommand(strSql, cn)
                    cmd.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the Guid and sends the value as a
                    ' uniqueidentifier.
                    cmd.Parameters.AddWithValue("@SpecialProductID", guidSpecialProductID)

                    Using da As New SqlDataAdapter(cmd)
                        dt = New clsDbPosSpecialProducts.clsDtPosSpecialProducts()
                        da.Fill(dt)
                    End Using
                End Using

                cn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
               "clsDbPosSpecialProducts.GetDataTable: Error retrieving data from table ""PosSpecialProducts"": " & ex.Message, ex)
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Same lookup by SpecialProductID with an ORDER BY added. ValidateOrderBy runs while the SQL
    ''' string is built, before any connection is opened.
    ''' </summary>
    Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String, ByVal guidSpecialProductID As Guid) _
      As clsDbPosSpecialProducts.clsDtPosSpecialProducts
        Dim strSql As String
        Dim dt As clsDbPosSpecialProducts.clsDtPosSpecialProducts

        Try
            ' When the ID query finds rows, they are returned in the order strOrderBy sets.
            strSql = _
               "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], " & _
               "[SpecialProductQuantity] " & _
               "FROM [PosSpecialProducts] " & _
               "WHERE [SpecialProductID] = @SpecialProductID " & _
               "ORDER BY " & ValidateOrderBy(strOrderBy)

            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()

                Using cmd As New SqlCommand(strSql, cn)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddWithValue("@SpecialProductID", guidSpecialProductID)

                    Using da As New SqlDataAdapter(cmd)
                        dt = New clsDbPosSpecialProducts.clsDtPosSpecialProducts()
                        da.Fill(dt)
                    End Using
                End Using

                cn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
               "clsDbPosSpecialProducts.GetDataTable: Error retrieving data from table ""PosSpecialProducts"": " & ex.Message, ex)
        End Try

        Return dt
    End Function
#End Region

#Region " DataSet filters "
    ''' <summary>
    ''' Loads every row of PosSpecialProducts into a new typed DataSet, with no filter and no ORDER
    ''' BY, so row order is not guaranteed.
    ''' </summary>
    Friend Shared Overloads Function GetDataSet() As clsDsPosSpecialProducts
        Dim strSql As String
        Dim ds As clsDsPosSpecialProducts

        Try
            strSql = _
               "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], " & _
               "[SpecialProductQuantity] " & _
               "FROM [PosSpecialProducts]"

            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()

                Using cmd As New SqlCommand(strSql, cn)
                    cmd.CommandTimeout = 30

                    Using da As New SqlDataAdapter(cmd)
                        ds = New clsDsPosSpecialProducts()
                        ' The table-name argument makes Fill load into the DataSet table called
                        ' PosSpecialProducts. If the typed DataSet defines that table, its schema
                        ' is used; otherwise Fill creates the table.
                        da.Fill(ds, "PosSpecialProducts")
                    End Using
                End Using

                cn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
               "clsDbPosSpecialProducts.GetDataSet: Error retrieving data from table ""PosSpecialProducts"": " & ex.Message, ex)
        End Try

        Return ds
    End Function

    ''' <summary>
    ''' Loads every row sorted by strOrderBy; unlike the unsorted overload, Nothing or empty sort
    ''' text throws instead of returning data.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String) As clsDsPosSpecialProducts
        Dim strSql As String
        Dim ds As clsDsPosSpecialProducts

        Try
            strSql = _
               "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], " & _
               "[SpecialProductQuantity] " & _
               "FROM [PosSpecialProducts] " & _
               "ORDER BY " & ValidateOrderBy(strOrderBy)

            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()

                Using cmd As New SqlCommand(strSql, cn)
                    cmd.CommandTimeout = 30

                    Using da As New SqlDataAdapter(cmd)
                        ds = New clsDsPosSpecialProducts()
                        da.Fill(ds, "PosSpecialProducts")
                    End Using
                End Using

                cn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
               "clsDbPosSpecialProducts.GetDataSet: Error retrieving data from table ""PosSpecialProducts"": " & ex.Message, ex)
        End Try

        Return ds
    End Function

    ''' <summary>
    ''' Exact-match filter: unlike the Like variants, every parameter becomes =, even a String, so
    ''' the value "AB%" matches only a code that literally is "AB%". With no parameters it returns
    ''' the whole table, like GetDataSet().
    ''' </summary>
    Friend Shared Overloads Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsPosSpecialProducts
        Dim strSql As String
        Dim ds As clsDsPosSpecialProducts

        Try
            Dim strWheres As New List(Of String)()

            strSql = _
               "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], " & _
               "[SpecialProductQuantity] " & _
               "FROM [PosSpecialProducts]"
            For Each sqlParam As SqlParameter In aspParams
                ' The same two name checks guard the column names pasted into the SQL.
                If Not sqlParam.ParameterName.StartsWith("@") Then _
                   Throw New ApplicationException( _
                      "Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                If Not Regex.IsMatch(sqlParam.ParameterName, "^@\w+$") Then _
                   Throw New ApplicationException("Invalid parameter name. Parameter: " & sqlParam.ParameterName)

                ' No type test here; every condition is an equality.
                strWheres.Add( _
                   "[" & sqlParam.ParameterName.Trim("@"c) & _
                   "] = " & sqlParam.ParameterName)
            Next
            If strWheres.Count > 0 Then strSql = strSql & _
               " WHERE " & Join(strWheres.ToArray, " AND ")

            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()

                Using cmd As New SqlCommand(strSql, cn)
                    cmd.CommandTimeout = 30
                    ' Placeholder names and parameter names are the same strings, so each
                    ' condition finds its value.
                    cmd.Parameters.AddRange(aspParams)

                    Using da As New SqlDataAdapter(cmd)
                        ds = New clsDsPosSpecialProducts()
                        da.Fill(ds, "PosSpecialProducts")
                    End Using
                End Using

                cn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
               "clsDbPosSpecialProducts.GetDataSet: Error retrieving data from table ""PosSpecialProducts"": " & ex.Message, ex)
        End Try

        Return ds
    End Function

    Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsPosSpecialProducts
        Dim strSql As String
        Dim ds As clsDsPosSpecialProducts

        Try
            Dim strWheres As New List(Of String)()

            strSql = _
               "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], " & _
               "[SpecialProductQuantity] " & _
               "FROM [PosSpecialProducts]"
            For Each sqlParam As SqlParameter In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then _
                   Throw New ApplicationException( _
                      "Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                If Not Regex.IsMatch(sqlParam.ParameterName, "^@\w+$") Then _
                   Throw New ApplicationException("Invalid parameter name. Parameter: " & sqlParam.ParameterName)

                ' Every condition is an equality, whatever the value's type.
                strWheres.Add( _
                   "[" & sqlParam.ParameterName.Trim("@"c) & _
                   "] = " & sqlParam.ParameterName)
            Next
            If strWheres.Count > 0 Then strSql = strSql & _
               " WHERE " & Join(strWheres.ToArray, " AND ")
            ' Appended after the optional WHERE, whether or not any parameters were given.
            strSql = strSql & _
               " ORDER BY " & ValidateOrderBy(strOrderBy)

            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()

                Using cmd As New SqlCommand(strSql, cn)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddRange(aspParams)

                    Using da As New SqlDataAdapter(cmd)
                        ds = New clsDsPosSpecialProducts()
                        da.Fill(ds, "PosSpecialProducts")
                    End Using
                End Using

                cn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
               "clsDbPosSpecialProducts.GetDataSet: Error retrieving data from table ""PosSpecialProducts"": " & ex.Message, ex)
        End Try

        Return ds
    End Function
#End Region

#Region " DataSet LIKE filters "
    ''' <summary>
    ''' DataSet form of GetDataTableLike: the same LIKE-or-= rule by value type, with results loaded
    ''' into the PosSpecialProducts table of a new typed DataSet.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) _
      As clsDsPosSpecialProducts
        Dim strSql As String
        Dim ds As clsDsPosSpecialProducts

        Try
            Dim strWheres As New List(Of String)()

            strSql = _
               "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], " & _
               "[SpecialProductQuantity] " & _
               "FROM [PosSpecialProducts]"
            For Each sqlParam As SqlParameter In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then _
                   Throw New ApplicationException( _
                      "Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                If Not Regex.IsMatch(sqlParam.ParameterName, "^@\w+$") Then _
                   Throw New ApplicationException("Invalid parameter name. Parameter: " & sqlParam.ParameterName)

                ' A String value such as "%12" compares with LIKE and matches codes that end in
                ' 12.
                If TypeOf sqlParam.Value Is String Then
                    strWheres.Add( _
                       "[" & sqlParam.ParameterName.Trim("@"c) & _
                       "] LIKE " & sqlParam.ParameterName)
                Else
                    strWheres.Add( _
                       "[" & sqlParam.ParameterName.Trim("@"c) & _
                       "] = " & sqlParam.ParameterName)
                End If
            Next
            ' Conditions are joined with AND, so each added parameter narrows the result.
            If strWheres.Count > 0 Then strSql = strSql & _
               " WHERE " & Join(strWheres.ToArray, " AND ")

            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()

                Using cmd As New SqlCommand(strSql, cn)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddRange(aspParams)

                    Using da As New SqlDataAdapter(cmd)
                        ds = New clsDsPosSpecialProducts()
                        da.Fill(ds, "PosSpecialProducts")
                    End Using
                End Using

                cn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
               "clsDbPosSpecialProducts.GetDataSet: Error retrieving data from table ""PosSpecialProducts"": " & ex.Message, ex)
        End Try

        Return ds
    End Function

    ''' <summary>
    ''' DataSet form of GetDataTableLikeSort: LIKE or = per value type, then ORDER BY with the
    ''' validated sort text.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) _
      As clsDsPosSpecialProducts
        Dim strSql As String
        Dim ds As clsDsPosSpecialProducts

        Try
            Dim strWheres As New List(Of String)()

            strSql = _
               "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], " & _
               "[SpecialProductQuantity] " & _
               "FROM [PosSpecialProducts]"
            For Each sqlParam As SqlParameter In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then _
                   Throw New ApplicationException( _
                      "Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                If Not Regex.IsMatch(sqlParam.ParameterName, "^@\w+$") Then _
                   Throw New ApplicationException("Invalid parameter name. Parameter: " & sqlParam.ParameterName)

                If TypeOf sqlParam.Value Is String Then
                    strWheres.Add( _
                       "[" & sqlParam.ParameterName.Trim("@"c) & _
                       "] LIKE " & sqlParam.ParameterName)
                Else
                    strWheres.Add( _
                       "[" & sqlParam.ParameterName.Trim("@"c) & _
                       "] = " & sqlParam.ParameterName)
                End If
            Next
            ' The WHERE clause is optional, but the ORDER BY below is always appended.
            If strWheres.Count > 0 Then strSql = strSql & " WHERE " & Join(strWheres.ToArray, " AND ")
            ' Sort text that fails validation throws here, before the connection is created.
            strSql = strSql & " ORDER BY " & ValidateOrderBy(strOrderBy)

            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()

                Using cmd As New SqlCommand(strSql, cn)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddRange(aspParams)

                    Using da As New SqlDataAdapter(cmd)
                        ds = New clsDsPosSpecialProducts()
                        da.Fill(ds, "PosSpecialProducts")
                    End Using
                End Using

                cn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
               "clsDbPosSpecialProducts.GetDataSet: Error retrieving data from table ""PosSpecialProducts"": " & ex.Message, ex)
        End Try

        Return ds
    End Function
#End Region

#Region " One Row Filler "
    ''' <summary>
    ''' Fills a new typed DataSet with the rows matching one SpecialProductID; it runs the same
    ''' query as GetRecord(Guid).
    ''' </summary>
    Friend Shared Overloads Function GetDataSet(ByVal guidSpecialProductID As Guid) As clsDsPosSpecialProducts
        Dim strSql As String
        Dim ds As clsDsPosSpecialProducts

        Try
            strSql = _
               "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], " & _
               "[SpecialProductQuantity] " & _
               "FROM [PosSpecialProducts] " & _
               "WHERE [SpecialProductID] = @SpecialProductID"

            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()

                Using cmd As New SqlCommand(strSql, cn)
                    cmd.CommandTimeout = 30
                    ' The Guid is sent as a typed parameter, never concatenated into the SQL text.
                    cmd.Parameters.AddWithValue("@SpecialProductID", guidSpecialProductID)

                    Using da As New SqlDataAdapter(cmd)
                        ds = New clsDsPosSpecialProducts()
                        da.Fill(ds, "PosSpecialProducts")
                    End Using
                End Using

                cn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
               "clsDbPosSpecialProducts.GetDataSet: Error retrieving data from table ""PosSpecialProducts"": " & ex.Message, ex)
        End Try

        Return ds
    End Function

    ''' <summary>
    ''' Lookup by SpecialProductID with the validated ORDER BY appended to the WHERE clause.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String, ByVal guidSpecialProductID As Guid) As clsDsPosSpecialProducts
        Dim strSql As String
        Dim ds As clsDsPosSpecialProducts

        Try
            strSql = _
               "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], " & _
               "[SpecialProductQuantity] " & _
               "FROM [PosSpecialProducts] " & _
               "WHERE [SpecialProductID] = @SpecialProductID " & _
               "ORDER BY " & ValidateOrderBy(strOrderBy)

            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()

                Using cmd As New SqlCommand(strSql, cn)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddWithValue("@SpecialProductID", guidSpecialProductID)

                    Using da As New SqlDataAdapter(cmd)
                        ds = New clsDsPosSpecialProducts()
                        da.Fill(ds, "PosSpecialProducts")
                    End Using
                End Using

                cn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
               "clsDbPosSpecialProducts.GetDataSet: Error retrieving data from table ""PosSpecialProducts"": " & ex.Message, ex)
        End Try

        Return ds
    End Function
#End Region

#Region " One Row Data Fillers "
    ''' <summary>
    ''' Runs the same ID query as GetDataSet(Guid) and returns a typed DataSet. The caller must
    ''' check the row count, because an ID that is not found yields an empty table rather than an
    ''' exception.
    ''' </summary>
    Friend Shared Overloads Function GetRecord(ByVal guidSpecialProductID As Guid) As clsDsPosSpecialProducts
        Dim strSql As String
        Dim ds As clsDsPosSpecialProducts

        Try
            strSql = _
               "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], " & _
               "[SpecialProductQuantity] " & _
               "FROM [PosSpecialProducts] " & _
               "WHERE [SpecialProductID] = @SpecialProductID"

            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()

                Using cmd As New SqlCommand(strSql, cn)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddWithValue("@SpecialProductID", guidSpecialProductID)

                    Using da As New SqlDataAdapter(cmd)
                        ds = New clsDsPosSpecialProducts()
                        da.Fill(ds, "PosSpecialProducts")
                    End Using
                End Using

                cn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
               "clsDbPosSpecialProducts.GetRecord: Error retrieving data from table ""PosSpecialProducts"": " & ex.Message, ex)
        End Try

        Return ds
    End Function

    ''' <summary>
    ''' Equality filter like GetDataSet(ParamArray). Nothing limits the result to one row, so
    ''' parameters that match several rows return them all, and no parameters return the whole
    ''' table.
    ''' </summary>
    Friend Shared Overloads Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsPosSpecialProducts
        Dim strSql As String
        Dim ds As clsDsPosSpecialProducts

        Try
            Dim strWheres As New List(Of String)()

            strSql = _
               "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], " & _
               "[SpecialProductQuantity] " & _
               "FROM [PosSpecialProducts]"
            For Each sqlParam As SqlParameter In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then _
                   Throw New ApplicationException( _
                      "Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                If Not Regex.IsMatch(sqlParam.ParameterName, "^@\w+$") Then _
                   Throw New ApplicationException("Invalid parameter name. Parameter: " & sqlParam.ParameterName)

                ' Every condition is an equality, as in GetDataSet(ParamArray).
                strWheres.Add( _
                   "[" & sqlParam.ParameterName.Trim("@"c) & _
                   "] = " & sqlParam.ParameterName)
            Next
            If strWheres.Count > 0 Then strSql = strSql & _
               " WHERE " & Join(strWheres.ToArray, " AND ")

            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()

                Using cmd As New SqlCommand(strSql, cn)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddRange(aspParams)

                    Using da As New SqlDataAdapter(cmd)
                        ds = New clsDsPosSpecialProducts()
                        da.Fill(ds, "PosSpecialProducts")
                    End Using
                End Using

                cn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
               "clsDbPosSpecialProducts.GetRecord: Error retrieving data from table ""PosSpecialProducts"": " & ex.Message, ex)
        End Try

        Return ds
    End Function

    ''' <summary>
    ''' LIKE-or-= filter like GetDataSetLike, returned through the record-style entry point; a
    ''' String pattern can match many rows, and all of them are loaded.
    ''' </summary>
    Friend Shared Overloads Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsPosSpecialProducts
        Dim strSql As String
        Dim ds As clsDsPosSpecialProducts

        Try
            Dim strWheres As New List(Of String)()

            strSql = _
               "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], " & _
               "[SpecialProductQuantity] " & _
               "FROM [PosSpecialProducts]"


            For Each sqlParam As SqlParameter In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then _
                   Throw New ApplicationException( _
                      "Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                If Not Regex.IsMatch(sqlParam.ParameterName, "^@\w+$") Then _
                   Throw New ApplicationException("Invalid parameter name. Parameter: " & sqlParam.ParameterName)

                ' Only String values use LIKE, so a Guid parameter here still needs an exact
                ' match.
                If TypeOf sqlParam.Value Is String Then
                    strWheres.Add( _
                       "[" & sqlParam.ParameterName.Trim("@"c) & _
                       "] LIKE " & sqlParam.ParameterName)
                Else
                    strWheres.Add( _
                       "[" & sqlParam.ParameterName.Trim("@"c) & _
                       "] = " & sqlParam.ParameterName)
                End If
            Next
            ' Without parameters no WHERE is added, and every row is loaded.
            If strWheres.Count > 0 Then strSql = strSql & _
               " WHERE " & Join(strWheres.ToArray, " AND ")


            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()

                Using cmd As New SqlCommand(strSql, cn)
                    cmd.CommandTimeout = 30
                    ' The values reach SQL Server only through these parameters; the SQL text
                    ' carries names alone.
                    cmd.Parameters.AddRange(aspParams)

                    Using da As New SqlDataAdapter(cmd)
                        ds = New clsDsPosSpecialProducts()
                        da.Fill(ds, "PosSpecialProducts")
                    End Using
                End Using

                cn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
               "clsDbPosSpecialProducts.GetRecord: Error retrieving data from table ""PosSpecialProducts"": " & ex.Message, ex)
        End Try

        Return ds
    End Function
#End Region

    ''' <summary>
    ''' Only column names, each with an optional ASC or DESC, pass. That allows
    ''' "[SpecialProductQuantity] DESC, SpecialProductID" but no quotes, semicolons,
    ''' parentheses or comment marks. Nothing and "" are both rejected. Text that passes is
    ''' placed in the SQL unchanged.
    ''' </summary>
    Private Shared Function ValidateOrderBy(ByVal strOrderBy As String) As String
        ' OrElse tests for Nothing first, so Regex.IsMatch never receives Nothing, which it would
        ' reject with ArgumentNullException. Both cases throw the same ApplicationException, and
        ' for Nothing the text after the colon is empty. Callers do this check inside their own
        ' Try, so the exception reaches their callers wrapped.
        If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, SortListPattern) Then _
           Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
        ' Returned unchanged so that callers can concatenate it directly after "ORDER BY ".
        Return strOrderBy
    End Function

End Class
