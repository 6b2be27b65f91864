' Reads and deletes rows of the KnockingBox table through ADO.NET, with overloads for different
' mixes of connection, transaction, key value, filter parameters and sort order. Each read builds
' the same fourteen-column SELECT. Depending on the overload, it adds a WHERE clause built from
' the caller's SqlParameter names and an ORDER BY produced by OrderByTerm. The rows go into the
' DataSet table "KnockingBox". Deletes either open their own connection from
' modGlobals.Connection.PcsConnectionString or run on the caller's connection and transaction.
' Failures other than a thread abort reach the caller as an ApplicationException that keeps the
' original as its inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbKnockingBox

    ''' <summary>
    ''' Filtered read on the caller's connection without a transaction. Each parameter becomes one
    ''' condition: a String value is matched with LIKE and any other value with "=". The conditions
    ''' are joined with AND.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter())
	    Try
		    Dim strCommand As String
		    Dim spParam As SqlParameter
		    Dim lstWheres As New System.Collections.Generic.List(Of String)
		    strCommand = "SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook] FROM [KnockingBox]"
		    For Each spParam In aspParams
			    ' A bad name throws before any SQL runs. The exception is caught by the general
			    ' handler at the end, so the caller sees it wrapped in the retrieval message.
			    If spParam.ParameterName.StartsWith("@") = False Then
				    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
			    End If
			    ' Only a value whose runtime type is String gets LIKE, so wildcards in it take
			    ' effect. For example, "@fldKnockingBoxEarTag" with value "AB%" produces
			    ' "[fldKnockingBoxEarTag] LIKE @fldKnockingBoxEarTag", which matches ear tags
			    ' starting with AB. A number, date, DBNull or Nothing value falls to "=".
			    If TypeOf spParam.Value Is String Then
				    ' The column name is the parameter name with '@' trimmed from both ends, so
				    ' "@fldKnockingBoxSex" becomes "[fldKnockingBoxSex]". Each parameter must
				    ' therefore be named after a KnockingBox column, and the same object also
				    ' supplies the value.
				    lstWheres.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & spParam.ParameterName)
			    Else
				    lstWheres.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
			    End If

		    Next spParam
		    ' With no parameters, no WHERE is added and every row is read. With several
		    ' parameters, a row must meet all of the conditions.
		    If lstWheres.Count > 0 Then
			    strCommand &= " WHERE " & Join(lstWheres.ToArray, " AND ")
		    End If
		    Using scCommand As New SqlCommand(strCommand, scConnection)
			    scCommand.CommandTimeout = 30
			    ' The parameter objects bound here are the ones whose names were written into the
			    ' SQL, so each placeholder gets its value.
			    scCommand.Parameters.AddRange(aspParams)
			    Using sdaAdapter As New SqlDataAdapter(scCommand)
				    ' SqlDataAdapter.Fill opens the connection if it is closed and closes it
				    ' afterwards; an already open connection is left open. Rows are added to the
				    ' "KnockingBox" table of dsDataSet, which is created on the first fill.
				    sdaAdapter.Fill(dsDataSet, "KnockingBox")
			    End Using
		    End Using
	    Catch exception As System.Threading.ThreadAbortException
		    Throw
	    Catch exception As Exception
		    ' The original exception is kept as InnerException, so details such as a
		    ' SqlException's error number remain reachable.
		    Throw New System.ApplicationException("clsDbKnockingBox.Fill: Error retrieving data from table ""KnockingBox"": " & exception.Message, exception)
	    End Try
    End Sub

    ''' <summary>
    ''' Same filtering as FillLike without a transaction, with the sort term appended after the
    ''' WHERE clause.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter())
	    Try
		    Dim strCommand As String
		    Dim spParam As SqlParameter
		    Dim lstWheres As New System.Collections.Generic.List(Of String)
		    strCommand = "SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook] FROM [KnockingBox]"
		    For Each spParam In aspParams
			    If spParam.ParameterName.StartsWith("@") = False Then
				    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
			    End If
			    If TypeOf spParam.Value Is String Then
				    lstWheres.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & spParam.ParameterName)
			    Else
				    lstWheres.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
			    End If

		    Next spParam
		    If lstWheres.Count > 0 Then
			    strCommand &= " WHERE " & Join(lstWheres.ToArray, " AND ")
		    End If
		    ' strOrderBy goes into the SQL as written, without brackets or a parameter. It must be
		    ' a valid ORDER BY list such as "[fldKnockingBoxDateTime] DESC", and an empty string
		    ' leaves the rows unsorted.
		    strCommand &= " ORDER BY " & OrderByTerm(strOrderBy)
		    Using scCommand As New SqlCommand(strCommand, scConnection)
			    scCommand.CommandTimeout = 30
			    scCommand.Parameters.AddRange(aspParams)
			    Using sdaAdapter As New SqlDataAdapter(scCommand)
				    sdaAdapter.Fill(dsDataSet, "KnockingBox")
			    End Using
		    End Using
	    Catch exception As System.Threading.ThreadAbortException
		    Throw
	    Catch exception As Exception
		    Throw New System.ApplicationException("clsDbKnockingBox.Fill: Error retrieving data from table ""KnockingBox"": " & exception.Message, exception)
	    End Try
    End Sub

    ''' <summary>
    ''' Reads the row or rows whose fldKnockingBoxID equals the given key, on the caller's
    ''' connection without a transaction. A key with no matching row leaves the table without new
    ''' rows and raises no error.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal lngfldKnockingBoxID As System.Int64)
	    Try
		    Dim strCommand As String
		    strCommand = "SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook] FROM [KnockingBox] WHERE [fldKnockingBoxID] = @fldKnockingBoxID"
		    Using scCommand As New SqlCommand(strCommand, scConnection)
			    scCommand.CommandTimeout = 30
			    ' AddWithValue infers the SQL type from the Int64 argument, so the key is sent as
			    ' bigint.
			    scCommand.Parameters.AddWithValue("@fldKnockingBoxID", lngfldKnockingBoxID)
			    Using sdaAdapter As New SqlDataAdapter(scCommand)
				    sdaAdapter.Fill(dsDataSet, "KnockingBox")
			    End Using
		    End Using
	    Catch exception As System.Threading.ThreadAbortException
		    Throw
	    Catch exception As Exception
		    Throw New System.ApplicationException("clsDbKnockingBox.Fill: Error retrieving data from table ""KnockingBox"": " & exception.Message, exception)
	    End Try
    End Sub

    ''' <summary>
    ''' Key lookup like Fill by ID, with the sort term appended directly after the fixed WHERE
    ''' clause.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngfldKnockingBoxID As System.Int64)
	    Try
		    Dim strCommand As String
		    strCommand = "SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook] FROM [KnockingBox] WHERE [fldKnockingBoxID] = @fldKnockingBoxID ORDER BY " & OrderByTerm(strOrderBy)
		    Using scCommand As New SqlCommand(strCommand, scConnection)
			    scCommand.CommandTimeout = 30
			    scCommand.Parameters.AddWithValue("@fldKnockingBoxID", lngfldKnockingBoxID)
			    Using sdaAdapter As New SqlDataAdapter(scCommand)
				    sdaAdapter.Fill(dsDataSet, "KnockingBox")
			    End Using
		    End Using
	    Catch exception As System.Threading.ThreadAbortException
		    Throw
	    Catch exception As Exception
		    Throw New System.ApplicationException("clsDbKnockingBox.Fill: Error retrieving data from table ""KnockingBox"": " & exception.Message, exception)
	    End Try
    End Sub

    ''' <summary>
    ''' Reads the whole table inside the caller's transaction. The transaction is passed to the
    ''' command because SqlClient rejects a command on a connection with a pending local transaction
    ''' unless the command carries it.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
	    Try
		    Dim strCommand As String
		    strCommand = "SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook] FROM [KnockingBox]"
		    Using scCommand As New SqlCommand(strCommand, scConnection, stTransaction)
			    scCommand.CommandTimeout = 30
			    Using sdaAdapter As New SqlDataAdapter(scCommand)
				    sdaAdapter.Fill(dsDataSet, "KnockingBox")
			    End Using
		    End Using
	    Catch exception As System.Threading.ThreadAbortException
		    Throw
	    Catch exception As Exception
		    Throw New System.ApplicationException("clsDbKnockingBox.Fill: Error retrieving data from table ""KnockingBox"": " & exception.Message, exception)
	    End Try
    End Sub

    ''' <summary>
    ''' Reads every row inside the caller's transaction, ordered by the term OrderByTerm returns.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
	    Try
		    Dim strCommand As String
		    strCommand = "SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook] FROM [KnockingBox] ORDER BY " & OrderByTerm(strOrderBy)
		    Using scCommand As New SqlCommand(strCommand, scConnection, stTransaction)
			    scCommand.CommandTimeout = 30
			    Using sdaAdapter As New SqlDataAdapter(scCommand)
				    sdaAdapter.Fill(dsDataSet, "KnockingBox")
			    End Using
		    End Using
	    Catch exception As System.Threading.ThreadAbortException
		    Throw
	    Catch exception As Exception
		    Throw New System.ApplicationException("clsDbKnockingBox.Fill: Error retrieving data from table ""KnockingBox"": " & exception.Message, exception)
	    End Try
    End Sub

    ''' <summary>
    ''' Filtered read inside a transaction. Unlike FillLike, every parameter is compared with "=",
    ''' even when its value is a String. A "%" in the value is therefore matched as a literal
    ''' character, not as a wildcard.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter())
	    Try
		    Dim strCommand As String
		    Dim spParam As SqlParameter
		    Dim lstWheres As New System.Collections.Generic.List(Of String)
		    strCommand = "SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook] FROM [KnockingBox]"
		    For Each spParam In aspParams
			    If spParam.ParameterName.StartsWith("@") = False Then
				    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
			    End If
			    ' For example, "@fldKnockingBoxProcessed" produces "[fldKnockingBoxProcessed] =
			    ' @fldKnockingBoxProcessed".
			    lstWheres.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
		    Next spParam
		    If lstWheres.Count > 0 Then
			    strCommand &= " WHERE " & Join(lstWheres.ToArray, " AND ")
		    End If
		    Using scCommand As New SqlCommand(strCommand, scConnection, stTransaction)
			    scCommand.CommandTimeout = 30
			    scCommand.Parameters.AddRange(aspParams)
			    Using sdaAdapter As New SqlDataAdapter(scCommand)
				    sdaAdapter.Fill(dsDataSet, "KnockingBox")
			    End Using
		    End Using
	    Catch exception As System.Threading.ThreadAbortException
		    Throw
	    Catch exception As Exception
		    Throw New System.ApplicationException("clsDbKnockingBox.Fill: Error retrieving data from table ""KnockingBox"": " & exception.Message, exception)
	    End Try
    End Sub

    ''' <summary>
    ''' Equality filter inside a transaction, like the Fill overload above, followed by the sort
    ''' term.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter())
	    Try
		    Dim strCommand As String
		    Dim spParam As SqlParameter
		    Dim lstWheres As New System.Collections.Generic.List(Of String)
		    strCommand = "SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook] FROM [KnockingBox]"
		    For Each spParam In aspParams
			    If spParam.ParameterName.StartsWith("@") = False Then
				    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
			    End If
			    lstWheres.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
		    Next spParam
		    If lstWheres.Count > 0 Then
			    strCommand &= " WHERE " & Join(lstWheres.ToArray, " AND ")
		    End If
		    ' The sort term is appended after the optional WHERE clause, so it works whether or
		    ' not any parameters were given.
		    strCommand &= " ORDER BY " & OrderByTerm(strOrderBy)
		    Using scCommand As New SqlCommand(strCommand, scConnection, stTransaction)
			    scCommand.CommandTimeout = 30
			    scCommand.Parameters.AddRange(aspParams)
			    Using sdaAdapter As New SqlDataAdapter(scCommand)
				    sdaAdapter.Fill(dsDataSet, "KnockingBox")
			    End Using
		    End Using
	    Catch exception As System.Threading.ThreadAbortException
		    Throw
	    Catch exception As Exception
		    Throw New System.ApplicationException("clsDbKnockingBox.Fill: Error retrieving data from table ""KnockingBox"": " & exception.Message, exception)
	    End Try
    End Sub

    ''' <summary>
    ''' LIKE-for-strings filtering like the first FillLike, but the command runs inside the caller's
    ''' transaction and so sees that transaction's uncommitted changes.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter())
	    Try
		    Dim strCommand As String
		    Dim spParam As SqlParameter
		    Dim lstWheres As New System.Collections.Generic.List(Of String)
		    strCommand = "SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook] FROM [KnockingBox]"
		    For Each spParam In aspParams
			    If spParam.ParameterName.StartsWith("@") = False Then
				    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
			    End If
			    If TypeOf spParam.Value Is String Then
				    lstWheres.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & spParam.ParameterName)
			    Else
				    lstWheres.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
			    End If

		    Next spParam
		    If lstWheres.Count > 0 Then
			    strCommand &= " WHERE " & Join(lstWheres.ToArray, " AND ")
		    End If
		    Using scCommand As New SqlCommand(strCommand, scConnection, stTransaction)
			    scCommand.CommandTimeout = 30
			    scCommand.Parameters.AddRange(aspParams)
			    Using sdaAdapter As New SqlDataAdapter(scCommand)
				    sdaAdapter.Fill(dsDataSet, "KnockingBox")
			    End Using
		    End Using
	    Catch exception As System.Threading.ThreadAbortException
		    Throw
	    Catch exception As Exception
		    Throw New System.ApplicationException("clsDbKnockingBox.Fill: Error retrieving data from table ""KnockingBox"": " & exception.Message, exception)
	    End Try
    End Sub

    ''' <summary>
    ''' LIKE-for-strings filtering inside the caller's transaction, with the sort term appended
    ''' last.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter())
	    Try
		    Dim strCommand As String
		    Dim spParam As SqlParameter
		    Dim lstWheres As New System.Collections.Generic.List(Of String)
		    strCommand = "SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook] FROM [KnockingBox]"
		    For Each spParam In aspParams
			    If spParam.ParameterName.StartsWith("@") = False Then
				    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
			    End If
			    If TypeOf spParam.Value Is String Then
				    lstWheres.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & spParam.ParameterName)
			    Else
				    lstWheres.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
			    End If

		    Next spParam
		    If lstWheres.Count > 0 Then
			    strCommand &= " WHERE " & Join(lstWheres.ToArray, " AND ")
		    End If
		    strCommand &= " ORDER BY " & OrderByTerm(strOrderBy)
		    Using scCommand As New SqlCommand(strCommand, scConnection, stTransaction)
			    scCommand.CommandTimeout = 30
			    scCommand.Parameters.AddRange(aspParams)
			    Using sdaAdapter As New SqlDataAdapter(scCommand)
				    sdaAdapter.Fill(dsDataSet, "KnockingBox")
			    End Using
		    End Using
	    Catch exception As System.Threading.ThreadAbortException
		    Throw
	    Catch exception As Exception
		    Throw New System.ApplicationException("clsDbKnockingBox.Fill: Error retrieving data from table ""KnockingBox"": " & exception.Message, exception)
	    End Try
    End Sub

    ''' <summary>
    ''' Key lookup inside the caller's transaction. A row inserted or changed earlier in the same
    ''' transaction is visible here before it is committed.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldKnockingBoxID As System.Int64)
	    Try
		    Dim strCommand As String
		    strCommand = "SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook] FROM [KnockingBox] WHERE [fldKnockingBoxID] = @fldKnockingBoxID"
		    Using scCommand As New SqlCommand(strCommand, scConnection, stTransaction)
			    scCommand.CommandTimeout = 30
			    scCommand.Parameters.AddWithValue("@fldKnockingBoxID", lngfldKnockingBoxID)
			    Using sdaAdapter As New SqlDataAdapter(scCommand)
				    sdaAdapter.Fill(dsDataSet, "KnockingBox")
			    End Using
		    End Using
	    Catch exception As System.Threading.ThreadAbortException
		    Throw
	    Catch exception As Exception
		    Throw New System.ApplicationException("clsDbKnockingBox.Fill: Error retrieving data from table ""KnockingBox"": " & exception.Message, exception)
	    End Try
    End Sub

    ''' <summary>
    ''' Deletes by key on a connection it opens and disposes itself, outside any transaction, so the
    ''' delete commits at once. The affected-row count from ExecuteNonQuery is discarded, so a key
    ''' with no matching row simply deletes nothing.
    ''' </summary>
    Friend Shared Sub Delete(ByVal lngfldKnockingBoxID As System.Int64)
	    Try
		    Dim strCommand As String
		    strCommand = "DELETE FROM [KnockingBox] WHERE [fldKnockingBoxID] = @fldKnockingBoxID"
		    ' The Using block disposes the connection even when the command throws. The exception
		    ' then reaches the wrapping handler below.
		    Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
			    scConnection.Open()
			    Using scCommand As New SqlCommand(strCommand, scConnection)
				    scCommand.CommandTimeout = 30
				    scCommand.Parameters.AddWithValue("@fldKnockingBoxID", lngfldKnockingBoxID)
				    scCommand.ExecuteNonQuery()
			    End Using
			    ' Dispose at End Using would also close the connection; the explicit Close only
			    ' makes that happen first.
			    scConnection.Close()
		    End Using
	    Catch exception As System.Threading.ThreadAbortException
		    Throw
	    Catch exception As Exception
		    Throw New System.ApplicationException("clsDbKnockingBox.Delete: Error deleting data from table ""KnockingBox"": " & exception.Message, exception)
	    End Try
    End Sub

    ''' <summary>
    ''' Deletes matching rows on a connection it opens itself. Every parameter is compared with "=",
    ''' and the conditions are joined with AND.
    ''' </summary>
    Friend Shared Sub Delete(ByVal ParamArray aspParams As SqlParameter())
	    Try
		    Dim strCommand As String
		    Dim spParam As SqlParameter
		    Dim lstWheres As New System.Collections.Generic.List(Of String)
		    strCommand = "DELETE FROM [KnockingBox]"
		    Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
			    scConnection.Open()
			    ' Names are checked after the connection is open. A bad name still closes that
			    ' connection through the Using block, and the caller gets it wrapped in the
			    ' deletion message.
			    For Each spParam In aspParams
				    If spParam.ParameterName.StartsWith("@") = False Then
					    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				    End If
				    lstWheres.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
			    Next spParam
			    ' With no parameters, the statement has no WHERE clause and removes every row of
			    ' KnockingBox.
			    If lstWheres.Count > 0 Then
				    strCommand &= " WHERE " & Join(lstWheres.ToArray, " AND ")
			    End If
			    Using scCommand As New SqlCommand(strCommand, scConnection)
				    scCommand.CommandTimeout = 30
				    scCommand.Parameters.AddRange(aspParams)
				    scCommand.ExecuteNonQuery()
			    End Using
			    scConnection.Close()
		    End Using
	    Catch exception As System.Threading.ThreadAbortException
		    Throw
	    Catch exception As Exception
		    Throw New System.ApplicationException("clsDbKnockingBox.Delete: Error deleting data from table ""KnockingBox"": " & exception.Message, exception)
	    End Try
    End Sub

    ''' <summary>
    ''' Deletes by key on the caller's connection. ExecuteNonQuery does not open a connection, so it
    ''' must already be open. Without a transaction argument, this cannot run while that connection
    ''' has a pending local transaction.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal lngfldKnockingBoxID As System.Int64)
	    Try
		    Dim strCommand As String
		    strCommand = "DELETE FROM [KnockingBox] WHERE [fldKnockingBoxID] = @fldKnockingBoxID"
		    Using scCommand As New SqlCommand(strCommand, scConnection)
			    scCommand.CommandTimeout = 30
			    scCommand.Parameters.AddWithValue("@fldKnockingBoxID", lngfldKnockingBoxID)
			    scCommand.ExecuteNonQuery()
		    End Using
	    Catch exception As System.Threading.ThreadAbortException
		    Throw
	    Catch exception As Exception
		    Throw New System.ApplicationException("clsDbKnockingBox.Delete: Error deleting data from table ""KnockingBox"": " & exception.Message, exception)
	    End Try
    End Sub

    ''' <summary>
    ''' Filtered delete on the caller's open connection, with the same column-from-name rule and
    ''' equality matching as the other parameter overloads.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter())
	    Try
		    Dim strCommand As String
		    Dim spParam As SqlParameter
		    Dim lstWheres As New System.Collections.Generic.List(Of String)
		    strCommand = "DELETE FROM [KnockingBox]"
		    For Each spParam In aspParams
			    If spParam.ParameterName.StartsWith("@") = False Then
				    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
			    End If
			    lstWheres.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
		    Next spParam
		    ' An empty parameter list leaves out the WHERE clause, so every row in the table is
		    ' deleted.
		    If lstWheres.Count > 0 Then
			    strCommand &= " WHERE " & Join(lstWheres.ToArray, " AND ")
		    End If
		    Using scCommand As New SqlCommand(strCommand, scConnection)
			    scCommand.CommandTimeout = 30
			    scCommand.Parameters.AddRange(aspParams)
			    scCommand.ExecuteNonQuery()
		    End Using
	    Catch exception As System.Threading.ThreadAbortException
		    Throw
	    Catch exception As Exception
		    Throw New System.ApplicationException("clsDbKnockingBox.Delete: Error deleting data from table ""KnockingBox"": " & exception.Message, exception)
	    End Try
    End Sub

    ''' <summary>
    ''' Deletes by key inside the caller's transaction. The removal becomes permanent only when the
    ''' caller commits, and is undone if the caller rolls back.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldKnockingBoxID As System.Int64)
	    Try
		    Dim strCommand As String
		    strCommand = "DELETE FROM [KnockingBox] WHERE [fldKnockingBoxID] = @fldKnockingBoxID"
		    Using scCommand As New SqlCommand(strCommand, scConnection, stTransaction)
			    scCommand.CommandTimeout = 30
			    scCommand.Parameters.AddWithValue("@fldKnockingBoxID", lngfldKnockingBoxID)
			    scCommand.ExecuteNonQuery()
		    End Using
	    Catch exception As System.Threading.ThreadAbortException
		    Throw
	    Catch exception As Exception
		    Throw New System.ApplicationException("clsDbKnockingBox.Delete: Error deleting data from table ""KnockingBox"": " & exception.Message, exception)
	    End Try
    End Sub

End Class
