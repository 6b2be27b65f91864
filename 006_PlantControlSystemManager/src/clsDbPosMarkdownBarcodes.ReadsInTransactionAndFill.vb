Imports System.Data.SqlClient


Partial Friend NotInheritable Class clsDbPosMarkdownBarcodes

#Region "Public Methods - Retreive data from the database using LIKE operator for string columns"
    ''' -------------------------------------------------------------------------------
    ''' <summary>
    ''' Returns the PosMarkdownBarcodes records that match the passed parameters
    ''' (string values compared with LIKE) as strongly typed table.
    ''' </summary>
    ''' -------------------------------------------------------------------------------
    ''' <param name="scConnection">SqlConnection object for databasacce connection</param>
    ''' <param name="stTransaction">SqlTransaction object for database transaction</param>
    ''' <param name="aspParams">Series of SqlParameter objects that correspond to the
    ''' parameters and filter for the returned record(s).</param>
    ''' ----------------------------------------------------------------------------------
    Friend Shared Overloads Function GetDataTableLike( _
    ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, _
    ByVal ParamArray aspParams() As SqlParameter _
    ) As clsDbPosMarkdownBarcodes.clsDtPosMarkdownBarcodes
        ' The WHERE clause is built from the parameter names themselves. Each name, minus its
        ' "@", must be a column of PosMarkdownBarcodes (ID, Barcode, Amount or Enabled). The
        ' server rejects any other name when the query runs.
        Dim dtDataTable As clsDtPosMarkdownBarcodes

        Try
            ' Build the SQL string including filter (if passed)
            Dim strSql As String
            Dim aspParam As SqlParameter
            Dim lstrWhere As List(Of String) = New List(Of String)
            strSql = "SELECT [ID], [Barcode], [Amount], [Enabled] FROM [PosMarkdownBarcodes]"

            ' Build filter if appropriate
            For Each aspParam In aspParams
                ' Make sure the SQL Parameter starts with the "@" symbol
                If aspParam.ParameterName.StartsWith("@") = False Then
                    ' This throw is inside the Try, so the caller receives it wrapped by the
                    ' generic handler below with the class prefix. Every name is checked
                    ' before the command is built, so a bad name fails before any database
                    ' access.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    ' Only a value that is a String gets LIKE. Numbers, Booleans, DBNull and
                    ' Nothing are not strings, so they fall through to "=".
                    If TypeOf aspParam.Value Is String Then
                        ' The column name is the parameter name with every leading and
                        ' trailing "@" trimmed, so "@Barcode" yields "[Barcode] LIKE
                        ' @Barcode". The value is the pattern as given and nothing adds "%"
                        ' here. A caller wanting a partial match passes something like "12%".
                        ' A value with no wildcards matches only the whole text, though "_"
                        ' and "[" still act as pattern characters.
                        lstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                    Else
                        lstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                    End If
                End If
            Next

            If lstrWhere.Count > 0 Then
                ' Conditions are joined with AND, so a row must satisfy every parameter. With
                ' @Barcode = "12%" and @Enabled = True the query ends "WHERE [Barcode] LIKE
                ' @Barcode AND [Enabled] = @Enabled". With no parameters no WHERE is added and
                ' every row is returned.
                strSql &= " WHERE " & Join(lstrWhere.ToArray(), " AND ")
            End If

            ' Set up command object
            Using cmSql As New SqlCommand(strSql, scConnection, stTransaction)
                ' The value is in seconds and equals the SqlCommand default.
                cmSql.CommandTimeout = 30

                ' AddRange attaches the caller's own SqlParameter objects to this command.
                ' ADO.NET lets a parameter belong to only one collection at a time, so the
                ' same objects cannot be passed to another of these calls afterwards. Create
                ' new ones instead.
                cmSql.Parameters.AddRange(aspParams)

                ' Retrieve the data and fill the data table
                Using adPcs As New SqlDataAdapter(cmSql)
                    dtDataTable = New clsDtPosMarkdownBarcodes
                    ' The typed table's columns are matched to the result columns by name. If
                    ' the connection is closed, Fill opens it and closes it again afterwards.
                    ' An open connection is left open.
                    adPcs.Fill(dtDataTable)
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            ' Rethrown unchanged so a thread abort is not turned into an ApplicationException
            ' by the handler below.
            Throw
        Catch exp As Exception

            ' Any failure reaches the caller as an ApplicationException with the original kept
            ' as InnerException. That includes a rejected column name, a bad ORDER BY text or
            ' a connection problem.
            Throw New ApplicationException("clsDbPosMarkdownBarcodes.GetDataTable: " & _
                "Error retrieving data from table ""PosMarkdownBarcodes"": " & exp.Message, exp)
        End Try

        ' Reached only after a successful fill. A query with no matching rows returns an empty
        ' table, never Nothing.
        Return dtDataTable
    End Function


    ''' -------------------------------------------------------------------------------
    ''' <summary>
    ''' Returns the PosMarkdownBarcodes records that match the passed parameters
    ''' (string values compared with LIKE) as a sorted strongly typed table.
    ''' </summary>
    ''' -------------------------------------------------------------------------------
    ''' <param name="strOrderBy">String representing the text order by clause.</param>
    ''' <param name="scConnection">SqlConnection object for databasacce connection</param>
    ''' <param name="stTransaction">SqlTransaction object for database transaction</param>
    ''' <param name="aspParams">Series of SqlParameter objects that correspond to the
    ''' parameters and filter for the returned record(s).</param>
    ''' ----------------------------------------------------------------------------------
    Friend Shared Function GetDataTableLikeSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter _
    ) As clsDbPosMarkdownBarcodes.clsDtPosMarkdownBarcodes
        ' Same filter rules as GetDataTableLike, with the caller's ORDER BY text added at the
        ' end.
        Dim dtDataTable As clsDtPosMarkdownBarcodes

        Try
            ' Build the SQL string including filter (if passed)
            Dim strSql As String
            Dim aspParam As SqlParameter
            Dim lstrWhere As List(Of String) = New List(Of String)
            strSql = "SELECT [ID], [Barcode], [Amount], [Enabled] FROM [PosMarkdownBarcodes]"

            ' Build filter if appropriate
            For Each aspParam In aspParams
                ' Make sure the SQL Parameter starts with the "@" symbol
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    If TypeOf aspParam.Value Is String Then
                        lstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                    Else
                        lstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                    End If
                End If
            Next

            If lstrWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstrWhere.ToArray(), " AND ")
            End If

            ' Add order by clause
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Set up command object
            Using cmSql As New SqlCommand(strSql, scConnection, stTransaction)
                ' strOrderBy was appended to the SQL text as given, after the WHERE clause. It
                ' must be a valid ORDER BY list such as "[Barcode], [Amount] DESC".
                cmSql.CommandTimeout = 30

                cmSql.Parameters.AddRange(aspParams)

                ' Retrieve the data and fill the data table
                Using adPcs As New SqlDataAdapter(cmSql)
                    dtDataTable = New clsDtPosMarkdownBarcodes
                    adPcs.Fill(dtDataTable)
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception

            Throw New ApplicationException("clsDbPosMarkdownBarcodes.GetDataTable: " & _
                "Error retrieving data from table ""PosMarkdownBarcodes"": " & exp.Message, exp)
        End Try

        Return dtDataTable
    End Function

#End Region

#Region "Public Methods - Retreive data from the database"
    ''' -------------------------------------------------------------------------------
    ''' <summary>
    ''' Returns the PosMarkdownBarcodes record with the given ID as strongly typed table.
    ''' </summary>
    ''' -------------------------------------------------------------------------------
    ''' <param name="scConnection">SqlConnection object for databasacce connection</param>
    ''' <param name="stTransaction">SqlTransaction object for database transaction</param>
    ''' <param name="intID">Value of the ID column.</param>
    ''' ----------------------------------------------------------------------------------
    Friend Shared Overloads Function GetDataTable( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal intID As Integer _
    ) As clsDbPosMarkdownBarcodes.clsDtPosMarkdownBarcodes
        Dim dtDataTable As clsDtPosMarkdownBarcodes

        Try
            ' The single ID is matched with "=". Zero or one row is expected when ID is the
            ' table's key, but the result is a table either way.
            Dim strSql As String = "SELECT [ID], [Barcode], [Amount], [Enabled] FROM [PosMarkdownBarcodes] WHERE [ID] = @ID"

            ' Set up command object
            Using cmSql As New SqlCommand(strSql, scConnection, stTransaction)
                cmSql.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Integer, so @ID is sent as an int.
                ' The name must match the "@ID" placeholder in strSql.
                cmSql.Parameters.AddWithValue("@ID", intID)

                ' Retrieve the data and fill the data table
                Using adPcs As New SqlDataAdapter(cmSql)
                    dtDataTable = New clsDtPosMarkdownBarcodes
                    adPcs.Fill(dtDataTable)
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception

            Throw New ApplicationException("clsDbPosMarkdownBarcodes.GetDataTable: " & _
                "Error retrieving data from table ""PosMarkdownBarcodes"": " & exp.Message, exp)
        End Try

        Return dtDataTable
    End Function


    ''' -------------------------------------------------------------------------------
    ''' <summary>
    ''' Returns the PosMarkdownBarcodes record with the given ID as a sorted strongly
    ''' typed table.
    ''' </summary>
    ''' -------------------------------------------------------------------------------
    ''' <param name="strOrderBy">String representing the text order by clause.</param>
    ''' <param name="scConnection">SqlConnection object for databasacce connection</param>
    ''' <param name="stTransaction">SqlTransaction object for database transaction</param>
    ''' <param name="intID">Value of the ID column.</param>
    ''' ----------------------------------------------------------------------------------
    Friend Shared Overloads Function GetDataTableSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal intID As Integer _
    ) As clsDbPosMarkdownBarcodes.clsDtPosMarkdownBarcodes
        Dim dtDataTable As clsDtPosMarkdownBarcodes

        Try
            ' strOrderBy is inserted as raw SQL after the ID condition and must be a valid
            ' ORDER BY list.
            Dim strSql As String = "SELECT [ID], [Barcode], [Amount], [Enabled] FROM [PosMarkdownBarcodes] WHERE [ID] = @ID ORDER BY " & OrderByTerm(strOrderBy)

            ' Set up command object
            Using cmSql As New SqlCommand(strSql, scConnection, stTransaction)
                cmSql.CommandTimeout = 30
                cmSql.Parameters.AddWithValue("@ID", intID)

                ' Retrieve the data and fill the data table
                Using adPcs As New SqlDataAdapter(cmSql)
                    dtDataTable = New clsDtPosMarkdownBarcodes
                    adPcs.Fill(dtDataTable)
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception

            Throw New ApplicationException("clsDbPosMarkdownBarcodes.GetDataTable: " & _
                "Error retrieving data from table ""PosMarkdownBarcodes"": " & exp.Message, exp)
        End Try

        Return dtDataTable
    End Function


    ''' -------------------------------------------------------------------------------
    ''' <summary>
    ''' Returns all PosMarkdownBarcodes data records as a strongly typed dataset.
    ''' </summary>
    ''' -------------------------------------------------------------------------------
    ''' <param name="scConnection">SqlConnection object for databasacce connection</param>
    ''' <param name="stTransaction">SqlTransaction object for database transaction</param>
    ''' ----------------------------------------------------------------------------------
    Friend Shared Function GetDataSet( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction _
    ) As clsDsPosMarkdownBarcodes
        Dim dsDataSet As clsDsPosMarkdownBarcodes

        Try
            Dim strSql As String = "SELECT [ID], [Barcode], [Amount], [Enabled] FROM [PosMarkdownBarcodes]"

            ' Set up command object
            Using cmSql As New SqlCommand(strSql, scConnection, stTransaction)
                cmSql.CommandTimeout = 30

                ' Retrieve the data and fill the dataset
                Using adPcs As New SqlDataAdapter(cmSql)
                    dsDataSet = New clsDsPosMarkdownBarcodes
                    ' The table name must equal the typed dataset's table so the rows land in
                    ' that table. Under any other name Fill would add a separate untyped
                    ' table.
                    adPcs.Fill(dsDataSet, "PosMarkdownBarcodes")
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception

            Throw New ApplicationException("clsDbPosMarkdownBarcodes.GetDataSet: " & _
                "Error retrieving data from table ""PosMarkdownBarcodes"": " & exp.Message, exp)
        End Try

        Return dsDataSet
    End Function


    ''' -------------------------------------------------------------------------------
    ''' <summary>
    ''' Returns all PosMarkdownBarcodes data records as a sorted strongly typed dataset.
    ''' </summary>
    ''' -------------------------------------------------------------------------------
    ''' <param name="strOrderBy">String representing the text order by clause.</param>
    ''' <param name="scConnection">SqlConnection object for databasacce connection</param>
    ''' <param name="stTransaction">SqlTransaction object for database transaction</param>
    ''' ----------------------------------------------------------------------------------
    Friend Shared Function GetDataSetSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction _
    ) As clsDsPosMarkdownBarcodes
        Dim dsDataSet As clsDsPosMarkdownBarcodes

        Try
            ' strOrderBy is appended verbatim and must be a valid ORDER BY list.
            Dim strSql As String = "SELECT [ID], [Barcode], [Amount], [Enabled] FROM [PosMarkdownBarcodes] ORDER BY " & OrderByTerm(strOrderBy)

            ' Set up command object
            Using cmSql As New SqlCommand(strSql, scConnection, stTransaction)
                cmSql.CommandTimeout = 30

                ' Retrieve the data and fill the dataset
                Using adPcs As New SqlDataAdapter(cmSql)
                    dsDataSet = New clsDsPosMarkdownBarcodes
                    adPcs.Fill(dsDataSet, "PosMarkdownBarcodes")
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception

            Throw New ApplicationException("clsDbPosMarkdownBarcodes.GetDataSet: " & _
                "Error retrieving data from table ""PosMarkdownBarcodes"": " & exp.Message, exp)
        End Try

        Return dsDataSet
    End Function


    ''' -------------------------------------------------------------------------------
    ''' <summary>
    ''' Returns the PosMarkdownBarcodes records that match the passed parameters as a
    ''' strongly typed dataset.
    ''' </summary>
    ''' -------------------------------------------------------------------------------
    ''' <param name="scConnection">SqlConnection object for databasacce connection</param>
    ''' <param name="stTransaction">SqlTransaction object for database transaction</param>
    ''' <param name="aspParams">Series of SqlParameter objects that correspond to the
    ''' parameters and filter for the returned record(s).</param>
    ''' ----------------------------------------------------------------------------------
    Friend Shared Function GetDataSet( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter _
    ) As clsDsPosMarkdownBarcodes
        ' Each parameter name, minus its "@", must be a column of PosMarkdownBarcodes. With no
        ' parameters every row is returned.
        Dim dsDataSet As clsDsPosMarkdownBarcodes

        Try
            ' Build the SQL string including filter (if passed)
            Dim strSql As String
            Dim aspParam As SqlParameter
            Dim lstrWhere As List(Of String) = New List(Of String)
            strSql = "SELECT [ID], [Barcode], [Amount], [Enabled] FROM [PosMarkdownBarcodes]"

            ' Build filter if appropriate
            For Each aspParam In aspParams
                ' Make sure the SQL Parameter starts with the "@" symbol
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    ' Unlike the Like variants, every parameter is compared with "=". A string
                    ' value containing "%" is therefore matched literally, not as a pattern.
                    lstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next

            If lstrWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstrWhere.ToArray(), " AND ")
            End If

            ' Set up command object
            Using cmSql As New SqlCommand(strSql, scConnection, stTransaction)
                cmSql.CommandTimeout = 30

                cmSql.Parameters.AddRange(aspParams)

                ' Retrieve the data and fill the dataset
                Using adPcs As New SqlDataAdapter(cmSql)
                    dsDataSet = New clsDsPosMarkdownBarcodes
                    adPcs.Fill(dsDataSet, "PosMarkdownBarcodes")
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception

            Throw New ApplicationException("clsDbPosMarkdownBarcodes.GetDataSet: " & _
                "Error retrieving data from table ""PosMarkdownBarcodes"": " & exp.Message, exp)
        End Try

        Return dsDataSet
    End Function


    ''' -------------------------------------------------------------------------------
    ''' <summary>
    ''' Returns the PosMarkdownBarcodes records that match the passed parameters as a
    ''' sorted strongly typed dataset.
    ''' </summary>
    ''' -------------------------------------------------------------------------------
    ''' <param name="strOrderBy">String representing the text order by clause.</param>
    ''' <param name="scConnection">SqlConnection object for databasacce connection</param>
    ''' <param name="stTransaction">SqlTransaction object for database transaction</param>
    ''' <param name="aspParams">Series of SqlParameter objects that correspond to the
    ''' parameters and filter for the returned record(s).</param>
    ''' ----------------------------------------------------------------------------------
    Friend Shared Function GetDataSetSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter _
    ) As clsDsPosMarkdownBarcodes
        ' Equality-only filter like GetDataSet, followed by the caller's ORDER BY text.
        Dim dsDataSet As clsDsPosMarkdownBarcodes

        Try
            ' Build the SQL string including filter (if passed)
            Dim strSql As String
            Dim aspParam As SqlParameter
            Dim lstrWhere As List(Of String) = New List(Of String)
            strSql = "SELECT [ID], [Barcode], [Amount], [Enabled] FROM [PosMarkdownBarcodes]"

            ' Build filter if appropriate
            For Each aspParam In aspParams
                ' Make sure the SQL Parameter starts with the "@" symbol
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    ' Every parameter is compared with "=", even for strings, so wildcards in
                    ' a value are matched literally.
                    lstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next

            If lstrWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstrWhere.ToArray(), " AND ")
            End If

            ' Add order by clause
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Set up command object
            Using cmSql As New SqlCommand(strSql, scConnection, stTransaction)
                cmSql.CommandTimeout = 30

                ' The caller's SqlParameter objects become owned by this command's collection
                ' and cannot be added to another command afterwards.
                cmSql.Parameters.AddRange(aspParams)

                ' Retrieve the data and fill the dataset
                Using adPcs As New SqlDataAdapter(cmSql)
                    dsDataSet = New clsDsPosMarkdownBarcodes
                    adPcs.Fill(dsDataSet, "PosMarkdownBarcodes")
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception

            Throw New ApplicationException("clsDbPosMarkdownBarcodes.GetDataSet: " & _
                "Error retrieving data from table ""PosMarkdownBarcodes"": " & exp.Message, exp)
        End Try

        Return dsDataSet
    End Function


    ''' -------------------------------------------------------------------------------
    ''' <summary>
    ''' Returns the PosMarkdownBarcodes records that match the passed parameters
    ''' (string values compared with LIKE) as a strongly typed dataset.
    ''' </summary>
    ''' -------------------------------------------------------------------------------
    ''' <param name="scConnection">SqlConnection object for databasacce connection</param>
    ''' <param name="stTransaction">SqlTransaction object for database transaction</param>
    ''' <param name="aspParams">Series of SqlParameter objects that correspond to the
    ''' parameters and filter for the returned record(s).</param>
    ''' ----------------------------------------------------------------------------------
    Friend Shared Function GetDataSetLike( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter _
    ) As clsDsPosMarkdownBarcodes
        ' String values are compared with LIKE and all others with "=". Callers put any
        ' wildcards into the value themselves.
        Dim dsDataSet As clsDsPosMarkdownBarcodes

        Try
            ' Build the SQL string including filter (if passed)
            Dim strSql As String
            Dim aspParam As SqlParameter
            Dim lstrWhere As List(Of String) = New List(Of String)
            strSql = "SELECT [ID], [Barcode], [Amount], [Enabled] FROM [PosMarkdownBarcodes]"

            ' Build filter if appropriate
            For Each aspParam In aspParams
                ' Make sure the SQL Parameter starts with the "@" symbol
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    If TypeOf aspParam.Value Is String Then
                        lstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                    Else
                        lstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                    End If
                End If
            Next

            If lstrWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstrWhere.ToArray(), " AND ")
            End If

            ' Set up command object
            Using cmSql As New SqlCommand(strSql, scConnection, stTransaction)
                cmSql.CommandTimeout = 30

                cmSql.Parameters.AddRange(aspParams)

                ' Retrieve the data and fill the dataset
                Using adPcs As New SqlDataAdapter(cmSql)
                    dsDataSet = New clsDsPosMarkdownBarcodes
                    adPcs.Fill(dsDataSet, "PosMarkdownBarcodes")
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception

            Throw New ApplicationException("clsDbPosMarkdownBarcodes.GetDataSet: " & _
                "Error retrieving data from table ""PosMarkdownBarcodes"": " & exp.Message, exp)
        End Try

        Return dsDataSet
    End Function


    ''' -------------------------------------------------------------------------------
    ''' <summary>
    ''' Returns the PosMarkdownBarcodes records that match the passed parameters
    ''' (string values compared with LIKE) as a sorted strongly typed dataset.
    ''' </summary>
    ''' -------------------------------------------------------------------------------
    ''' <param name="strOrderBy">String representing the text order by clause.</param>
    ''' <param name="scConnection">SqlConnection object for databasacce connection</param>
    ''' <param name="stTransaction">SqlTransaction object for database transaction</param>
    ''' <param name="aspParams">Series of SqlParameter objects that correspond to the
    ''' parameters and filter for the returned record(s).</param>
    ''' ----------------------------------------------------------------------------------
    Friend Shared Function GetDataSetLikeSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter _
    ) As clsDsPosMarkdownBarcodes
        ' Same LIKE rules as GetDataSetLike. strOrderBy is appended after the WHERE clause and
        ' must be a valid ORDER BY list.
        Dim dsDataSet As clsDsPosMarkdownBarcodes

        Try
            ' Build the SQL string including filter (if passed)
            Dim strSql As String
            Dim aspParam As SqlParameter
            Dim lstrWhere As List(Of String) = New List(Of String)
            strSql = "SELECT [ID], [Barcode], [Amount], [Enabled] FROM [PosMarkdownBarcodes]"

            ' Build filter if appropriate
            For Each aspParam In aspParams
                ' Make sure the SQL Parameter starts with the "@" symbol
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    If TypeOf aspParam.Value Is String Then
                        lstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                    Else
                        lstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                    End If
                End If
            Next

            If lstrWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstrWhere.ToArray(), " AND ")
            End If

            ' Add order by clause
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Set up command object
            Using cmSql As New SqlCommand(strSql, scConnection, stTransaction)
                cmSql.CommandTimeout = 30

                cmSql.Parameters.AddRange(aspParams)

                ' Retrieve the data and fill the dataset
                Using adPcs As New SqlDataAdapter(cmSql)
                    dsDataSet = New clsDsPosMarkdownBarcodes
                    adPcs.Fill(dsDataSet, "PosMarkdownBarcodes")
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception

            Throw New ApplicationException("clsDbPosMarkdownBarcodes.GetDataSet: " & _
                "Error retrieving data from table ""PosMarkdownBarcodes"": " & exp.Message, exp)
        End Try

        Return dsDataSet
    End Function


    ''' -------------------------------------------------------------------------------
    ''' <summary>
    ''' Returns the PosMarkdownBarcodes record with the given ID as a strongly typed
    ''' dataset.
    ''' </summary>
    ''' -------------------------------------------------------------------------------
    ''' <param name="scConnection">SqlConnection object for databasacce connection</param>
    ''' <param name="stTransaction">SqlTransaction object for database transaction</param>
    ''' <param name="intID">Value of the ID column.</param>
    ''' ----------------------------------------------------------------------------------
    Friend Shared Function GetDataSet( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal intID As Integer _
    ) As clsDsPosMarkdownBarcodes
        Dim dsDataSet As clsDsPosMarkdownBarcodes

        Try
            ' A missing ID returns a dataset whose table has no rows, not Nothing.
            Dim strSql As String = "SELECT [ID], [Barcode], [Amount], [Enabled] FROM [PosMarkdownBarcodes] WHERE [ID] = @ID"

            ' Set up command object
            Using cmSql As New SqlCommand(strSql, scConnection, stTransaction)
                cmSql.CommandTimeout = 30
                cmSql.Parameters.AddWithValue("@ID", intID)

                ' Retrieve the data and fill the dataset
                Using adPcs As New SqlDataAdapter(cmSql)
                    dsDataSet = New clsDsPosMarkdownBarcodes
                    adPcs.Fill(dsDataSet, "PosMarkdownBarcodes")
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception

            Throw New ApplicationException("clsDbPosMarkdownBarcodes.GetDataSet: " & _
                "Error retrieving data from table ""PosMarkdownBarcodes"": " & exp.Message, exp)
        End Try

        Return dsDataSet
    End Function


    ''' -------------------------------------------------------------------------------
    ''' <summary>
    ''' Returns the complete PosMarkdownBarcodes record that corresponds to the primary
    ''' key column as a strongly typed dataset.
    ''' </summary>
    ''' -------------------------------------------------------------------------------
    ''' <param name="scConnection">SqlConnection object for databasacce connection</param>
    ''' <param name="stTransaction">SqlTransaction object for database transaction</param>
    ''' <param name="intID">Value of the ID column.</param>
    ''' ----------------------------------------------------------------------------------
    Friend Shared Function GetRecord( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal intID As Integer _
    ) As clsDsPosMarkdownBarcodes
        Dim dsDataSet As clsDsPosMarkdownBarcodes

        Try
            ' Same query as GetDataSet by ID. ID is sent as a parameter, never concatenated
            ' into the text.
            Dim strSql As String = "SELECT [ID], [Barcode], [Amount], [Enabled] FROM [PosMarkdownBarcodes] WHERE [ID] = @ID"

            ' Set up command object
            Using cmSql As New SqlCommand(strSql, scConnection, stTransaction)
                cmSql.CommandTimeout = 30
                cmSql.Parameters.AddWithValue("@ID", intID)

                ' Retrieve the data and fill the dataset
                Using adPcs As New SqlDataAdapter(cmSql)
                    dsDataSet = New clsDsPosMarkdownBarcodes
                    adPcs.Fill(dsDataSet, "PosMarkdownBarcodes")
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception

            Throw New ApplicationException("clsDbPosMarkdownBarcodes.GetRecord: " & _
                "Error retrieving data from table ""PosMarkdownBarcodes"": " & exp.Message, exp)
        End Try

        Return dsDataSet
    End Function


    ''' -------------------------------------------------------------------------------
    ''' <summary>
    ''' Returns the PosMarkdownBarcodes record(s) that match the passed parameters as a
    ''' strongly typed dataset.
    ''' </summary>
    ''' -------------------------------------------------------------------------------
    ''' <param name="scConnection">SqlConnection object for databasacce connection</param>
    ''' <param name="stTransaction">SqlTransaction object for database transaction</param>
    ''' <param name="aspParams">Series of SqlParameter objects that correspond to the
    ''' parameters and filter for the returned record(s).</param>
    ''' ----------------------------------------------------------------------------------
    Friend Shared Function GetRecord( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter _
    ) As clsDsPosMarkdownBarcodes
        ' Equality-only filter. Each parameter name, minus its "@", must be a column, and
        ' several parameters must all match.
        Dim dsDataSet As clsDsPosMarkdownBarcodes

        Try
            ' Build the SQL string including filter (if passed)
            Dim strSql As String
            Dim aspParam As SqlParameter
            Dim lstrWhere As List(Of String) = New List(Of String)
            strSql = "SELECT [ID], [Barcode], [Amount], [Enabled] FROM [PosMarkdownBarcodes]"

            ' Build filter if appropriate
            For Each aspParam In aspParams
                ' Make sure the SQL Parameter starts with the "@" symbol
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    ' Strings are compared with "=" here, so "%" in a value is a literal
                    ' character.
                    lstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next

            If lstrWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstrWhere.ToArray(), " AND ")
            End If

            ' Set up command object
            Using cmSql As New SqlCommand(strSql, scConnection, stTransaction)
                cmSql.CommandTimeout = 30

                cmSql.Parameters.AddRange(aspParams)

                ' Retrieve the data and fill the dataset
                Using adPcs As New SqlDataAdapter(cmSql)
                    dsDataSet = New clsDsPosMarkdownBarcodes
                    adPcs.Fill(dsDataSet, "PosMarkdownBarcodes")
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception

            Throw New ApplicationException("clsDbPosMarkdownBarcodes.GetRecord: " & _
                "Error retrieving data from table ""PosMarkdownBarcodes"": " & exp.Message, exp)
        End Try

        Return dsDataSet
    End Function


    ''' -------------------------------------------------------------------------------
    ''' <summary>
    ''' Returns the PosMarkdownBarcodes record(s) that match the passed parameters
    ''' (string values compared with LIKE) as a strongly typed dataset.
    ''' </summary>
    ''' -------------------------------------------------------------------------------
    ''' <param name="scConnection">SqlConnection object for databasacce connection</param>
    ''' <param name="stTransaction">SqlTransaction object for database transaction</param>
    ''' <param name="aspParams">Series of SqlParameter objects that correspond to the
    ''' parameters and filter for the returned record(s).</param>
    ''' ----------------------------------------------------------------------------------
    Friend Shared Function GetRecordLike( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter _
    ) As clsDsPosMarkdownBarcodes
        ' String values are compared with LIKE, others with "=". No parameters means every row
        ' is returned.
        Dim dsDataSet As clsDsPosMarkdownBarcodes

        Try
            ' Build the SQL string including filter (if passed)
            Dim strSql As String
            Dim aspParam As SqlParameter
            Dim lstrWhere As List(Of String) = New List(Of String)
            strSql = "SELECT [ID], [Barcode], [Amount], [Enabled] FROM [PosMarkdownBarcodes]"

            ' Build filter if appropriate
            For Each aspParam In aspParams
                ' Make sure the SQL Parameter starts with the "@" symbol
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    If TypeOf aspParam.Value Is String Then
                        lstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                    Else
                        lstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                    End If
                End If
            Next

            If lstrWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstrWhere.ToArray(), " AND ")
            End If

            ' Set up command object
            Using cmSql As New SqlCommand(strSql, scConnection, stTransaction)
                cmSql.CommandTimeout = 30

                ' The parameters passed in are attached to this command and cannot be reused
                ' in another call.
                cmSql.Parameters.AddRange(aspParams)

                ' Retrieve the data and fill the dataset
                Using adPcs As New SqlDataAdapter(cmSql)
                    dsDataSet = New clsDsPosMarkdownBarcodes
                    adPcs.Fill(dsDataSet, "PosMarkdownBarcodes")
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception

            Throw New ApplicationException("clsDbPosMarkdownBarcodes.GetRecord: " & _
                "Error retrieving data from table ""PosMarkdownBarcodes"": " & exp.Message, exp)
        End Try

        Return dsDataSet
    End Function

#End Region

#Region "Public Methods - Fill a passed dataset"
    ''' -------------------------------------------------------------------------------
    ''' <summary>
    ''' Fills the passed dataset with all PosMarkdownBarcodes data records.
    ''' </summary>
    ''' -------------------------------------------------------------------------------
    ''' <param name="dsDataSet">DataSet to fill.</param>
    ''' ----------------------------------------------------------------------------------
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
        Try
            Dim strSql As String = "SELECT [ID], [Barcode], [Amount], [Enabled] FROM [PosMarkdownBarcodes]"

            ' This method opens its own connection from the global connection string. The read
            ' therefore runs outside any transaction a caller holds on another connection.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                ' Set up command object
                Using cmSql As New SqlCommand(strSql, scConnection)
                    cmSql.CommandTimeout = 30

                    ' Retrieve the data and fill the dataset
                    Using adPcs As New SqlDataAdapter(cmSql)
                        ' Fill appends to whatever the passed dataset already holds and does
                        ' not clear the table first. If that table has a primary key, an
                        ' incoming row whose key is already present overwrites the existing
                        ' row instead of being added. The table name decides which DataTable
                        ' receives the rows, and a name not in the dataset creates a new
                        ' table.
                        adPcs.Fill(dsDataSet, "PosMarkdownBarcodes")
                    End Using
                End Using

                ' End Using would also close the connection. If Fill throws, this line is
                ' skipped and disposal still closes it.
                scConnection.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception

            Throw New ApplicationException("clsDbPosMarkdownBarcodes.Fill: " & _
                "Error retrieving data from table ""PosMarkdownBarcodes"": " & exp.Message, exp)
        End Try
    End Sub


    ''' -------------------------------------------------------------------------------
    ''' <summary>
    ''' Fills the passed dataset with all PosMarkdownBarcodes data records, sorted.
    ''' </summary>
    ''' -------------------------------------------------------------------------------
    ''' <param name="dsDataSet">DataSet to fill.</param>
    ''' <param name="strOrderBy">String representing the text order by clause.</param>
    ''' ----------------------------------------------------------------------------------
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
        Try
            ' strOrderBy is appended verbatim and must be a valid ORDER BY list such as
            ' "[ID]".
            Dim strSql As String = "SELECT [ID], [Barcode], [Amount], [Enabled] FROM [PosMarkdownBarcodes] ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                ' Set up command object
                Using cmSql As New SqlCommand(strSql, scConnection)
                    cmSql.CommandTimeout = 30

                    ' Retrieve the data and fill the dataset
                    Using adPcs As New SqlDataAdapter(cmSql)
                        ' Rows are appended to the existing contents of the table. With a
                        ' primary key on that table, rows with a matching key replace the
                        ' existing ones, so the result is not necessarily in strOrderBy order.
                        adPcs.Fill(dsDataSet, "PosMarkdownBarcodes")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception

            Throw New ApplicationException("clsDbPosMarkdownBarcodes.Fill: " & _
                "Error retrieving data from table ""PosMarkdownBarcodes"": " & exp.Message, exp)
        End Try
    End Sub

#End Region

End Class
