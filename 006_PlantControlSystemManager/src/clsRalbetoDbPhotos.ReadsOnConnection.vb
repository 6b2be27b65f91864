' Reads rows of the Photos table over a SqlConnection supplied by the caller. It returns them as a
' single typed row, a typed table or a typed data set. Every reader builds a SELECT over the same
' ten columns and may add a WHERE clause generated from parameter names. It may also add ORDER BY
' text that CheckOrderBy has first checked against astrSortColumns, and then it fills the result
' with a SqlDataAdapter under a 15 second timeout. The Like variants compare string-valued
' parameters with LIKE and all other values with equality, while the plain variants use equality
' throughout. Failures other than a thread abort come back as an ApplicationException that wraps
' the original error.
Imports System.Threading
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbPhotos

    ''' <summary>
    ''' Column names that CheckOrderBy accepts, compared without regard to case. The list matches
    ''' the SELECT list used by every reader, so a column added to the queries must also be added
    ''' here before it can be sorted on.
    ''' </summary>
    Private Shared ReadOnly astrSortColumns() As String = {"PhotoID", "VehicleID", "EmployeeID", "Source", "InvoiceNo", "TimeStamp", "Image", "DeliveryEventID", "ReturnID", "CompanyName"}

    ''' <summary>
    ''' Splits the ORDER BY text on commas and requires each item to be one word, or one word
    ''' followed by ASC or DESC in any case. The word, once surrounding square brackets are removed,
    ''' must appear in astrSortColumns. For example "[TimeStamp] desc, PhotoID" passes as two items,
    ''' while "TimeStamp DESC NULLS" has three words and "Name" is not listed, so both throw. The
    ''' text is returned unchanged, brackets included, so the caller appends exactly what was
    ''' checked.
    ''' </summary>
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        ' Split on an empty or Nothing string yields one empty item, which has no words and so
        ' fails the check; a trailing comma fails the same way.
        For Each strItem As String In Split(strOrderBy, ",")
            ' Only spaces and tabs separate words, so a line break inside an item leaves it as a
            ' single word that matches no column and is rejected.
            Dim astrWords() As String = strItem.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            ' A one-word item takes the server's default direction; "PhotoID ASC" splits into two
            ' words and passes, but "PhotoID ASCENDING" fails.
            Dim blnValid As Boolean = astrWords.Length = 1 OrElse (astrWords.Length = 2 AndAlso (String.Equals(astrWords(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(astrWords(1), "DESC", StringComparison.OrdinalIgnoreCase)))
            If blnValid Then
                ' Trim removes any run of '[' and ']' from both ends, so "[Source]" and "Source"
                ' are treated alike.
                Dim strColumn As String = astrWords(0).Trim(New Char() {"["c, "]"c})
                blnValid = Array.Exists(astrSortColumns, Function(strName) String.Equals(strName, strColumn, StringComparison.OrdinalIgnoreCase))
            End If
            ' The message holds the whole ORDER BY text, not just the failing item; inside the
            ' readers this exception is caught and wrapped a second time.
            If Not blnValid Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)
        Next
        Return strOrderBy
    End Function

    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrPhotos
        Dim ReturnValue As clsRalbetoDrPhotos = Nothing
        Try
            Dim strSql As String
            Dim spParam As SqlParameter

            Dim lstWhere As New List(Of String)
            ' The column list is the same in every reader, so the typed table receives the same
            ' ten columns whichever method fills it.
            strSql = "SELECT [PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], [DeliveryEventID], [ReturnID], [CompanyName] FROM [Photos]"
            For Each spParam In aspParams
                ' The name serves both as the column (after trimming '@') and as the placeholder,
                ' so it must start with '@'; the exception thrown here is wrapped by the Catch
                ' below like any other failure.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Only a String value selects LIKE, so the caller supplies any wildcards; a value
                ' of another type, including Nothing or DBNull, gets equality.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Conditions are joined with AND, so a row must satisfy every parameter to be
            ' returned.
            If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using cmCommand As New SqlCommand(strSql, scConnection)
                ' The 15 seconds apply to running the query, not to opening the connection.
                cmCommand.CommandTimeout = 15
                ' The caller's parameter objects are added to this command as they are, so the
                ' same SqlParameter instances cannot afterwards be added to another command's
                ' collection.
                cmCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmCommand)
                    Using tblData As New clsRalbetoDtPhotos
                        ' Fill opens the connection if it is closed and closes it again
                        ' afterwards, and leaves an already open connection open, so the caller
                        ' keeps ownership of it.
                        daAdapter.Fill(tblData)
                        ' Only row 0 is handed back; any further matches are discarded along with
                        ' the temporary table.
                        If tblData.Rows.Count > 0 Then ReturnValue = tblData.Rows(0)
                    End Using
                End Using
            End Using
        Catch ex As ThreadAbortException
            'Ignore these
            Throw
        Catch ex As Exception
            ' Any failure, including the parameter-name check above, is wrapped with the original
            ' message appended and the original kept as InnerException. Thread aborts never reach
            ' this point because the first Catch rethrows them.
            Throw New ApplicationException("clsRalbetoDbPhotos.GetDataRow: Error retrieving data from table ""Photos"": " & ex.Message, ex)
        End Try
        ' Nothing here means the query ran and matched no rows, since every error path throws
        ' instead.
        Return ReturnValue
    End Function

    ''' <summary>
    ''' Looks up one photo by its PhotoID and returns that row, or Nothing when no row has that ID.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal intPhotoID As Integer) As clsRalbetoDrPhotos
        Dim ReturnValue As clsRalbetoDrPhotos = Nothing
        Try
            Dim strSql As String
            strSql = "SELECT [PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], [DeliveryEventID], [ReturnID], [CompanyName] FROM [Photos] WHERE [PhotoID] = @PhotoID"

            Using cmCommand As New SqlCommand(strSql, scConnection)
                cmCommand.CommandTimeout = 15
                ' AddWithValue infers the SQL type from the Integer argument, and the ID travels
                ' as a parameter instead of being joined into the SQL text.
                cmCommand.Parameters.AddWithValue("@PhotoID", intPhotoID)

                Using daAdapter As New SqlDataAdapter(cmCommand)

                    Using tblData As New clsRalbetoDtPhotos
                        daAdapter.Fill(tblData)
                        ' If more than one row shares the ID, only the first one filled is
                        ' returned.
                        If tblData.Rows.Count > 0 Then ReturnValue = tblData.Rows(0)
                    End Using
                End Using
            End Using
        Catch ex As ThreadAbortException
            'Ignore these
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPhotos.GetDataRow: Error retrieving data from table ""Photos"": " & ex.Message, ex)
        End Try
        Return ReturnValue
    End Function

    ''' <summary>
    ''' Returns every row of Photos in a new typed table, unfiltered and in whatever order the
    ''' server sends them.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsRalbetoDtPhotos
        Dim ReturnValue As clsRalbetoDtPhotos
        Try
            Dim strSql As String
            strSql = "SELECT [PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], [DeliveryEventID], [ReturnID], [CompanyName] FROM [Photos]"

            Using cmCommand As New SqlCommand(strSql, scConnection)
                cmCommand.CommandTimeout = 15
                Using daAdapter As New SqlDataAdapter(cmCommand)
                    ' The table is created inside the Try, so a failure throws instead of
                    ' returning a partly filled table.
                    ReturnValue = New clsRalbetoDtPhotos
                    daAdapter.Fill(ReturnValue)
                End Using
            End Using
        Catch ex As ThreadAbortException
            'Ignore these
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPhotos.GetDataTable: Error retrieving data from table ""Photos"": " & ex.Message, ex)
        End Try
        Return ReturnValue
    End Function

    ''' <summary>
    ''' Same as the unfiltered GetDataTable, but with the caller's ORDER BY text appended once
    ''' CheckOrderBy accepts it; "TimeStamp DESC" puts the largest TimeStamp values first.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsRalbetoDtPhotos
        Dim ReturnValue As clsRalbetoDtPhotos
        Try
            Dim strSql As String
            ' CheckOrderBy runs while the SQL string is built, so a rejected sort throws before
            ' any command is created, and the Catch below wraps it.
            strSql = "SELECT [PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], [DeliveryEventID], [ReturnID], [CompanyName] FROM [Photos] ORDER BY " & CheckOrderBy(strOrderBy)

            Using cmCommand As New SqlCommand(strSql, scConnection)
                cmCommand.CommandTimeout = 15
                Using daAdapter As New SqlDataAdapter(cmCommand)
                    ReturnValue = New clsRalbetoDtPhotos
                    daAdapter.Fill(ReturnValue)
                End Using
            End Using
        Catch ex As ThreadAbortException
            'Ignore these
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPhotos.GetDataTable: Error retrieving data from table ""Photos"": " & ex.Message, ex)
        End Try
        Return ReturnValue
    End Function

    ''' <summary>
    ''' Returns all rows whose columns equal every given parameter value. Unlike GetDataTableLike,
    ''' strings are also compared with '=', so a '%' in a value is matched literally.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtPhotos
        Dim ReturnValue As clsRalbetoDtPhotos
        Try
            Dim strSql As String
            Dim spParam As SqlParameter

            Dim lstWhere As New List(Of String)
            strSql = "SELECT [PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], [DeliveryEventID], [ReturnID], [CompanyName] FROM [Photos]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' For example @VehicleID and @EmployeeID give WHERE [VehicleID] = @VehicleID AND
                ' [EmployeeID] = @EmployeeID.
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters the WHERE is left off and the whole table is read.
            If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using cmCommand As New SqlCommand(strSql, scConnection)
                cmCommand.CommandTimeout = 15
                cmCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmCommand)
                    ReturnValue = New clsRalbetoDtPhotos
                    daAdapter.Fill(ReturnValue)
                End Using
            End Using
        Catch ex As ThreadAbortException
            'Ignore these
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPhotos.GetDataTable: Error retrieving data from table ""Photos"": " & ex.Message, ex)
        End Try
        Return ReturnValue
    End Function

    ''' <summary>
    ''' The equality filter of the GetDataTable above, combined with a checked ORDER BY.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtPhotos
        Dim ReturnValue As clsRalbetoDtPhotos
        Try
            Dim strSql As String
            Dim spParam As SqlParameter

            Dim lstWhere As New List(Of String)
            strSql = "SELECT [PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], [DeliveryEventID], [ReturnID], [CompanyName] FROM [Photos]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            ' ORDER BY has to follow WHERE in the statement, which is why it is appended only
            ' after the filter is built.
            strSql &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using cmCommand As New SqlCommand(strSql, scConnection)
                cmCommand.CommandTimeout = 15
                cmCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmCommand)
                    ReturnValue = New clsRalbetoDtPhotos
                    daAdapter.Fill(ReturnValue)
                End Using
            End Using
        Catch ex As ThreadAbortException
            'Ignore these
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPhotos.GetDataTable: Error retrieving data from table ""Photos"": " & ex.Message, ex)
        End Try
        Return ReturnValue
    End Function

    ''' <summary>
    ''' Table counterpart of GetDataRowLike: all matching rows are returned, not just the first.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtPhotos
        Dim ReturnValue As clsRalbetoDtPhotos
        Try
            Dim strSql As String
            Dim spParam As SqlParameter

            Dim lstWhere As New List(Of String)
            strSql = "SELECT [PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], [DeliveryEventID], [ReturnID], [CompanyName] FROM [Photos]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' A string value such as "%North%" for @CompanyName finds any company name
                ' containing that text, while an Integer @ReturnID must match exactly.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using cmCommand As New SqlCommand(strSql, scConnection)
                cmCommand.CommandTimeout = 15
                cmCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmCommand)
                    ReturnValue = New clsRalbetoDtPhotos
                    daAdapter.Fill(ReturnValue)
                End Using
            End Using
        Catch ex As ThreadAbortException
            'Ignore these
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPhotos.GetDataTable: Error retrieving data from table ""Photos"": " & ex.Message, ex)
        End Try
        Return ReturnValue
    End Function

    ''' <summary>
    ''' LIKE filtering as in GetDataTableLike, with the caller's sort applied afterwards.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtPhotos
        Dim ReturnValue As clsRalbetoDtPhotos
        Try
            Dim strSql As String
            Dim spParam As SqlParameter

            Dim lstWhere As New List(Of String)
            strSql = "SELECT [PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], [DeliveryEventID], [ReturnID], [CompanyName] FROM [Photos]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            ' An empty sort string throws here, so an unsorted LIKE read has to go through
            ' GetDataTableLike instead.
            strSql &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using cmCommand As New SqlCommand(strSql, scConnection)
                cmCommand.CommandTimeout = 15
                cmCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmCommand)
                    ReturnValue = New clsRalbetoDtPhotos
                    daAdapter.Fill(ReturnValue)
                End Using
            End Using
        Catch ex As ThreadAbortException
            'Ignore these
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPhotos.GetDataTable: Error retrieving data from table ""Photos"": " & ex.Message, ex)
        End Try
        Return ReturnValue
    End Function

    ''' <summary>
    ''' Returns a table holding the row with the given PhotoID; unlike GetDataRow, the result is an
    ''' empty table rather than Nothing when the ID is absent.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal intPhotoID As Integer) As clsRalbetoDtPhotos
        Dim ReturnValue As clsRalbetoDtPhotos
        Try
            Dim strSql As String
            strSql = "SELECT [PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], [DeliveryEventID], [ReturnID], [CompanyName] FROM [Photos] WHERE [PhotoID] = @PhotoID"

            Using cmCommand As New SqlCommand(strSql, scConnection)
                cmCommand.CommandTimeout = 15
                cmCommand.Parameters.AddWithValue("@PhotoID", intPhotoID)

                Using daAdapter As New SqlDataAdapter(cmCommand)

                    ReturnValue = New clsRalbetoDtPhotos
                    daAdapter.Fill(ReturnValue)
                End Using
            End Using
        Catch ex As ThreadAbortException
            'Ignore these
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPhotos.GetDataTable: Error retrieving data from table ""Photos"": " & ex.Message, ex)
        End Try
        Return ReturnValue
    End Function

    ''' <summary>
    ''' Filters by PhotoID and then sorts; with a single ID the sort matters only if more than one
    ''' row shares it.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal intPhotoID As Integer) As clsRalbetoDtPhotos
        Dim ReturnValue As clsRalbetoDtPhotos
        Try
            Dim strSql As String
            strSql = "SELECT [PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], [DeliveryEventID], [ReturnID], [CompanyName] FROM [Photos] WHERE [PhotoID] = @PhotoID ORDER BY " & CheckOrderBy(strOrderBy)

            Using cmCommand As New SqlCommand(strSql, scConnection)
                cmCommand.CommandTimeout = 15
                cmCommand.Parameters.AddWithValue("@PhotoID", intPhotoID)

                Using daAdapter As New SqlDataAdapter(cmCommand)

                    ReturnValue = New clsRalbetoDtPhotos
                    daAdapter.Fill(ReturnValue)
                End Using
            End Using
        Catch ex As ThreadAbortException
            'Ignore these
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPhotos.GetDataTable: Error retrieving data from table ""Photos"": " & ex.Message, ex)
        End Try
        Return ReturnValue
    End Function

    ''' <summary>
    ''' Reads every Photos row into a new typed data set under the table name "Photos".
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsRalbetoDsPhotos
        Dim ReturnValue As clsRalbetoDsPhotos
        Try
            Dim strSql As String
            strSql = "SELECT [PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], [DeliveryEventID], [ReturnID], [CompanyName] FROM [Photos]"

            Using cmCommand As New SqlCommand(strSql, scConnection)
                cmCommand.CommandTimeout = 15
                Using daAdapter As New SqlDataAdapter(cmCommand)
                    ReturnValue = New clsRalbetoDsPhotos
                    ' Fill with a source table name puts the rows in the data set's table of that
                    ' name and creates such a table if the data set lacks one. That name must
                    ' therefore match the typed data set's table for the rows to land in it.
                    daAdapter.Fill(ReturnValue, "Photos")
                End Using
            End Using
        Catch ex As ThreadAbortException
            'Ignore these
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPhotos.GetDataSet: Error retrieving data from table ""Photos"": " & ex.Message, ex)
        End Try
        Return ReturnValue
    End Function

    ''' <summary>
    ''' Data set version of the unfiltered GetDataTableSort; an empty or unlisted sort column
    ''' throws, as it does there.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsRalbetoDsPhotos
        Dim ReturnValue As clsRalbetoDsPhotos
        Try
            Dim strSql As String
            strSql = "SELECT [PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], [DeliveryEventID], [ReturnID], [CompanyName] FROM [Photos] ORDER BY " & CheckOrderBy(strOrderBy)

            Using cmCommand As New SqlCommand(strSql, scConnection)
                cmCommand.CommandTimeout = 15
                Using daAdapter As New SqlDataAdapter(cmCommand)
                    ReturnValue = New clsRalbetoDsPhotos
                    daAdapter.Fill(ReturnValue, "Photos")
                End Using
            End Using
        Catch ex As ThreadAbortException
            'Ignore these
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPhotos.GetDataSet: Error retrieving data from table ""Photos"": " & ex.Message, ex)
        End Try
        Return ReturnValue
    End Function

    ''' <summary>
    ''' Data set counterpart of the equality-filtered GetDataTable: every parameter is compared with
    ''' '=', strings included.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsPhotos
        Dim ReturnValue As clsRalbetoDsPhotos
        Try
            Dim strSql As String
            Dim spParam As SqlParameter

            Dim lstWhere As New List(Of String)
            strSql = "SELECT [PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], [DeliveryEventID], [ReturnID], [CompanyName] FROM [Photos]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using cmCommand As New SqlCommand(strSql, scConnection)
                cmCommand.CommandTimeout = 15
                cmCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmCommand)
                    ReturnValue = New clsRalbetoDsPhotos
                    daAdapter.Fill(ReturnValue, "Photos")
                End Using
            End Using
        Catch ex As ThreadAbortException
            'Ignore these
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPhotos.GetDataSet: Error retrieving data from table ""Photos"": " & ex.Message, ex)
        End Try
        Return ReturnValue
    End Function

    ''' <summary>
    ''' Equality filter plus checked sort, returned as a data set.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsPhotos
        Dim ReturnValue As clsRalbetoDsPhotos
        Try
            Dim strSql As String
            Dim spParam As SqlParameter

            Dim lstWhere As New List(Of String)
            strSql = "SELECT [PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], [DeliveryEventID], [ReturnID], [CompanyName] FROM [Photos]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            ' Appended after the WHERE clause for the same reason as in the table version.
            strSql &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using cmCommand As New SqlCommand(strSql, scConnection)
                cmCommand.CommandTimeout = 15
                cmCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmCommand)
                    ReturnValue = New clsRalbetoDsPhotos
                    daAdapter.Fill(ReturnValue, "Photos")
                End Using
            End Using
        Catch ex As ThreadAbortException
            'Ignore these
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPhotos.GetDataSet: Error retrieving data from table ""Photos"": " & ex.Message, ex)
        End Try
        Return ReturnValue
    End Function

    ''' <summary>
    ''' Data set counterpart of GetDataTableLike, with strings compared by LIKE and other values by
    ''' equality.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsPhotos
        Dim ReturnValue As clsRalbetoDsPhotos
        Try
            Dim strSql As String
            Dim spParam As SqlParameter

            Dim lstWhere As New List(Of String)
            strSql = "SELECT [PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], [DeliveryEventID], [ReturnID], [CompanyName] FROM [Photos]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using cmCommand As New SqlCommand(strSql, scConnection)
                cmCommand.CommandTimeout = 15
                cmCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmCommand)
                    ReturnValue = New clsRalbetoDsPhotos
                    ' Rows go to the data set's "Photos" table, as in GetDataSet.
                    daAdapter.Fill(ReturnValue, "Photos")
                End Using
            End Using
        Catch ex As ThreadAbortException
            'Ignore these
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPhotos.GetDataSet: Error retrieving data from table ""Photos"": " & ex.Message, ex)
        End Try
        Return ReturnValue
    End Function

End Class
