Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbLog

#Region " Public SELECT methods "

    ''' <summary>
    ''' Select records from the [Log] table to populate a typed DataTable.
    ''' </summary>
    ''' <param name="aspParams">Array of parameters used as search criteria.</param>
    ''' <returns>DataTable containing the selected records.</returns>
    ''' <remarks>
    ''' The method uses the submitted parameter name to build the SQL statement's WHERE clause.
    ''' </remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtLog
        Try
            ' The sort string is validated first, inside the Try, so a bad one never opens a
            ' connection. Its ArgumentException reaches the caller wrapped in
            ' ApplicationException.
            strOrderBy = BuildOrderBy(strOrderBy)
            Dim s As String
            Dim sp As SqlParameter
            Dim os As New List(Of String)

            ' build select
            s = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], " & _
                    "[fldLogDescription], [fldLogTypeID] " & _
                "FROM [Log]"

            ' build where clause
            For Each sp In aspParams
                ' A null element in aspParams fails here with NullReferenceException, which the
                ' catch below wraps.
                If Not sp.ParameterName.StartsWith("@") Then
                    ' let's invest a few characters to make the error message more meaningful
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' The parameter name without its '@' becomes the column name, so "@fldLogTypeID"
                ' filters [fldLogTypeID]. The value travels only as a parameter. Trim removes '@'
                ' from both ends of the name.
                os.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next
            ' With no parameters, no WHERE clause is added and every row is returned. Several
            ' conditions are joined with AND, so a row must meet all of them.
            If os.Count > 0 Then
                ' we have items for the WHERE clause
                s &= " WHERE " & Join(os.ToArray(), " AND ")
            End If
            ' ORDER BY comes after the optional WHERE clause, as SQL requires.
            s &= " ORDER BY " & strOrderBy

            Using cn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cn.Open()
                Using cm As New SqlClient.SqlCommand(s, cn)
                    ' The timeout is in seconds. A longer query raises SqlException, which the
                    ' catch below wraps.
                    cm.CommandTimeout = 30
                    ' AddRange attaches the caller's SqlParameter objects to this command, and
                    ' they stay attached after the command is disposed. Passing the same objects
                    ' to a second call raises ArgumentException, so build new parameters for each
                    ' call.
                    cm.Parameters.AddRange(aspParams)
                    Using da As New SqlClient.SqlDataAdapter(cm)
                        GetDataTableSort = New clsDtLog
                        ' The result is always a new table, so an empty result yields a table with
                        ' no rows, never Nothing.
                        da.Fill(GetDataTableSort)
                    End Using    ' da
                End Using    ' cm
                cn.Close()     ' release ownership of the physical connection object
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged instead of wrapped, so callers still see
            ' ThreadAbortException rather than an ApplicationException.
            Throw    ' throw original exception
        Catch ex As Exception
            ' Every other failure arrives as ApplicationException with the cause in
            ' InnerException. That includes a bad sort string, a name without '@', a timeout or an
            ' SQL error. All DataTable overloads use this same prefix.
            Throw New ApplicationException("clsDbLog.GetDataTable: " & _
                    "Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Select records from the [Log] table to populate a typed DataTable.
    ''' </summary>
    ''' <param name="aspParams">Array of parameters used as search criteria.</param>
    ''' <returns>DataTable containing the selected records.</returns>
    ''' <remarks>
    ''' The method uses the submitted parameter name to build the SQL statement's WHERE clause.
    ''' <para>Please note that string parameters will generate a LIKE comparison in the WHERE clause.</para>
    ''' </remarks>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDtLog
        Try
            Dim s As String
            Dim sp As SqlParameter
            Dim os As New List(Of String)

            ' build select
            s = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], " & _
                    "[fldLogDescription], [fldLogTypeID] " & _
                "FROM [Log]"

            ' build where clause
            For Each sp In aspParams
                ' Only a String value selects LIKE. No wildcards are added here, so the caller
                ' puts them in the value, e.g. "%pump%". Values of other types, including Nothing
                ' and DBNull, use '='. Under default ANSI_NULLS, "= NULL" matches no row.
                If Not sp.ParameterName.StartsWith("@") Then
                    ' let's invest a few characters to make the error message more meaningful
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ElseIf TypeOf sp.Value Is String Then
                    ' string parameter: use wildcards
                    os.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    ' Numbers, dates and other non-string values are compared exactly.
                    os.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next
            ' With no parameters, no WHERE clause is added and the whole table is returned.
            If os.Count > 0 Then
                ' we have items for the WHERE clause
                s &= " WHERE " & Join(os.ToArray(), " AND ")
            End If

            Using cn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cn.Open()
                Using cm As New SqlClient.SqlCommand(s, cn)
                    cm.CommandTimeout = 30
                    ' The parameters stay attached to this command afterwards, so reusing them in
                    ' another call raises ArgumentException.
                    cm.Parameters.AddRange(aspParams)
                    Using da As New SqlClient.SqlDataAdapter(cm)
                        GetDataTableLike = New clsDtLog
                        da.Fill(GetDataTableLike)
                    End Using    ' da
                End Using    ' cm
                cn.Close()     ' release ownership of the physical connection object
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw    ' throw original exception
        Catch ex As Exception
            Throw New ApplicationException("clsDbLog.GetDataTable: " & _
                    "Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Select records from the [Log] table to populate a typed DataTable.
    ''' </summary>
    ''' <param name="aspParams">Array of parameters used as search criteria.</param>
    ''' <returns>DataTable containing the selected records.</returns>
    ''' <remarks>
    ''' The method uses the submitted parameter name to build the SQL statement's WHERE clause.
    ''' <para>Please note that string parameters will generate a LIKE comparison in the WHERE clause.</para>
    ''' </remarks>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtLog
        Try
            ' Validation runs before any SQL is built or a connection is opened.
            strOrderBy = BuildOrderBy(strOrderBy)
            Dim s As String
            Dim sp As SqlParameter
            Dim os As New List(Of String)

            ' build select
            s = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], " & _
                    "[fldLogDescription], [fldLogTypeID] " & _
                "FROM [Log]"

            ' build where clause
            For Each sp In aspParams
                ' String values get LIKE with wildcards supplied by the caller. Everything else,
                ' including DBNull, gets '='.
                If Not sp.ParameterName.StartsWith("@") Then
                    ' let's invest a few characters to make the error message more meaningful
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ElseIf TypeOf sp.Value Is String Then
                    ' string parameter: use wildcards
                    os.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    os.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next
            If os.Count > 0 Then
                ' we have items for the WHERE clause
                s &= " WHERE " & Join(os.ToArray(), " AND ")
            End If
            ' ORDER BY follows the optional WHERE clause.
            s &= " ORDER BY " & strOrderBy

            Using cn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cn.Open()
                Using cm As New SqlClient.SqlCommand(s, cn)
                    cm.CommandTimeout = 30
                    ' The parameters stay attached to this command afterwards, so reusing them in
                    ' another call raises ArgumentException.
                    cm.Parameters.AddRange(aspParams)
                    Using da As New SqlClient.SqlDataAdapter(cm)
                        GetDataTableLikeSort = New clsDtLog
                        da.Fill(GetDataTableLikeSort)
                    End Using    ' da
                End Using    ' cm
                cn.Close()     ' release ownership of the physical connection object
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw    ' throw original exception
        Catch ex As Exception
            Throw New ApplicationException("clsDbLog.GetDataTable: " & _
                    "Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Select a single record from the [Log] table to populate a typed DataTable.
    ''' </summary>
    ''' <returns>DataTable containing the matching record.</returns>
    Friend Shared Function GetDataTable(ByVal lngfldLogID As Long) As clsDtLog
        Try
            Dim s As String

            ' build SQL statement
            s = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], " & _
                    "[fldLogDescription], [fldLogTypeID] " & _
                "FROM [Log] " & _
                "WHERE [fldLogID] = @fldLogID"

            Using cn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cn.Open()
                Using cm As New SqlClient.SqlCommand(s, cn)
                    cm.CommandTimeout = 30
                    ' The ID is sent as a parameter. When no row has it, the returned table is
                    ' empty, not Nothing.
                    cm.Parameters.AddWithValue("@fldLogID", lngfldLogID)
                    Using da As New SqlClient.SqlDataAdapter(cm)
                        GetDataTable = New clsDtLog
                        da.Fill(GetDataTable)
                    End Using    ' da
                End Using    ' cm
                cn.Close()     ' release ownership of the physical connection object
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw    ' throw original exception
        Catch ex As Exception
            Throw New ApplicationException("clsDbLog.GetDataTable: " & _
                    "Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Select a single record from the [Log] table to populate a typed DataTable.
    ''' </summary>
    ''' <returns>DataTable containing the matching record.</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal lngfldLogID As Long) As clsDtLog
        Try
            ' The sort string is checked and rebuilt the same way here, even though every row
            ' returned shares one fldLogID.
            strOrderBy = BuildOrderBy(strOrderBy)
            Dim s As String

            ' build SQL statement
            s = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], " & _
                    "[fldLogDescription], [fldLogTypeID] " & _
                "FROM [Log] " & _
                "WHERE [fldLogID] = @fldLogID " & _
                "ORDER BY " & strOrderBy

            Using cn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cn.Open()
                Using cm As New SqlClient.SqlCommand(s, cn)
                    cm.CommandTimeout = 30
                    cm.Parameters.AddWithValue("@fldLogID", lngfldLogID)
                    Using da As New SqlClient.SqlDataAdapter(cm)
                        GetDataTableSort = New clsDtLog
                        da.Fill(GetDataTableSort)
                    End Using    ' da
                End Using    ' cm
                cn.Close()     ' release ownership of the physical connection object
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw    ' throw original exception
        Catch ex As Exception
            Throw New ApplicationException("clsDbLog.GetDataTable: " & _
                    "Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Select all records from the [Log] table to populate a typed DataSet.
    ''' </summary>
    ''' <returns>DataSet containing the selected records.</returns>
    Friend Shared Function GetDataSet() As clsDsLog
        Try
            Dim s As String

            ' build SQL statement
            s = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], " & _
                    "[fldLogDescription], [fldLogTypeID] " & _
                "FROM [Log]"

            ' There is no ORDER BY, so rows come back in whatever order the server returns.
            ' GetDataSetSort gives a defined order.
            Using cn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cn.Open()
                Using cm As New SqlClient.SqlCommand(s, cn)
                    cm.CommandTimeout = 30
                    Using da As New SqlClient.SqlDataAdapter(cm)
                        GetDataSet = New clsDsLog
                        ' The table name "Log" must match the typed data set's table so the
                        ' adapter fills it. A different name would make Fill add a separate
                        ' untyped table.
                        da.Fill(GetDataSet, "Log")
                    End Using    ' da
                End Using    ' cm
                cn.Close()     ' release ownership of the physical connection object
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw    ' throw original exception
        Catch ex As Exception
            Throw New ApplicationException("clsDbLog.GetDataSet: " & _
                    "Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Select all records from the [Log] table to populate a typed DataSet.
    ''' </summary>
    ''' <returns>DataSet containing the selected records.</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsLog
        Try
            ' A bad sort string fails here, before the connection opens, and is wrapped in
            ' ApplicationException below.
            strOrderBy = BuildOrderBy(strOrderBy)
            Dim s As String

            ' build SQL statement
            s = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], " & _
                    "[fldLogDescription], [fldLogTypeID] " & _
                "FROM [Log] " & _
                "ORDER BY " & strOrderBy

            Using cn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cn.Open()
                Using cm As New SqlClient.SqlCommand(s, cn)
                    cm.CommandTimeout = 30
                    Using da As New SqlClient.SqlDataAdapter(cm)
                        GetDataSetSort = New clsDsLog
                        ' The table name "Log" targets the typed data set's table.
                        da.Fill(GetDataSetSort, "Log")
                    End Using    ' da
                End Using    ' cm
                cn.Close()     ' release ownership of the physical connection object
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw    ' throw original exception
        Catch ex As Exception
            Throw New ApplicationException("clsDbLog.GetDataSet: " & _
                    "Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Select records from the [Log] table to populate a typed DataSet.
    ''' </summary>
    ''' <param name="aspParams">Array of parameters used as search criteria.</param>
    ''' <returns>DataSet containing the selected records.</returns>
    ''' <remarks>
    ''' The method uses the submitted parameter name to build the SQL statement's WHERE clause.
    ''' </remarks>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsLog
        Try
            Dim s As String
            Dim sp As SqlParameter
            Dim os As New List(Of String)

            ' build select
            s = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], " & _
                    "[fldLogDescription], [fldLogTypeID] " & _
                "FROM [Log]"

            ' build where clause
            For Each sp In aspParams
                ' Unlike the Like methods, every parameter here produces '=', strings included.
                If Not sp.ParameterName.StartsWith("@") Then
                    ' let's invest a few characters to make the error message more meaningful
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                os.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next
            ' With no parameters, every row is returned.
            If os.Count > 0 Then
                ' we have items for the WHERE clause
                s &= " WHERE " & Join(os.ToArray(), " AND ")
            End If

            Using cn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cn.Open()
                Using cm As New SqlClient.SqlCommand(s, cn)
                    cm.CommandTimeout = 30
                    ' The parameters stay attached to this command afterwards, so reusing them in
                    ' another call raises ArgumentException.
                    cm.Parameters.AddRange(aspParams)
                    Using da As New SqlClient.SqlDataAdapter(cm)
                        GetDataSet = New clsDsLog
                        da.Fill(GetDataSet, "Log")
                    End Using    ' da
                End Using    ' cm
                cn.Close()     ' release ownership of the physical connection object
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw    ' throw original exception
        Catch ex As Exception
            Throw New ApplicationException("clsDbLog.GetDataSet: " & _
                    "Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Select records from the [Log] table to populate a typed DataSet.
    ''' </summary>
    ''' <param name="aspParams">Array of parameters used as search criteria.</param>
    ''' <returns>DataSet containing the selected records.</returns>
    ''' <remarks>
    ''' The method uses the submitted parameter name to build the SQL statement's WHERE clause.
    ''' </remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsLog
        Try
            ' Validation runs before any SQL is built or a connection is opened.
            strOrderBy = BuildOrderBy(strOrderBy)
            Dim s As String
            Dim sp As SqlParameter
            Dim os As New List(Of String)

            ' build select
            s = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], " & _
                    "[fldLogDescription], [fldLogTypeID] " & _
                "FROM [Log]"

            ' build where clause
            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    ' let's invest a few characters to make the error message more meaningful
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' The parameter name without '@' becomes the column. Strings are compared exactly
                ' here.
                os.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next
            If os.Count > 0 Then
                ' we have items for the WHERE clause
                s &= " WHERE " & Join(os.ToArray(), " AND ")
            End If
            ' ORDER BY follows the optional WHERE clause.
            s &= " ORDER BY " & strOrderBy

            Using cn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cn.Open()
                Using cm As New SqlClient.SqlCommand(s, cn)
                    cm.CommandTimeout = 30
                    cm.Parameters.AddRange(aspParams)
                    Using da As New SqlClient.SqlDataAdapter(cm)
                        GetDataSetSort = New clsDsLog
                        da.Fill(GetDataSetSort, "Log")
                    End Using    ' da
                End Using    ' cm
                cn.Close()     ' release ownership of the physical connection object
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw    ' throw original exception
        Catch ex As Exception
            Throw New ApplicationException("clsDbLog.GetDataSet: " & _
                    "Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Select records from the [Log] table to populate a typed DataSet.
    ''' </summary>
    ''' <param name="aspParams">Array of parameters used as search criteria.</param>
    ''' <returns>DataSet containing the selected records.</returns>
    ''' <remarks>
    ''' The method uses the submitted parameter name to build the SQL statement's WHERE clause.
    ''' <para>Please note that string parameters will generate a LIKE comparison in the WHERE clause.</para>
    ''' </remarks>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsLog
        Try
            Dim s As String
            Dim sp As SqlParameter
            Dim os As New List(Of String)

            ' build select
            s = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], " & _
                    "[fldLogDescription], [fldLogTypeID] " & _
                "FROM [Log]"

            ' build where clause
            For Each sp In aspParams
                ' String values get LIKE with wildcards supplied by the caller. Everything else,
                ' including DBNull, gets '='.
                If Not sp.ParameterName.StartsWith("@") Then
                    ' let's invest a few characters to make the error message more meaningful
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ElseIf TypeOf sp.Value Is String Then
                    ' string parameter: use wildcards
                    os.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    os.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next
            If os.Count > 0 Then
                ' we have items for the WHERE clause
                s &= " WHERE " & Join(os.ToArray(), " AND ")
            End If

            Using cn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cn.Open()
                Using cm As New SqlClient.SqlCommand(s, cn)
                    cm.CommandTimeout = 30
                    ' The parameters stay attached to this command afterwards, so reusing them in
                    ' another call raises ArgumentException.
                    cm.Parameters.AddRange(aspParams)
                    Using da As New SqlClient.SqlDataAdapter(cm)
                        GetDataSetLike = New clsDsLog
                        ' The table name "Log" targets the typed data set's table.
                        da.Fill(GetDataSetLike, "Log")
                    End Using    ' da
                End Using    ' cm
                cn.Close()     ' release ownership of the physical connection object
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw    ' throw original exception
        Catch ex As Exception
            Throw New ApplicationException("clsDbLog.GetDataSet: " & _
                    "Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Select records from the [Log] table to populate a typed DataSet.
    ''' </summary>
    ''' <param name="aspParams">Array of parameters used as search criteria.</param>
    ''' <returns>DataSet containing the selected records.</returns>
    ''' <remarks>
    ''' The method uses the submitted parameter name to build the SQL statement's WHERE clause.
    ''' <para>Please note that string parameters will generate a LIKE comparison in the WHERE clause.</para>
    ''' </remarks>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsLog
        Try
            ' Validation runs before any SQL is built or a connection is opened.
            strOrderBy = BuildOrderBy(strOrderBy)
            Dim s As String
            Dim sp As SqlParameter
            Dim os As New List(Of String)

            ' build select
            s = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], " & _
                    "[fldLogDescription], [fldLogTypeID] " & _
                "FROM [Log]"

            ' build where clause
            For Each sp In aspParams
                ' String values get LIKE with wildcards supplied by the caller. Everything else,
                ' including DBNull, gets '='.
                If Not sp.ParameterName.StartsWith("@") Then
                    ' let's invest a few characters to make the error message more meaningful
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ElseIf TypeOf sp.Value Is String Then
                    ' string parameter: use wildcards
                    os.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    os.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next
            If os.Count > 0 Then
                ' we have items for the WHERE clause
                s &= " WHERE " & Join(os.ToArray(), " AND ")
            End If
            ' ORDER BY follows the optional WHERE clause.
            s &= " ORDER BY " & strOrderBy

            Using cn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cn.Open()
                Using cm As New SqlClient.SqlCommand(s, cn)
                    cm.CommandTimeout = 30
                    cm.Parameters.AddRange(aspParams)
                    Using da As New SqlClient.SqlDataAdapter(cm)
                        GetDataSetLikeSort = New clsDsLog
                        da.Fill(GetDataSetLikeSort, "Log")
                    End Using    ' da
                End Using    ' cm
                cn.Close()     ' release ownership of the physical connection object
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw    ' throw original exception
        Catch ex As Exception
            Throw New ApplicationException("clsDbLog.GetDataSet: " & _
                    "Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Select a single record from the [Log] table to populate a typed DataSet.
    ''' </summary>
    ''' <returns>DataSet containing the matching record.</returns>
    Friend Shared Function GetDataSet(ByVal lngfldLogID As Long) As clsDsLog
        Try
            Dim s As String

            ' build SQL statement
            s = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], " & _
                    "[fldLogDescription], [fldLogTypeID] " & _
                "FROM [Log] " & _
                "WHERE [fldLogID] = @fldLogID"

            Using cn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cn.Open()
                Using cm As New SqlClient.SqlCommand(s, cn)
                    cm.CommandTimeout = 30
                    ' When no row has this ID, the data set's table stays empty.
                    cm.Parameters.AddWithValue("@fldLogID", lngfldLogID)
                    Using da As New SqlClient.SqlDataAdapter(cm)
                        GetDataSet = New clsDsLog
                        da.Fill(GetDataSet, "Log")
                    End Using    ' da
                End Using    ' cm
                cn.Close()     ' release ownership of the physical connection object
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw    ' throw original exception
        Catch ex As Exception
            Throw New ApplicationException("clsDbLog.GetDataSet: " & _
                    "Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Select a single record from the [Log] table to populate a typed DataSet.
    ''' </summary>
    ''' <returns>DataSet containing the matching record.</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal lngfldLogID As Long) As clsDsLog
        Try
            ' The sort string is checked and rebuilt here too, although every row returned shares
            ' one fldLogID.
            strOrderBy = BuildOrderBy(strOrderBy)
            Dim s As String

            ' build SQL statement
            s = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], " & _
                    "[fldLogDescription], [fldLogTypeID] " & _
                "FROM [Log] " & _
                "WHERE [fldLogID] = @fldLogID " & _
                "ORDER BY " & strOrderBy

            Using cn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cn.Open()
                Using cm As New SqlClient.SqlCommand(s, cn)
                    cm.CommandTimeout = 30
                    cm.Parameters.AddWithValue("@fldLogID", lngfldLogID)
                    Using da As New SqlClient.SqlDataAdapter(cm)
                        GetDataSetSort = New clsDsLog
                        da.Fill(GetDataSetSort, "Log")
                    End Using    ' da
                End Using    ' cm
                cn.Close()     ' release ownership of the physical connection object
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw    ' throw original exception
        Catch ex As Exception
            Throw New ApplicationException("clsDbLog.GetDataSet: " & _
                    "Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Select a single record from the [Log] table to populate a typed DataSet.
    ''' </summary>
    ''' <returns>DataSet containing the matching record.</returns>
    Friend Shared Function GetRecord(ByVal lngfldLogID As Long) As clsDsLog
        ' This is the same query and result as GetDataSet(Long). Only the prefix of the error
        ' message differs.
        Try
            Dim s As String

            ' build SQL statement
            s = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], " & _
                    "[fldLogDescription], [fldLogTypeID] " & _
                "FROM [Log] " & _
                "WHERE [fldLogID] = @fldLogID"

            Using cn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cn.Open()
                Using cm As New SqlClient.SqlCommand(s, cn)
                    cm.CommandTimeout = 30
                    ' When no row has this ID, the data set's table stays empty.
                    cm.Parameters.AddWithValue("@fldLogID", lngfldLogID)
                    Using da As New SqlClient.SqlDataAdapter(cm)
                        GetRecord = New clsDsLog
                        da.Fill(GetRecord, "Log")
                    End Using    ' da
                End Using    ' cm
                cn.Close()     ' release ownership of the physical connection object
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw    ' throw original exception
        Catch ex As Exception
            Throw New ApplicationException("clsDbLog.GetRecord: " & _
                    "Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Select records from the [Log] table to populate a typed DataSet.
    ''' </summary>
    ''' <param name="aspParams">Array of parameters used as search criteria.</param>
    ''' <returns>DataSet containing the selected records.</returns>
    ''' <remarks>
    ''' The method uses the submitted parameter name to build the SQL statement's WHERE clause.
    ''' </remarks>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsLog
        Try
            Dim s As String
            Dim sp As SqlParameter
            Dim os As New List(Of String)

            ' build select
            s = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], " & _
                    "[fldLogDescription], [fldLogTypeID] " & _
                "FROM [Log]"

            ' build where clause
            For Each sp In aspParams
                ' A null element fails here with NullReferenceException, which the catch below
                ' wraps.
                If Not sp.ParameterName.StartsWith("@") Then
                    ' let's invest a few characters to make the error message more meaningful
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' The parameter name without '@' becomes the column, so every parameter must be
                ' named after a column of [Log]. Strings are compared exactly here.
                os.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next
            ' With no parameters, every row is returned, not a single record.
            If os.Count > 0 Then
                ' we have items for the WHERE clause
                s &= " WHERE " & Join(os.ToArray(), " AND ")
            End If

            Using cn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cn.Open()
                Using cm As New SqlClient.SqlCommand(s, cn)
                    cm.CommandTimeout = 30
                    ' The parameters stay attached to this command afterwards, so reusing them in
                    ' another call raises ArgumentException.
                    cm.Parameters.AddRange(aspParams)
                    Using da As New SqlClient.SqlDataAdapter(cm)
                        GetRecord = New clsDsLog
                        da.Fill(GetRecord, "Log")
                    End Using    ' da
                End Using    ' cm
                cn.Close()     ' release ownership of the physical connection object
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw    ' throw original exception
        Catch ex As Exception
            ' Errors carry the GetRecord prefix, with the cause in InnerException.
            Throw New ApplicationException("clsDbLog.GetRecord: " & _
                    "Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Function


#End Region

    ''' <summary>
    ''' BuildOrderBy accepts sort columns only from this list. It must name the same columns as the
    ''' SELECT statements, or a selected column cannot be used for sorting.
    ''' </summary>
    Private Shared ReadOnly mastrLogColumns() As String = _
        {"fldLogID", "fldLogDateTime", "fldOperatorCode", "fldLogDescription", "fldLogTypeID"}

    ''' <summary>
    ''' Builds an ORDER BY list from columns of the [Log] table, each optionally followed by ASC or DESC.
    ''' </summary>
    Private Shared Function BuildOrderBy(ByVal strOrderBy As String) As String
        ' Each comma-separated item is checked and rebuilt, so the result holds only names from
        ' mastrLogColumns, brackets, ASC or DESC, and ", ". Example: " fldLogDateTime desc,
        ' [fldLogID]" becomes "[fldLogDateTime] DESC, [fldLogID]".
        Dim parts As New List(Of String)
        ' A Nothing argument fails here with NullReferenceException. An empty string, or a stray
        ' comma as in "fldLogID,", produces an empty item, and the length check below rejects it.
        For Each item As String In strOrderBy.Split(","c)
            ' Spaces and tabs both separate words, and repeated separators are dropped. "fldLogID
            ' DESC" therefore gives two words.
            Dim words() As String = item.Trim().Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            ' Each item must be a column, optionally followed by one direction word. Anything
            ' longer, such as "fldLogID DESC X", is rejected.
            If words.Length < 1 OrElse words.Length > 2 Then
                Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
            End If
            Dim col As String = words(0)
            ' Brackets are removed only when both are present and enclose at least one character.
            ' "[]" or "[fldLogID" is kept as typed and then fails the lookup.
            If col.Length > 2 AndAlso col.StartsWith("[") AndAlso col.EndsWith("]") Then
                col = col.Substring(1, col.Length - 2)
            End If
            ' The lookup ignores case. match holds the spelling from mastrLogColumns, and that
            ' spelling goes into the output instead of the caller's text.
            Dim match As String = Array.Find(mastrLogColumns, Function(c) String.Equals(c, col, StringComparison.OrdinalIgnoreCase))
            If match Is Nothing Then
                Throw New ArgumentException("Invalid sort column: " & words(0))
            End If
            ' Without a direction word, dir stays empty and the server's default ascending order
            ' applies.
            Dim dir As String = ""
            If words.Length = 2 Then
                If String.Equals(words(1), "ASC", StringComparison.OrdinalIgnoreCase) Then
                    dir = " ASC"
                ElseIf String.Equals(words(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
                    dir = " DESC"
                Else
                    ' Only ASC and DESC are accepted, in any letter case.
                    Throw New ArgumentException("Invalid sort direction: " & words(1))
                End If
            End If
            ' Duplicate columns are not filtered out. "fldLogID, fldLogID" reaches the server as
            ' written.
            parts.Add("[" & match & "]" & dir)
        Next
        Return Join(parts.ToArray(), ", ")
    End Function

End Class
