Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbHideCompany

#Region "Methods to get records"

    ' GetDataSet:
    Friend Shared Function GetDataSet( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction) _
            As clsDsHideCompany
        ' Purpose:  This overloaded method executes a SQL command.
        '           It assumes that no parameters are required.
        ' Inputs:   Connection to a database
        '           Transaction (if any)
        Dim strSQL As String = ""
        ' This is assigned only by the New inside the Using block. Every path either assigns it or
        ' throws, so the function never returns Nothing; when no rows exist, the table is simply
        ' empty.
        Dim dsDataSet As clsDsHideCompany

        Try
            '---- construct the SQL statement ----
            strSQL = "SELECT [fldHideCompanyID], [fldHideCompanyCode], [fldHideCompanyName], " & _
                    "[fldHideCompanyAddress], [fldHideCompanyCity], [fldHideCompanyState], " & _
                    "[fldHideCompanyPostcode], [fldHideCompanyTel], [fldHideCompanyFax], " & _
                    "[fldHideCompanyEmail], [fldHideCompanyWeb], [fldHideCompanyABN], " & _
                    "[fldHideCompanyContact1], [fldHideCompanyContact2], [fldHideCompanyActive], " & _
                    "[fldHideCompanyWeight1Min], [fldHideCompanyWeight1Price], [fldHideCompanyWeight2Min], [fldHideCompanyWeight2Max], [fldHideCompanyWeight2Price], [fldHideCompanyWeight3Min], [fldHideCompanyWeight3Max], [fldHideCompanyWeight3Price], [fldHideCompanyWeight4Min], [fldHideCompanyWeight4Max], [fldHideCompanyWeight4Price], [fldHideCompanyWeight5Min], [fldHideCompanyWeight5Max], [fldHideCompanyWeight5Price], [fldHideCompanyWeight6Min], [fldHideCompanyWeight6Max], [fldHideCompanyWeight6Price], [fldHideCompanyWeight7Min], [fldHideCompanyWeight7Max], [fldHideCompanyWeight7Price], [fldHideCompanyWeight8Min], [fldHideCompanyWeight8Max], [fldHideCompanyWeight8Price], [fldHideCompanyWeight9Min], [fldHideCompanyWeight9Max], [fldHideCompanyWeight9Price], [fldHideCompanyWeight10Min], [fldHideCompanyWeight10Price] " & _
                    "FROM [HideCompany]"
            '---- create a command object in the database ----
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' A transaction passed here must be the one pending on scConnection, because
                ' SqlClient refuses to run a command on a connection with a pending transaction
                ' unless the command carries it. Pass Nothing when no transaction is open.
                With scCommand
                    ' Thirty seconds, the same as the SqlCommand default. A timeout raises a
                    ' SqlException, which the catch below wraps.
                    .CommandTimeout = 30
                End With
                '---- create a data adapter to fill the dataset ----
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    '---- fill the dataset ----
                    dsDataSet = New clsDsHideCompany
                    ' Fill opens scConnection if it is closed and closes it again afterwards, and
                    ' it leaves an already open connection open. The name "HideCompany" must match
                    ' the typed dataset's table, so rows land there rather than in a new untyped
                    ' table.
                    sdaAdapter.Fill(dsDataSet, "HideCompany")
                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            ' This rethrows unchanged so that a thread abort is not reported as a data error; the
            ' runtime would re-raise it at the end of the catch in any case.
            Throw
        Catch Ex As Exception
            ' Every other failure, including timeouts, connection errors and SQL errors, reaches
            ' callers as an ApplicationException with the cause in InnerException.
            Throw New System.ApplicationException( _
                    "clsDbHideCompany.GetDataSet: " & _
                    "Error retrieving data from table ""HideCompany"": " & _
                    Ex.Message, Ex)
        End Try
        '---- return the newly loaded typed dataset ----
        Return dsDataSet
    End Function


    ' GetDataSetSort(): Retrieves a specified set of records from the database;
    '             places the results in a DataSet
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction) _
            As clsDsHideCompany
        ' Purpose:  This overloaded method executes a SQL command.
        '           It assumes that no parameters are required.
        ' Inputs:   Connection to a database
        '           Transaction (if any)
        Dim strSQL As String = ""
        Dim dsDataSet As clsDsHideCompany

        ' The sort text is checked before any SQL is built. A rejected clause throws an
        ' ApplicationException that the catch below wraps again; the outer message repeats the
        ' text, and InnerException holds the original.
        Try
            '---- rebuild the sort text from column names and directions ----
            strOrderBy = FormatOrderBy(strOrderBy)
            '---- construct the SQL statement ----
            strSQL = "SELECT [fldHideCompanyID], [fldHideCompanyCode], [fldHideCompanyName], " & _
                    "[fldHideCompanyAddress], [fldHideCompanyCity], [fldHideCompanyState], " & _
                    "[fldHideCompanyPostcode], [fldHideCompanyTel], [fldHideCompanyFax], " & _
                    "[fldHideCompanyEmail], [fldHideCompanyWeb], [fldHideCompanyABN], " & _
                    "[fldHideCompanyContact1], [fldHideCompanyContact2], [fldHideCompanyActive], " & _
                    "[fldHideCompanyWeight1Min], [fldHideCompanyWeight1Price], [fldHideCompanyWeight2Min], [fldHideCompanyWeight2Max], [fldHideCompanyWeight2Price], [fldHideCompanyWeight3Min], [fldHideCompanyWeight3Max], [fldHideCompanyWeight3Price], [fldHideCompanyWeight4Min], [fldHideCompanyWeight4Max], [fldHideCompanyWeight4Price], [fldHideCompanyWeight5Min], [fldHideCompanyWeight5Max], [fldHideCompanyWeight5Price], [fldHideCompanyWeight6Min], [fldHideCompanyWeight6Max], [fldHideCompanyWeight6Price], [fldHideCompanyWeight7Min], [fldHideCompanyWeight7Max], [fldHideCompanyWeight7Price], [fldHideCompanyWeight8Min], [fldHideCompanyWeight8Max], [fldHideCompanyWeight8Price], [fldHideCompanyWeight9Min], [fldHideCompanyWeight9Max], [fldHideCompanyWeight9Price], [fldHideCompanyWeight10Min], [fldHideCompanyWeight10Price] " & _
                    "FROM [HideCompany] " & _
                    "ORDER BY " & strOrderBy
            '---- create a command object in the database ----
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                With scCommand
                    .CommandTimeout = 30
                End With
                '---- create a data adapter to fill the dataset ----
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    '---- fill the dataset ----
                    dsDataSet = New clsDsHideCompany
                    sdaAdapter.Fill(dsDataSet, "HideCompany")
                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New System.ApplicationException( _
                    "clsDbHideCompany.GetDataSet: " & _
                    "Error retrieving data from table ""HideCompany"": " & _
                    Ex.Message, Ex)
        End Try
        '---- return the newly loaded typed dataset ----
        Return dsDataSet
    End Function


    ''' <summary>
    ''' A call that passes no SqlParameter binds to the two-argument overload above, and a Long
    ''' argument binds to the id overload, not to this one.
    ''' </summary>
    Friend Shared Function GetDataSet( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter) _
            As clsDsHideCompany
        ' Purpose:  This overloaded method executes a SQL command;
        '           it assumes that parameters are required.
        ' Inputs:   Connection to a database
        '           Transaction (if any)
        '           One or more parameters (to narrow the search)
        Dim dsDataSet As clsDsHideCompany

        ' Each parameter name, with its "@" trimmed, becomes the column name in the WHERE text, so
        ' the name must match a column of HideCompany. Example: "@fldHideCompanyCode" produces
        ' "[fldHideCompanyCode] = @fldHideCompanyCode". All conditions are joined by AND.
        Try
            Dim strSQL As String
            ' A DBNull value produces "= NULL", which matches no rows under SQL Server's default
            ' ANSI_NULLS setting. A Value of Nothing is sent as a parameter that was not supplied,
            ' and the query fails.
            Dim spParam As SqlParameter
            Dim astrText As New List(Of String)
            '---- construct the SQL statement ----
            strSQL = "SELECT [fldHideCompanyID], [fldHideCompanyCode], [fldHideCompanyName], " & _
                    "[fldHideCompanyAddress], [fldHideCompanyCity], [fldHideCompanyState], " & _
                    "[fldHideCompanyPostcode], [fldHideCompanyTel], [fldHideCompanyFax], " & _
                    "[fldHideCompanyEmail], [fldHideCompanyWeb], [fldHideCompanyABN], " & _
                    "[fldHideCompanyContact1], [fldHideCompanyContact2], [fldHideCompanyActive], " & _
                    "[fldHideCompanyWeight1Min], [fldHideCompanyWeight1Price], [fldHideCompanyWeight2Min], [fldHideCompanyWeight2Max], [fldHideCompanyWeight2Price], [fldHideCompanyWeight3Min], [fldHideCompanyWeight3Max], [fldHideCompanyWeight3Price], [fldHideCompanyWeight4Min], [fldHideCompanyWeight4Max], [fldHideCompanyWeight4Price], [fldHideCompanyWeight5Min], [fldHideCompanyWeight5Max], [fldHideCompanyWeight5Price], [fldHideCompanyWeight6Min], [fldHideCompanyWeight6Max], [fldHideCompanyWeight6Price], [fldHideCompanyWeight7Min], [fldHideCompanyWeight7Max], [fldHideCompanyWeight7Price], [fldHideCompanyWeight8Min], [fldHideCompanyWeight8Max], [fldHideCompanyWeight8Price], [fldHideCompanyWeight9Min], [fldHideCompanyWeight9Max], [fldHideCompanyWeight9Price], [fldHideCompanyWeight10Min], [fldHideCompanyWeight10Price] " & _
                    "FROM [HideCompany]"
            '---- assemble the WHERE clause using the parameters ----
            For Each spParam In aspParams
                '---- check for a leading "@" in the parameter name ----
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' The name is also written into the SQL as the placeholder, and a placeholder
                    ' must begin with "@".
                    Throw New System.ApplicationException("Parameter name " & _
                            "missing leading '@'. Parameter: " & _
                            spParam.ParameterName)
                End If
                '---- populate the array of SQL WHERE clause text ----
                astrText.Add("[" & spParam.ParameterName.Trim("@"c) & _
                                "] = " & spParam.ParameterName)
            Next
            '---- add the WHERE clause to the SQL statement ----
            If astrText.Count > 0 Then
                ' With no parameters, no WHERE is added and every row is returned.
                strSQL &= " WHERE " & _
                        Join(astrText.ToArray, " AND ")
            End If
            '---- create a command object in the database ----
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                With scCommand
                    .CommandTimeout = 30
                    ' A SqlParameter can belong to only one command's collection. Callers must
                    ' build new parameter objects for each call rather than pass ones already used
                    ' here.
                    .Parameters.AddRange(aspParams)
                End With
                '---- create a data adapter to fill the dataset ----
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    '---- fill the dataset ----
                    dsDataSet = New clsDsHideCompany
                    sdaAdapter.Fill(dsDataSet, "HideCompany")
                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New System.ApplicationException( _
                    "clsDbHideCompany.GetDataSet: " & _
                    "Error retrieving data from table ""HideCompany"": " & _
                    Ex.Message, Ex)
        End Try
        '---- return the newly loaded typed dataset ----
        Return dsDataSet
    End Function


    ' GetDataSetSort(): Retrieves a specified set of records from the database;
    '             places the results in a DataSet
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter) _
            As clsDsHideCompany
        ' Purpose:  This overloaded method executes a SQL command;
        '           it assumes that parameters are required.
        ' Inputs:   Connection to a database
        '           Transaction (if any)
        '           One or more parameters (to narrow the search)
        Dim dsDataSet As clsDsHideCompany

        ' The filter text is built first and ORDER BY is appended last, since SQL requires ORDER
        ' BY to follow WHERE. FormatOrderBy rebuilds the sort text, so only checked column names,
        ' ordinals and ASC or DESC enter the statement.
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim astrText As New List(Of String)
            '---- construct the SQL statement ----
            strSQL = "SELECT [fldHideCompanyID], [fldHideCompanyCode], [fldHideCompanyName], " & _
                    "[fldHideCompanyAddress], [fldHideCompanyCity], [fldHideCompanyState], " & _
                    "[fldHideCompanyPostcode], [fldHideCompanyTel], [fldHideCompanyFax], " & _
                    "[fldHideCompanyEmail], [fldHideCompanyWeb], [fldHideCompanyABN], " & _
                    "[fldHideCompanyContact1], [fldHideCompanyContact2], [fldHideCompanyActive], " & _
                    "[fldHideCompanyWeight1Min], [fldHideCompanyWeight1Price], [fldHideCompanyWeight2Min], [fldHideCompanyWeight2Max], [fldHideCompanyWeight2Price], [fldHideCompanyWeight3Min], [fldHideCompanyWeight3Max], [fldHideCompanyWeight3Price], [fldHideCompanyWeight4Min], [fldHideCompanyWeight4Max], [fldHideCompanyWeight4Price], [fldHideCompanyWeight5Min], [fldHideCompanyWeight5Max], [fldHideCompanyWeight5Price], [fldHideCompanyWeight6Min], [fldHideCompanyWeight6Max], [fldHideCompanyWeight6Price], [fldHideCompanyWeight7Min], [fldHideCompanyWeight7Max], [fldHideCompanyWeight7Price], [fldHideCompanyWeight8Min], [fldHideCompanyWeight8Max], [fldHideCompanyWeight8Price], [fldHideCompanyWeight9Min], [fldHideCompanyWeight9Max], [fldHideCompanyWeight9Price], [fldHideCompanyWeight10Min], [fldHideCompanyWeight10Price] " & _
                    "FROM [HideCompany]"
            '---- assemble the WHERE clause using the parameters ----
            For Each spParam In aspParams
                '---- check for a leading "@" in the parameter name ----
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name " & _
                            "missing leading '@'. Parameter: " & _
                            spParam.ParameterName)
                End If
                '---- populate the array of SQL WHERE clause text ----
                astrText.Add("[" & spParam.ParameterName.Trim("@"c) & _
                                "] = " & spParam.ParameterName)
            Next
            '---- add the WHERE clause to the SQL statement ----
            If astrText.Count > 0 Then
                strSQL &= " WHERE " & _
                        Join(astrText.ToArray, " AND ")
            End If
            '---- rebuild the sort text from column names and directions ----
            strOrderBy = FormatOrderBy(strOrderBy)
            '---- add the SORT clause to the SQL statement ----
            strSQL &= " ORDER BY " & strOrderBy
            '---- create a command object in the database ----
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                With scCommand
                    .CommandTimeout = 30
                    .Parameters.AddRange(aspParams)
                End With
                '---- create a data adapter to fill the dataset ----
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    '---- fill the dataset ----
                    dsDataSet = New clsDsHideCompany
                    sdaAdapter.Fill(dsDataSet, "HideCompany")
                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New System.ApplicationException( _
                    "clsDbHideCompany.GetDataSet: " & _
                    "Error retrieving data from table ""HideCompany"": " & _
                    Ex.Message, Ex)
        End Try
        '---- return the newly loaded typed dataset ----
        Return dsDataSet
    End Function

    ' GetDataSetLike():
    Friend Shared Function GetDataSetLike( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter) _
            As clsDsHideCompany
        ' Purpose:  This overloaded method executes a SQL command;
        '           it assumes that parameters are required.
        ' Inputs:   Connection to a database
        '           Transaction (if any)
        '           One or more parameters (to narrow the search)
        Dim dsDataSet As clsDsHideCompany

        ' The choice between LIKE and = rests on the runtime type of each parameter's Value, not
        ' on its SqlDbType. String values are matched as patterns, so %, _ and [ in the value act
        ' as wildcards unless the caller escapes them. Example: "@fldHideCompanyName" with
        ' "North%" gives "[fldHideCompanyName] LIKE @fldHideCompanyName". Nothing and DBNull
        ' values are not Strings, so they take the "=" branch.
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim astrText As New List(Of String)
            '---- construct the SQL statement ----
            strSQL = "SELECT [fldHideCompanyID], [fldHideCompanyCode], [fldHideCompanyName], " & _
                    "[fldHideCompanyAddress], [fldHideCompanyCity], [fldHideCompanyState], " & _
                    "[fldHideCompanyPostcode], [fldHideCompanyTel], [fldHideCompanyFax], " & _
                    "[fldHideCompanyEmail], [fldHideCompanyWeb], [fldHideCompanyABN], " & _
                    "[fldHideCompanyContact1], [fldHideCompanyContact2], [fldHideCompanyActive], " & _
                    "[fldHideCompanyWeight1Min], [fldHideCompanyWeight1Price], [fldHideCompanyWeight2Min], [fldHideCompanyWeight2Max], [fldHideCompanyWeight2Price], [fldHideCompanyWeight3Min], [fldHideCompanyWeight3Max], [fldHideCompanyWeight3Price], [fldHideCompanyWeight4Min], [fldHideCompanyWeight4Max], [fldHideCompanyWeight4Price], [fldHideCompanyWeight5Min], [fldHideCompanyWeight5Max], [fldHideCompanyWeight5Price], [fldHideCompanyWeight6Min], [fldHideCompanyWeight6Max], [fldHideCompanyWeight6Price], [fldHideCompanyWeight7Min], [fldHideCompanyWeight7Max], [fldHideCompanyWeight7Price], [fldHideCompanyWeight8Min], [fldHideCompanyWeight8Max], [fldHideCompanyWeight8Price], [fldHideCompanyWeight9Min], [fldHideCompanyWeight9Max], [fldHideCompanyWeight9Price], [fldHideCompanyWeight10Min], [fldHideCompanyWeight10Price] " & _
                    "FROM [HideCompany]"
            '---- assemble the WHERE clause using the parameters ----
            For Each spParam In aspParams
                '---- check for a leading "@" in the parameter name ----
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name " & _
                            "missing leading '@'. Parameter: " & _
                            spParam.ParameterName)
                End If
                '---- populate the array of SQL WHERE clause text ----
                If (TypeOf (spParam.Value) Is String) Then
                    '---- a TEXT value (use LIKE) ----
                    astrText.Add("[" & spParam.ParameterName.Trim("@"c) & _
                                "] LIKE " & spParam.ParameterName)
                Else
                    '---- a numeric or date value (use =) ----
                    astrText.Add("[" & spParam.ParameterName.Trim("@"c) & _
                                "] = " & spParam.ParameterName)
                End If
            Next
            '---- add the WHERE clause to the SQL statement ----
            If astrText.Count > 0 Then
                strSQL &= " WHERE " & _
                        Join(astrText.ToArray, " AND ")
            End If
            '---- create a command object in the database ----
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                With scCommand
                    .CommandTimeout = 30
                    .Parameters.AddRange(aspParams)
                End With
                '---- create a data adapter to fill the dataset ----
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    '---- fill the dataset ----
                    dsDataSet = New clsDsHideCompany
                    sdaAdapter.Fill(dsDataSet, "HideCompany")
                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New System.ApplicationException( _
                    "clsDbHideCompany.GetDataSet: " & _
                    "Error retrieving data from table ""HideCompany"": " & _
                    Ex.Message, Ex)
        End Try
        '---- return the newly loaded typed dataset ----
        Return dsDataSet
    End Function


    ' GetDataSetLikeSort(): Retrieves a specified set of records from the database;
    '             places the results in a DataSet
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter) _
            As clsDsHideCompany
        ' Purpose:  This overloaded method executes a SQL command;
        '           it assumes that parameters are required.
        ' Inputs:   Connection to a database
        '           Transaction (if any)
        '           One or more parameters (to narrow the search)
        Dim dsDataSet As clsDsHideCompany

        ' This works as the LIKE overload does, with string values used as patterns. ORDER BY is
        ' appended only after the WHERE text, as SQL requires, and FormatOrderBy runs first, so an
        ' invalid sort clause throws before the command is created.
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim astrText As New List(Of String)
            '---- construct the SQL statement ----
            strSQL = "SELECT [fldHideCompanyID], [fldHideCompanyCode], [fldHideCompanyName], " & _
                    "[fldHideCompanyAddress], [fldHideCompanyCity], [fldHideCompanyState], " & _
                    "[fldHideCompanyPostcode], [fldHideCompanyTel], [fldHideCompanyFax], " & _
                    "[fldHideCompanyEmail], [fldHideCompanyWeb], [fldHideCompanyABN], " & _
                    "[fldHideCompanyContact1], [fldHideCompanyContact2], [fldHideCompanyActive], " & _
                    "[fldHideCompanyWeight1Min], [fldHideCompanyWeight1Price], [fldHideCompanyWeight2Min], [fldHideCompanyWeight2Max], [fldHideCompanyWeight2Price], [fldHideCompanyWeight3Min], [fldHideCompanyWeight3Max], [fldHideCompanyWeight3Price], [fldHideCompanyWeight4Min], [fldHideCompanyWeight4Max], [fldHideCompanyWeight4Price], [fldHideCompanyWeight5Min], [fldHideCompanyWeight5Max], [fldHideCompanyWeight5Price], [fldHideCompanyWeight6Min], [fldHideCompanyWeight6Max], [fldHideCompanyWeight6Price], [fldHideCompanyWeight7Min], [fldHideCompanyWeight7Max], [fldHideCompanyWeight7Price], [fldHideCompanyWeight8Min], [fldHideCompanyWeight8Max], [fldHideCompanyWeight8Price], [fldHideCompanyWeight9Min], [fldHideCompanyWeight9Max], [fldHideCompanyWeight9Price], [fldHideCompanyWeight10Min], [fldHideCompanyWeight10Price] " & _
                    "FROM [HideCompany]"
            '---- assemble the WHERE clause using the parameters ----
            For Each spParam In aspParams
                '---- check for a leading "@" in the parameter name ----
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name " & _
                            "missing leading '@'. Parameter: " & _
                            spParam.ParameterName)
                End If
                '---- populate the array of SQL WHERE clause text ----
                If (TypeOf (spParam.Value) Is String) Then
                    '---- a TEXT value (use LIKE) ----
                    astrText.Add("[" & spParam.ParameterName.Trim("@"c) & _
                                "] LIKE " & spParam.ParameterName)
                Else
                    '---- a numeric or date value (use =) ----
                    astrText.Add("[" & spParam.ParameterName.Trim("@"c) & _
                                "] = " & spParam.ParameterName)
                End If
            Next
            '---- add the WHERE clause to the SQL statement ----
            If astrText.Count > 0 Then
                strSQL &= " WHERE " & _
                        Join(astrText.ToArray, " AND ")
            End If
            '---- rebuild the sort text from column names and directions ----
            strOrderBy = FormatOrderBy(strOrderBy)
            '---- add the SORT clause to the SQL statement ----
            strSQL &= " ORDER BY " & strOrderBy
            '---- create a command object in the database ----
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                With scCommand
                    .CommandTimeout = 30
                    .Parameters.AddRange(aspParams)
                End With
                '---- create a data adapter to fill the dataset ----
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    '---- fill the dataset ----
                    dsDataSet = New clsDsHideCompany
                    sdaAdapter.Fill(dsDataSet, "HideCompany")
                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New System.ApplicationException( _
                    "clsDbHideCompany.GetDataSet: " & _
                    "Error retrieving data from table ""HideCompany"": " & _
                    Ex.Message, Ex)
        End Try
        '---- return the newly loaded typed dataset ----
        Return dsDataSet
    End Function


    ' GetDataSet:
    '       Uses the primary key to retrieve a specific record;
    '       overloaded method
    Friend Shared Function GetDataSet( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal lngfldHideCompanyID As Long) _
            As clsDsHideCompany
        ' Purpose:  This overloaded method retrieves a record.
        '           It assumes that no parameters are required.
        ' Inputs:   Connection to a database
        '           Transaction (if any)
        '           Value of the primary key to search for
        Dim strSQL As String = ""
        Dim dsDataSet As clsDsHideCompany

        Try
            '---- construct the SQL statement ----
            strSQL = "SELECT [fldHideCompanyID], [fldHideCompanyCode], [fldHideCompanyName], " & _
                    "[fldHideCompanyAddress], [fldHideCompanyCity], [fldHideCompanyState], " & _
                    "[fldHideCompanyPostcode], [fldHideCompanyTel], [fldHideCompanyFax], " & _
                    "[fldHideCompanyEmail], [fldHideCompanyWeb], [fldHideCompanyABN], " & _
                    "[fldHideCompanyContact1], [fldHideCompanyContact2], [fldHideCompanyActive], " & _
                    "[fldHideCompanyWeight1Min], [fldHideCompanyWeight1Price], [fldHideCompanyWeight2Min], [fldHideCompanyWeight2Max], [fldHideCompanyWeight2Price], [fldHideCompanyWeight3Min], [fldHideCompanyWeight3Max], [fldHideCompanyWeight3Price], [fldHideCompanyWeight4Min], [fldHideCompanyWeight4Max], [fldHideCompanyWeight4Price], [fldHideCompanyWeight5Min], [fldHideCompanyWeight5Max], [fldHideCompanyWeight5Price], [fldHideCompanyWeight6Min], [fldHideCompanyWeight6Max], [fldHideCompanyWeight6Price], [fldHideCompanyWeight7Min], [fldHideCompanyWeight7Max], [fldHideCompanyWeight7Price], [fldHideCompanyWeight8Min], [fldHideCompanyWeight8Max], [fldHideCompanyWeight8Price], [fldHideCompanyWeight9Min], [fldHideCompanyWeight9Max], [fldHideCompanyWeight9Price], [fldHideCompanyWeight10Min], [fldHideCompanyWeight10Price] " & _
                    "FROM [HideCompany] " & _
                    "WHERE [fldHideCompanyID] = @fldHideCompanyID"
            '---- create a command object in the database ----
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                With scCommand
                    .CommandTimeout = 30
                    ' AddWithValue infers BigInt from the Long argument. When no record has this
                    ' id, the result holds no rows and no exception is raised.
                    .Parameters.AddWithValue("@fldHideCompanyID", lngfldHideCompanyID)
                End With
                '---- create a data adapter to fill the dataset ----
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    '---- fill the dataset ----
                    dsDataSet = New clsDsHideCompany
                    ' Any column of the typed table missing from the select list stays at its
                    ' default value in the loaded rows.
                    sdaAdapter.Fill(dsDataSet, "HideCompany")
                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New System.ApplicationException( _
                    "clsDbHideCompany.GetDataSet: " & _
                    "Error retrieving data from table ""HideCompany"": " & _
                    Ex.Message, Ex)
        End Try
        '---- return the newly loaded typed dataset ----
        Return dsDataSet
    End Function

    ' GetRecord():
    '       Uses the primary key to retrieve a specific record;
    '       overloaded method
    Friend Shared Function GetRecord( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal lngfldHideCompanyID As Long) _
            As clsDsHideCompany
        ' Purpose:  This overloaded method retrieves a record.
        '           It assumes that no parameters are required.
        ' Inputs:   Connection to a database
        '           Transaction (if any)
        '           Value of the primary key to search for

        Dim strSQL As String = ""
        Dim dsDataSet As clsDsHideCompany

        ' This runs the same query with the same parameter as the GetDataSet overload that takes
        ' an id; only the method name in the error message differs.
        Try
            '---- construct the SQL statement ----
            strSQL = "SELECT [fldHideCompanyID], [fldHideCompanyCode], [fldHideCompanyName], " & _
                    "[fldHideCompanyAddress], [fldHideCompanyCity], [fldHideCompanyState], " & _
                    "[fldHideCompanyPostcode], [fldHideCompanyTel], [fldHideCompanyFax], " & _
                    "[fldHideCompanyEmail], [fldHideCompanyWeb], [fldHideCompanyABN], " & _
                    "[fldHideCompanyContact1], [fldHideCompanyContact2], [fldHideCompanyActive], " & _
                    "[fldHideCompanyWeight1Min], [fldHideCompanyWeight1Price], [fldHideCompanyWeight2Min], [fldHideCompanyWeight2Max], [fldHideCompanyWeight2Price], [fldHideCompanyWeight3Min], [fldHideCompanyWeight3Max], [fldHideCompanyWeight3Price], [fldHideCompanyWeight4Min], [fldHideCompanyWeight4Max], [fldHideCompanyWeight4Price], [fldHideCompanyWeight5Min], [fldHideCompanyWeight5Max], [fldHideCompanyWeight5Price], [fldHideCompanyWeight6Min], [fldHideCompanyWeight6Max], [fldHideCompanyWeight6Price], [fldHideCompanyWeight7Min], [fldHideCompanyWeight7Max], [fldHideCompanyWeight7Price], [fldHideCompanyWeight8Min], [fldHideCompanyWeight8Max], [fldHideCompanyWeight8Price], [fldHideCompanyWeight9Min], [fldHideCompanyWeight9Max], [fldHideCompanyWeight9Price], [fldHideCompanyWeight10Min], [fldHideCompanyWeight10Price] " & _
                    "FROM [HideCompany] " & _
                    "WHERE [fldHideCompanyID] = @fldHideCompanyID"
            '---- create a command object in the database ----
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                With scCommand
                    .CommandTimeout = 30
                    .Parameters.AddWithValue("@fldHideCompanyID", lngfldHideCompanyID)
                End With
                '---- create a data adapter to fill the dataset ----
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    '---- fill the dataset ----
                    dsDataSet = New clsDsHideCompany
                    sdaAdapter.Fill(dsDataSet, "HideCompany")
                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New System.ApplicationException( _
                    "clsDbHideCompany.GetRecord: " & _
                    "Error retrieving data from table ""HideCompany"": " & _
                    Ex.Message, Ex)
        End Try
        '---- return the newly loaded typed dataset ----
        Return dsDataSet
    End Function


    ' GetRecord():
    Friend Shared Function GetRecord( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter) _
            As clsDsHideCompany
        ' Purpose:  This overloaded method executes a SQL command;
        '           it assumes that parameters are required.
        ' Inputs:   Connection to a database
        '           Transaction (if any)
        '           One or more parameters (to narrow the search)
        Dim dsDataSet As clsDsHideCompany

        ' Despite its name, this returns every row that matches all parameters, and every row when
        ' none are passed.
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim astrText As New List(Of String)
            '---- construct the SQL statement ----
            strSQL = "SELECT [fldHideCompanyID], [fldHideCompanyCode], [fldHideCompanyName], " & _
                    "[fldHideCompanyAddress], [fldHideCompanyCity], [fldHideCompanyState], " & _
                    "[fldHideCompanyPostcode], [fldHideCompanyTel], [fldHideCompanyFax], " & _
                    "[fldHideCompanyEmail], [fldHideCompanyWeb], [fldHideCompanyABN], " & _
                    "[fldHideCompanyContact1], [fldHideCompanyContact2], [fldHideCompanyActive], " & _
                    "[fldHideCompanyWeight1Min], [fldHideCompanyWeight1Price], [fldHideCompanyWeight2Min], [fldHideCompanyWeight2Max], [fldHideCompanyWeight2Price], [fldHideCompanyWeight3Min], [fldHideCompanyWeight3Max], [fldHideCompanyWeight3Price], [fldHideCompanyWeight4Min], [fldHideCompanyWeight4Max], [fldHideCompanyWeight4Price], [fldHideCompanyWeight5Min], [fldHideCompanyWeight5Max], [fldHideCompanyWeight5Price], [fldHideCompanyWeight6Min], [fldHideCompanyWeight6Max], [fldHideCompanyWeight6Price], [fldHideCompanyWeight7Min], [fldHideCompanyWeight7Max], [fldHideCompanyWeight7Price], [fldHideCompanyWeight8Min], [fldHideCompanyWeight8Max], [fldHideCompanyWeight8Price], [fldHideCompanyWeight9Min], [fldHideCompanyWeight9Max], [fldHideCompanyWeight9Price], [fldHideCompanyWeight10Min], [fldHideCompanyWeight10Price] " & _
                    "FROM [HideCompany]"
            '---- assemble the WHERE clause using the parameters ----
            For Each spParam In aspParams
                '---- check for a leading "@" in the parameter name ----
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name " & _
                            "missing leading '@'. Parameter: " & _
                            spParam.ParameterName)
                End If
                '---- populate the array of text that will be used for the
                '     SQL WHERE clause ----
                astrText.Add("[" & spParam.ParameterName.Trim("@"c) & _
                                "] = " & spParam.ParameterName)
            Next
            '---- add the WHERE clause to the SQL statement ----
            If astrText.Count > 0 Then
                strSQL &= " WHERE " & _
                        Join(astrText.ToArray, " AND ")
            End If
            '---- create a command object in the database ----
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                With scCommand
                    .CommandTimeout = 30
                    .Parameters.AddRange(aspParams)
                End With
                '---- create a data adapter to fill the dataset ----
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    '---- fill the dataset ----
                    dsDataSet = New clsDsHideCompany
                    sdaAdapter.Fill(dsDataSet, "HideCompany")
                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New System.ApplicationException( _
                    "clsDbHideCompany.GetRecord: " & _
                    "Error retrieving data from table ""HideCompany"": " & _
                    Ex.Message, Ex)
        End Try
        '---- return the newly loaded typed dataset ----
        Return dsDataSet
    End Function

    ' FormatOrderBy(): Rebuilds a sort clause from column names (or ordinals)
    '             each optionally followed by ASC or DESC
    Private Shared Function FormatOrderBy(ByVal strOrderBy As String) As String
        ' Each comma-separated term is rebuilt as either a bare ordinal or a bracketed column
        ' name, optionally followed by an upper-cased direction, so only these shapes reach the
        ' ORDER BY text. Example: " fldHideCompanyName desc, 2" becomes "[fldHideCompanyName]
        ' DESC, 2".
        Dim astrTerms As New List(Of String)
        ' An empty input or a stray comma, as in "a,,b" or "a,", leaves an empty term that fails
        ' the word count below. A null input raises NullReferenceException here, and because every
        ' caller runs this inside its Try, it reaches them wrapped in their own
        ' ApplicationException.
        For Each strItem As String In strOrderBy.Split(","c)
            ' Splitting on whitespace means a bracketed name that contains a space, such as "[a
            ' b]", arrives as two words, and the second word is then rejected as a direction.
            Dim astrWords() As String = strItem.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, _
                    StringSplitOptions.RemoveEmptyEntries)
            ' A term is one column, optionally followed by one direction word; "a asc desc" gives
            ' three words and throws.
            If astrWords.Length < 1 OrElse astrWords.Length > 2 Then
                Throw New System.ApplicationException("Invalid sort clause: " & strOrderBy)
            End If
            Dim strColumn As String = astrWords(0)
            Dim strTerm As String
            ' Digits-only terms pass through unbracketed, so SQL Server reads them as positions in
            ' the select list. For example, 1 sorts by fldHideCompanyID and 2 by
            ' fldHideCompanyCode.
            If Regex.IsMatch(strColumn, "^[0-9]+$") Then
                strTerm = strColumn
            Else
                ' Brackets are removed only when something sits between them; "[]" keeps its
                ' brackets and then fails the name check below.
                If strColumn.Length > 2 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then
                    strColumn = strColumn.Substring(1, strColumn.Length - 2)
                End If
                ' Only ASCII letters, digits and underscores are accepted, and the first character
                ' must not be a digit. The name is not checked against the table's columns, so an
                ' unknown column fails only when the query runs.
                If Not Regex.IsMatch(strColumn, "^[A-Za-z_][A-Za-z0-9_]*$") Then
                    Throw New System.ApplicationException("Invalid sort clause: " & strOrderBy)
                End If
                ' Brackets are added back whether or not the caller supplied them, so "x" and
                ' "[x]" produce the same term.
                strTerm = "[" & strColumn & "]"
            End If
            If astrWords.Length = 2 Then
                ' The direction is compared case-insensitively and written in upper case, so
                ' "Desc" becomes "DESC".
                If String.Equals(astrWords(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse _
                        String.Equals(astrWords(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
                    strTerm &= " " & astrWords(1).ToUpperInvariant()
                Else
                    Throw New System.ApplicationException("Invalid sort clause: " & strOrderBy)
                End If
            End If
            astrTerms.Add(strTerm)
        Next
        ' Terms are rejoined with ", " in the order given, and that order sets the sort
        ' precedence.
        Return Join(astrTerms.ToArray, ", ")
    End Function

#End Region

End Class
