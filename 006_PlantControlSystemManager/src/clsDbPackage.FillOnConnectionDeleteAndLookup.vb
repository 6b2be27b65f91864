' Reads, deletes and looks up rows of the SQL Server Package table through ADO.NET. Its overloads
' differ in whether the caller supplies a connection, a transaction, a single package code or a
' set of SqlParameter filters. Filter overloads turn each parameter name, minus its '@', into a
' column name, join the conditions with AND and then bind the same parameters to the command, so
' every parameter name must match a column. Fill variants load results into the "Package" table of
' the given DataSet, Delete variants run a non-query, and LookupDataRowFromTable searches rows
' already held in memory instead of the database. Every method wraps failures in an
' ApplicationException that keeps the original as its inner exception, except thread aborts, which
' pass through unchanged.
Partial Friend NotInheritable Class clsDbPackage

    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim strSelect As String
            Dim asp As SqlClient.SqlParameter
            Dim liWhere As New List(Of String)
            strSelect = "SELECT [fldPackageCode], [fldPackageDescription], [fldPackageButtonSet], [fldPackageActive], [fldPackageTare] FROM [Package]"
            For Each asp In aspParams
                ' A name without '@' is refused before any SQL is built. The exception thrown here
                ' is caught by the handler below and wrapped again with the method prefix, so
                ' callers see two nested ApplicationExceptions.
                If Not asp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                If TypeOf asp.Value Is String Then
                    ' Trim strips '@' from both ends of the name, so "@fldPackageDescription"
                    ' becomes the column [fldPackageDescription] while the placeholder keeps its
                    ' '@'.
                    liWhere.Add("[" & asp.ParameterName.Trim("@"c) & "] LIKE " & asp.ParameterName)
                Else
                    liWhere.Add("[" & asp.ParameterName.Trim("@"c) & "] = " & asp.ParameterName)
                End If
            Next
            ' Join is only reached when at least one condition exists, so an empty parameter list
            ' never produces a dangling WHERE.
            If liWhere.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(liWhere.ToArray, " AND ")
            End If
            ' Fill opens scConnection itself if it is closed and closes it again afterwards; a
            ' connection that is already open is left open.
            Using dbCommand As New SqlClient.SqlCommand(strSelect, scConnection)
                dbCommand.CommandTimeout = 30
                ' The caller's SqlParameter objects are attached to this command's collection. A
                ' parameter can belong to only one collection, so callers should pass new
                ' instances on each call rather than reuse them.
                dbCommand.Parameters.AddRange(aspParams)
                Using dbAdapter As New SqlClient.SqlDataAdapter(dbCommand)
                    ' Rows are added to the DataSet table named "Package", which is created if it
                    ' is absent. If that table has a primary key, rows with a matching key are
                    ' refreshed instead of added, so repeated calls accumulate rows rather than
                    ' replace them.
                    dbAdapter.Fill(dsDataSet, "Package")
                End Using
            End Using
        Catch e As Threading.ThreadAbortException
            ' A thread abort is rethrown untouched so it is not reported as a data error.
            Throw
        Catch e As Exception
            ' Any other failure, including the missing-'@' check above, is wrapped with the table
            ' name, and the original is kept as InnerException.
            Throw New ApplicationException("clsDbPackage.Fill: " & "Error retrieving data from table ""Package"": " & e.Message, e)
        End Try
    End Sub
    
    ''' <summary>
    ''' Works like FillLike, with strOrderBy appended as the ORDER BY list, for example
    ''' "[fldPackageDescription] ASC". The text goes into the SQL unchanged, so it must be valid
    ''' column syntax; an empty one leaves the rows unsorted.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim strSelect As String
            Dim asp As SqlClient.SqlParameter
            Dim liWhere As New List(Of String)
            strSelect = "SELECT [fldPackageCode], [fldPackageDescription], [fldPackageButtonSet], [fldPackageActive], [fldPackageTare] FROM [Package]"
            For Each asp In aspParams
                If Not asp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                If TypeOf asp.Value Is String Then
                    liWhere.Add("[" & asp.ParameterName.Trim("@"c) & "] LIKE " & asp.ParameterName)
                Else
                    liWhere.Add("[" & asp.ParameterName.Trim("@"c) & "] = " & asp.ParameterName)
                End If
            Next
            If liWhere.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(liWhere.ToArray, " AND ")
            End If
            ' ORDER BY is appended after the WHERE clause, which SQL requires. The text from
            ' OrderByTerm is placed into the statement directly rather than passed as a parameter.
            strSelect = strSelect & " ORDER BY " & OrderByTerm(strOrderBy)
            Using dbCommand As New SqlClient.SqlCommand(strSelect, scConnection)
                dbCommand.CommandTimeout = 30
                dbCommand.Parameters.AddRange(aspParams)
                Using dbAdapter As New SqlClient.SqlDataAdapter(dbCommand)
                    dbAdapter.Fill(dsDataSet, "Package")
                End Using
            End Using
        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbPackage.Fill: " & "Error retrieving data from table ""Package"": " & e.Message, e)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the Package rows whose fldPackageCode equals the given code, on a caller-owned
    ''' connection without a transaction. Because only the code is parameterised, the SQL text is
    ''' the same for every call.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal strfldPackageCode As String)

        Try
            Dim strSelect As String
            strSelect = "SELECT [fldPackageCode], [fldPackageDescription], [fldPackageButtonSet], [fldPackageActive], [fldPackageTare] FROM [Package] WHERE [fldPackageCode] = @fldPackageCode"
            Using dbCommand As New SqlClient.SqlCommand(strSelect, scConnection)
                dbCommand.CommandTimeout = 30
                dbCommand.Parameters.AddWithValue("@fldPackageCode", strfldPackageCode)
                Using dbAdapter As New SqlClient.SqlDataAdapter(dbCommand)
                    dbAdapter.Fill(dsDataSet, "Package")
                End Using
            End Using
        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbPackage.Fill: " & "Error retrieving data from table ""Package"": " & e.Message, e)
        End Try

    End Sub

    ''' <summary>
    ''' Same single-code read as Fill, with the ORDER BY text from OrderByTerm appended after the
    ''' code condition.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal strfldPackageCode As String)

        Try
            Dim strSelect As String
            strSelect = "SELECT [fldPackageCode], [fldPackageDescription], [fldPackageButtonSet], [fldPackageActive], [fldPackageTare] FROM [Package] WHERE [fldPackageCode] = @fldPackageCode" _
            & " ORDER BY " & OrderByTerm(strOrderBy)
            Using dbCommand As New SqlClient.SqlCommand(strSelect, scConnection)
                dbCommand.CommandTimeout = 30
                dbCommand.Parameters.AddWithValue("@fldPackageCode", strfldPackageCode)
                Using dbAdapter As New SqlClient.SqlDataAdapter(dbCommand)
                    dbAdapter.Fill(dsDataSet, "Package")
                End Using
            End Using
        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbPackage.Fill: " & "Error retrieving data from table ""Package"": " & e.Message, e)
        End Try

    End Sub

    ''' <summary>
    ''' Reads the whole Package table inside stTransaction. SqlCommand requires the transaction to
    ''' be passed whenever the connection has a pending local transaction, and that transaction must
    ''' belong to scConnection, or execution fails.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)

        Try
            Dim strSelect As String
            strSelect = "SELECT [fldPackageCode], [fldPackageDescription], [fldPackageButtonSet], [fldPackageActive], [fldPackageTare] FROM [Package]"
            Using dbCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                dbCommand.CommandTimeout = 30
                Using dbAdapter As New SqlClient.SqlDataAdapter(dbCommand)
                    dbAdapter.Fill(dsDataSet, "Package")
                End Using
            End Using
        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbPackage.Fill: " & "Error retrieving data from table ""Package"": " & e.Message, e)
        End Try

    End Sub

    ''' <summary>
    ''' Reads the whole Package table inside stTransaction, sorted by the ORDER BY text that
    ''' OrderByTerm returns.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)

        Try
            Dim strSelect As String
            strSelect = "SELECT [fldPackageCode], [fldPackageDescription], [fldPackageButtonSet], [fldPackageActive], [fldPackageTare] FROM [Package] ORDER BY " & OrderByTerm(strOrderBy)
            Using dbCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                dbCommand.CommandTimeout = 30
                Using dbAdapter As New SqlClient.SqlDataAdapter(dbCommand)
                    dbAdapter.Fill(dsDataSet, "Package")
                End Using
            End Using
        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbPackage.Fill: " & "Error retrieving data from table ""Package"": " & e.Message, e)
        End Try

    End Sub

    ''' <summary>
    ''' Filtered read inside stTransaction. Unlike FillLike, every condition here uses =, even for
    ''' strings, so a value such as "Bag%" matches only that literal text.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim strSelect As String
            Dim asp As SqlClient.SqlParameter
            Dim liWhere As New List(Of String)
            strSelect = "SELECT [fldPackageCode], [fldPackageDescription], [fldPackageButtonSet], [fldPackageActive], [fldPackageTare] FROM [Package]"
            For Each asp In aspParams
                If Not asp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                ' The column name comes from the parameter name with '@' trimmed, so
                ' @fldPackageActive filters [fldPackageActive].
                liWhere.Add("[" & asp.ParameterName.Trim("@"c) & "] = " & asp.ParameterName)
            Next
            If liWhere.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(liWhere.ToArray, " AND ")
            End If
            Using dbCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                dbCommand.CommandTimeout = 30
                dbCommand.Parameters.AddRange(aspParams)
                Using dbAdapter As New SqlClient.SqlDataAdapter(dbCommand)
                    dbAdapter.Fill(dsDataSet, "Package")
                End Using
            End Using
        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbPackage.Fill: " & "Error retrieving data from table ""Package"": " & e.Message, e)
        End Try
    End Sub

    ''' <summary>
    ''' Same equality-only filtered read as the transactional Fill, with ORDER BY added after the
    ''' WHERE clause.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim strSelect As String
            Dim asp As SqlClient.SqlParameter
            Dim liWhere As New List(Of String)
            strSelect = "SELECT [fldPackageCode], [fldPackageDescription], [fldPackageButtonSet], [fldPackageActive], [fldPackageTare] FROM [Package]"
            For Each asp In aspParams
                If Not asp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                liWhere.Add("[" & asp.ParameterName.Trim("@"c) & "] = " & asp.ParameterName)
            Next
            If liWhere.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(liWhere.ToArray, " AND ")
            End If
            ' The sort is always appended, with or without filters, so the statement ends in ORDER
            ' BY even when no WHERE clause was built.
            strSelect = strSelect & " ORDER BY " & OrderByTerm(strOrderBy)
            Using dbCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                dbCommand.CommandTimeout = 30
                dbCommand.Parameters.AddRange(aspParams)
                Using dbAdapter As New SqlClient.SqlDataAdapter(dbCommand)
                    dbAdapter.Fill(dsDataSet, "Package")
                End Using
            End Using
        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbPackage.Fill: " & "Error retrieving data from table ""Package"": " & e.Message, e)
        End Try
    End Sub

    ''' <summary>
    ''' Transactional version of FillLike: String values use LIKE and other values use =, all joined
    ''' with AND, and no parameters means every row is read.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim strSelect As String
            Dim asp As SqlClient.SqlParameter
            Dim liWhere As New List(Of String)
            strSelect = "SELECT [fldPackageCode], [fldPackageDescription], [fldPackageButtonSet], [fldPackageActive], [fldPackageTare] FROM [Package]"
            For Each asp In aspParams
                If Not asp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                If TypeOf asp.Value Is String Then
                    liWhere.Add("[" & asp.ParameterName.Trim("@"c) & "] LIKE " & asp.ParameterName)
                Else
                    liWhere.Add("[" & asp.ParameterName.Trim("@"c) & "] = " & asp.ParameterName)
                End If
            Next
            If liWhere.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(liWhere.ToArray, " AND ")
            End If
            Using dbCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                dbCommand.CommandTimeout = 30
                dbCommand.Parameters.AddRange(aspParams)
                Using dbAdapter As New SqlClient.SqlDataAdapter(dbCommand)
                    dbAdapter.Fill(dsDataSet, "Package")
                End Using
            End Using
        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbPackage.Fill: " & "Error retrieving data from table ""Package"": " & e.Message, e)
        End Try
    End Sub
    
    ''' <summary>
    ''' Transactional LIKE-filtered read with ORDER BY appended after the WHERE clause.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim strSelect As String
            Dim asp As SqlClient.SqlParameter
            Dim liWhere As New List(Of String)
            strSelect = "SELECT [fldPackageCode], [fldPackageDescription], [fldPackageButtonSet], [fldPackageActive], [fldPackageTare] FROM [Package]"
            For Each asp In aspParams
                If Not asp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                If TypeOf asp.Value Is String Then
                    liWhere.Add("[" & asp.ParameterName.Trim("@"c) & "] LIKE " & asp.ParameterName)
                Else
                    liWhere.Add("[" & asp.ParameterName.Trim("@"c) & "] = " & asp.ParameterName)
                End If
            Next
            If liWhere.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(liWhere.ToArray, " AND ")
            End If
            strSelect = strSelect & " ORDER BY " & OrderByTerm(strOrderBy)
            Using dbCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                dbCommand.CommandTimeout = 30
                dbCommand.Parameters.AddRange(aspParams)
                Using dbAdapter As New SqlClient.SqlDataAdapter(dbCommand)
                    dbAdapter.Fill(dsDataSet, "Package")
                End Using
            End Using
        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbPackage.Fill: " & "Error retrieving data from table ""Package"": " & e.Message, e)
        End Try
    End Sub

    ''' <summary>
    ''' Single-code read inside stTransaction, which must belong to scConnection.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal strfldPackageCode As String)

        Try
            Dim strSelect As String
            strSelect = "SELECT [fldPackageCode], [fldPackageDescription], [fldPackageButtonSet], [fldPackageActive], [fldPackageTare] FROM [Package] WHERE [fldPackageCode] = @fldPackageCode"
            Using dbCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                dbCommand.CommandTimeout = 30
                dbCommand.Parameters.AddWithValue("@fldPackageCode", strfldPackageCode)
                Using dbAdapter As New SqlClient.SqlDataAdapter(dbCommand)
                    dbAdapter.Fill(dsDataSet, "Package")
                End Using
            End Using
        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbPackage.Fill: " & "Error retrieving data from table ""Package"": " & e.Message, e)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes by package code on a connection of its own, built from
    ''' modGlobals.Connection.PcsConnectionString and opened here, so it runs outside any caller's
    ''' transaction. The row count from ExecuteNonQuery is discarded, so a code that does not exist
    ''' completes without error.
    ''' </summary>
    Friend Shared Sub Delete(ByVal strfldPackageCode As String)

        Try
            Dim strDelete As String
            strDelete = "DELETE FROM [Package] WHERE [fldPackageCode] = @fldPackageCode"
            Using dbConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' Open is needed here because ExecuteNonQuery, unlike a data adapter's Fill, does
                ' not open the connection itself.
                dbConnection.Open()
                Using dbCommand As New SqlClient.SqlCommand(strDelete, dbConnection)
                    dbCommand.CommandTimeout = 30
                    dbCommand.Parameters.AddWithValue("@fldPackageCode", strfldPackageCode)
                    dbCommand.ExecuteNonQuery()
                End Using
                ' Close runs only on success; if the delete throws, the Using block still disposes
                ' the connection.
                dbConnection.Close()
            End Using
        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbPackage.Delete: " & "Error deleting data from table ""Package"": " & e.Message, e)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes on a connection it opens itself, with every parameter becoming an equality condition
    ''' joined by AND and no LIKE handling, even for strings. With no parameters the statement has
    ''' no WHERE clause and removes every row in Package.
    ''' </summary>
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try
            Dim strDelete As String
            Dim asp As SqlClient.SqlParameter
            Dim liWhere As New List(Of String)
            strDelete = "DELETE FROM [Package]"
            Using dbConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                dbConnection.Open()
                For Each asp In aspParams
                    If Not asp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                    liWhere.Add("[" & asp.ParameterName.Trim("@"c) & "] = " & asp.ParameterName)
                Next
                ' This condition decides between a filtered delete and a delete of the whole
                ' table, so an empty parameter array has that wide effect.
                If liWhere.Count > 0 Then
                    strDelete = strDelete & " WHERE " & Join(liWhere.ToArray, " AND ")
                End If
                Using dbCommand As New SqlClient.SqlCommand(strDelete, dbConnection)
                    dbCommand.CommandTimeout = 30
                    dbCommand.Parameters.AddRange(aspParams)
                    dbCommand.ExecuteNonQuery()
                End Using
                dbConnection.Close()
            End Using
        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbPackage.Delete: " & "Error deleting data from table ""Package"": " & e.Message, e)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes by code on the caller's connection. That connection must already be open, because
    ''' ExecuteNonQuery does not open it, and it is left open afterwards.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal strfldPackageCode As String)
        Try
            Dim strDelete As String
            strDelete = "DELETE FROM [Package] WHERE [fldPackageCode] = @fldPackageCode"
            ' No transaction is given to this command, so the connection must not have a pending
            ' local transaction, or SqlCommand refuses to execute.
            Using dbCommand As New SqlClient.SqlCommand(strDelete, scConnection)
                dbCommand.CommandTimeout = 30
                dbCommand.Parameters.AddWithValue("@fldPackageCode", strfldPackageCode)
                dbCommand.ExecuteNonQuery()
            End Using
        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbPackage.Delete: " & "Error deleting data from table ""Package"": " & e.Message, e)
        End Try
    End Sub

    ''' <summary>
    ''' Equality-filtered delete on the caller's open connection. As in the other filter overloads,
    ''' an empty parameter array deletes all rows.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim strDelete As String
            Dim asp As SqlClient.SqlParameter
            Dim liWhere As New List(Of String)
            strDelete = "DELETE FROM [Package]"
            For Each asp In aspParams
                If Not asp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                liWhere.Add("[" & asp.ParameterName.Trim("@"c) & "] = " & asp.ParameterName)
            Next
            If liWhere.Count > 0 Then
                strDelete = strDelete & " WHERE " & Join(liWhere.ToArray, " AND ")
            End If
            ' The same parameter objects that shaped the WHERE text are bound here, so each
            ' placeholder finds its value by name.
            Using dbCommand As New SqlClient.SqlCommand(strDelete, scConnection)
                dbCommand.CommandTimeout = 30
                dbCommand.Parameters.AddRange(aspParams)
                dbCommand.ExecuteNonQuery()
            End Using
        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbPackage.Delete: " & "Error deleting data from table ""Package"": " & e.Message, e)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes by code as part of stTransaction, so the removal is undone if the caller rolls that
    ''' transaction back.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal strfldPackageCode As String)
        Try
            Dim strDelete As String
            strDelete = "DELETE FROM [Package] WHERE [fldPackageCode] = @fldPackageCode"
            Using dbCommand As New SqlClient.SqlCommand(strDelete, scConnection, stTransaction)
                dbCommand.CommandTimeout = 30
                dbCommand.Parameters.AddWithValue("@fldPackageCode", strfldPackageCode)
                dbCommand.ExecuteNonQuery()
            End Using
        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbPackage.Delete: " & "Error deleting data from table ""Package"": " & e.Message, e)
        End Try
    End Sub

    ''' <summary>
    ''' Equality-filtered delete within stTransaction. The connection must be open and own the
    ''' transaction, and no parameters means every row is removed inside it.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim strDelete As String
            Dim asp As SqlClient.SqlParameter
            Dim liWhere As New List(Of String)
            strDelete = "DELETE FROM [Package]"
            For Each asp In aspParams
                If Not asp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                liWhere.Add("[" & asp.ParameterName.Trim("@"c) & "] = " & asp.ParameterName)
            Next
            ' With no parameters the WHERE clause is skipped, so the whole table is deleted within
            ' the transaction.
            If liWhere.Count > 0 Then
                strDelete = strDelete & " WHERE " & Join(liWhere.ToArray, " AND ")
            End If
            Using dbCommand As New SqlClient.SqlCommand(strDelete, scConnection, stTransaction)
                dbCommand.CommandTimeout = 30
                dbCommand.Parameters.AddRange(aspParams)
                dbCommand.ExecuteNonQuery()
            End Using
        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbPackage.Delete: " & "Error deleting data from table ""Package"": " & e.Message, e)
        End Try
    End Sub

    ''' <summary>
    ''' Finds the first row of an in-memory clsDtPackage that matches every parameter by building a
    ''' DataTable.Select filter expression; the database is not contacted. Each parameter name
    ''' without its leading '@' is used as an unbracketed column name, and each value is written as
    ''' a literal according to its runtime type. Returns Nothing when no row matches, and otherwise
    ''' the first of the rows that Select returns.
    ''' </summary>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtPackage, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrPackage
        Dim liWhere As New List(Of String)
        Try
            For Each sp As SqlClient.SqlParameter In aspParams
                ' Substring(1) below removes only the first character, so this check guarantees
                ' that the character removed is the '@'.
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ElseIf TypeOf sp.Value Is String Then
                    ' Single quotes are doubled for the filter syntax, so the code AB'1 becomes
                    ' fldPackageCode = 'AB''1'.
                    liWhere.Add(sp.ParameterName.Substring(1) & " = '" & CStr(sp.Value).Replace("'", "''") & "'")
                ElseIf TypeOf sp.Value Is Boolean Then
                    liWhere.Add(sp.ParameterName.Substring(1) & " = " & CStr(CBool(sp.Value)))
                ElseIf TypeOf sp.Value Is Date Then
                    ' Dates are written between # signs in invariant month/day/year form with
                    ' seven fractional-second digits, so the result does not depend on the current
                    ' culture.
                    liWhere.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, sp.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", sp.Value))
                ElseIf IsNumeric(sp.Value) Then
                    ' Invariant formatting keeps '.' as the decimal separator, so a value of 2.5
                    ' is written as 2.5 even where the current culture uses a comma.
                    liWhere.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, sp.ParameterName.Substring(1) & " = {0}", sp.Value))
                ElseIf TypeOf sp.Value Is System.Guid Then
                    ' A Guid is written as its standard string form inside single quotes.
                    liWhere.Add(sp.ParameterName.Substring(1) & " = '" & sp.Value.ToString & "'")
                Else
                    ' Any other type, including DBNull, is refused, so a match on a null column
                    ' value cannot be written with this method.
                    Throw New ApplicationException("Cannot select by data type '" & sp.Value.GetType.ToString & "' on field [" & sp.ParameterName.Substring(1) & "]")
                End If
            Next
            ' Conditions are joined with AND, for example fldPackageCode = 'AB''1' AND
            ' fldPackageActive = True.
            Dim tmparr() As clsDrPackage = dtTable.Select(String.Join(" AND ", liWhere.ToArray))
            ' Either a missing or an empty result gives Nothing to the caller; otherwise the first
            ' matching row is returned.
            If tmparr Is Nothing OrElse tmparr.Length = 0 Then
                Return Nothing
            Else
                Return tmparr(0)
            End If
        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            ' Filter syntax errors, unknown column names and the type refusals above all reach the
            ' caller wrapped with this prefix.
            Throw New ApplicationException("clsDbPackage.LookupDataRowFromTable: " & "Error filtering data in table ""Package"": " & e.Message, e)
        End Try
    End Function

End Class
