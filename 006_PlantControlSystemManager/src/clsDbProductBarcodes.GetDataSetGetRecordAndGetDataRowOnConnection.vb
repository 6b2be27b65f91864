' Reads rows of the ProductBarcodes table into the typed clsDsProductBarcodes dataset, a
' clsDtProductBarcodes table or a single clsDrProductBarcodes row, and every method selects the
' same four columns. The dataset methods open and dispose their own connection built from
' modGlobals.Connection.PcsConnectionString. The row and table methods run on a connection the
' caller passes in, and they neither open nor close it themselves. A filter comes either as two
' fixed values matched with equality, or as a ParamArray of SqlParameter whose names also serve as
' column names, each becoming one AND-joined condition; the Like variants compare string values
' with LIKE instead. Every failure other than a thread abort is rethrown as an
' ApplicationException that carries the original exception inside it.
Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsDbProductBarcodes
    'fldProductAltBarcodes, fldProductAltSupplier, fldProductCode, fldProductAltSupplierCode
#Region "Dataset Specific Functions"
    ''' <summary>
    ''' Returns every row whose columns equal the given parameter values. With no parameters the
    ''' query gets no WHERE clause and returns the whole table. Each parameter's name without its
    ''' '@' is used as the column name, so the names must match columns of ProductBarcodes, or the
    ''' server rejects the query.
    ''' </summary>
    Friend Shared Overloads Function GetDataSet(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsProductBarcodes
        Try
            Dim strSql As String
            Dim prm As SqlParameter
            ' Collects one condition per parameter, in the order the parameters were passed; they
            ' are joined with AND after the loop.
            Dim astrWhere As New List(Of String)

            strSql = "" & _
                "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], " & _
                    "[fldProductAltSupplierCode] " & _
                "FROM [ProductBarcodes]"

            For Each prm In aspParams
                ' The leading '@' is required because the same name is both the placeholder and,
                ' once trimmed, the column name. This exception is raised inside the Try, so the
                ' general handler below wraps it again with the method prefix.
                If Not prm.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)

                ' Trim strips '@' from both ends, so "@fldProductCode" becomes "[fldProductCode] =
                ' @fldProductCode". The value itself reaches the server only as a parameter and is
                ' never pasted into the text.
                astrWhere.Add("[" & prm.ParameterName.Trim(New Char() {"@"c}) & "] = " & prm.ParameterName)
            Next

            ' The WHERE keyword is added only when there is at least one condition. With two
            ' parameters the text ends in " WHERE [fldProductCode] = @fldProductCode AND
            ' [fldProductAltSupplier] = @fldProductAltSupplier".
            If astrWhere.Count > 0 Then _
                strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")

            ' The connection is opened here and disposed by the Using block on every exit,
            ' including the Return further down and any exception.
            Using cn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSql, cn)

                    ' The timeout is 30 seconds. A slower query raises a SqlException, which the
                    ' handler below wraps.
                    cm.CommandTimeout = 30

                    ' The caller's own SqlParameter objects are attached to this command. ADO.NET
                    ' lets a parameter belong to only one parameter collection at a time, so
                    ' passing the same instances to a second call raises an error, and that error
                    ' is wrapped below.
                    cm.Parameters.AddRange(aspParams)
                    'Fill the dataset with table
                    Using da As New SqlDataAdapter(cm)
                        Dim myDataset As New clsDsProductBarcodes
                        ' Fill puts the rows into the dataset table named ProductBarcodes and
                        ' creates that table if the typed dataset has none by that name.
                        da.Fill(myDataset, "ProductBarcodes")

                        ' Returning from inside the Using blocks disposes the adapter, command and
                        ' connection first. The dataset stays usable because its rows are already
                        ' loaded into memory.
                        Return myDataset

                    End Using
                End Using
                cn.Close()
            End Using
        Catch ex As ThreadAbortException
            ' A thread abort is rethrown unchanged, so the general handler does not turn it into
            ' an ApplicationException.
            Throw
        Catch ex As Exception
            ' Every other failure is wrapped here: its message is kept in the new text and the
            ' original stays available as InnerException.
            Throw New ApplicationException("clsDbProductBarcodes.GetDataSet: Error retrieving data from table ""ProductBarcodes"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Filters the same way as the ParamArray GetDataSet, then orders the rows by the term
    ''' OrderByTerm builds from strOrderBy. The sort argument comes before the ParamArray because a
    ''' ParamArray must be the last parameter.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsProductBarcodes
        Try
            Dim strSql As String
            Dim prm As SqlParameter
            Dim astrWhere As New List(Of String)

            strSql = "" & _
                "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], " & _
                    "[fldProductAltSupplierCode] " & _
                "FROM [ProductBarcodes]"

            For Each prm In aspParams
                ' The same name check as in GetDataSet applies here, with the same double wrapping
                ' of the exception.
                If Not prm.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)

                astrWhere.Add("[" & prm.ParameterName.Trim(New Char() {"@"c}) & "] = " & prm.ParameterName)
            Next

            If astrWhere.Count > 0 Then _
                strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")

            ' strOrderBy is appended unchanged after the WHERE clause, so it must be a valid ORDER
            ' BY list such as "[fldProductAltSupplier] DESC".
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using cn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSql, cn)

                    cm.CommandTimeout = 30

                    cm.Parameters.AddRange(aspParams)
                    'Fill the dataset with table
                    Using da As New SqlDataAdapter(cm)
                        Dim myDataset As New clsDsProductBarcodes
                        da.Fill(myDataset, "ProductBarcodes")

                        Return myDataset

                    End Using
                End Using
                cn.Close()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            ' This message carries the prefix clsDbProductBarcodes.GetDataSet, the same as the
            ' unsorted overload.
            Throw New ApplicationException("clsDbProductBarcodes.GetDataSet: Error retrieving data from table ""ProductBarcodes"": " & ex.Message, ex)
        End Try
    End Function

    Friend Shared Overloads Function GetDataSetLike(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsProductBarcodes
        Try
            Dim strSql As String
            Dim prm As SqlParameter
            Dim astrWhere As New List(Of String)

            strSql = "" & _
                "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], " & _
                    "[fldProductAltSupplierCode] " & _
                "FROM [ProductBarcodes]"

            For Each prm In aspParams
                If Not prm.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)

                ' The test looks at the runtime type of Value. A parameter whose Value is Nothing
                ' or DBNull.Value is not a String, so it takes the equality branch.
                If TypeOf prm.Value Is String Then
                    astrWhere.Add("[" & prm.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & prm.ParameterName)
                Else
                    astrWhere.Add("[" & prm.ParameterName.Trim(New Char() {"@"c}) & "] = " & prm.ParameterName)
                End If
            Next

            ' A mix of LIKE and = conditions is joined with AND, so every condition must hold for
            ' a row to be returned.
            If astrWhere.Count > 0 Then _
                strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")

            Using cn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSql, cn)

                    cm.CommandTimeout = 30

                    cm.Parameters.AddRange(aspParams)
                    'Fill the dataset with table
                    Using da As New SqlDataAdapter(cm)
                        Dim myDataset As New clsDsProductBarcodes
                        da.Fill(myDataset, "ProductBarcodes")

                        Return myDataset

                    End Using
                End Using
                cn.Close()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductBarcodes.GetDataSet: Error retrieving data from table ""ProductBarcodes"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Combines the LIKE filtering of GetDataSetLike with the ORDER BY of GetDataSetSort; an empty
    ''' ParamArray gives the whole table, sorted.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsProductBarcodes
        Try
            Dim strSql As String
            Dim prm As SqlParameter
            Dim astrWhere As New List(Of String)

            strSql = "" & _
                "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], " & _
                    "[fldProductAltSupplierCode] " & _
                "FROM [ProductBarcodes]"

            For Each prm In aspParams
                If Not prm.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)

                ' String values go to LIKE; all other values go to equality, as in GetDataSetLike.
                If TypeOf prm.Value Is String Then
                    astrWhere.Add("[" & prm.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & prm.ParameterName)
                Else
                    astrWhere.Add("[" & prm.ParameterName.Trim(New Char() {"@"c}) & "] = " & prm.ParameterName)
                End If
            Next

            If astrWhere.Count > 0 Then _
                strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")

            ' It is placed after the WHERE clause, as SQL requires.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using cn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSql, cn)

                    cm.CommandTimeout = 30

                    cm.Parameters.AddRange(aspParams)
                    'Fill the dataset with table
                    Using da As New SqlDataAdapter(cm)
                        Dim myDataset As New clsDsProductBarcodes
                        da.Fill(myDataset, "ProductBarcodes")

                        Return myDataset

                    End Using
                End Using
                cn.Close()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductBarcodes.GetDataSet: Error retrieving data from table ""ProductBarcodes"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Fixed-filter overload: it matches rows where fldProductCode and fldProductAltBarcodes both
    ''' equal the arguments. It has no ParamArray parsing and no name check, so the only errors come
    ''' from the database.
    ''' </summary>
    Friend Shared Overloads Function GetDataSet(ByVal strfldProductCode As String, ByVal lngfldProductAltBarcodes As Long) As clsDsProductBarcodes
        Try
            Dim strSql As String

            strSql = "" & _
                "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], " & _
                    "[fldProductAltSupplierCode] " & _
                "FROM [ProductBarcodes] " & _
                "WHERE [fldProductCode] = @fldProductCode AND [fldProductAltBarcodes] = @fldProductAltBarcodes"

            Using cn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSql, cn)

                    cm.CommandTimeout = 30

                    ' AddWithValue infers the SQL type from the .NET type, so the String is sent
                    ' as NVarChar and the Long as BigInt. A Nothing string leaves the parameter
                    ' without a value, and the server then reports it as not supplied; that error
                    ' is wrapped below.
                    cm.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                    cm.Parameters.AddWithValue("@fldProductAltBarcodes", lngfldProductAltBarcodes)
                    'Fill the dataset with table
                    Using da As New SqlDataAdapter(cm)
                        Dim myDataset As New clsDsProductBarcodes
                        da.Fill(myDataset, "ProductBarcodes")

                        Return myDataset

                    End Using
                End Using
                cn.Close()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductBarcodes.GetDataSet: Error retrieving data from table ""ProductBarcodes"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Here the ORDER BY term is built into the initial string, right after the fixed WHERE clause,
    ''' rather than appended afterwards.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String, ByVal strfldProductCode As String, ByVal lngfldProductAltBarcodes As Long) As clsDsProductBarcodes
        Try
            Dim strSql As String

            strSql = "" & _
                "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], " & _
                    "[fldProductAltSupplierCode] " & _
                "FROM [ProductBarcodes] " & _
                "WHERE [fldProductCode] = @fldProductCode AND [fldProductAltBarcodes] = @fldProductAltBarcodes" & _
                " ORDER BY " & OrderByTerm(strOrderBy)
            Using cn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSql, cn)

                    cm.CommandTimeout = 30

                    cm.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                    cm.Parameters.AddWithValue("@fldProductAltBarcodes", lngfldProductAltBarcodes)
                    'Fill the dataset with table
                    Using da As New SqlDataAdapter(cm)
                        Dim myDataset As New clsDsProductBarcodes
                        da.Fill(myDataset, "ProductBarcodes")

                        Return myDataset

                    End Using
                End Using
                cn.Close()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductBarcodes.GetDataSet: Error retrieving data from table ""ProductBarcodes"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Runs the same query as GetDataSet(String, Long) and returns the whole dataset, not a single
    ''' row. The caller reads the ProductBarcodes rows from it, and there may be none.
    ''' </summary>
    Friend Shared Overloads Function GetRecord(ByVal strfldProductCode As String, ByVal lngfldProductAltBarcodes As Long) As clsDsProductBarcodes
        Try
            Dim strSql As String

            strSql = "" & _
                "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], " & _
                    "[fldProductAltSupplierCode] " & _
                "FROM [ProductBarcodes] " & _
                "WHERE [fldProductCode] = @fldProductCode AND [fldProductAltBarcodes] = @fldProductAltBarcodes"

            Using cn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSql, cn)

                    cm.CommandTimeout = 30

                    cm.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                    cm.Parameters.AddWithValue("@fldProductAltBarcodes", lngfldProductAltBarcodes)
                    'Fill the dataset with table
                    Using da As New SqlDataAdapter(cm)
                        Dim myDataset As New clsDsProductBarcodes
                        da.Fill(myDataset, "ProductBarcodes")

                        Return myDataset

                    End Using
                End Using
                cn.Close()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            ' This prefix names GetRecord, so failures here can be told apart from the GetDataSet
            ' overloads in logs.
            Throw New ApplicationException("clsDbProductBarcodes.GetRecord: Error retrieving data from table ""ProductBarcodes"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Equality filtering from parameter names, identical to the ParamArray GetDataSet apart from
    ''' the error prefix. An empty ParamArray returns the whole table.
    ''' </summary>
    Friend Shared Overloads Function GetRecord(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsProductBarcodes
        Try
            Dim strSql As String
            Dim prm As SqlParameter
            Dim astrWhere As New List(Of String)

            strSql = "" & _
                "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], " & _
                    "[fldProductAltSupplierCode] " & _
                "FROM [ProductBarcodes]"

            For Each prm In aspParams
                If Not prm.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)

                astrWhere.Add("[" & prm.ParameterName.Trim(New Char() {"@"c}) & "] = " & prm.ParameterName)
            Next

            ' With no conditions, every row is returned.
            If astrWhere.Count > 0 Then _
                strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")

            Using cn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSql, cn)

                    cm.CommandTimeout = 30

                    cm.Parameters.AddRange(aspParams)
                    'Fill the dataset with table
                    Using da As New SqlDataAdapter(cm)
                        Dim myDataset As New clsDsProductBarcodes
                        da.Fill(myDataset, "ProductBarcodes")

                        Return myDataset

                    End Using
                End Using
                cn.Close()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductBarcodes.GetRecord: Error retrieving data from table ""ProductBarcodes"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' LIKE filtering for string values, identical to GetDataSetLike apart from the error prefix.
    ''' </summary>
    Friend Shared Overloads Function GetRecordLike(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsProductBarcodes
        Try
            Dim strSql As String
            Dim prm As SqlParameter
            Dim astrWhere As New List(Of String)

            strSql = "" & _
                "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], " & _
                    "[fldProductAltSupplierCode] " & _
                "FROM [ProductBarcodes]"

            For Each prm In aspParams
                If Not prm.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)

                If TypeOf prm.Value Is String Then
                    astrWhere.Add("[" & prm.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & prm.ParameterName)
                Else
                    astrWhere.Add("[" & prm.ParameterName.Trim(New Char() {"@"c}) & "] = " & prm.ParameterName)
                End If
            Next

            If astrWhere.Count > 0 Then _
                strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")

            Using cn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSql, cn)

                    cm.CommandTimeout = 30

                    cm.Parameters.AddRange(aspParams)
                    'Fill the dataset with table
                    Using da As New SqlDataAdapter(cm)
                        Dim myDataset As New clsDsProductBarcodes
                        da.Fill(myDataset, "ProductBarcodes")

                        Return myDataset

                    End Using
                End Using
                cn.Close()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductBarcodes.GetRecord: Error retrieving data from table ""ProductBarcodes"": " & ex.Message, ex)
        End Try
    End Function

#End Region 'Dataset Specific Functions

#Region "Datatable Specific Functions"

    ''' <summary>
    ''' Loads the whole table through the caller's connection and returns its first row, or Nothing
    ''' when the table is empty. Without ORDER BY, SQL Server does not promise which row comes
    ''' first.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrProductBarcodes
        Dim objDrReturn As clsDrProductBarcodes = Nothing

        Try
            Dim strSql As String

            strSql = "" & _
                "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], " & _
                    "[fldProductAltSupplierCode] " & _
                "FROM [ProductBarcodes]"

            ' The command runs on scConnection, which this method does not open or close. If the
            ' connection is closed, SqlDataAdapter.Fill opens it for the fill and closes it again
            ' afterwards.
            Using cm As New SqlCommand(strSql, scConnection)

                cm.CommandTimeout = 30

                Using da As New SqlDataAdapter(cm)
                    Using dt As New clsDtProductBarcodes
                        da.Fill(dt)
                        ' Only the first row is kept; any further rows that were fetched are
                        ' discarded.
                        If dt.Rows.Count > 0 Then _
                            objDrReturn = dt.Rows(0)
                    End Using
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductBarcodes.GetDataRow: Error retrieving data from table ""ProductBarcodes"": " & ex.Message, ex)
        End Try
        ' Nothing means no row was found, so callers must test for it before reading any fields.
        Return objDrReturn
    End Function

    ''' <summary>
    ''' Builds the equality filter from parameter names as GetDataSet does, but runs it on the
    ''' caller's connection and returns only the first matching row, or Nothing.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrProductBarcodes
        Dim objDrReturn As clsDrProductBarcodes = Nothing

        Try
            Dim strSql As String
            Dim prm As SqlParameter
            Dim astrWhere As New List(Of String)

            strSql = "" & _
                "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], " & _
                    "[fldProductAltSupplierCode] " & _
                "FROM [ProductBarcodes]"

            For Each prm In aspParams
                ' The name check and the wrapping are the same as in the dataset methods.
                If Not prm.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
                astrWhere.Add("[" & prm.ParameterName.Trim(New Char() {"@"c}) & "] = " & prm.ParameterName)
            Next

            If astrWhere.Count > 0 Then _
                strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")

            Using cm As New SqlCommand(strSql, scConnection)
                cm.CommandTimeout = 30
                ' These parameter instances become attached to this command's collection, just as
                ' in the dataset methods.
                cm.Parameters.AddRange(aspParams)

                Using da As New SqlDataAdapter(cm)
                    Using dt As New clsDtProductBarcodes
                        da.Fill(dt)
                        If dt.Rows.Count > 0 Then _
                            objDrReturn = dt.Rows(0)
                    End Using
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductBarcodes.GetDataRow: Error retrieving data from table ""ProductBarcodes"": " & ex.Message, ex)
        End Try
        Return objDrReturn
    End Function

    ''' <summary>
    ''' Row-returning counterpart of GetDataSetLike: string values are matched with LIKE, and the
    ''' first row that matches, or Nothing, is returned.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrProductBarcodes
        Dim objDrReturn As clsDrProductBarcodes = Nothing

        Try
            Dim strSql As String
            Dim prm As SqlParameter
            Dim astrWhere As New List(Of String)

            strSql = "" & _
                "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], " & _
                    "[fldProductAltSupplierCode] " & _
                "FROM [ProductBarcodes]"

            For Each prm In aspParams
                If Not prm.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)

                ' A pattern such as "%123" for @fldProductAltSupplierCode can match several rows,
                ' but only the first one returned is kept.
                If TypeOf prm.Value Is String Then
                    astrWhere.Add("[" & prm.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & prm.ParameterName)
                Else
                    astrWhere.Add("[" & prm.ParameterName.Trim(New Char() {"@"c}) & "] = " & prm.ParameterName)
                End If
            Next

            If astrWhere.Count > 0 Then _
                strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")

            Using cm As New SqlCommand(strSql, scConnection)
                cm.CommandTimeout = 30
                cm.Parameters.AddRange(aspParams)

                Using da As New SqlDataAdapter(cm)
                    Using dt As New clsDtProductBarcodes
                        da.Fill(dt)
                        If dt.Rows.Count > 0 Then _
                            objDrReturn = dt.Rows(0)
                    End Using
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductBarcodes.GetDataRow: Error retrieving data from table ""ProductBarcodes"": " & ex.Message, ex)
        End Try
        Return objDrReturn
    End Function

    ''' <summary>
    ''' Looks up a row by fldProductCode and fldProductAltBarcodes together. If several rows match,
    ''' only the first one the server returns is used.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal strfldProductCode As String, ByVal lngfldProductAltBarcodes As Long) As clsDrProductBarcodes
        Dim objDrReturn As clsDrProductBarcodes = Nothing

        Try
            Dim strSql As String

            strSql = "" & _
                "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], " & _
                    "[fldProductAltSupplierCode] " & _
                "FROM [ProductBarcodes] " & _
                "WHERE [fldProductCode] = @fldProductCode AND [fldProductAltBarcodes] = @fldProductAltBarcodes"

            Using cm As New SqlCommand(strSql, scConnection)

                cm.CommandTimeout = 30

                ' The parameter types are inferred as NVarChar and BigInt, as in
                ' GetDataSet(String, Long).
                cm.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                cm.Parameters.AddWithValue("@fldProductAltBarcodes", lngfldProductAltBarcodes)
                Using da As New SqlDataAdapter(cm)
                    Using dt As New clsDtProductBarcodes
                        da.Fill(dt)
                        If dt.Rows.Count > 0 Then _
                            objDrReturn = dt.Rows(0)
                    End Using
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductBarcodes.GetDataRow: Error retrieving data from table ""ProductBarcodes"": " & ex.Message, ex)
        End Try
        Return objDrReturn
    End Function

    ''' <summary>
    ''' Returns all rows of ProductBarcodes in a new clsDtProductBarcodes, using the caller's
    ''' connection. An empty table gives a table with zero rows, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDtProductBarcodes
        Try
            Dim strSql As String

            strSql = "" & _
                "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], " & _
                    "[fldProductAltSupplierCode] " & _
                "FROM [ProductBarcodes]"

            Using cm As New SqlCommand(strSql, scConnection)

                cm.CommandTimeout = 30

                Using da As New SqlDataAdapter(cm)
                    Dim myDataTable As New clsDtProductBarcodes
                    ' Fill matches the result columns to the typed table's columns by their names.
                    da.Fill(myDataTable)
                    Return myDataTable
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductBarcodes.GetDataTable: Error retrieving data from table ""ProductBarcodes"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns all rows ordered by OrderByTerm(strOrderBy). Unlike the GetDataRow methods, the sort
    ''' argument comes before the connection here.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDtProductBarcodes
        Try
            Dim strSql As String

            strSql = "" & _
                "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], " & _
                    "[fldProductAltSupplierCode] " & _
                "FROM [ProductBarcodes]"

            ' There is no WHERE clause here, so ORDER BY follows FROM directly.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cm As New SqlCommand(strSql, scConnection)

                cm.CommandTimeout = 30

                Using da As New SqlDataAdapter(cm)
                    Dim myDataTable As New clsDtProductBarcodes
                    da.Fill(myDataTable)
                    Return myDataTable
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            ' This message carries the prefix GetDataTable, the same as the unsorted GetDataTable.
            Throw New ApplicationException("clsDbProductBarcodes.GetDataTable: Error retrieving data from table ""ProductBarcodes"": " & ex.Message, ex)
        End Try
    End Function

#End Region 'Datatable Specific Functions

End Class
