' Reads rows of the CustomerOEM table into the typed data set, data table and data row classes.
' The shared functions differ only in how the WHERE and ORDER BY text is built and in whether a
' transaction is passed. Each one builds a SELECT of the same three columns, runs it through a
' SqlDataAdapter with a 30-second timeout, and returns the filled typed object. Filters come
' either from one ID bound as @fldCustomerOEMID or from caller-supplied SqlParameters whose names
' become column names, and the Like variants compare string values with LIKE. Sort text always
' passes through CheckOrderBy before it is appended. Failures other than ThreadAbortException
' reach the caller as ApplicationException, with the original kept as the inner exception.
Option Explicit On
Option Strict On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbCustomerOEM

#Region "Public Shared Methods"

    ''' <summary>
    ''' Runs without a transaction, so the connection must not have a pending local transaction,
    ''' because SqlClient refuses a command with no Transaction set in that state. Returns a data
    ''' set even when no row has the ID, with its CustomerOEM table left empty.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal lngfldCustomerOEMID As Long) As clsDsCustomerOEM

        Try
            ' The ID is bound as a parameter rather than joined into the text, so the SQL string
            ' is the same for every ID.
            Dim strSQL As String = "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive] FROM [CustomerOEM] WHERE [fldCustomerOEMID] = @fldCustomerOEMID"
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldCustomerOEMID", lngfldCustomerOEMID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim ds As New clsDsCustomerOEM
                    ' Fill opens the connection if it is closed and closes it again afterwards,
                    ' and an already open connection stays open. The rows go into the data set's
                    ' table named CustomerOEM.
                    sdaAdapter.Fill(ds, "CustomerOEM")
                    Return ds
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown unchanged so that a thread abort is not wrapped into ApplicationException
            ' by the general handler below.
            Throw
        Catch ex As Exception
            ' Any other failure is wrapped with the original as InnerException, so callers get one
            ' exception type with the method and table named in the message.
            Throw New ApplicationException("clsDbCustomerOEM.GetDataSet: " & _
                "Error retrieving data from table ""CustomerOEM"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Same single-ID query as GetDataSet, with a validated ORDER BY appended. The sort applies
    ''' only to the rows that match the one ID.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngfldCustomerOEMID As Long) As clsDsCustomerOEM

        Try
            ' CheckOrderBy runs inside the Try, so a rejected sort reaches the caller wrapped as
            ' ApplicationException. Example: "fldCustomerOEMDescription DESC" gives ... WHERE
            ' [fldCustomerOEMID] = @fldCustomerOEMID ORDER BY fldCustomerOEMDescription DESC.
            Dim strSQL As String = "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive] FROM [CustomerOEM] WHERE [fldCustomerOEMID] = @fldCustomerOEMID ORDER BY " & CheckOrderBy(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldCustomerOEMID", lngfldCustomerOEMID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim ds As New clsDsCustomerOEM
                    sdaAdapter.Fill(ds, "CustomerOEM")
                    Return ds
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomerOEM.GetDataSet: " & _
                "Error retrieving data from table ""CustomerOEM"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns the same query and data set shape as GetDataSet, for one ID and without a
    ''' transaction.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal lngfldCustomerOEMID As Long) As clsDsCustomerOEM

        Try
            Dim strSQL As String = "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive] FROM [CustomerOEM] WHERE [fldCustomerOEMID] = @fldCustomerOEMID"
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldCustomerOEMID", lngfldCustomerOEMID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim ds As New clsDsCustomerOEM
                    sdaAdapter.Fill(ds, "CustomerOEM")
                    Return ds
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomerOEM.GetRecord: " & _
                "Error retrieving data from table ""CustomerOEM"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Builds an equality filter from any number of parameters, each named after a column with a
    ''' leading @. With no parameters the WHERE is left off and every row is returned.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsCustomerOEM

        Try
            Dim lstClauses As New List(Of String)
            Dim strSQL As String = "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive] FROM [CustomerOEM]"
            For Each spParam As SqlParameter In aspParams
                ' The name must start with @ because the same text becomes the placeholder in the
                ' clause. The check throws before any SQL is built.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim removes @ from both ends to get the column name. Example:
                ' @fldCustomerOEMActive with value True gives [fldCustomerOEMActive] =
                ' @fldCustomerOEMActive.
                lstClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If lstClauses.Count > 0 Then
                ' Clauses are joined with AND, so a row must match every parameter. Two parameters
                ' give WHERE [a] = @a AND [b] = @b.
                strSQL &= " WHERE " & Join(lstClauses.ToArray, " AND ")
            End If
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' The caller's own SqlParameter objects are attached to this command and supply
                ' the values for the placeholders built above.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim ds As New clsDsCustomerOEM
                    sdaAdapter.Fill(ds, "CustomerOEM")
                    Return ds
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomerOEM.GetRecord: " & _
                "Error retrieving data from table ""CustomerOEM"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Like GetRecord, except that each string-valued parameter is compared with LIKE. The caller
    ''' puts any % or _ wildcards in the value itself, because nothing is added here.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsCustomerOEM

        Try
            Dim lstClauses As New List(Of String)
            Dim strSQL As String = "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive] FROM [CustomerOEM]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The choice depends on the runtime type of Value: a String gets LIKE, and
                ' anything else, including DBNull or Nothing, gets =. Example:
                ' @fldCustomerOEMDescription = "Ac%" gives [fldCustomerOEMDescription] LIKE
                ' @fldCustomerOEMDescription, which matches descriptions starting with Ac.
                If TypeOf spParam.Value Is String Then
                    lstClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(lstClauses.ToArray, " AND ")
            End If
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim ds As New clsDsCustomerOEM
                    sdaAdapter.Fill(ds, "CustomerOEM")
                    Return ds
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomerOEM.GetRecord: " & _
                "Error retrieving data from table ""CustomerOEM"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Reads the whole table inside the given transaction and returns only the first row the server
    ''' sends, or Nothing when the table is empty. With no ORDER BY, SQL does not fix which row
    ''' comes first.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDbCustomerOEM.clsDrCustomerOEM

        Dim drCustomerOEM As clsDbCustomerOEM.clsDrCustomerOEM = Nothing
        Try
            Dim strSQL As String = "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive] FROM [CustomerOEM]"
            ' The transaction must belong to this connection. Passing it lets the read see the
            ' transaction's own uncommitted changes and meets SqlClient's rule for connections
            ' with a pending transaction.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtCustomerOEM As New clsDbCustomerOEM.clsDtCustomerOEM
                        ' Fill without a table name targets the typed data table directly, and the
                        ' DirectCast below relies on that table producing clsDrCustomerOEM rows.
                        sdaAdapter.Fill(dtCustomerOEM)
                        ' Rows after the first are discarded. An empty result leaves drCustomerOEM
                        ' as Nothing, which is what the caller receives.
                        If dtCustomerOEM.Rows.Count > 0 Then
                            drCustomerOEM = DirectCast(dtCustomerOEM.Rows(0), clsDbCustomerOEM.clsDrCustomerOEM)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomerOEM.GetDataRow: " & _
                "Error retrieving data from table ""CustomerOEM"": " & ex.Message, ex)
        End Try
        ' Returned after the Try, so the found case and the Nothing case share one exit.
        Return drCustomerOEM

    End Function

    ''' <summary>
    ''' Equality filter built from parameters as in GetRecord, but run inside the transaction.
    ''' Returns only the first matching row, or Nothing.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDbCustomerOEM.clsDrCustomerOEM

        Dim drCustomerOEM As clsDbCustomerOEM.clsDrCustomerOEM = Nothing
        Try
            Dim lstClauses As New List(Of String)
            Dim strSQL As String = "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive] FROM [CustomerOEM]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If lstClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(lstClauses.ToArray, " AND ")
            End If
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtCustomerOEM As New clsDbCustomerOEM.clsDtCustomerOEM
                        sdaAdapter.Fill(dtCustomerOEM)
                        If dtCustomerOEM.Rows.Count > 0 Then
                            drCustomerOEM = DirectCast(dtCustomerOEM.Rows(0), clsDbCustomerOEM.clsDrCustomerOEM)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomerOEM.GetDataRow: " & _
                "Error retrieving data from table ""CustomerOEM"": " & ex.Message, ex)
        End Try
        Return drCustomerOEM

    End Function

    ''' <summary>
    ''' Combines the LIKE rule of GetRecordLike with the first-row result of GetDataRow. A wildcard
    ''' pattern can match many rows, and only the first one returned is kept.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDbCustomerOEM.clsDrCustomerOEM

        Dim drCustomerOEM As clsDbCustomerOEM.clsDrCustomerOEM = Nothing
        Try
            Dim lstClauses As New List(Of String)
            Dim strSQL As String = "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive] FROM [CustomerOEM]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    lstClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(lstClauses.ToArray, " AND ")
            End If
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtCustomerOEM As New clsDbCustomerOEM.clsDtCustomerOEM
                        sdaAdapter.Fill(dtCustomerOEM)
                        If dtCustomerOEM.Rows.Count > 0 Then
                            drCustomerOEM = DirectCast(dtCustomerOEM.Rows(0), clsDbCustomerOEM.clsDrCustomerOEM)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomerOEM.GetDataRow: " & _
                "Error retrieving data from table ""CustomerOEM"": " & ex.Message, ex)
        End Try
        Return drCustomerOEM

    End Function

    ''' <summary>
    ''' Looks up one ID inside the transaction and returns Nothing when no row has that ID.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldCustomerOEMID As Long) As clsDbCustomerOEM.clsDrCustomerOEM

        Dim drCustomerOEM As clsDbCustomerOEM.clsDrCustomerOEM = Nothing
        Try
            Dim strSQL As String = "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive] FROM [CustomerOEM] WHERE [fldCustomerOEMID] = @fldCustomerOEMID"
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldCustomerOEMID", lngfldCustomerOEMID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtCustomerOEM As New clsDbCustomerOEM.clsDtCustomerOEM
                        sdaAdapter.Fill(dtCustomerOEM)
                        If dtCustomerOEM.Rows.Count > 0 Then
                            drCustomerOEM = DirectCast(dtCustomerOEM.Rows(0), clsDbCustomerOEM.clsDrCustomerOEM)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomerOEM.GetDataRow: " & _
                "Error retrieving data from table ""CustomerOEM"": " & ex.Message, ex)
        End Try
        Return drCustomerOEM

    End Function

    ''' <summary>
    ''' Returns every row of the table, read inside the transaction. An empty table gives an empty
    ''' data table, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDbCustomerOEM.clsDtCustomerOEM

        Try
            Dim strSQL As String = "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive] FROM [CustomerOEM]"
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dt As New clsDbCustomerOEM.clsDtCustomerOEM
                    sdaAdapter.Fill(dt)
                    Return dt
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomerOEM.GetDataTable: " & _
                "Error retrieving data from table ""CustomerOEM"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns all rows in the validated order, read inside the transaction.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDbCustomerOEM.clsDtCustomerOEM

        Try
            ' There is no WHERE here, so ORDER BY follows the table name directly.
            Dim strSQL As String = "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive] FROM [CustomerOEM] ORDER BY " & CheckOrderBy(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dt As New clsDbCustomerOEM.clsDtCustomerOEM
                    sdaAdapter.Fill(dt)
                    Return dt
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomerOEM.GetDataTable: " & _
                "Error retrieving data from table ""CustomerOEM"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns all rows that match every parameter by equality, inside the transaction. With no
    ''' parameters it returns all rows.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDbCustomerOEM.clsDtCustomerOEM

        Try
            Dim lstClauses As New List(Of String)
            Dim strSQL As String = "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive] FROM [CustomerOEM]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If lstClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(lstClauses.ToArray, " AND ")
            End If
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dt As New clsDbCustomerOEM.clsDtCustomerOEM
                    sdaAdapter.Fill(dt)
                    Return dt
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomerOEM.GetDataTable: " & _
                "Error retrieving data from table ""CustomerOEM"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Same as the previous GetDataTable, with the sort appended after the filter.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDbCustomerOEM.clsDtCustomerOEM

        Try
            Dim lstClauses As New List(Of String)
            Dim strSQL As String = "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive] FROM [CustomerOEM]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If lstClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(lstClauses.ToArray, " AND ")
            End If
            ' ORDER BY is added only after the WHERE text is complete, because SQL requires WHERE
            ' to come first. The validation also throws for a sort that is Nothing or empty.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dt As New clsDbCustomerOEM.clsDtCustomerOEM
                    sdaAdapter.Fill(dt)
                    Return dt
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomerOEM.GetDataTable: " & _
                "Error retrieving data from table ""CustomerOEM"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns all rows that match the parameters, with strings compared by LIKE and other values
    ''' by =, inside the transaction.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDbCustomerOEM.clsDtCustomerOEM

        Try
            Dim lstClauses As New List(Of String)
            Dim strSQL As String = "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive] FROM [CustomerOEM]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    lstClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(lstClauses.ToArray, " AND ")
            End If
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dt As New clsDbCustomerOEM.clsDtCustomerOEM
                    sdaAdapter.Fill(dt)
                    Return dt
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomerOEM.GetDataTable: " & _
                "Error retrieving data from table ""CustomerOEM"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Applies the LIKE filter of GetDataTableLike, then a validated ORDER BY.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDbCustomerOEM.clsDtCustomerOEM

        Try
            Dim lstClauses As New List(Of String)
            Dim strSQL As String = "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive] FROM [CustomerOEM]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    lstClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(lstClauses.ToArray, " AND ")
            End If
            ' Example: parameters @fldCustomerOEMDescription = "%A%" and @fldCustomerOEMActive =
            ' True with sort "fldCustomerOEMDescription" give WHERE [fldCustomerOEMDescription]
            ' LIKE @fldCustomerOEMDescription AND [fldCustomerOEMActive] = @fldCustomerOEMActive
            ' ORDER BY fldCustomerOEMDescription.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dt As New clsDbCustomerOEM.clsDtCustomerOEM
                    sdaAdapter.Fill(dt)
                    Return dt
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomerOEM.GetDataTable: " & _
                "Error retrieving data from table ""CustomerOEM"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region "Private Shared Methods"

    ' Accepts only a comma-separated list of the table's columns, each with an optional ASC or DESC.
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String

        ' The allowed names are this table's three columns. A name is matched case-insensitively
        ' after square brackets are stripped from it.
        Dim astrColumns() As String = {"fldCustomerOEMID", "fldCustomerOEMDescription", "fldCustomerOEMActive"}
        ' Nothing is treated as an empty string, and an empty string splits into one part with no
        ' words. So a missing sort, a doubled comma or a trailing comma all throw.
        For Each strPart As String In If(strOrderBy, "").Split(","c)
            Dim astrWords() As String = strPart.Trim.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            ' Each part must be one word (a column) or two words (a column, then ASC or DESC in
            ' any case). Example: "[fldCustomerOEMID] desc, fldCustomerOEMActive" passes.
            ' "fldCustomerOEMID DESC NULLS" fails on word count, and "Name" fails the column
            ' check.
            If astrWords.Length < 1 OrElse astrWords.Length > 2 OrElse _
                Not astrColumns.Contains(astrWords(0).Trim("["c, "]"c), StringComparer.OrdinalIgnoreCase) OrElse _
                (astrWords.Length = 2 AndAlso Not (New String() {"ASC", "DESC"}).Contains(astrWords(1).ToUpperInvariant)) Then
                ' The message carries the whole rejected text, and callers wrap it again with
                ' their own method name.
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
        Next
        ' The input is returned unchanged rather than rebuilt, so its brackets, case and spacing
        ' reach the SQL exactly as they were validated.
        Return strOrderBy

    End Function

#End Region

End Class
