Option Strict On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions


Partial Friend NotInheritable Class clsRalbetoDbCompanyContact

#Region "Fill Typed DataSets and Tables"

#Region "Fill A DataRow"

    ''' <summary>
    ''' Returns the first CompanyContact row matching every parameter by equality, or Nothing when
    ''' no row matches. With no parameters there is no WHERE clause, so the whole table is read and
    ''' an arbitrary first row is returned.
    ''' </summary>
    Friend Shared Function GetDataRow( _
      ByVal scConnection As SqlConnection, _
      ByVal ParamArray aspParams() As SqlParameter) _
      As clsRalbetoDrCompanyContact

        Dim drData As clsRalbetoDrCompanyContact = Nothing

        Try
            Dim strSQL As String
            Dim grp As SqlParameter
            Dim lstColumns As New Generic.List(Of String)

            'Start Building the Select Statement
            strSQL = "" & _
              "SELECT [CompanyContactID], [CompanyID], [CompanyContactFirstName], [CompanyContactLastName], [CompanyContactNo], [CompanyFaxNo], [CompanyEmail], [CompanyContactInactive], [CompanyContactSunday], [CompanyContactMonday], [CompanyContactTuesday], [CompanyContactThursday], [CompanyContactFriday], [CompanyContactSaturday], [CompanyContactCompleted], [CompanyContactWednesday], [CompanyContactAnotherCallDateTime], [CompanyContactCallTime], [CompanyContactMobile] FROM [CompanyContact]"

            'Append the Where Clause if one applies'
            For Each grp In aspParams
                ' The name does double duty as column name and placeholder, so it must start with
                ' '@'. This exception is raised inside the Try, so callers receive it wrapped in
                ' the outer ApplicationException.
                If grp.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & grp.ParameterName)
                End If
                ' Trim strips '@' from both ends, so "@CompanyID" becomes "[CompanyID] =
                ' @CompanyID". The rest of the name must therefore be an exact column of
                ' CompanyContact.
                lstColumns.Add("[" & grp.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & grp.ParameterName)
            Next
            If lstColumns.Count > 0 Then
                ' Filters are joined with AND, so a row must satisfy all of them.
                strSQL = strSQL & " WHERE " & Join(lstColumns.ToArray(), " AND ")
            End If

            'Instantiate a new command object with SQL string and connection object
            Using sccCommand As New SqlCommand(strSQL, scConnection)
                ' A SqlParameter can sit in only one command's collection at a time. The
                ' parameters added below stay attached after this method returns, so passing the
                ' same instances to a second call throws; callers must supply new SqlParameter
                ' objects each time. The timeout is 15 seconds, and hitting it surfaces as the
                ' wrapped exception below.
                sccCommand.CommandTimeout = 15

                'Add all of the parameters passed to this method to the command object'
                sccCommand.Parameters.AddRange(aspParams)

                'Create a new Data Adapter for filling our typed data table.
                Using sdaAdapter As New SqlDataAdapter(sccCommand)

                    'Create a new typed data table to the filled with the retrieved data
                    Using dtResult As New clsRalbetoDtCompanyContact

                        ' Fill opens a closed connection and closes it again, but leaves an
                        ' already open one open. The connection is never disposed here; the caller
                        ' owns it. Columns are mapped by name, so the order of the SELECT list
                        ' need not match the typed table.
                        sdaAdapter.Fill(dtResult)

                        'Returns the first row if one exists else it returns null.
                        If dtResult.Rows.Count > 0 Then
                            ' Any further matching rows are discarded. Without ORDER BY, which row
                            ' comes first depends on the server.
                            drData = DirectCast(dtResult.Rows(0), clsRalbetoDrCompanyContact)
                        End If

                    End Using

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            'The Response.End method raises a ThreadAbortException.
            Throw
        Catch ex As Exception
            ' Every failure, including the '@' check, an invalid column and a timeout, reaches the
            ' caller as ApplicationException, with the original exception as InnerException.
            Throw New ApplicationException("clsRalbetoDbCompanyContact.GetDataRow: Error retrieving data from table ""CompanyContact"": " & ex.Message, ex)
        End Try

        Return drData

    End Function

    ''' <summary>
    ''' Same as GetDataRow, but a parameter whose Value is a String is compared with LIKE, so the
    ''' caller must put % or _ wildcards into the value. A string without wildcards behaves as plain
    ''' equality. All other values use "=".
    ''' </summary>
    Friend Shared Function GetDataRowLike( _
      ByVal scConnection As SqlConnection, _
      ByVal ParamArray aspParams() As SqlParameter) _
      As clsRalbetoDrCompanyContact

        Dim drData As clsRalbetoDrCompanyContact = Nothing

        Try
            Dim strSQL As String
            Dim grp As SqlParameter
            Dim lstColumns As New Generic.List(Of String)

            'Start Building the Select Statement
            strSQL = "" & _
              "SELECT [CompanyContactID], [CompanyID], [CompanyContactFirstName], [CompanyContactLastName], [CompanyContactNo], [CompanyFaxNo], [CompanyEmail], [CompanyContactInactive], [CompanyContactSunday], [CompanyContactMonday], [CompanyContactTuesday], [CompanyContactThursday], [CompanyContactFriday], [CompanyContactSaturday], [CompanyContactCompleted], [CompanyContactWednesday], [CompanyContactAnotherCallDateTime], [CompanyContactCallTime], [CompanyContactMobile] FROM [CompanyContact]"

            'Append the Where Clause if one applies'
            For Each grp In aspParams
                If grp.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & grp.ParameterName)
                End If
                ' The test is on the runtime type of Value, not on SqlDbType, so a parameter
                ' declared as NVarChar whose Value is Nothing or DBNull.Value gets "=" rather than
                ' LIKE. Under default ANSI_NULLS settings, "=" against a null value matches no
                ' rows.
                If TypeOf (grp.Value) Is String Then
                    lstColumns.Add("[" & grp.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & grp.ParameterName)
                Else
                    lstColumns.Add("[" & grp.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & grp.ParameterName)
                End If
            Next
            If lstColumns.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstColumns.ToArray(), " AND ")
            End If

            'Instantiate a new command object with SQL string and connection object
            Using sccCommand As New SqlCommand(strSQL, scConnection)
                sccCommand.CommandTimeout = 15

                'Add all of the parameters passed to this method to the command object'
                sccCommand.Parameters.AddRange(aspParams)

                'Create a new Data Adapter for filling our typed data table.
                Using sdaAdapter As New SqlDataAdapter(sccCommand)

                    'Create a new typed data table to the filled with the retrieved data
                    Using dtResult As New clsRalbetoDtCompanyContact

                        sdaAdapter.Fill(dtResult)

                        'Returns the first row if one exists else it returns null.
                        If dtResult.Rows.Count > 0 Then
                            ' A broad pattern can match many rows, but only one is returned.
                            drData = DirectCast(dtResult.Rows(0), clsRalbetoDrCompanyContact)
                        End If

                    End Using

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            'The Response.End method raises a ThreadAbortException.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyContact.GetDataRow: Error retrieving data from table ""CompanyContact"": " & ex.Message, ex)
        End Try

        Return drData

    End Function

    ''' <summary>
    ''' Looks up contacts by CompanyContactID and returns the first, or Nothing when no row has that
    ''' ID.
    ''' </summary>
    Friend Shared Function GetDataRow( _
      ByVal scConnection As SqlConnection, _
      ByVal intCompanyContactID As Integer) _
      As clsRalbetoDrCompanyContact

        Dim drData As clsRalbetoDrCompanyContact = Nothing

        Try
            Dim strSQL As String

            'Start Building the Select Statement
            strSQL = "" & _
              "SELECT [CompanyContactID], [CompanyID], [CompanyContactFirstName], [CompanyContactLastName], [CompanyContactNo], [CompanyFaxNo], [CompanyEmail], [CompanyContactInactive], [CompanyContactSunday], [CompanyContactMonday], [CompanyContactTuesday], [CompanyContactThursday], [CompanyContactFriday], [CompanyContactSaturday], [CompanyContactCompleted], [CompanyContactWednesday], [CompanyContactAnotherCallDateTime], [CompanyContactCallTime], [CompanyContactMobile] FROM [CompanyContact]" & _
              " WHERE [CompanyContactID] = @CompanyContactID"

            'Instantiate a new command object with SQL string and connection object
            Using sccCommand As New SqlCommand(strSQL, scConnection)
                sccCommand.CommandTimeout = 15

                ' AddWithValue infers SQL int from the Integer argument, so the comparison needs
                ' no conversion on the server.
                sccCommand.Parameters.AddWithValue("@CompanyContactID", intCompanyContactID)

                'Create a new Data Adapter for filling our typed data table.
                Using sdaAdapter As New SqlDataAdapter(sccCommand)

                    'Create a new typed data table to the filled with the retrieved data
                    Using dtResult As New clsRalbetoDtCompanyContact

                        sdaAdapter.Fill(dtResult)

                        'Returns the first row if one exists else it returns null.
                        If dtResult.Rows.Count > 0 Then
                            drData = DirectCast(dtResult.Rows(0), clsRalbetoDrCompanyContact)
                        End If

                    End Using

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            'The Response.End method raises a ThreadAbortException.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyContact.GetDataRow: Error retrieving data from table ""CompanyContact"": " & ex.Message, ex)
        End Try

        Return drData

    End Function

#End Region

#Region "Fill A DataTable"


    ''' <summary>
    ''' Reads every contact, unfiltered and unsorted. An empty table yields an empty typed table,
    ''' not Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable( _
         ByVal scConnection As SqlConnection) _
         As clsRalbetoDtCompanyContact

        Dim dtData As clsRalbetoDtCompanyContact

        Try
            Dim strSQL As String

            'Start Building the Select Statement
            strSQL = "" & _
              "SELECT [CompanyContactID], [CompanyID], [CompanyContactFirstName], [CompanyContactLastName], [CompanyContactNo], [CompanyFaxNo], [CompanyEmail], [CompanyContactInactive], [CompanyContactSunday], [CompanyContactMonday], [CompanyContactTuesday], [CompanyContactThursday], [CompanyContactFriday], [CompanyContactSaturday], [CompanyContactCompleted], [CompanyContactWednesday], [CompanyContactAnotherCallDateTime], [CompanyContactCallTime], [CompanyContactMobile] FROM [CompanyContact]"

            'Instantiate a new command object with SQL string and connection object
            Using sccCommand As New SqlCommand(strSQL, scConnection)
                sccCommand.CommandTimeout = 15

                'Create a new Data Adapter for filling our new typed data table. 
                Using sdaAdapter As New SqlDataAdapter(sccCommand)

                    'Create a new typed data table to the filled with the retrieved data
                    dtData = New clsRalbetoDtCompanyContact()
                    sdaAdapter.Fill(dtData)

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            'The Response.End method raises a ThreadAbortException.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyContact.GetDataTable: Error retrieving data from table ""CompanyContact"": " & ex.Message, ex)
        End Try

        Return dtData

    End Function

    ''' <summary>
    ''' Returns all contacts sorted by strOrderBy. The sort string is checked while the SQL is
    ''' built, so a rejected value throws before a command is created or the connection is touched.
    ''' </summary>
    Friend Shared Function GetDataTableSort( _
          ByVal strOrderBy As String, _
          ByVal scConnection As SqlConnection) _
          As clsRalbetoDtCompanyContact

        Dim dtData As clsRalbetoDtCompanyContact

        Try
            Dim strSQL As String

            'Start Building the Select Statement
            strSQL = "" & _
              "SELECT [CompanyContactID], [CompanyID], [CompanyContactFirstName], [CompanyContactLastName], [CompanyContactNo], [CompanyFaxNo], [CompanyEmail], [CompanyContactInactive], [CompanyContactSunday], [CompanyContactMonday], [CompanyContactTuesday], [CompanyContactThursday], [CompanyContactFriday], [CompanyContactSaturday], [CompanyContactCompleted], [CompanyContactWednesday], [CompanyContactAnotherCallDateTime], [CompanyContactCallTime], [CompanyContactMobile] FROM [CompanyContact] ORDER BY " & CheckedCompanyContactOrderBy(strOrderBy)

            'Instantiate a new command object with SQL string and connection object
            Using sccCommand As New SqlCommand(strSQL, scConnection)
                sccCommand.CommandTimeout = 15

                'Create a new Data Adapter for filling our new typed data table. 
                Using sdaAdapter As New SqlDataAdapter(sccCommand)

                    'Create a new typed data table to the filled with the retrieved data
                    dtData = New clsRalbetoDtCompanyContact()
                    sdaAdapter.Fill(dtData)

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            'The Response.End method raises a ThreadAbortException.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyContact.GetDataTable: Error retrieving data from table ""CompanyContact"": " & ex.Message, ex)
        End Try

        Return dtData

    End Function

    ''' <summary>
    ''' Returns every row matching all parameters by equality, following the same naming rules as
    ''' GetDataRow. An empty parameter list returns the whole table.
    ''' </summary>
    Friend Shared Function GetDataTable( _
         ByVal scConnection As SqlConnection, _
         ByVal ParamArray aspParams() As SqlParameter) _
         As clsRalbetoDtCompanyContact

        Dim dtData As clsRalbetoDtCompanyContact

        Try
            Dim strSQL As String
            Dim grp As SqlParameter
            Dim lstColumns As New Generic.List(Of String)

            'Start Building the Select Statement
            strSQL = "" & _
              "SELECT [CompanyContactID], [CompanyID], [CompanyContactFirstName], [CompanyContactLastName], [CompanyContactNo], [CompanyFaxNo], [CompanyEmail], [CompanyContactInactive], [CompanyContactSunday], [CompanyContactMonday], [CompanyContactTuesday], [CompanyContactThursday], [CompanyContactFriday], [CompanyContactSaturday], [CompanyContactCompleted], [CompanyContactWednesday], [CompanyContactAnotherCallDateTime], [CompanyContactCallTime], [CompanyContactMobile] FROM [CompanyContact]"

            'Append the Where Clause if one applies'
            For Each grp In aspParams
                If grp.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & grp.ParameterName)
                End If
                lstColumns.Add("[" & grp.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & grp.ParameterName)
            Next
            If lstColumns.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstColumns.ToArray(), " AND ")
            End If


            'Instantiate a new command object with SQL string and connection object
            Using sccCommand As New SqlCommand(strSQL, scConnection)
                sccCommand.CommandTimeout = 15

                'Add all of the parameters passed to this method to the command object'
                sccCommand.Parameters.AddRange(aspParams)

                'Create a new Data Adapter for filling our new typed data table. 
                Using sdaAdapter As New SqlDataAdapter(sccCommand)

                    'Create a new typed data table to the filled with the retrieved data
                    dtData = New clsRalbetoDtCompanyContact()
                    sdaAdapter.Fill(dtData)

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            'The Response.End method raises a ThreadAbortException.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyContact.GetDataTable: Error retrieving data from table ""CompanyContact"": " & ex.Message, ex)
        End Try

        Return dtData

    End Function

    ''' <summary>
    ''' Equality filter plus sorting. The sort string is checked after the WHERE clause is built,
    ''' and a rejection throws before the command exists.
    ''' </summary>
    Friend Shared Function GetDataTableSort( _
    ByVal strOrderBy As String, _
    ByVal scConnection As SqlConnection, _
    ByVal ParamArray aspParams() As SqlParameter) _
    As clsRalbetoDtCompanyContact

        Dim dtData As clsRalbetoDtCompanyContact

        Try
            Dim strSQL As String
            Dim grp As SqlParameter
            Dim lstColumns As New Generic.List(Of String)

            'Start Building the Select Statement
            strSQL = "" & _
              "SELECT [CompanyContactID], [CompanyID], [CompanyContactFirstName], [CompanyContactLastName], [CompanyContactNo], [CompanyFaxNo], [CompanyEmail], [CompanyContactInactive], [CompanyContactSunday], [CompanyContactMonday], [CompanyContactTuesday], [CompanyContactThursday], [CompanyContactFriday], [CompanyContactSaturday], [CompanyContactCompleted], [CompanyContactWednesday], [CompanyContactAnotherCallDateTime], [CompanyContactCallTime], [CompanyContactMobile] FROM [CompanyContact]"

            'Append the Where Clause if one applies'
            For Each grp In aspParams
                If grp.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & grp.ParameterName)
                End If
                lstColumns.Add("[" & grp.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & grp.ParameterName)
            Next
            ' The WHERE clause must come before the ORDER BY appended next, or the statement is
            ' invalid.
            If lstColumns.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstColumns.ToArray(), " AND ")
            End If

            'Append the Order By
            strSQL = strSQL + " ORDER BY " & CheckedCompanyContactOrderBy(strOrderBy)

            'Instantiate a new command object with SQL string and connection object
            Using sccCommand As New SqlCommand(strSQL, scConnection)
                sccCommand.CommandTimeout = 15

                'Add all of the parameters passed to this method to the command object'
                sccCommand.Parameters.AddRange(aspParams)

                'Create a new Data Adapter for filling our new typed data table. 
                Using sdaAdapter As New SqlDataAdapter(sccCommand)

                    'Create a new typed data table to the filled with the retrieved data
                    dtData = New clsRalbetoDtCompanyContact()
                    sdaAdapter.Fill(dtData)

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            'The Response.End method raises a ThreadAbortException.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyContact.GetDataTable: Error retrieving data from table ""CompanyContact"": " & ex.Message, ex)
        End Try

        Return dtData

    End Function

    ''' <summary>
    ''' Returns all rows matching the parameters, using LIKE for String values and "=" for others.
    ''' Wildcards must be part of the values.
    ''' </summary>
    Friend Shared Function GetDataTableLike( _
          ByVal scConnection As SqlConnection, _
          ByVal ParamArray aspParams() As SqlParameter) _
          As clsRalbetoDtCompanyContact

        Dim dtData As clsRalbetoDtCompanyContact

        Try
            Dim strSQL As String
            Dim grp As SqlParameter
            Dim lstColumns As New Generic.List(Of String)

            'Start Building the Select Statement
            strSQL = "" & _
              "SELECT [CompanyContactID], [CompanyID], [CompanyContactFirstName], [CompanyContactLastName], [CompanyContactNo], [CompanyFaxNo], [CompanyEmail], [CompanyContactInactive], [CompanyContactSunday], [CompanyContactMonday], [CompanyContactTuesday], [CompanyContactThursday], [CompanyContactFriday], [CompanyContactSaturday], [CompanyContactCompleted], [CompanyContactWednesday], [CompanyContactAnotherCallDateTime], [CompanyContactCallTime], [CompanyContactMobile] FROM [CompanyContact]"

            'Append the Where Clause if one applies'
            For Each grp In aspParams
                If grp.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & grp.ParameterName)
                End If
                If TypeOf (grp.Value) Is String Then
                    lstColumns.Add("[" & grp.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & grp.ParameterName)
                Else
                    lstColumns.Add("[" & grp.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & grp.ParameterName)
                End If
            Next
            If lstColumns.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstColumns.ToArray(), " AND ")
            End If

            'Instantiate a new command object with SQL string and connection object
            Using sccCommand As New SqlCommand(strSQL, scConnection)
                sccCommand.CommandTimeout = 15

                'Add all of the parameters passed to this method to the command object'
                sccCommand.Parameters.AddRange(aspParams)

                'Create a new Data Adapter for filling our new typed data table. 
                Using sdaAdapter As New SqlDataAdapter(sccCommand)

                    'Create a new typed data table to the filled with the retrieved data
                    dtData = New clsRalbetoDtCompanyContact()
                    sdaAdapter.Fill(dtData)

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            'The Response.End method raises a ThreadAbortException.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyContact.GetDataTable: Error retrieving data from table ""CompanyContact"": " & ex.Message, ex)
        End Try

        Return dtData

    End Function

    ''' <summary>
    ''' LIKE filtering plus sorting. Both the parameter rules of GetDataTableLike and the sort rules
    ''' of CheckedCompanyContactOrderBy apply.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort( _
          ByVal strOrderBy As String, _
          ByVal scConnection As SqlConnection, _
          ByVal ParamArray aspParams() As SqlParameter) _
          As clsRalbetoDtCompanyContact

        Dim dtData As clsRalbetoDtCompanyContact

        Try
            Dim strSQL As String
            Dim grp As SqlParameter
            Dim lstColumns As New Generic.List(Of String)

            'Start Building the Select Statement
            strSQL = "" & _
              "SELECT [CompanyContactID], [CompanyID], [CompanyContactFirstName], [CompanyContactLastName], [CompanyContactNo], [CompanyFaxNo], [CompanyEmail], [CompanyContactInactive], [CompanyContactSunday], [CompanyContactMonday], [CompanyContactTuesday], [CompanyContactThursday], [CompanyContactFriday], [CompanyContactSaturday], [CompanyContactCompleted], [CompanyContactWednesday], [CompanyContactAnotherCallDateTime], [CompanyContactCallTime], [CompanyContactMobile] FROM [CompanyContact]"

            'Append the Where Clause if one applies'
            For Each grp In aspParams
                If grp.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & grp.ParameterName)
                End If
                If TypeOf (grp.Value) Is String Then
                    lstColumns.Add("[" & grp.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & grp.ParameterName)
                Else
                    lstColumns.Add("[" & grp.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & grp.ParameterName)
                End If
            Next
            If lstColumns.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstColumns.ToArray(), " AND ")
            End If

            'Append the Order By
            strSQL = strSQL + " ORDER BY " & CheckedCompanyContactOrderBy(strOrderBy)

            'Instantiate a new command object with SQL string and connection object
            Using sccCommand As New SqlCommand(strSQL, scConnection)
                sccCommand.CommandTimeout = 15

                'Add all of the parameters passed to this method to the command object'
                sccCommand.Parameters.AddRange(aspParams)

                'Create a new Data Adapter for filling our new typed data table. 
                Using sdaAdapter As New SqlDataAdapter(sccCommand)

                    'Create a new typed data table to the filled with the retrieved data
                    dtData = New clsRalbetoDtCompanyContact()
                    sdaAdapter.Fill(dtData)

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            'The Response.End method raises a ThreadAbortException.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyContact.GetDataTable: Error retrieving data from table ""CompanyContact"": " & ex.Message, ex)
        End Try

        Return dtData

    End Function

    ''' <summary>
    ''' Returns a typed table holding the rows with this CompanyContactID. The table is empty, not
    ''' Nothing, when there is no such row.
    ''' </summary>
    Friend Shared Function GetDataTable( _
         ByVal scConnection As SqlConnection, _
         ByVal intCompanyContactID As Integer) _
         As clsRalbetoDtCompanyContact

        Dim dtData As clsRalbetoDtCompanyContact

        Try
            Dim strSQL As String

            'Start Building the Select Statement
            strSQL = "" & _
              "SELECT [CompanyContactID], [CompanyID], [CompanyContactFirstName], [CompanyContactLastName], [CompanyContactNo], [CompanyFaxNo], [CompanyEmail], [CompanyContactInactive], [CompanyContactSunday], [CompanyContactMonday], [CompanyContactTuesday], [CompanyContactThursday], [CompanyContactFriday], [CompanyContactSaturday], [CompanyContactCompleted], [CompanyContactWednesday], [CompanyContactAnotherCallDateTime], [CompanyContactCallTime], [CompanyContactMobile] FROM [CompanyContact]" & _
              " WHERE [CompanyContactID] = @CompanyContactID"

            'Instantiate a new command object with SQL string and connection object
            Using sccCommand As New SqlCommand(strSQL, scConnection)
                sccCommand.CommandTimeout = 15

                sccCommand.Parameters.AddWithValue("@CompanyContactID", intCompanyContactID)

                'Create a new Data Adapter for filling our new typed data table. 
                Using sdaAdapter As New SqlDataAdapter(sccCommand)

                    'Create a new typed data table to the filled with the retrieved data
                    dtData = New clsRalbetoDtCompanyContact()
                    sdaAdapter.Fill(dtData)

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            'The Response.End method raises a ThreadAbortException.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyContact.GetDataTable: Error retrieving data from table ""CompanyContact"": " & ex.Message, ex)
        End Try

        Return dtData

    End Function

    ''' <summary>
    ''' The ORDER BY only changes the result when several rows carry the same CompanyContactID, but
    ''' the sort string is still checked and can throw.
    ''' </summary>
    Friend Shared Function GetDataTableSort( _
         ByVal strOrderBy As String, _
         ByVal scConnection As SqlConnection, _
         ByVal intCompanyContactID As Integer) _
         As clsRalbetoDtCompanyContact

        Dim dtData As clsRalbetoDtCompanyContact

        Try
            Dim strSQL As String

            'Start Building the Select Statement
            strSQL = "" & _
              "SELECT [CompanyContactID], [CompanyID], [CompanyContactFirstName], [CompanyContactLastName], [CompanyContactNo], [CompanyFaxNo], [CompanyEmail], [CompanyContactInactive], [CompanyContactSunday], [CompanyContactMonday], [CompanyContactTuesday], [CompanyContactThursday], [CompanyContactFriday], [CompanyContactSaturday], [CompanyContactCompleted], [CompanyContactWednesday], [CompanyContactAnotherCallDateTime], [CompanyContactCallTime], [CompanyContactMobile] FROM [CompanyContact]" & _
              " WHERE [CompanyContactID] = @CompanyContactID" & _
              " ORDER BY " & CheckedCompanyContactOrderBy(strOrderBy)

            'Instantiate a new command object with SQL string and connection object
            Using sccCommand As New SqlCommand(strSQL, scConnection)
                sccCommand.CommandTimeout = 15

                sccCommand.Parameters.AddWithValue("@CompanyContactID", intCompanyContactID)

                'Create a new Data Adapter for filling our new typed data table. 
                Using sdaAdapter As New SqlDataAdapter(sccCommand)

                    'Create a new typed data table to the filled with the retrieved data
                    dtData = New clsRalbetoDtCompanyContact()
                    sdaAdapter.Fill(dtData)

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            'The Response.End method raises a ThreadAbortException.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyContact.GetDataTable: Error retrieving data from table ""CompanyContact"": " & ex.Message, ex)
        End Try

        Return dtData

    End Function

#End Region

#Region "Fill A DataSet"

    ''' <summary>
    ''' Fills a new typed data set with every contact, unfiltered and unsorted.
    ''' </summary>
    Friend Shared Function GetDataSet( _
          ByVal scConnection As SqlConnection) _
          As clsRalbetoDsCompanyContact

        Dim dsData As clsRalbetoDsCompanyContact

        Try
            Dim strSQL As String

            'Start Building the Select Statement
            strSQL = "" & _
              "SELECT [CompanyContactID], [CompanyID], [CompanyContactFirstName], [CompanyContactLastName], [CompanyContactNo], [CompanyFaxNo], [CompanyEmail], [CompanyContactInactive], [CompanyContactSunday], [CompanyContactMonday], [CompanyContactTuesday], [CompanyContactThursday], [CompanyContactFriday], [CompanyContactSaturday], [CompanyContactCompleted], [CompanyContactWednesday], [CompanyContactAnotherCallDateTime], [CompanyContactCallTime], [CompanyContactMobile] FROM [CompanyContact]"

            'Instantiate a new command object with SQL string and connection object
            Using sccCommand As New SqlCommand(strSQL, scConnection)
                sccCommand.CommandTimeout = 15

                'Create a new Data Adapter for filling our new typed data table. 
                Using sdaAdapter As New SqlDataAdapter(sccCommand)

                    'Create a new typed data set to be filled with the retrieved data
                    dsData = New clsRalbetoDsCompanyContact()
                    ' Rows go into the data set's table named "CompanyContact". If the typed data
                    ' set has no table with exactly that name, Fill adds a new untyped table
                    ' instead.
                    sdaAdapter.Fill(dsData, "CompanyContact")

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            'The Response.End method raises a ThreadAbortException.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyContact.GetDataSet: Error retrieving data from table ""CompanyContact"": " & ex.Message, ex)
        End Try

        Return dsData

    End Function

    ''' <summary>
    ''' Like GetDataSet, but sorted. An invalid or empty strOrderBy throws before any query runs.
    ''' </summary>
    Friend Shared Function GetDataSetSort( _
          ByVal strOrderBy As String, _
          ByVal scConnection As SqlConnection) _
          As clsRalbetoDsCompanyContact

        Dim dsData As clsRalbetoDsCompanyContact

        Try
            Dim strSQL As String

            'Start Building the Select Statement
            strSQL = "" & _
              "SELECT [CompanyContactID], [CompanyID], [CompanyContactFirstName], [CompanyContactLastName], [CompanyContactNo], [CompanyFaxNo], [CompanyEmail], [CompanyContactInactive], [CompanyContactSunday], [CompanyContactMonday], [CompanyContactTuesday], [CompanyContactThursday], [CompanyContactFriday], [CompanyContactSaturday], [CompanyContactCompleted], [CompanyContactWednesday], [CompanyContactAnotherCallDateTime], [CompanyContactCallTime], [CompanyContactMobile] FROM [CompanyContact] ORDER BY " & CheckedCompanyContactOrderBy(strOrderBy)

            'Instantiate a new command object with SQL string and connection object
            Using sccCommand As New SqlCommand(strSQL, scConnection)
                sccCommand.CommandTimeout = 15

                'Create a new Data Adapter for filling our new typed data table. 
                Using sdaAdapter As New SqlDataAdapter(sccCommand)

                    'Create a new typed data set to be filled with the retrieved data
                    dsData = New clsRalbetoDsCompanyContact()
                    sdaAdapter.Fill(dsData, "CompanyContact")

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            'The Response.End method raises a ThreadAbortException.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyContact.GetDataSet: Error retrieving data from table ""CompanyContact"": " & ex.Message, ex)
        End Try

        Return dsData

    End Function

#End Region

#End Region

    'Accepts only comma separated column names, each optionally followed by ASC or DESC
    Private Shared Function CheckedCompanyContactOrderBy(ByVal strOrderBy As String) As String
        ' An empty string or a trailing comma produces an empty term, which the pattern rejects,
        ' so "" and "CompanyID," both throw. A Nothing argument fails on Split before any term is
        ' checked.
        For Each strTerm As String In strOrderBy.Split(","c)
            ' Each trimmed term must be one optionally bracketed word, optionally preceded by one
            ' qualifier and a dot, then an optional ASC or DESC in any case.
            ' "[CompanyContactLastName] DESC, CompanyID" passes; a term with parentheses, a
            ' semicolon, a quote or a space inside a name fails.
            If Not Regex.IsMatch(strTerm.Trim(), "^(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?$", RegexOptions.IgnoreCase) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
        Next
        ' The original string is returned untrimmed. It is only checked, never rewritten, and
        ' column names are not matched against the table here, so an unknown column fails later at
        ' SQL Server.
        Return strOrderBy
    End Function

End Class
