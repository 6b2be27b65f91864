' Reads rows of the Producer table into a DataSet through ADO.NET. All methods share one column
' list, and the overloads differ in how they filter rows, sort them and get a connection. The
' filtering overloads turn each SqlParameter's name into a column test and join the tests with
' AND, so the caller picks the columns by how it names the parameters; the Like variants use LIKE
' for string values and equality for everything else. The sort overloads append an ORDER BY built
' by OrderByTerm after any WHERE. Overloads without a connection argument open and dispose their
' own from modGlobals.Connection.PcsConnectionString, the rest run on the caller's connection, and
' GetRecordLike also runs on the caller's transaction.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbProducer

    ''' <summary>
    ''' Runs a pattern search on the caller's connection inside the caller's transaction and returns
    ''' a new clsDsProducer holding the matching rows. The connection is neither opened nor closed
    ''' here, so its state stays the caller's responsibility.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsProducer

        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            ' Collects one test per parameter; they are joined with AND below, so a row must pass
            ' every test to be returned.
            Dim aswhere As New List(Of String)

            strSql = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer]"

            ' Zero parameters leave the list empty, so no WHERE is added and every row of the
            ' table comes back.
            For Each spParam In aspParams
                ' The column name comes from the parameter name, so each name must be '@' followed
                ' by an exact column name. This check runs before any database call, and the
                ' exception it raises is caught by the Catch below and wrapped again, so callers
                ' find it as the inner exception.
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw (New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName))
                End If
                ' Only values whose runtime type is String get LIKE, and the caller supplies any
                ' wildcards: a value of "Smi%" for @fldProducerName matches names starting with
                ' Smi. A Nothing value is not a String, so it takes the equality branch.
                If (TypeOf spParam.Value Is String) Then
                    ' Trim strips '@' from both ends, so "@fldProducerCode" becomes the bracketed
                    ' column [fldProducerCode], while the untrimmed name stays as the placeholder
                    ' that the parameter binds to.
                    aswhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aswhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next spParam

            If (aswhere.Count > 0) Then
                ' Example: @fldProducerState = "NSW" and @fldProducerActive = True give WHERE
                ' [fldProducerState] LIKE @fldProducerState AND [fldProducerActive] =
                ' @fldProducerActive.
                strSql = strSql & " WHERE " & Join(aswhere.ToArray, " AND ")
            End If

            ' Passing stTransaction enlists the command in the caller's transaction, which
            ' SqlClient requires when the connection has a pending local transaction; without it
            ' execution fails.
            Using cmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                ' The timeout is in seconds.
                cmCommand.CommandTimeout = 30
                ' The caller's own parameter objects are added, not copies, so their values travel
                ' as typed parameters rather than as SQL text; the same objects cannot join
                ' another command's collection while this one still holds them.
                cmCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmCommand)
                    ' The result is created before Fill, so a call that matches no row still
                    ' returns a data set, not Nothing.
                    GetRecordLike = New clsDsProducer
                    ' Fill adds the rows to the table named Producer in the returned data set,
                    ' creating that table if it does not exist.
                    daAdapter.Fill(GetRecordLike, "Producer")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts are rethrown as they are, so they are not hidden inside the wrapper
            ' below.
            Throw
        Catch ex As Exception
            ' Wrapping keeps ex as InnerException, so the provider's error details, and the
            ' exception from the '@' check, stay reachable.
            Throw (New ApplicationException("clsDbProducer.GetRecord: Error retrieving data from table ""Producer"": " & ex.Message, ex))
        End Try
    End Function

    ''' <summary>
    ''' Loads every Producer row, unfiltered and unsorted, into dsDataSet's Producer table over a
    ''' connection opened just for this call. Fill adds rows rather than replacing the table, so two
    ''' calls on the same data set give duplicate rows unless the table has a primary key, in which
    ''' case matching rows are updated.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)

        Try
            Dim strSql As String

            strSql = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer]"

            ' This method owns the connection: it is opened here and disposed by Using even when
            ' the fill throws.
            Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()

                Using cmCommand As New SqlCommand(strSql, cnConnection)
                    cmCommand.CommandTimeout = 30
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        ' "Producer" names the DataTable the rows land in, and the adapter creates
                        ' it if the data set lacks one.
                        daAdapter.Fill(dsDataSet, "Producer")
                    End Using
                End Using
                ' Closing here returns the connection to the pool at once; if Fill throws, this
                ' line is skipped and the Using block still closes it.
                cnConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw (New ApplicationException("clsDbProducer.Fill: Error retrieving data from table ""Producer"": " & ex.Message, ex))
        End Try
    End Sub 'Fill

    ''' <summary>
    ''' Works like the parameterless Fill but sorts the rows; the ORDER BY follows FROM directly
    ''' because no WHERE is built.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)

        Try
            Dim strSql As String

            strSql = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer]"
            ' strOrderBy goes into the SQL as raw text, not as a parameter, so it must be a valid
            ' ORDER BY list such as "[fldProducerName] DESC".
            strSql = strSql & " ORDER BY " & OrderByTerm(strOrderBy)

            Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()

                Using cmCommand As New SqlCommand(strSql, cnConnection)
                    cmCommand.CommandTimeout = 30
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        daAdapter.Fill(dsDataSet, "Producer")
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw (New ApplicationException("clsDbProducer.Fill: Error retrieving data from table ""Producer"": " & ex.Message, ex))
        End Try
    End Sub 'FillSort

    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim aswhere As New List(Of String)

            strSql = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer]"

            For Each spParam In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw (New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName))
                End If
                ' Unlike FillLike, strings are compared with =, so "Smi%" matches only a value
                ' stored exactly as Smi%.
                aswhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam

            If (aswhere.Count > 0) Then
                strSql = strSql & " WHERE " & Join(aswhere.ToArray, " AND ")
            End If

            Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()

                Using cmCommand As New SqlCommand(strSql, cnConnection)
                    cmCommand.CommandTimeout = 30
                    ' The parameters are added after the SQL text is built; the placeholders in
                    ' the WHERE are the same names, so each one binds to its own value.
                    cmCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        daAdapter.Fill(dsDataSet, "Producer")
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw (New ApplicationException("clsDbProducer.Fill: Error retrieving data from table ""Producer"": " & ex.Message, ex))
        End Try
    End Sub 'Fill

    ''' <summary>
    ''' Equality filter plus sorting over its own connection. The ORDER BY must come after the
    ''' WHERE, because SQL rejects the reverse order.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim aswhere As New List(Of String)

            strSql = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer]"

            For Each spParam In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw (New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName))
                End If
                aswhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam

            If (aswhere.Count > 0) Then
                strSql = strSql & " WHERE " & Join(aswhere.ToArray, " AND ")
            End If
            ' With no parameters this gives SELECT ... FROM [Producer] ORDER BY ..., so the sort
            ' still applies to all rows.
            strSql = strSql & " ORDER BY " & OrderByTerm(strOrderBy)

            Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()

                Using cmCommand As New SqlCommand(strSql, cnConnection)
                    cmCommand.CommandTimeout = 30
                    cmCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        daAdapter.Fill(dsDataSet, "Producer")
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw (New ApplicationException("clsDbProducer.Fill: Error retrieving data from table ""Producer"": " & ex.Message, ex))
        End Try
    End Sub 'FillSort

    ''' <summary>
    ''' Pattern search over its own connection: string-valued parameters get LIKE and all others get
    ''' equality, as in GetRecordLike, but the rows go into the caller's data set instead of a new
    ''' one.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim aswhere As New List(Of String)

            strSql = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer]"

            For Each spParam In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw (New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName))
                End If
                ' A numeric or Boolean value, such as a Long for @fldProducerID, takes the
                ' equality branch, so one call can mix patterns with exact matches.
                If (TypeOf spParam.Value Is String) Then
                    aswhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aswhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next spParam

            If (aswhere.Count > 0) Then
                strSql = strSql & " WHERE " & Join(aswhere.ToArray, " AND ")
            End If

            Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()

                Using cmCommand As New SqlCommand(strSql, cnConnection)
                    cmCommand.CommandTimeout = 30
                    cmCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        daAdapter.Fill(dsDataSet, "Producer")
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw (New ApplicationException("clsDbProducer.Fill: Error retrieving data from table ""Producer"": " & ex.Message, ex))
        End Try
    End Sub 'FillLike

    ''' <summary>
    ''' Pattern search as in FillLike, with the rows sorted by OrderByTerm(strOrderBy) after the
    ''' WHERE clause.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim aswhere As New List(Of String)

            strSql = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer]"

            For Each spParam In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw (New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName))
                End If
                If (TypeOf spParam.Value Is String) Then
                    aswhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aswhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next spParam

            If (aswhere.Count > 0) Then
                strSql = strSql & " WHERE " & Join(aswhere.ToArray, " AND ")
            End If
            strSql = strSql & " ORDER BY " & OrderByTerm(strOrderBy)

            Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()

                Using cmCommand As New SqlCommand(strSql, cnConnection)
                    cmCommand.CommandTimeout = 30
                    cmCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        daAdapter.Fill(dsDataSet, "Producer")
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw (New ApplicationException("clsDbProducer.Fill: Error retrieving data from table ""Producer"": " & ex.Message, ex))
        End Try
    End Sub 'FillLikeSort

    ''' <summary>
    ''' Loads the rows whose fldProducerID equals lngfldProducerID over its own connection; an ID
    ''' with no match adds no rows and raises no error.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal lngfldProducerID As Long)

        Try
            Dim strSql As String

            strSql = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer] WHERE [fldProducerID] = @fldProducerID"

            Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()

                Using cmCommand As New SqlCommand(strSql, cnConnection)
                    cmCommand.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the Long value, which maps to bigint.
                    cmCommand.Parameters.AddWithValue("@fldProducerID", lngfldProducerID)
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        daAdapter.Fill(dsDataSet, "Producer")
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw (New ApplicationException("clsDbProducer.Fill: Error retrieving data from table ""Producer"": " & ex.Message, ex))
        End Try
    End Sub 'Fill

    ''' <summary>
    ''' Single-ID lookup with the ORDER BY appended after the fixed WHERE clause.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal lngfldProducerID As Long)

        Try
            Dim strSql As String

            strSql = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer] WHERE [fldProducerID] = @fldProducerID"
            strSql = strSql & " ORDER BY " & OrderByTerm(strOrderBy)

            Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()

                Using cmCommand As New SqlCommand(strSql, cnConnection)
                    cmCommand.CommandTimeout = 30
                    cmCommand.Parameters.AddWithValue("@fldProducerID", lngfldProducerID)
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        daAdapter.Fill(dsDataSet, "Producer")
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw (New ApplicationException("clsDbProducer.Fill: Error retrieving data from table ""Producer"": " & ex.Message, ex))
        End Try
    End Sub 'FillSort

    ''' <summary>
    ''' Loads all Producer rows over the caller's connection, which is neither opened nor disposed
    ''' here. If that connection is closed, SqlDataAdapter.Fill opens it for the read and closes it
    ''' again; if it is open, Fill leaves it open.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)

        Try
            Dim strSql As String

            strSql = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer]"

            ' No transaction is passed, so execution fails if the caller's connection has an
            ' uncommitted local transaction; GetRecordLike is the variant that takes one.
            Using cmCommand As New SqlCommand(strSql, scConnection)
                cmCommand.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(cmCommand)
                    daAdapter.Fill(dsDataSet, "Producer")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw (New ApplicationException("clsDbProducer.Fill: Error retrieving data from table ""Producer"": " & ex.Message, ex))
        End Try
    End Sub 'Fill

    ''' <summary>
    ''' Unfiltered, sorted fill over the caller's connection; Fill handles the connection's open or
    ''' closed state the same way as in the overload above.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)

        Try
            Dim strSql As String

            strSql = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer]"
            strSql = strSql & " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmCommand As New SqlCommand(strSql, scConnection)
                cmCommand.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(cmCommand)
                    daAdapter.Fill(dsDataSet, "Producer")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw (New ApplicationException("clsDbProducer.Fill: Error retrieving data from table ""Producer"": " & ex.Message, ex))
        End Try
    End Sub 'FillSort

    ''' <summary>
    ''' Equality-filtered fill over the caller's connection, with the WHERE built the same way as in
    ''' the own-connection Fill that takes parameters.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim aswhere As New List(Of String)

            strSql = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer]"

            For Each spParam In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw (New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName))
                End If
                aswhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam

            If (aswhere.Count > 0) Then
                strSql = strSql & " WHERE " & Join(aswhere.ToArray, " AND ")
            End If

            ' The command is disposed at End Using, but the connection is not, because it belongs
            ' to the caller.
            Using cmCommand As New SqlCommand(strSql, scConnection)
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmCommand)
                    daAdapter.Fill(dsDataSet, "Producer")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw (New ApplicationException("clsDbProducer.Fill: Error retrieving data from table ""Producer"": " & ex.Message, ex))
        End Try
    End Sub 'Fill

    ''' <summary>
    ''' Equality filter plus sort over the caller's connection, with the ORDER BY placed after any
    ''' WHERE.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim aswhere As New List(Of String)

            strSql = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer]"

            For Each spParam In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw (New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName))
                End If
                aswhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam

            If (aswhere.Count > 0) Then
                strSql = strSql & " WHERE " & Join(aswhere.ToArray, " AND ")
            End If
            strSql = strSql & " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmCommand As New SqlCommand(strSql, scConnection)
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmCommand)
                    daAdapter.Fill(dsDataSet, "Producer")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw (New ApplicationException("clsDbProducer.Fill: Error retrieving data from table ""Producer"": " & ex.Message, ex))
        End Try
    End Sub 'FillSort

    ''' <summary>
    ''' Pattern search over the caller's connection without a transaction: string values get LIKE
    ''' and all others get equality.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim aswhere As New List(Of String)

            strSql = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer]"

            For Each spParam In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw (New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName))
                End If
                If (TypeOf spParam.Value Is String) Then
                    aswhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aswhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next spParam

            If (aswhere.Count > 0) Then
                strSql = strSql & " WHERE " & Join(aswhere.ToArray, " AND ")
            End If

            ' The rows are added to dsDataSet's Producer table, and the caller keeps the
            ' connection after this returns.
            Using cmCommand As New SqlCommand(strSql, scConnection)
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmCommand)
                    daAdapter.Fill(dsDataSet, "Producer")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The inner exception holds the provider's error, such as an unknown column name taken
            ' from a parameter name.
            Throw (New ApplicationException("clsDbProducer.Fill: Error retrieving data from table ""Producer"": " & ex.Message, ex))
        End Try
    End Sub 'FillLike

End Class
