Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPosSpecialProducts

#Region "Member Functions"

#Region "Fill"

    ' Fills a dataset with data from table "PosSpecialProducts"
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ParamArray aspParams() As SqlParameter)

        ' Opens and disposes its own connection on each call, so the query runs outside any
        ' transaction the caller holds. The Using blocks release the connection even when Fill
        ' fails, and every failure, including the name check below, leaves through the catch
        ' blocks at the end.
        Try

            ' Declare local variables
            Dim asWhereSegments As New List(Of String)
            ' Parameter names double as column names. "@SpecialProductSpecialID" filters
            ' [SpecialProductSpecialID], so each name must match a column of
            ' PosSpecialProducts or the query fails at the server.
            Dim aspParam As SqlParameter
            Dim strSql As String

            ' Initialize SQL string
            strSql = "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], [SpecialProductQuantity] FROM [PosSpecialProducts]"

            ' Loop through each parameter
            For Each aspParam In aspParams

                ' Make sure parameter names are valid
                If (Not aspParam.ParameterName.StartsWith("@")) Then
                    ' This runs before any connection is opened, so a bad name costs no round
                    ' trip. It is still inside the Try, so the caller receives it wrapped by
                    ' the handler below.
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    ' Trim drops the '@' to form the bracketed column, giving e.g.
                    ' "[SpecialProductQuantity] = @SpecialProductQuantity". The value itself
                    ' is never put into the text and reaches the server only as a parameter.
                    asWhereSegments.Add( _
                        "[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If

            Next

            ' Create WHERE clause
            If (asWhereSegments.Count > 0) Then
                ' Conditions are joined with AND only, so every parameter must match. Two
                ' parameters give "WHERE [SpecialProductSpecialID] = @SpecialProductSpecialID
                ' AND [SpecialProductProductCode] = @SpecialProductProductCode". With no
                ' parameters there is no WHERE and the whole table is read. Passing Nothing
                ' instead of an array fails in the loop above.
                strSql &= " WHERE " & Join(asWhereSegments.ToArray, " AND ")
            End If

            ' Create SqlConnection object based on the connection string
            Using scmConnection As New SqlConnection(Connection.PcsConnectionString)

                ' Open connection
                scmConnection.Open()

                ' Create SqlCommand object based on SQL string
                Using scmCommand As New SqlCommand(strSql, scmConnection)

                    ' Set command timeout
                    scmCommand.CommandTimeout = 30

                    ' Add parameters
                    scmCommand.Parameters.AddRange(aspParams)

                    ' Create SqlDataAdapter object based on the SqlCommand object
                    Using sdaAdapter As New SqlDataAdapter(scmCommand)

                        ' Fill the dataset
                        sdaAdapter.Fill(dsDataSet, "PosSpecialProducts")

                    End Using

                End Using

                ' Close connection
                scmConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException

            ' A thread abort is passed on unwrapped so it is not reported as a data error.
            Throw

        Catch ex As Exception

            ' Wraps every other failure with the table name and keeps the original as the
            ' inner exception. All overloads report under the name Fill, whichever one was
            ' called.
            Throw New ApplicationException("clsDbPosSpecialProducts.Fill: Error retrieving data from table ""PosSpecialProducts"": " & ex.Message, ex)

        End Try

    End Sub

    ' Fills a dataset with data from table "PosSpecialProducts" using base sort order
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                               ByVal strOrderBy As String, _
                               ByVal ParamArray aspParams() As SqlParameter)

        ' Same as Fill, plus strOrderBy appended verbatim after ORDER BY, e.g.
        ' "[SpecialProductProductCode], [SpecialProductQuantity] DESC". An empty value leaves
        ' the rows unsorted; a malformed value makes the statement fail at the server, and the
        ' error arrives wrapped.
        Try

            ' Declare local variables
            Dim asWhereSegments As New List(Of String)
            ' As in Fill, each parameter name minus its '@' is the column it filters.
            Dim aspParam As SqlParameter
            Dim strSql As String

            ' Initialize SQL string
            strSql = "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], [SpecialProductQuantity] FROM [PosSpecialProducts]"

            ' Loop through each parameter
            For Each aspParam In aspParams

                ' Make sure parameter names are valid
                If (Not aspParam.ParameterName.StartsWith("@")) Then
                    ' Checked before the connection opens, and wrapped by the general handler
                    ' below.
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    asWhereSegments.Add( _
                        "[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If

            Next

            ' Create WHERE clause
            If (asWhereSegments.Count > 0) Then
                ' The WHERE clause must precede the ORDER BY appended next, so the two steps
                ' cannot swap.
                strSql &= " WHERE " & Join(asWhereSegments.ToArray, " AND ")
            End If

            ' Create SORT clause
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create SqlConnection object based on the connection string
            Using scmConnection As New SqlConnection(Connection.PcsConnectionString)

                ' Open connection
                scmConnection.Open()

                ' Create SqlCommand object based on SQL string
                Using scmCommand As New SqlCommand(strSql, scmConnection)

                    ' Set command timeout
                    scmCommand.CommandTimeout = 30

                    ' Add parameters
                    scmCommand.Parameters.AddRange(aspParams)

                    ' Create SqlDataAdapter object based on the SqlCommand object
                    Using sdaAdapter As New SqlDataAdapter(scmCommand)

                        ' Fill the dataset
                        sdaAdapter.Fill(dsDataSet, "PosSpecialProducts")

                    End Using

                End Using

                ' Close connection
                scmConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' Reported as Fill even though this is FillSort.
            Throw New ApplicationException("clsDbPosSpecialProducts.Fill: Error retrieving data from table ""PosSpecialProducts"": " & ex.Message, ex)

        End Try

    End Sub

    ' Fills a dataset with data from table "PosSpecialProducts" using 'like' where clause
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ParamArray aspParams() As SqlParameter)

        ' Like Fill, except that string values are compared with LIKE and all other values
        ' with =.
        Try

            ' Declare local variables
            Dim asWhereSegments As New List(Of String)
            ' The comparison is chosen per parameter from the runtime type of its Value, not
            ' from its SqlDbType.
            Dim aspParam As SqlParameter
            Dim strSql As String

            ' Initialize SQL string
            strSql = "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], [SpecialProductQuantity] FROM [PosSpecialProducts]"

            ' Loop through each parameter
            For Each aspParam In aspParams

                ' Make sure parameter names are valid
                If (Not aspParam.ParameterName.StartsWith("@")) Then
                    ' Checked before the connection opens, and wrapped by the general handler
                    ' below.
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else

                    ' Check for wildcards and adjust SQL accordingly
                    If (TypeOf (aspParam.Value) Is String) Then
                        ' No wildcards are added. The caller puts % or _ in the value, so
                        ' "AB%" on @SpecialProductProductCode matches codes starting with AB,
                        ' and a value without wildcards acts as an equality test.
                        asWhereSegments.Add( _
                            "[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                    Else
                        ' Guids, numbers and DBNull land here. With SQL Server's default null
                        ' handling, "= @X" against DBNull matches no row.
                        asWhereSegments.Add( _
                            "[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                    End If

                End If

            Next

            ' Create WHERE clause
            If (asWhereSegments.Count > 0) Then
                ' Mixed conditions are still joined with AND, e.g.
                ' "[SpecialProductProductCode] LIKE @SpecialProductProductCode AND
                ' [SpecialProductSpecialID] = @SpecialProductSpecialID".
                strSql &= " WHERE " & Join(asWhereSegments.ToArray, " AND ")
            End If

            ' Create SqlConnection object based on the connection string
            Using scmConnection As New SqlConnection(Connection.PcsConnectionString)

                ' Open connection
                scmConnection.Open()

                ' Create SqlCommand object based on SQL string
                Using scmCommand As New SqlCommand(strSql, scmConnection)

                    ' Set command timeout
                    scmCommand.CommandTimeout = 30

                    ' Add parameters
                    scmCommand.Parameters.AddRange(aspParams)

                    ' Create SqlDataAdapter object based on the SqlCommand object
                    Using sdaAdapter As New SqlDataAdapter(scmCommand)

                        ' Fill the dataset
                        sdaAdapter.Fill(dsDataSet, "PosSpecialProducts")

                    End Using

                End Using

                ' Close connection
                scmConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbPosSpecialProducts.Fill: Error retrieving data from table ""PosSpecialProducts"": " & ex.Message, ex)

        End Try

    End Sub

    ' Fills a dataset with data from table "PosSpecialProducts" using 'like' where clause and base sort order
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
                                   ByVal strOrderBy As String, _
                                   ByVal ParamArray aspParams() As SqlParameter)

        ' FillLike plus an ORDER BY built from strOrderBy exactly as given. An empty value
        ' leaves the rows unsorted.
        Try

            ' Declare local variables
            Dim asWhereSegments As New List(Of String)
            ' String values select LIKE and anything else selects =, decided by the Value's
            ' runtime type.
            Dim aspParam As SqlParameter
            Dim strSql As String

            ' Initialize SQL string
            strSql = "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], [SpecialProductQuantity] FROM [PosSpecialProducts]"

            ' Loop through each parameter
            For Each aspParam In aspParams

                ' Make sure parameter names are valid
                If (Not aspParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else

                    ' Check for wildcards and adjust SQL accordingly
                    If (TypeOf (aspParam.Value) Is String) Then
                        ' Wildcards come only from the value. "%" alone matches every non-null
                        ' value in that column.
                        asWhereSegments.Add( _
                            "[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                    Else
                        ' Non-string values, including DBNull, are compared with =.
                        asWhereSegments.Add( _
                            "[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                    End If

                End If

            Next

            ' Create WHERE clause
            If (asWhereSegments.Count > 0) Then
                ' The WHERE clause must come before the ORDER BY appended next.
                strSql &= " WHERE " & Join(asWhereSegments.ToArray, " AND ")
            End If

            ' Create SORT clause
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create SqlConnection object based on the connection string
            Using scmConnection As New SqlConnection(Connection.PcsConnectionString)

                ' Open connection
                scmConnection.Open()

                ' Create SqlCommand object based on SQL string
                Using scmCommand As New SqlCommand(strSql, scmConnection)

                    ' Set command timeout
                    scmCommand.CommandTimeout = 30

                    ' Add parameters
                    scmCommand.Parameters.AddRange(aspParams)

                    ' Create SqlDataAdapter object based on the SqlCommand object
                    Using sdaAdapter As New SqlDataAdapter(scmCommand)

                        ' Fill the dataset
                        sdaAdapter.Fill(dsDataSet, "PosSpecialProducts")

                    End Using

                End Using

                ' Close connection
                scmConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbPosSpecialProducts.Fill: Error retrieving data from table ""PosSpecialProducts"": " & ex.Message, ex)

        End Try

    End Sub

    ' Fills a dataset with data from table "PosSpecialProducts" based on primary keys
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                           ByVal guidSpecialProductID As Guid)

        ' Filters on SpecialProductID only. AddWithValue infers the SQL type from the Guid, so
        ' no type is set by hand.
        Try

            ' Declare local variables
            Dim strSql As String

            ' Initialize SQL string
            strSql = "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], [SpecialProductQuantity] FROM [PosSpecialProducts] WHERE [SpecialProductID] = @SpecialProductID"

            ' Create SqlConnection object based on the connection string
            Using scmConnection As New SqlConnection(Connection.PcsConnectionString)

                ' Open connection
                scmConnection.Open()

                ' Create SqlCommand object based on SQL string
                Using scmCommand As New SqlCommand(strSql, scmConnection)

                    ' Set command timeout
                    scmCommand.CommandTimeout = 30

                    ' Add parameters
                    scmCommand.Parameters.AddWithValue("@SpecialProductID", guidSpecialProductID)

                    ' Create SqlDataAdapter object based on the SqlCommand object
                    Using sdaAdapter As New SqlDataAdapter(scmCommand)

                        ' Fill the dataset
                        sdaAdapter.Fill(dsDataSet, "PosSpecialProducts")

                    End Using

                End Using

                ' Close connection
                scmConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException

            ' A thread abort is passed on unwrapped.
            Throw

        Catch ex As Exception

            ' Wraps the failure with the table name and keeps the original as the inner
            ' exception.
            Throw New ApplicationException("clsDbPosSpecialProducts.Fill: Error retrieving data from table ""PosSpecialProducts"": " & ex.Message, ex)

        End Try

    End Sub

    ' Fills a dataset with data from table "PosSpecialProducts" based on primary keys using base sort order
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                               ByVal strOrderBy As String, _
                               ByVal guidSpecialProductID As Guid)

        ' strOrderBy follows the key filter verbatim.
        Try

            ' Declare local variables
            Dim strSql As String

            ' Initialize SQL string
            strSql = "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], [SpecialProductQuantity] FROM [PosSpecialProducts] WHERE [SpecialProductID] = @SpecialProductID ORDER BY " & OrderByTerm(strOrderBy)

            ' Create SqlConnection object based on the connection string
            Using scmConnection As New SqlConnection(Connection.PcsConnectionString)

                ' Open connection
                scmConnection.Open()

                ' Create SqlCommand object based on SQL string
                Using scmCommand As New SqlCommand(strSql, scmConnection)

                    ' Set command timeout
                    scmCommand.CommandTimeout = 30

                    ' Add parameters
                    scmCommand.Parameters.AddWithValue("@SpecialProductID", guidSpecialProductID)

                    ' Create SqlDataAdapter object based on the SqlCommand object
                    Using sdaAdapter As New SqlDataAdapter(scmCommand)

                        ' Fill the dataset
                        sdaAdapter.Fill(dsDataSet, "PosSpecialProducts")

                    End Using

                End Using

                ' Close connection
                scmConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbPosSpecialProducts.Fill: Error retrieving data from table ""PosSpecialProducts"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#Region "Fill - 5 Param"

    ' Fills a dataset with data from table "PosSpecialProducts" using a SqlConnection
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                           ByVal scConnection As SqlConnection)

        ' Runs on the caller's connection and neither opens nor closes it. The adapter opens a
        ' closed connection for the fill and closes it again, and leaves an open one open. If
        ' that connection has a pending local transaction, the command fails because no
        ' transaction is assigned; use the transaction overloads there.
        Try

            ' Declare local variables
            Dim strSql As String

            ' Initialize SQL string
            strSql = "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], [SpecialProductQuantity] FROM [PosSpecialProducts]"

            ' Create SqlCommand object based on SQL string
            Using scmCommand As New SqlCommand(strSql, scConnection)

                ' Set command timeout
                scmCommand.CommandTimeout = 30

                ' Create SqlDataAdapter object based on the SqlCommand object
                Using sdaAdapter As New SqlDataAdapter(scmCommand)

                    ' Fill the dataset
                    sdaAdapter.Fill(dsDataSet, "PosSpecialProducts")

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException

            ' A thread abort is passed on unwrapped.
            Throw

        Catch ex As Exception

            ' The caller's connection stays with the caller and is not disposed here, on
            ' success or failure.
            Throw New ApplicationException("clsDbPosSpecialProducts.Fill: Error retrieving data from table ""PosSpecialProducts"": " & ex.Message, ex)

        End Try

    End Sub

    ' Fills a dataset with data from table "PosSpecialProducts" using a SqlConnection and base sort order
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                               ByVal strOrderBy As String, _
                               ByVal scConnection As SqlConnection)

        ' Reads the whole table on the caller's connection. strOrderBy is appended verbatim
        ' and must be a valid ORDER BY list.
        Try

            ' Declare local variables
            Dim strSql As String

            ' Initialize SQL string
            strSql = "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], [SpecialProductQuantity] FROM [PosSpecialProducts] ORDER BY " & OrderByTerm(strOrderBy)

            ' Create SqlCommand object based on SQL string
            Using scmCommand As New SqlCommand(strSql, scConnection)

                ' Set command timeout
                scmCommand.CommandTimeout = 30

                ' Create SqlDataAdapter object based on the SqlCommand object
                Using sdaAdapter As New SqlDataAdapter(scmCommand)

                    ' Fill the dataset
                    sdaAdapter.Fill(dsDataSet, "PosSpecialProducts")

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbPosSpecialProducts.Fill: Error retrieving data from table ""PosSpecialProducts"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#Region "Fill - 6 Param"

    ' Fills a dataset with data from table "PosSpecialProducts" using a SqlConnection
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                           ByVal scConnection As SqlConnection, _
                           ByVal ParamArray aspParams() As SqlParameter)

        ' Builds the same equality filter as the first Fill but runs on the caller's
        ' connection, whose state the adapter restores after the fill.
        Try

            ' Declare local variables
            Dim asWhereSegments As New List(Of String)
            Dim aspParam As SqlParameter
            Dim strSql As String

            ' Initialize SQL string
            strSql = "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], [SpecialProductQuantity] FROM [PosSpecialProducts]"

            ' Loop through each parameter
            For Each aspParam In aspParams

                ' Make sure parameter names are valid
                If (Not aspParam.ParameterName.StartsWith("@")) Then
                    ' Thrown before anything touches scConnection, and wrapped by the handler
                    ' below.
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    ' "@SpecialProductProductCode" becomes "[SpecialProductProductCode] =
                    ' @SpecialProductProductCode".
                    asWhereSegments.Add( _
                        "[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If

            Next

            ' Create WHERE clause
            If (asWhereSegments.Count > 0) Then
                ' An empty parameter list gives no WHERE, so the whole table is read on
                ' scConnection.
                strSql &= " WHERE " & Join(asWhereSegments.ToArray, " AND ")
            End If

            ' Create SqlCommand object based on SQL string
            Using scmCommand As New SqlCommand(strSql, scConnection)

                ' Set command timeout
                scmCommand.CommandTimeout = 30

                ' Add parameters
                scmCommand.Parameters.AddRange(aspParams)

                ' Create SqlDataAdapter object based on the SqlCommand object
                Using sdaAdapter As New SqlDataAdapter(scmCommand)

                    ' Fill the dataset
                    sdaAdapter.Fill(dsDataSet, "PosSpecialProducts")

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbPosSpecialProducts.Fill: Error retrieving data from table ""PosSpecialProducts"": " & ex.Message, ex)

        End Try

    End Sub

    ' Fills a dataset with data from table "PosSpecialProducts" using a SqlConnection and base sort order
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                               ByVal strOrderBy As String, _
                               ByVal scConnection As SqlConnection, _
                               ByVal ParamArray aspParams() As SqlParameter)

        ' Equality filter plus strOrderBy, appended verbatim, on the caller's connection.
        Try

            ' Declare local variables
            Dim asWhereSegments As New List(Of String)
            Dim aspParam As SqlParameter
            Dim strSql As String

            ' Initialize SQL string
            strSql = "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], [SpecialProductQuantity] FROM [PosSpecialProducts]"

            ' Loop through each parameter
            For Each aspParam In aspParams

                ' Make sure parameter names are valid
                If (Not aspParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    ' The column name is the parameter name with its '@' removed.
                    asWhereSegments.Add( _
                        "[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If

            Next

            ' Create WHERE clause
            If (asWhereSegments.Count > 0) Then
                ' The WHERE clause has to be in place before the ORDER BY is appended.
                strSql &= " WHERE " & Join(asWhereSegments.ToArray, " AND ")
            End If

            ' Create SORT clause
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create SqlCommand object based on SQL string
            Using scmCommand As New SqlCommand(strSql, scConnection)

                ' Set command timeout
                scmCommand.CommandTimeout = 30

                ' Add parameters
                scmCommand.Parameters.AddRange(aspParams)

                ' Create SqlDataAdapter object based on the SqlCommand object
                Using sdaAdapter As New SqlDataAdapter(scmCommand)

                    ' Fill the dataset
                    sdaAdapter.Fill(dsDataSet, "PosSpecialProducts")

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbPosSpecialProducts.Fill: Error retrieving data from table ""PosSpecialProducts"": " & ex.Message, ex)

        End Try

    End Sub

    ' Fills a dataset with data from table "PosSpecialProducts" using a SqlConnection and 'like' where clause
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
                               ByVal scConnection As SqlConnection, _
                               ByVal ParamArray aspParams() As SqlParameter)

        ' String values use LIKE and the rest use =, as in FillLike, on the caller's
        ' connection.
        Try

            ' Declare local variables
            Dim asWhereSegments As New List(Of String)
            Dim aspParam As SqlParameter
            Dim strSql As String

            ' Initialize SQL string
            strSql = "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], [SpecialProductQuantity] FROM [PosSpecialProducts]"

            ' Loop through each parameter
            For Each aspParam In aspParams

                ' Make sure parameter names are valid
                If (Not aspParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else

                    ' Check for wildcards and adjust SQL accordingly
                    If (TypeOf (aspParam.Value) Is String) Then
                        ' The caller supplies any % or _ in the value. None are added here.
                        asWhereSegments.Add( _
                            "[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                    Else
                        ' DBNull takes this branch and matches no row under the default null
                        ' handling.
                        asWhereSegments.Add( _
                            "[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                    End If

                End If

            Next

            ' Create WHERE clause
            If (asWhereSegments.Count > 0) Then
                strSql &= " WHERE " & Join(asWhereSegments.ToArray, " AND ")
            End If

            ' Create SqlCommand object based on SQL string
            Using scmCommand As New SqlCommand(strSql, scConnection)

                ' Set command timeout
                scmCommand.CommandTimeout = 30

                ' Add parameters
                scmCommand.Parameters.AddRange(aspParams)

                ' Create SqlDataAdapter object based on the SqlCommand object
                Using sdaAdapter As New SqlDataAdapter(scmCommand)

                    ' Fill the dataset
                    sdaAdapter.Fill(dsDataSet, "PosSpecialProducts")

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbPosSpecialProducts.Fill: Error retrieving data from table ""PosSpecialProducts"": " & ex.Message, ex)

        End Try

    End Sub

    ' Fills a dataset with data from table "PosSpecialProducts" using a SqlConnection and 'like' where clause and base sort order
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
                                   ByVal strOrderBy As String, _
                                   ByVal scConnection As SqlConnection, _
                                   ByVal ParamArray aspParams() As SqlParameter)

        ' The LIKE and = filter plus strOrderBy, on the caller's connection.
        Try

            ' Declare local variables
            Dim asWhereSegments As New List(Of String)
            Dim aspParam As SqlParameter
            Dim strSql As String

            ' Initialize SQL string
            strSql = "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], [SpecialProductQuantity] FROM [PosSpecialProducts]"

            ' Loop through each parameter
            For Each aspParam In aspParams

                ' Make sure parameter names are valid
                If (Not aspParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else

                    ' Check for wildcards and adjust SQL accordingly
                    If (TypeOf (aspParam.Value) Is String) Then
                        ' The value's runtime type, not its SqlDbType, selects LIKE.
                        asWhereSegments.Add( _
                            "[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                    Else
                        ' Every non-string value is compared with =.
                        asWhereSegments.Add( _
                            "[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                    End If

                End If

            Next

            ' Create WHERE clause
            If (asWhereSegments.Count > 0) Then
                strSql &= " WHERE " & Join(asWhereSegments.ToArray, " AND ")
            End If

            ' Create SORT clause
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create SqlCommand object based on SQL string
            Using scmCommand As New SqlCommand(strSql, scConnection)

                ' Set command timeout
                scmCommand.CommandTimeout = 30

                ' Add parameters
                scmCommand.Parameters.AddRange(aspParams)

                ' Create SqlDataAdapter object based on the SqlCommand object
                Using sdaAdapter As New SqlDataAdapter(scmCommand)

                    ' Fill the dataset
                    sdaAdapter.Fill(dsDataSet, "PosSpecialProducts")

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbPosSpecialProducts.Fill: Error retrieving data from table ""PosSpecialProducts"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#Region "Fill - 6 Param with Primary Keys"

    ' Fills a dataset with data from table "PosSpecialProducts" using a SqlConnection based on primary keys
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                           ByVal scConnection As SqlConnection, _
                           ByVal guidSpecialProductID As Guid)

        ' Key lookup on the caller's connection. The connection's state is left as it was
        ' found.
        Try

            ' Declare local variables
            Dim strSql As String

            ' Initialize SQL string
            strSql = "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], [SpecialProductQuantity] FROM [PosSpecialProducts] WHERE [SpecialProductID] = @SpecialProductID"

            ' Create SqlCommand object based on SQL string
            Using scmCommand As New SqlCommand(strSql, scConnection)

                ' Set command timeout
                scmCommand.CommandTimeout = 30

                ' Add parameters
                scmCommand.Parameters.AddWithValue("@SpecialProductID", guidSpecialProductID)

                ' Create SqlDataAdapter object based on the SqlCommand object
                Using sdaAdapter As New SqlDataAdapter(scmCommand)

                    ' Fill the dataset
                    sdaAdapter.Fill(dsDataSet, "PosSpecialProducts")

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbPosSpecialProducts.Fill: Error retrieving data from table ""PosSpecialProducts"": " & ex.Message, ex)

        End Try

    End Sub

    ' Fills a dataset with data from table "PosSpecialProducts" using a SqlConnection based on primary keys and base sort order
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                               ByVal strOrderBy As String, _
                               ByVal scConnection As SqlConnection, _
                               ByVal guidSpecialProductID As Guid)

        ' Key lookup plus strOrderBy, on the caller's connection. An empty strOrderBy leaves
        ' the rows unsorted.
        Try

            ' Declare local variables
            Dim strSql As String

            ' Initialize SQL string
            strSql = "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], [SpecialProductQuantity] FROM [PosSpecialProducts] WHERE [SpecialProductID] = @SpecialProductID ORDER BY " & OrderByTerm(strOrderBy)

            ' Create SqlCommand object based on SQL string
            Using scmCommand As New SqlCommand(strSql, scConnection)

                ' Set command timeout
                scmCommand.CommandTimeout = 30

                ' Add parameters
                scmCommand.Parameters.AddWithValue("@SpecialProductID", guidSpecialProductID)

                ' Create SqlDataAdapter object based on the SqlCommand object
                Using sdaAdapter As New SqlDataAdapter(scmCommand)

                    ' Fill the dataset
                    sdaAdapter.Fill(dsDataSet, "PosSpecialProducts")

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbPosSpecialProducts.Fill: Error retrieving data from table ""PosSpecialProducts"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#Region "Fill - 6 Param with Transaction Object"

    ' Fills a dataset with data from table "PosSpecialProducts" using a SqlConnection
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                           ByVal scConnection As SqlConnection, _
                           ByVal stTransaction As SqlTransaction)

        ' The command is enlisted in stTransaction, so it sees that transaction's uncommitted
        ' changes. The transaction must belong to scConnection and still be active, or
        ' SqlCommand rejects it.
        Try

            ' Declare local variables
            Dim strSql As String

            ' Initialize SQL string
            strSql = "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], [SpecialProductQuantity] FROM [PosSpecialProducts]"

            ' Create SqlCommand object based on SQL string
            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)

                ' Set command timeout
                scmCommand.CommandTimeout = 30

                ' Create SqlDataAdapter object based on the SqlCommand object
                Using sdaAdapter As New SqlDataAdapter(scmCommand)

                    ' Fill the dataset
                    sdaAdapter.Fill(dsDataSet, "PosSpecialProducts")

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbPosSpecialProducts.Fill: Error retrieving data from table ""PosSpecialProducts"": " & ex.Message, ex)

        End Try

    End Sub

    ' Fills a dataset with data from table "PosSpecialProducts" using a SqlConnection and base sort order
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                               ByVal strOrderBy As String, _
                               ByVal scConnection As SqlConnection, _
                               ByVal stTransaction As SqlTransaction)

        ' Whole-table read inside stTransaction, ordered by strOrderBy as given.
        Try

            ' Declare local variables
            Dim strSql As String

            ' Initialize SQL string
            strSql = "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], [SpecialProductQuantity] FROM [PosSpecialProducts] ORDER BY " & OrderByTerm(strOrderBy)

            ' Create SqlCommand object based on SQL string
            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)

                ' Set command timeout
                scmCommand.CommandTimeout = 30

                ' Create SqlDataAdapter object based on the SqlCommand object
                Using sdaAdapter As New SqlDataAdapter(scmCommand)

                    ' Fill the dataset
                    sdaAdapter.Fill(dsDataSet, "PosSpecialProducts")

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbPosSpecialProducts.Fill: Error retrieving data from table ""PosSpecialProducts"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#Region "Fill - 7 Param with Transaction Object"

    ' Fills a dataset with data from table "PosSpecialProducts" using a SqlConnection
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                           ByVal scConnection As SqlConnection, _
                           ByVal stTransaction As SqlTransaction, _
                           ByVal ParamArray aspParams() As SqlParameter)

        ' Equality filter run inside stTransaction. The transaction must be the live one on
        ' scConnection.
        Try

            ' Declare local variables
            Dim asWhereSegments As New List(Of String)
            Dim aspParam As SqlParameter
            Dim strSql As String

            ' Initialize SQL string
            strSql = "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], [SpecialProductQuantity] FROM [PosSpecialProducts]"

            ' Loop through each parameter
            For Each aspParam In aspParams

                ' Make sure parameter names are valid
                If (Not aspParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    ' The column is taken from the parameter name, e.g.
                    ' "@SpecialProductSpecialID" gives "[SpecialProductSpecialID]".
                    asWhereSegments.Add( _
                        "[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If

            Next

            ' Create WHERE clause
            If (asWhereSegments.Count > 0) Then
                ' Conditions are joined with AND. With no parameters, every row visible to the
                ' transaction is read.
                strSql &= " WHERE " & Join(asWhereSegments.ToArray, " AND ")
            End If

            ' Create SqlCommand object based on SQL string
            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)

                ' Set command timeout
                scmCommand.CommandTimeout = 30

                ' Add parameters
                scmCommand.Parameters.AddRange(aspParams)

                ' Create SqlDataAdapter object based on the SqlCommand object
                Using sdaAdapter As New SqlDataAdapter(scmCommand)

                    ' Fill the dataset
                    sdaAdapter.Fill(dsDataSet, "PosSpecialProducts")

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbPosSpecialProducts.Fill: Error retrieving data from table ""PosSpecialProducts"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#End Region

End Class
