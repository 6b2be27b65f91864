' Reads and updates rows of the HideCompany table through ADO.NET. Both Update overloads run on a
' connection and transaction that the caller supplies, so committing or rolling back is left to
' the caller. One writes every column from a typed row, and the other writes only the columns
' named by the parameters it is given. The GetDataRow and GetDataRowLike functions each open their
' own connection from modGlobals.Connection.PcsConnectionString, fill a clsDtHideCompany table and
' return its first row, or Nothing if no row matched. Every method lets ThreadAbortException
' through unchanged and wraps any other failure in an ApplicationException that keeps the original
' as its inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbHideCompany

    ''' <summary>
    ''' Overwrites every stored column of the row whose fldHideCompanyID equals the ID held in
    ''' drRow, taking each value from drRow through the FieldName constants. Weight tiers 2 to 9
    ''' carry Min, Max and Price, while tiers 1 and 10 carry only Min and Price, so the SET list and
    ''' the parameters below follow that same shape.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SQLTransaction, ByVal drRow As clsDrHideCompany)
        Try
            ' Only fixed text goes into the SQL, and every value travels as a parameter. The SET
            ' list and the Parameters.Add calls below must stay in step. A placeholder with no
            ' matching parameter makes SQL Server reject the statement for an undeclared variable,
            ' and that error reaches the caller wrapped by the catch below.
            Dim strSql As String = "UPDATE [HideCompany] " & _
                "SET [fldHideCompanyCode] = @fldHideCompanyCode" & _
                    ", [fldHideCompanyName] = @fldHideCompanyName" & _
                    ", [fldHideCompanyAddress] = @fldHideCompanyAddress" & _
                    ", [fldHideCompanyCity] = @fldHideCompanyCity" & _
                    ", [fldHideCompanyState] = @fldHideCompanyState" & _
                    ", [fldHideCompanyPostcode] = @fldHideCompanyPostcode" & _
                    ", [fldHideCompanyTel] = @fldHideCompanyTel" & _
                    ", [fldHideCompanyFax] = @fldHideCompanyFax" & _
                    ", [fldHideCompanyEmail] = @fldHideCompanyEmail" & _
                    ", [fldHideCompanyWeb] = @fldHideCompanyWeb" & _
                    ", [fldHideCompanyABN] = @fldHideCompanyABN" & _
                    ", [fldHideCompanyContact1] = @fldHideCompanyContact1" & _
                    ", [fldHideCompanyContact2] = @fldHideCompanyContact2" & _
                    ", [fldHideCompanyActive] = @fldHideCompanyActive" & _
                    ", [fldHideCompanyWeight1Min] = @fldHideCompanyWeight1Min" & _
                    ", [fldHideCompanyWeight1Price] = @fldHideCompanyWeight1Price" & _
                    ", [fldHideCompanyWeight2Min] = @fldHideCompanyWeight2Min" & _
                    ", [fldHideCompanyWeight2Max] = @fldHideCompanyWeight2Max" & _
                    ", [fldHideCompanyWeight2Price] = @fldHideCompanyWeight2Price" & _
                    ", [fldHideCompanyWeight3Min] = @fldHideCompanyWeight3Min" & _
                    ", [fldHideCompanyWeight3Max] = @fldHideCompanyWeight3Max" & _
                    ", [fldHideCompanyWeight3Price] = @fldHideCompanyWeight3Price" & _
                    ", [fldHideCompanyWeight4Min] = @fldHideCompanyWeight4Min" & _
                    ", [fldHideCompanyWeight4Max] = @fldHideCompanyWeight4Max" & _
                    ", [fldHideCompanyWeight4Price] = @fldHideCompanyWeight4Price" & _
                    ", [fldHideCompanyWeight5Min] = @fldHideCompanyWeight5Min" & _
                    ", [fldHideCompanyWeight5Max] = @fldHideCompanyWeight5Max" & _
                    ", [fldHideCompanyWeight5Price] = @fldHideCompanyWeight5Price" & _
                    ", [fldHideCompanyWeight6Min] = @fldHideCompanyWeight6Min" & _
                    ", [fldHideCompanyWeight6Max] = @fldHideCompanyWeight6Max" & _
                    ", [fldHideCompanyWeight6Price] = @fldHideCompanyWeight6Price" & _
                    ", [fldHideCompanyWeight7Min] = @fldHideCompanyWeight7Min" & _
                    ", [fldHideCompanyWeight7Max] = @fldHideCompanyWeight7Max" & _
                    ", [fldHideCompanyWeight7Price] = @fldHideCompanyWeight7Price" & _
                    ", [fldHideCompanyWeight8Min] = @fldHideCompanyWeight8Min" & _
                    ", [fldHideCompanyWeight8Max] = @fldHideCompanyWeight8Max" & _
                    ", [fldHideCompanyWeight8Price] = @fldHideCompanyWeight8Price" & _
                    ", [fldHideCompanyWeight9Min] = @fldHideCompanyWeight9Min" & _
                    ", [fldHideCompanyWeight9Max] = @fldHideCompanyWeight9Max" & _
                    ", [fldHideCompanyWeight9Price] = @fldHideCompanyWeight9Price" & _
                    ", [fldHideCompanyWeight10Min] = @fldHideCompanyWeight10Min" & _
                    ", [fldHideCompanyWeight10Price] = @fldHideCompanyWeight10Price" & _
                " WHERE [fldHideCompanyID] = @fldHideCompanyID"
            ' The command is given the caller's transaction because ADO.NET refuses to run a
            ' command on a connection with a pending local transaction unless the command is
            ' enlisted in it.
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                ' The timeout is in seconds. If it expires, the resulting SqlException is wrapped
                ' by the generic catch like any other failure.
                scCommand.CommandTimeout = 30

                ' The key is sent as BigInt and drives the WHERE clause. Values are read from
                ' drRow as Object, so a DBNull column value is sent to the server as NULL.
                scCommand.Parameters.Add("@fldHideCompanyID", SqlDbType.BigInt).Value = drRow(FieldNamefldHideCompanyID)
                ' The text columns are declared VarChar without a size, so the provider sizes each
                ' parameter from the length of the value it is given.
                scCommand.Parameters.Add("@fldHideCompanyCode", SqlDbType.VarChar).Value = _
                    drRow(FieldNamefldHideCompanyCode)
                scCommand.Parameters.Add("@fldHideCompanyName", SqlDbType.VarChar).Value = _
                    drRow(FieldNamefldHideCompanyName)
                scCommand.Parameters.Add("@fldHideCompanyAddress", SqlDbType.VarChar).Value = _
                    drRow(FieldNamefldHideCompanyAddress)
                scCommand.Parameters.Add("@fldHideCompanyCity", SqlDbType.VarChar).Value = _
                    drRow(FieldNamefldHideCompanyCity)
                scCommand.Parameters.Add("@fldHideCompanyState", SqlDbType.VarChar).Value = _
                    drRow(FieldNamefldHideCompanyState)
                scCommand.Parameters.Add("@fldHideCompanyPostcode", SqlDbType.VarChar).Value = _
                    drRow(FieldNamefldHideCompanyPostcode)
                scCommand.Parameters.Add("@fldHideCompanyTel", SqlDbType.VarChar).Value = _
                    drRow(FieldNamefldHideCompanyTel)
                scCommand.Parameters.Add("@fldHideCompanyFax", SqlDbType.VarChar).Value = _
                    drRow(FieldNamefldHideCompanyFax)
                scCommand.Parameters.Add("@fldHideCompanyEmail", SqlDbType.VarChar).Value = _
                    drRow(FieldNamefldHideCompanyEmail)
                scCommand.Parameters.Add("@fldHideCompanyWeb", SqlDbType.VarChar).Value = _
                    drRow(FieldNamefldHideCompanyWeb)
                scCommand.Parameters.Add("@fldHideCompanyABN", SqlDbType.VarChar).Value = _
                    drRow(FieldNamefldHideCompanyABN)
                scCommand.Parameters.Add("@fldHideCompanyContact1", SqlDbType.VarChar).Value = _
                    drRow(FieldNamefldHideCompanyContact1)
                scCommand.Parameters.Add("@fldHideCompanyContact2", SqlDbType.VarChar).Value = _
                    drRow(FieldNamefldHideCompanyContact2)
                ' The active flag is sent as Bit, so the row value must be a Boolean or DBNull.
                scCommand.Parameters.Add("@fldHideCompanyActive", SqlDbType.Bit).Value = _
                    drRow(FieldNamefldHideCompanyActive)
                ' All weight bounds and prices are sent as Money, so the row values must convert
                ' to Decimal. For example, a Min of 12.5 is stored as 12.5000.
                scCommand.Parameters.Add("@fldHideCompanyWeight1Min", SqlDbType.Money).Value = _
                    drRow(FieldNamefldHideCompanyWeight1Min)
                scCommand.Parameters.Add("@fldHideCompanyWeight1Price", SqlDbType.Money).Value = _
                    drRow(FieldNamefldHideCompanyWeight1Price)
                scCommand.Parameters.Add("@fldHideCompanyWeight2Min", SqlDbType.Money).Value = _
                    drRow(FieldNamefldHideCompanyWeight2Min)
                scCommand.Parameters.Add("@fldHideCompanyWeight2Max", SqlDbType.Money).Value = _
                    drRow(FieldNamefldHideCompanyWeight2Max)
                scCommand.Parameters.Add("@fldHideCompanyWeight2Price", SqlDbType.Money).Value = _
                    drRow(FieldNamefldHideCompanyWeight2Price)
                scCommand.Parameters.Add("@fldHideCompanyWeight3Min", SqlDbType.Money).Value = _
                    drRow(FieldNamefldHideCompanyWeight3Min)
                scCommand.Parameters.Add("@fldHideCompanyWeight3Max", SqlDbType.Money).Value = _
                    drRow(FieldNamefldHideCompanyWeight3Max)
                scCommand.Parameters.Add("@fldHideCompanyWeight3Price", SqlDbType.Money).Value = _
                    drRow(FieldNamefldHideCompanyWeight3Price)
                scCommand.Parameters.Add("@fldHideCompanyWeight4Min", SqlDbType.Money).Value = _
                    drRow(FieldNamefldHideCompanyWeight4Min)
                scCommand.Parameters.Add("@fldHideCompanyWeight4Max", SqlDbType.Money).Value = _
                    drRow(FieldNamefldHideCompanyWeight4Max)
                scCommand.Parameters.Add("@fldHideCompanyWeight4Price", SqlDbType.Money).Value = _
                    drRow(FieldNamefldHideCompanyWeight4Price)
                scCommand.Parameters.Add("@fldHideCompanyWeight5Min", SqlDbType.Money).Value = _
                    drRow(FieldNamefldHideCompanyWeight5Min)
                scCommand.Parameters.Add("@fldHideCompanyWeight5Max", SqlDbType.Money).Value = _
                    drRow(FieldNamefldHideCompanyWeight5Max)
                scCommand.Parameters.Add("@fldHideCompanyWeight5Price", SqlDbType.Money).Value = _
                    drRow(FieldNamefldHideCompanyWeight5Price)
                scCommand.Parameters.Add("@fldHideCompanyWeight6Min", SqlDbType.Money).Value = _
                    drRow(FieldNamefldHideCompanyWeight6Min)
                scCommand.Parameters.Add("@fldHideCompanyWeight6Max", SqlDbType.Money).Value = _
                    drRow(FieldNamefldHideCompanyWeight6Max)
                scCommand.Parameters.Add("@fldHideCompanyWeight6Price", SqlDbType.Money).Value = _
                    drRow(FieldNamefldHideCompanyWeight6Price)
                scCommand.Parameters.Add("@fldHideCompanyWeight7Min", SqlDbType.Money).Value = _
                    drRow(FieldNamefldHideCompanyWeight7Min)
                scCommand.Parameters.Add("@fldHideCompanyWeight7Max", SqlDbType.Money).Value = _
                    drRow(FieldNamefldHideCompanyWeight7Max)
                scCommand.Parameters.Add("@fldHideCompanyWeight7Price", SqlDbType.Money).Value = _
                    drRow(FieldNamefldHideCompanyWeight7Price)
                scCommand.Parameters.Add("@fldHideCompanyWeight8Min", SqlDbType.Money).Value = _
                    drRow(FieldNamefldHideCompanyWeight8Min)
                scCommand.Parameters.Add("@fldHideCompanyWeight8Max", SqlDbType.Money).Value = _
                    drRow(FieldNamefldHideCompanyWeight8Max)
                scCommand.Parameters.Add("@fldHideCompanyWeight8Price", SqlDbType.Money).Value = _
                    drRow(FieldNamefldHideCompanyWeight8Price)
                scCommand.Parameters.Add("@fldHideCompanyWeight9Min", SqlDbType.Money).Value = _
                    drRow(FieldNamefldHideCompanyWeight9Min)
                scCommand.Parameters.Add("@fldHideCompanyWeight9Max", SqlDbType.Money).Value = _
                    drRow(FieldNamefldHideCompanyWeight9Max)
                scCommand.Parameters.Add("@fldHideCompanyWeight9Price", SqlDbType.Money).Value = _
                    drRow(FieldNamefldHideCompanyWeight9Price)
                scCommand.Parameters.Add("@fldHideCompanyWeight10Min", SqlDbType.Money).Value = _
                    drRow(FieldNamefldHideCompanyWeight10Min)
                scCommand.Parameters.Add("@fldHideCompanyWeight10Price", SqlDbType.Money).Value = _
                    drRow(FieldNamefldHideCompanyWeight10Price)

                ' The affected-row count is discarded. An ID that matches no row therefore changes
                ' nothing and raises no error.
                scCommand.ExecuteNonQuery()
            End Using

        Catch Exc As System.Threading.ThreadAbortException
            ' This catch must stay ahead of the System.Exception catch. Otherwise a thread abort
            ' would be wrapped in an ApplicationException instead of propagating as itself.
            Throw
        Catch Exc As System.Exception
            ' The message is prefixed with the method and table names, and the original exception
            ' is kept as InnerException so its stack trace and SQL error details survive.
            Throw New System.ApplicationException( _
                "clsDbHideCompany.Update: " & _
                "Error updating record in table ""HideCompany"": " & Exc.Message, Exc)
        End Try
    End Sub


    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SQLTransaction, ByVal lngfldHideCompanyID As Long, ByVal ParamArray aspParams() As SqlParameter)
        Dim strSql As String
        Dim lstrSet As New List(Of String)

        Try
            For Each spParam As SqlParameter In aspParams
                ' This check runs inside the Try. Its ApplicationException is therefore caught by
                ' the generic catch and rethrown wrapped with the Update prefix.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' TrimStart removes every leading '@', so "@@x" also maps to column [x]. The
                    ' remaining name is placed in brackets exactly as the caller spelled it, so it
                    ' must be an existing column of HideCompany.
                    lstrSet.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' If aspParams is empty, nothing follows SET and the server rejects the statement. The
            ' caller then sees the wrapped ApplicationException.
            strSql = "UPDATE [HideCompany] " & _
                "SET " & String.Join(", ", lstrSet.ToArray()) & " " & _
                "WHERE [fldHideCompanyID] = @fldHideCompanyID"
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.Add("@fldHideCompanyID", SqlDbType.BigInt).Value = lngfldHideCompanyID
                ' The caller's SqlParameter objects are attached directly. ADO.NET lets a
                ' parameter belong to only one collection, so each call needs parameters that are
                ' not already attached to another command.
                scCommand.Parameters.AddRange(aspParams)

                scCommand.ExecuteNonQuery()
            End Using

        Catch Exc As System.Threading.ThreadAbortException
            Throw
        Catch Exc As System.Exception
            Throw New System.ApplicationException( _
                "clsDbHideCompany.Update: " & _
                "Error updating record in table ""HideCompany"": " & Exc.Message, Exc)
        End Try
    End Sub


    ''' <summary>
    ''' Unfiltered read. Every row of HideCompany is loaded but only the first is returned, and with
    ''' no ORDER BY the server decides which row comes first. The method runs on its own connection,
    ''' outside any transaction a caller may hold open for Update.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsDrHideCompany
        Dim drRow As clsDrHideCompany
        drRow = Nothing

        Try
            Dim strSql As String
            ' The selected columns match the ones Update writes, plus the key. Fill matches result
            ' columns to table columns by name, so this list and clsDtHideCompany must keep the
            ' same column names.
            strSql = "SELECT [fldHideCompanyID], [fldHideCompanyCode], [fldHideCompanyName], [fldHideCompanyAddress], [fldHideCompanyCity], [fldHideCompanyState], [fldHideCompanyPostcode], [fldHideCompanyTel], [fldHideCompanyFax], [fldHideCompanyEmail], [fldHideCompanyWeb], [fldHideCompanyABN], [fldHideCompanyContact1], [fldHideCompanyContact2], [fldHideCompanyActive], [fldHideCompanyWeight1Min], [fldHideCompanyWeight1Price], [fldHideCompanyWeight2Min], [fldHideCompanyWeight2Max], [fldHideCompanyWeight2Price], [fldHideCompanyWeight3Min], [fldHideCompanyWeight3Max], [fldHideCompanyWeight3Price], [fldHideCompanyWeight4Min], [fldHideCompanyWeight4Max], [fldHideCompanyWeight4Price], [fldHideCompanyWeight5Min], [fldHideCompanyWeight5Max], [fldHideCompanyWeight5Price], [fldHideCompanyWeight6Min], [fldHideCompanyWeight6Max], [fldHideCompanyWeight6Price], [fldHideCompanyWeight7Min], [fldHideCompanyWeight7Max], [fldHideCompanyWeight7Price], [fldHideCompanyWeight8Min], [fldHideCompanyWeight8Max], [fldHideCompanyWeight8Price], [fldHideCompanyWeight9Min], [fldHideCompanyWeight9Max], [fldHideCompanyWeight9Price], [fldHideCompanyWeight10Min], [fldHideCompanyWeight10Price] " & _
                "FROM [HideCompany]"
            ' Each Using releases its object even when an exception is thrown, so the connection
            ' is closed on every path.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30

                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        ' The cast below assumes the typed table creates its rows as
                        ' clsDrHideCompany, which the CType conversion relies on.
                        Using dtTable As New clsDtHideCompany
                            sdaAdapter.Fill(dtTable)

                            ' When the query returns no rows, drRow stays Nothing, and callers
                            ' must test for that before reading fields.
                            If dtTable.Rows.Count > 0 Then
                                'Only copy the first row.
                                drRow = CType(dtTable.Rows(0), clsDrHideCompany)
                            End If
                        End Using
                    End Using
                End Using

                ' The connection is closed explicitly here, and the Using block's Dispose would
                ' also close it on any path that skips this line.
                scConnection.Close()
            End Using

        Catch Exc As System.Threading.ThreadAbortException
            Throw
        Catch Exc As System.Exception
            Throw New System.ApplicationException( _
                "clsDbHideCompany.GetDataRow: " & _
                "Error retrieving data from table ""HideCompany"": " & Exc.Message, Exc)
        End Try

        Return drRow
    End Function

    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDrHideCompany
        Dim drRow As clsDrHideCompany
        drRow = Nothing

        Try
            Dim strSql As String
            Dim lstrWhere As New List(Of String)

            strSql = "SELECT [fldHideCompanyID], [fldHideCompanyCode], [fldHideCompanyName], [fldHideCompanyAddress], [fldHideCompanyCity], [fldHideCompanyState], [fldHideCompanyPostcode], [fldHideCompanyTel], [fldHideCompanyFax], [fldHideCompanyEmail], [fldHideCompanyWeb], [fldHideCompanyABN], [fldHideCompanyContact1], [fldHideCompanyContact2], [fldHideCompanyActive], [fldHideCompanyWeight1Min], [fldHideCompanyWeight1Price], [fldHideCompanyWeight2Min], [fldHideCompanyWeight2Max], [fldHideCompanyWeight2Price], [fldHideCompanyWeight3Min], [fldHideCompanyWeight3Max], [fldHideCompanyWeight3Price], [fldHideCompanyWeight4Min], [fldHideCompanyWeight4Max], [fldHideCompanyWeight4Price], [fldHideCompanyWeight5Min], [fldHideCompanyWeight5Max], [fldHideCompanyWeight5Price], [fldHideCompanyWeight6Min], [fldHideCompanyWeight6Max], [fldHideCompanyWeight6Price], [fldHideCompanyWeight7Min], [fldHideCompanyWeight7Max], [fldHideCompanyWeight7Price], [fldHideCompanyWeight8Min], [fldHideCompanyWeight8Max], [fldHideCompanyWeight8Price], [fldHideCompanyWeight9Min], [fldHideCompanyWeight9Max], [fldHideCompanyWeight9Price], [fldHideCompanyWeight10Min], [fldHideCompanyWeight10Price] " & _
                "FROM [HideCompany]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Trim removes '@' from both ends of the name, whereas the partial Update only
                    ' strips leading ones.
                    lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstrWhere.Count > 0 Then
                ' Join here is the Visual Basic string function, so two parameters give "[a] = @a
                ' AND [b] = @b" and a row must satisfy every condition. Under the default
                ' ANSI_NULLS setting, a DBNull value compared with '=' matches no row.
                strSql &= " WHERE " & Join(lstrWhere.ToArray(), " AND ")
            End If

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The same parameter objects whose names built the WHERE clause are attached
                    ' here. As in the partial Update, they must not already belong to another
                    ' command.
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        Using dtTable As New clsDtHideCompany
                            sdaAdapter.Fill(dtTable)

                            If dtTable.Rows.Count > 0 Then
                                'Only copy the first row.
                                drRow = CType(dtTable.Rows(0), clsDrHideCompany)
                            End If
                        End Using
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch Exc As System.Threading.ThreadAbortException
            Throw
        Catch Exc As System.Exception
            Throw New System.ApplicationException( _
                "clsDbHideCompany.GetDataRow: " & _
                "Error retrieving data from table ""HideCompany"": " & Exc.Message, Exc)
        End Try

        Return drRow
    End Function

    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDrHideCompany
        Dim drRow As clsDrHideCompany
        drRow = Nothing

        Try
            Dim strSql As String
            Dim lstrWhere As New List(Of String)

            strSql = "SELECT [fldHideCompanyID], [fldHideCompanyCode], [fldHideCompanyName], [fldHideCompanyAddress], [fldHideCompanyCity], [fldHideCompanyState], [fldHideCompanyPostcode], [fldHideCompanyTel], [fldHideCompanyFax], [fldHideCompanyEmail], [fldHideCompanyWeb], [fldHideCompanyABN], [fldHideCompanyContact1], [fldHideCompanyContact2], [fldHideCompanyActive], [fldHideCompanyWeight1Min], [fldHideCompanyWeight1Price], [fldHideCompanyWeight2Min], [fldHideCompanyWeight2Max], [fldHideCompanyWeight2Price], [fldHideCompanyWeight3Min], [fldHideCompanyWeight3Max], [fldHideCompanyWeight3Price], [fldHideCompanyWeight4Min], [fldHideCompanyWeight4Max], [fldHideCompanyWeight4Price], [fldHideCompanyWeight5Min], [fldHideCompanyWeight5Max], [fldHideCompanyWeight5Price], [fldHideCompanyWeight6Min], [fldHideCompanyWeight6Max], [fldHideCompanyWeight6Price], [fldHideCompanyWeight7Min], [fldHideCompanyWeight7Max], [fldHideCompanyWeight7Price], [fldHideCompanyWeight8Min], [fldHideCompanyWeight8Max], [fldHideCompanyWeight8Price], [fldHideCompanyWeight9Min], [fldHideCompanyWeight9Max], [fldHideCompanyWeight9Price], [fldHideCompanyWeight10Min], [fldHideCompanyWeight10Price] " & _
                "FROM [HideCompany]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf TypeOf spParam.Value Is String Then
                    lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstrWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstrWhere.ToArray(), " AND ")
            End If

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        Using dtTable As New clsDtHideCompany
                            sdaAdapter.Fill(dtTable)

                            If dtTable.Rows.Count > 0 Then
                                'Only copy the first row.
                                drRow = CType(dtTable.Rows(0), clsDrHideCompany)
                            End If
                        End Using
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch Exc As System.Threading.ThreadAbortException
            Throw
        Catch Exc As System.Exception
            Throw New System.ApplicationException( _
                "clsDbHideCompany.GetDataRow: " & _
                "Error retrieving data from table ""HideCompany"": " & Exc.Message, Exc)
        End Try

        Return drRow
    End Function

    ''' <summary>
    ''' Reads by key. It returns the first row whose fldHideCompanyID equals the argument, or
    ''' Nothing when no row has that ID.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal lngfldHideCompanyID As Long) As clsDrHideCompany
        Dim drRow As clsDrHideCompany
        drRow = Nothing

        Try
            Dim strSql As String
            strSql = "SELECT [fldHideCompanyID], [fldHideCompanyCode], [fldHideCompanyName], [fldHideCompanyAddress], [fldHideCompanyCity], [fldHideCompanyState], [fldHideCompanyPostcode], [fldHideCompanyTel], [fldHideCompanyFax], [fldHideCompanyEmail], [fldHideCompanyWeb], [fldHideCompanyABN], [fldHideCompanyContact1], [fldHideCompanyContact2], [fldHideCompanyActive], [fldHideCompanyWeight1Min], [fldHideCompanyWeight1Price], [fldHideCompanyWeight2Min], [fldHideCompanyWeight2Max], [fldHideCompanyWeight2Price], [fldHideCompanyWeight3Min], [fldHideCompanyWeight3Max], [fldHideCompanyWeight3Price], [fldHideCompanyWeight4Min], [fldHideCompanyWeight4Max], [fldHideCompanyWeight4Price], [fldHideCompanyWeight5Min], [fldHideCompanyWeight5Max], [fldHideCompanyWeight5Price], [fldHideCompanyWeight6Min], [fldHideCompanyWeight6Max], [fldHideCompanyWeight6Price], [fldHideCompanyWeight7Min], [fldHideCompanyWeight7Max], [fldHideCompanyWeight7Price], [fldHideCompanyWeight8Min], [fldHideCompanyWeight8Max], [fldHideCompanyWeight8Price], [fldHideCompanyWeight9Min], [fldHideCompanyWeight9Max], [fldHideCompanyWeight9Price], [fldHideCompanyWeight10Min], [fldHideCompanyWeight10Price] " & _
                "FROM [HideCompany] " & _
                "WHERE [fldHideCompanyID] = @fldHideCompanyID"
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30

                    ' AddWithValue infers the parameter type from the Long argument, which gives
                    ' BigInt, the same type the Update methods declare explicitly for this key.
                    scCommand.Parameters.AddWithValue("@fldHideCompanyID", lngfldHideCompanyID)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        Using dtTable As New clsDtHideCompany
                            sdaAdapter.Fill(dtTable)

                            If dtTable.Rows.Count > 0 Then
                                'Only copy the first row.
                                drRow = CType(dtTable.Rows(0), clsDrHideCompany)
                            End If
                        End Using
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch Exc As System.Threading.ThreadAbortException
            Throw
        Catch Exc As System.Exception
            Throw New System.ApplicationException( _
                "clsDbHideCompany.GetDataRow: " & _
                "Error retrieving data from table ""HideCompany"": " & Exc.Message, Exc)
        End Try

        Return drRow
    End Function

End Class
