Option Strict On
Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbCreditReason

#Region " Public Shared Functions "


    ''' <summary>
    ''' Returns Nothing when no row has the given ID. If several rows matched, only the first is
    ''' returned, and with no ORDER BY which one comes first is not fixed. The DirectCast relies on
    ''' clsRalbetoDtCreditReason creating its rows as clsRalbetoDrCreditReason.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal intCreditReasonID As Integer) As clsRalbetoDrCreditReason

        'Purpose:       retrieve single row from table
        'Inputs:        scConnection=connection to use
        'Outputs:       clsRalbetoDrRalbetoCreditReason = table row; 

        Dim drRet As clsRalbetoDrCreditReason 'return value
        ' AddWithValue with an Integer sends the ID as an SQL int parameter, so the query text
        ' stays constant and the ID is never spliced into it.
        Const strSql$ = "SELECT [CreditReasonID], [CreditReasonDescription], [CreditReasonActive] FROM [CreditReason] WHERE [CreditReasonID] = @CreditReasonID" 'SQL command

        ' ThreadAbortException is rethrown unchanged so an aborted thread is not reported as a
        ' data error. Every other exception is wrapped in an ApplicationException that keeps the
        ' original as InnerException, and all the methods below follow the same pattern.
        Try
            'initialize
            drRet = Nothing
            'create objects; use SQL connection specified
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                'set command timeout
                scmCommand.CommandTimeout = 15
                'set parameters
                scmCommand.Parameters.AddWithValue("@CreditReasonID", intCreditReasonID)
                'use SQL DataAdapter to fetch records
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    'create&load DataTable
                    Using dtTable As New clsRalbetoDtCreditReason
                        'fill DataTable
                        sdaAdapter.Fill(dtTable)
                        'return value; 
                        If dtTable.Rows.Count > 0 Then
                            'get row from table
                            drRet = DirectCast(dtTable.Rows(0), clsRalbetoDrCreditReason)
                        End If
                    End Using
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            'do nothing; report no errors
            Throw

        Catch ex As Exception
            'error
            Throw New ApplicationException("clsRalbetoDbCreditReason.GetDataRow: " & _
             "Error retrieving data from table ""CreditReason"": " & ex.Message, ex)

        End Try

        'return value
        Return drRet

    End Function

    ''' <summary>
    ''' Returns every row, active and inactive alike, because CreditReasonActive is not filtered.
    ''' Row order is whatever the server returns.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection) As clsRalbetoDtCreditReason

        'Purpose:       retrieve all rows in table
        'Inputs:        scConnection=connection to use
        'Outputs:       clsRalbetoDtRalbetoCreditReason = table; 

        Dim dtRet As clsRalbetoDtCreditReason 'return value
        Const strSql$ = "SELECT [CreditReasonID], [CreditReasonDescription], [CreditReasonActive] FROM [CreditReason]" 'SQL command

        Try
            'create objects; use SQL connection specified
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                'set command timeout
                scmCommand.CommandTimeout = 15
                'use SQL DataAdapter to fetch records
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    'create&load DataTable
                    dtRet = New clsRalbetoDtCreditReason
                    ' Fill opens the connection if it is closed and closes it again afterwards; an
                    ' already open connection is left open. When no row matches, the table comes
                    ' back empty, not Nothing.
                    sdaAdapter.Fill(dtRet)
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            'do nothing; report no errors
            Throw

        Catch ex As Exception
            'error
            Throw New ApplicationException("clsRalbetoDbCreditReason.GetDataTable: " & _
             "Error retrieving data from table ""CreditReason"": " & ex.Message, ex)

        End Try

        'return value
        Return dtRet

    End Function

    ''' <summary>
    ''' Same rows as GetDataTable, sorted by strOrderBy after it passes ValidOrderBy.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As clsRalbetoDtCreditReason

        'Purpose:       retrieve all rows in table
        'Inputs:        strOrderBy=sort order, scConnection=connection to use
        'Outputs:       clsRalbetoDtRalbetoCreditReason = table; 

        Dim dtRet As clsRalbetoDtCreditReason 'return value
        ' The sort text is appended to the SQL rather than passed as a parameter, because SQL
        ' Server parameters cannot stand for column names.
        Const strSql$ = "SELECT [CreditReasonID], [CreditReasonDescription], [CreditReasonActive] FROM [CreditReason] ORDER BY " 'SQL command

        Try
            'create objects; use SQL connection specified
            Using scmCommand As New SqlClient.SqlCommand(strSql & ValidOrderBy(strOrderBy), scConnection)
                'set command timeout
                scmCommand.CommandTimeout = 15
                'use SQL DataAdapter to fetch records
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    'create&load DataTable
                    dtRet = New clsRalbetoDtCreditReason
                    sdaAdapter.Fill(dtRet)
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            'do nothing; report no errors
            Throw

        Catch ex As Exception
            'error
            Throw New ApplicationException("clsRalbetoDbCreditReason.GetDataTable: " & _
             "Error retrieving data from table ""CreditReason"": " & ex.Message, ex)

        End Try

        'return value
        Return dtRet

    End Function

    ''' <summary>
    ''' Every parameter must hold: its name picks the column and its value must equal that column.
    ''' String values also compare with "=" here; GetDataTableLike uses LIKE for them.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtCreditReason

        'Purpose:       retrieve rows from table matching parameters given
        'Inputs:        
        '   scConnection=connection to use
        '   aspParams() = array of parameters for query
        '       ParameterName = column name without "@" prefix
        '       Value = value to match
        'Outputs:       clsRalbetoDtRalbetoCreditReason = table; 

        'note: all parameters are treated as equality tests, and are ANDed together.
        'LIKE and OR comparisons must be do outside this function.

        Dim dtRet As clsRalbetoDtCreditReason 'return value
        Dim strSql$ 'SQL command
        ' Each entry is one condition; the column name is ParameterName with "@" trimmed from both
        ' ends, so "@CreditReasonActive" gives "[CreditReasonActive] = @CreditReasonActive". The
        ' name goes between brackets unchecked, so it must match a CreditReason column exactly or
        ' the server reports an invalid column. Two parameters give " WHERE [A] = @A AND [B] =
        ' @B"; none gives no WHERE clause and every row.
        Dim strWhere As New List(Of String) 'WHERE clause
        Dim sprParam As SqlClient.SqlParameter 'parameter

        ' The "@" check runs inside the Try, so a missing prefix reaches the caller wrapped in the
        ' ApplicationException below, with the offending name in the inner message.
        Try
            'create SQL
            strSql = "SELECT [CreditReasonID], [CreditReasonDescription], [CreditReasonActive] FROM [CreditReason]"
            'loop thru params
            For Each sprParam In aspParams
                'validate
                If Not sprParam.ParameterName.StartsWith("@") Then Throw New _
                 ApplicationException("Parameter name missing leading '@'. Parameter: " & sprParam.ParameterName)
                'add condition to WHERE clause
                strWhere.Add("[" & sprParam.ParameterName.Trim("@"c) & "] = " & sprParam.ParameterName)
            Next sprParam
            'determine if no parameters passed
            If strWhere.Count > 0 Then
                'add WHERE clause to SQL, AND'ing the contitions together
                strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If
            'create objects; use SQL connection specified
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                'set command timeout
                scmCommand.CommandTimeout = 15
                'set parameters
                scmCommand.Parameters.AddRange(aspParams)
                'use SQL DataAdapter to fetch records
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    'create&load DataTable
                    dtRet = New clsRalbetoDtCreditReason
                    ' Filled the same way as above: the connection is opened and closed by Fill
                    ' only if it was closed, and no match gives an empty table.
                    sdaAdapter.Fill(dtRet)
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            'do nothing; report no errors
            Throw

        Catch ex As Exception
            'error
            Throw New ApplicationException("clsRalbetoDbCreditReason.GetDataTable: " & _
             "Error retrieving data from table ""CreditReason"": " & ex.Message, ex)

        End Try

        'return value
        Return dtRet

    End Function

    ''' <summary>
    ''' Same filter as the ParamArray GetDataTable. The WHERE clause is built first and ORDER BY
    ''' appended after it, since SQL Server requires ORDER BY to follow WHERE.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
      ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtCreditReason

        'Purpose:       retrieve rows from table matching parameters given
        'Inputs:        strOrderBy=sort order, scConnection=connection to use
        '   aspParams() = array of parameters for query
        '       ParameterName = column name without "@" prefix
        '       Value = value to match
        'Outputs:       clsRalbetoDtRalbetoCreditReason = table; 

        'note: all parameters are treated as equality tests, and are ANDed together.
        'LIKE and OR comparisons must be do outside this function.

        Dim dtRet As clsRalbetoDtCreditReason 'return value
        ' Built in three steps: base SELECT, optional WHERE, then ORDER BY.
        Dim strSql$ 'SQL command
        Dim strWhere As New List(Of String) 'WHERE clause
        Dim sprParam As SqlClient.SqlParameter 'parameter

        Try
            'create SQL
            strSql = "SELECT [CreditReasonID], [CreditReasonDescription], [CreditReasonActive] FROM [CreditReason]"
            'loop thru params
            For Each sprParam In aspParams
                'validate
                If Not sprParam.ParameterName.StartsWith("@") Then Throw New _
                 ApplicationException("Parameter name missing leading '@'. Parameter: " & sprParam.ParameterName)
                'add condition to WHERE clause
                strWhere.Add("[" & sprParam.ParameterName.Trim("@"c) & "] = " & sprParam.ParameterName)
            Next sprParam
            'determine if no parameters passed
            If strWhere.Count > 0 Then
                'add WHERE clause to SQL, AND'ing the contitions together
                strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If
            'add sort order
            strSql = strSql & " ORDER BY " & ValidOrderBy(strOrderBy)
            'create objects; use SQL connection specified
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                'set command timeout
                scmCommand.CommandTimeout = 15
                'set parameters
                scmCommand.Parameters.AddRange(aspParams)
                'use SQL DataAdapter to fetch records
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    'create&load DataTable
                    dtRet = New clsRalbetoDtCreditReason
                    sdaAdapter.Fill(dtRet)
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            'do nothing; report no errors
            Throw

        Catch ex As Exception
            'error
            Throw New ApplicationException("clsRalbetoDbCreditReason.GetDataTable: " & _
             "Error retrieving data from table ""CreditReason"": " & ex.Message, ex)

        End Try

        'return value
        Return dtRet

    End Function

    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, _
      ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtCreditReason

        'Purpose:       retrieve rows from table matching parameters given
        'Inputs:        
        '   scConnection=connection to use
        '   aspParams() = array of parameters for query
        '       ParameterName = column name without "@" prefix
        '       Value = value to match
        'Outputs:       clsRalbetoDtRalbetoCreditReason = table; 

        'note: all parameters are treated as equality tests,_
        'except string parameters, which use a LIKE comparison.
        'All conditions are AND'ed together.
        'Other comparisons (OR, etc.) must be done outside this function.

        Dim dtRet As clsRalbetoDtCreditReason 'return value
        Dim strSql$ 'SQL command
        Dim strWhere As New List(Of String) 'WHERE clause
        Dim sprParam As SqlClient.SqlParameter 'parameter

        Try
            'create SQL
            strSql = "SELECT [CreditReasonID], [CreditReasonDescription], [CreditReasonActive] FROM [CreditReason]"
            'loop thru params
            For Each sprParam In aspParams
                'validate
                If Not sprParam.ParameterName.StartsWith("@") Then Throw New _
                 ApplicationException("Parameter name missing leading '@'. Parameter: " & sprParam.ParameterName)
                'add condition to WHERE clause
                If TypeOf sprParam.Value Is String Then
                    ' String values use LIKE, so the caller puts the % or _ wildcards into the
                    ' value itself; without them the value must match the whole column. A literal
                    ' %, _ or [ in a value also acts as a wildcard.
                    strWhere.Add("[" & sprParam.ParameterName.Trim("@"c) & "] LIKE " & sprParam.ParameterName)
                Else
                    ' Every non-String value takes this branch, including DBNull.Value; under SQL
                    ' Server's default ANSI_NULLS setting "= NULL" matches no row.
                    strWhere.Add("[" & sprParam.ParameterName.Trim("@"c) & "] = " & sprParam.ParameterName)
                End If
            Next sprParam
            'determine if no parameters passed
            If strWhere.Count > 0 Then
                'add WHERE clause to SQL, AND'ing the contitions together
                strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If
            'create objects; use SQL connection specified
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                'set command timeout
                scmCommand.CommandTimeout = 15
                'set parameters
                scmCommand.Parameters.AddRange(aspParams)
                'use SQL DataAdapter to fetch records
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    'create&load DataTable
                    dtRet = New clsRalbetoDtCreditReason
                    sdaAdapter.Fill(dtRet)
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            'do nothing; report no errors
            Throw

        Catch ex As Exception
            'error
            Throw New ApplicationException("clsRalbetoDbCreditReason.GetDataTable: " & _
             "Error retrieving data from table ""CreditReason"": " & ex.Message, ex)

        End Try

        'return value
        Return dtRet

    End Function

    ''' <summary>
    ''' Same filter as GetDataTableLike, with ORDER BY appended after the WHERE clause.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
      ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtCreditReason

        'Purpose:       retrieve rows from table matching parameters given
        'Inputs:        
        '   scConnection=connection to use
        '   strOrderBy=sort order
        '   aspParams() = array of parameters for query
        '       ParameterName = column name without "@" prefix
        '       Value = value to match
        'Outputs:       clsRalbetoDtRalbetoCreditReason = table; 

        'note: all parameters are treated as equality tests, _
        'except string parameters, which use a LIKE comparison.
        'All conditions are AND'ed together.
        'Other comparisons (OR, etc.) must be done outside this function.

        Dim dtRet As clsRalbetoDtCreditReason 'return value
        ' Built in three steps: base SELECT, optional WHERE, then ORDER BY.
        Dim strSql$ 'SQL command
        Dim strWhere As New List(Of String) 'WHERE clause
        Dim sprParam As SqlClient.SqlParameter 'parameter

        Try
            'create SQL
            strSql = "SELECT [CreditReasonID], [CreditReasonDescription], [CreditReasonActive] FROM [CreditReason]"
            'loop thru params
            For Each sprParam In aspParams
                'validate
                If Not sprParam.ParameterName.StartsWith("@") Then Throw New _
                 ApplicationException("Parameter name missing leading '@'. Parameter: " & sprParam.ParameterName)
                'add condition to WHERE clause
                If TypeOf sprParam.Value Is String Then
                    ' Same rule as GetDataTableLike: a String value means a LIKE pattern, with
                    ' wildcards supplied by the caller.
                    strWhere.Add("[" & sprParam.ParameterName.Trim("@"c) & "] LIKE " & sprParam.ParameterName)
                Else
                    strWhere.Add("[" & sprParam.ParameterName.Trim("@"c) & "] = " & sprParam.ParameterName)
                End If
            Next sprParam
            'determine if no parameters passed
            If strWhere.Count > 0 Then
                'add WHERE clause to SQL, AND'ing the contitions together
                strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If
            'add sort order
            strSql = strSql & " ORDER BY " & ValidOrderBy(strOrderBy)
            'create objects; use SQL connection specified
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                'set command timeout
                scmCommand.CommandTimeout = 15
                'set parameters
                scmCommand.Parameters.AddRange(aspParams)
                'use SQL DataAdapter to fetch records
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    'create&load DataTable
                    dtRet = New clsRalbetoDtCreditReason
                    sdaAdapter.Fill(dtRet)
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            'do nothing; report no errors
            Throw

        Catch ex As Exception
            'error
            Throw New ApplicationException("clsRalbetoDbCreditReason.GetDataTable: " & _
             "Error retrieving data from table ""CreditReason"": " & ex.Message, ex)

        End Try

        'return value
        Return dtRet

    End Function

    ''' <summary>
    ''' Same lookup as GetDataRow, but returns the whole table; it is empty, not Nothing, when no
    ''' row has the ID.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal intCreditReasonID As Integer) As clsRalbetoDtCreditReason

        'Purpose:       retrieve all rows from table matching criteria given
        'Inputs:        scConnection=connection to use
        'Outputs:       clsRalbetoDtRalbetoCreditReason = table; 

        Dim dtRet As clsRalbetoDtCreditReason 'return value
        Const strSql$ = "SELECT [CreditReasonID], [CreditReasonDescription], [CreditReasonActive] FROM [CreditReason] WHERE [CreditReasonID] = @CreditReasonID" 'SQL command

        Try
            'create objects; use SQL connection specified
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                'set command timeout
                scmCommand.CommandTimeout = 15
                'set parameters
                scmCommand.Parameters.AddWithValue("@CreditReasonID", intCreditReasonID)
                'use SQL DataAdapter to fetch records
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    'create&load DataTable
                    dtRet = New clsRalbetoDtCreditReason
                    sdaAdapter.Fill(dtRet)
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            'do nothing; report no errors
            Throw

        Catch ex As Exception
            'error
            Throw New ApplicationException("clsRalbetoDbCreditReason.GetDataTable: " & _
             "Error retrieving data from table ""CreditReason"": " & ex.Message, ex)

        End Try

        'return value
        Return dtRet

    End Function

    ''' <summary>
    ''' The sort only orders rows that share this one ID.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal intCreditReasonID As Integer) As clsRalbetoDtCreditReason

        'Purpose:       retrieve all rows from table matching criteria given
        'Inputs:        strOrderBy=sort order, scConnection=connection to use
        'Outputs:       clsRalbetoDtRalbetoCreditReason = table; 

        Dim dtRet As clsRalbetoDtCreditReason 'return value
        ' The validated sort text is appended after "ORDER BY " when the command is created.
        Const strSql$ = "SELECT [CreditReasonID], [CreditReasonDescription], [CreditReasonActive] FROM [CreditReason] WHERE [CreditReasonID] = @CreditReasonID ORDER BY " 'SQL command

        Try
            'create objects; use SQL connection specified
            Using scmCommand As New SqlClient.SqlCommand(strSql & ValidOrderBy(strOrderBy), scConnection)
                'set command timeout
                scmCommand.CommandTimeout = 15
                'set parameters
                scmCommand.Parameters.AddWithValue("@CreditReasonID", intCreditReasonID)
                'use SQL DataAdapter to fetch records
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    'create&load DataTable
                    dtRet = New clsRalbetoDtCreditReason
                    sdaAdapter.Fill(dtRet)
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            'do nothing; report no errors
            Throw

        Catch ex As Exception
            'error
            Throw New ApplicationException("clsRalbetoDbCreditReason.GetDataTable: " & _
             "Error retrieving data from table ""CreditReason"": " & ex.Message, ex)

        End Try

        'return value
        Return dtRet

    End Function

    ''' <summary>
    ''' DataSet form of GetDataTable: every row, loaded into the dataset's "CreditReason" table.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection) As clsRalbetoDsCreditReason

        'Purpose:       retrieve all rows in table
        'Inputs:        scConnection=connection to use
        'Outputs:       clsRalbetoDsRalbetoCreditReason = table; 

        Dim dsRet As clsRalbetoDsCreditReason 'return value
        Const strSql$ = "SELECT [CreditReasonID], [CreditReasonDescription], [CreditReasonActive] FROM [CreditReason]" 'SQL command

        Try
            'create objects; use SQL connection specified
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                'set command timeout
                scmCommand.CommandTimeout = 15
                'use SQL DataAdapter to fetch records
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    'create&load DataSet
                    dsRet = New clsRalbetoDsCreditReason
                    ' Passing "CreditReason" loads the rows into the dataset table of that name,
                    ' and Fill creates the table if the dataset lacks it.
                    sdaAdapter.Fill(dsRet, "CreditReason")
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            'do nothing; report no errors
            Throw

        Catch ex As Exception
            'error
            Throw New ApplicationException("clsRalbetoDbCreditReason.GetDataSet: " & _
             "Error retrieving data from table ""CreditReason"": " & ex.Message, ex)

        End Try

        'return value
        Return dsRet

    End Function

    ''' <summary>
    ''' DataSet form of GetDataTableSort; the sort text passes ValidOrderBy first.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As clsRalbetoDsCreditReason

        'Purpose:       retrieve all rows in table
        'Inputs:        strOrderBy=sort order, scConnection=connection to use
        'Outputs:       clsRalbetoDsRalbetoCreditReason = table; 

        Dim dsRet As clsRalbetoDsCreditReason 'return value
        ' The validated sort text is appended after "ORDER BY " when the command is created.
        Const strSql$ = "SELECT [CreditReasonID], [CreditReasonDescription], [CreditReasonActive] FROM [CreditReason] ORDER BY " 'SQL command

        Try
            'create objects; use SQL connection specified
            Using scmCommand As New SqlClient.SqlCommand(strSql & ValidOrderBy(strOrderBy), scConnection)
                'set command timeout
                scmCommand.CommandTimeout = 15
                'use SQL DataAdapter to fetch records
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    'create&load DataSet
                    dsRet = New clsRalbetoDsCreditReason
                    sdaAdapter.Fill(dsRet, "CreditReason")
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            'do nothing; report no errors
            Throw

        Catch ex As Exception
            'error
            Throw New ApplicationException("clsRalbetoDbCreditReason.GetDataSet: " & _
             "Error retrieving data from table ""CreditReason"": " & ex.Message, ex)

        End Try

        'return value
        Return dsRet

    End Function

    ''' <summary>
    ''' DataSet form of the ParamArray GetDataTable: every parameter is an equality test and all are
    ''' ANDed, strings included.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, _
      ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsCreditReason

        'Purpose:       retrieve rows from table matching parameters given
        'Inputs:        
        '   scConnection=connection to use
        '   aspParams() = array of parameters for query
        '       ParameterName = column name without "@" prefix
        '       Value = value to match
        'Outputs:       clsRalbetoDsRalbetoCreditReason = table; 

        'note: all parameters are treated as equality tests, and are ANDed together.
        'LIKE and OR comparisons must be do outside this function.

        Dim dsRet As clsRalbetoDsCreditReason 'return value
        ' Built in two steps: base SELECT, then a WHERE clause only when parameters were given.
        Dim strSql$ 'SQL command
        Dim strWhere As New List(Of String) 'WHERE clause
        Dim sprParam As SqlClient.SqlParameter 'parameter

        Try
            'create SQL
            strSql = "SELECT [CreditReasonID], [CreditReasonDescription], [CreditReasonActive] FROM [CreditReason]"
            'loop thru params
            For Each sprParam In aspParams
                'validate
                If Not sprParam.ParameterName.StartsWith("@") Then Throw New _
                 ApplicationException("Parameter name missing leading '@'. Parameter: " & sprParam.ParameterName)
                'add condition to WHERE clause
                strWhere.Add("[" & sprParam.ParameterName.Trim("@"c) & "] = " & sprParam.ParameterName)
            Next sprParam
            'determine if no parameters passed
            If strWhere.Count > 0 Then
                'add WHERE clause to SQL, AND'ing the contitions together
                strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If
            'create objects; use SQL connection specified
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                'set command timeout
                scmCommand.CommandTimeout = 15
                'set parameters
                scmCommand.Parameters.AddRange(aspParams)
                'use SQL DataAdapter to fetch records
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    'create&load DataSet
                    dsRet = New clsRalbetoDsCreditReason
                    ' No match leaves the dataset's "CreditReason" table empty; the dataset itself
                    ' is still returned.
                    sdaAdapter.Fill(dsRet, "CreditReason")
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            'do nothing; report no errors
            Throw

        Catch ex As Exception
            'error
            Throw New ApplicationException("clsRalbetoDbCreditReason.GetDataSet: " & _
             "Error retrieving data from table ""CreditReason"": " & ex.Message, ex)

        End Try

        'return value
        Return dsRet

    End Function

    ''' <summary>
    ''' DataSet form of the sorted ParamArray GetDataTableSort; WHERE comes before ORDER BY.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
      ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsCreditReason

        'Purpose:       retrieve rows from table matching parameters given
        'Inputs:        strOrderBy=sort order, scConnection=connection to use
        '   aspParams() = array of parameters for query
        '       ParameterName = column name without "@" prefix
        '       Value = value to match
        'Outputs:       clsRalbetoDsRalbetoCreditReason = table; 

        'note: all parameters are treated as equality tests, and are ANDed together.
        'LIKE and OR comparisons must be do outside this function.

        Dim dsRet As clsRalbetoDsCreditReason 'return value
        ' Built in three steps: base SELECT, optional WHERE, then ORDER BY.
        Dim strSql$ 'SQL command
        Dim strWhere As New List(Of String) 'WHERE clause
        Dim sprParam As SqlClient.SqlParameter 'parameter

        Try
            'create SQL
            strSql = "SELECT [CreditReasonID], [CreditReasonDescription], [CreditReasonActive] FROM [CreditReason]"
            'loop thru params
            For Each sprParam In aspParams
                'validate
                If Not sprParam.ParameterName.StartsWith("@") Then Throw New _
                 ApplicationException("Parameter name missing leading '@'. Parameter: " & sprParam.ParameterName)
                'add condition to WHERE clause
                strWhere.Add("[" & sprParam.ParameterName.Trim("@"c) & "] = " & sprParam.ParameterName)
            Next sprParam
            'determine if no parameters passed
            If strWhere.Count > 0 Then
                'add WHERE clause to SQL, AND'ing the contitions together
                strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If
            'add sort order
            strSql = strSql & " ORDER BY " & ValidOrderBy(strOrderBy)
            'create objects; use SQL connection specified
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                'set command timeout
                scmCommand.CommandTimeout = 15
                'set parameters
                scmCommand.Parameters.AddRange(aspParams)
                'use SQL DataAdapter to fetch records
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    'create&load DataSet
                    dsRet = New clsRalbetoDsCreditReason
                    sdaAdapter.Fill(dsRet, "CreditReason")
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            'do nothing; report no errors
            Throw

        Catch ex As Exception
            'error
            Throw New ApplicationException("clsRalbetoDbCreditReason.GetDataSet: " & _
             "Error retrieving data from table ""CreditReason"": " & ex.Message, ex)

        End Try

        'return value
        Return dsRet

    End Function

    ''' <summary>
    ''' DataSet form of GetDataTableLike: String values use LIKE, others "=", all ANDed.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, _
      ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsCreditReason

        'Purpose:       retrieve rows from table matching parameters given
        'Inputs:        
        '   scConnection=connection to use
        '   aspParams() = array of parameters for query
        '       ParameterName = column name without "@" prefix
        '       Value = value to match
        'Outputs:       clsRalbetoDsRalbetoCreditReason = table; 

        'note: all parameters are treated as equality tests, _
        'except string parameters, which use a LIKE comparison.
        'All conditions are AND'ed together.
        'Other comparisons (OR, etc.) must be done outside this function.

        Dim dsRet As clsRalbetoDsCreditReason 'return value
        Dim strSql$ 'SQL command
        Dim strWhere As New List(Of String) 'WHERE clause
        Dim sprParam As SqlClient.SqlParameter 'parameter

        Try
            'create SQL
            strSql = "SELECT [CreditReasonID], [CreditReasonDescription], [CreditReasonActive] FROM [CreditReason]"
            'loop thru params
            For Each sprParam In aspParams
                'validate
                If Not sprParam.ParameterName.StartsWith("@") Then Throw New _
                 ApplicationException("Parameter name missing leading '@'. Parameter: " & sprParam.ParameterName)
                'add condition to WHERE clause
                If TypeOf sprParam.Value Is String Then
                    ' Same rule as GetDataTableLike: a String value means a LIKE pattern, with
                    ' wildcards supplied by the caller.
                    strWhere.Add("[" & sprParam.ParameterName.Trim("@"c) & "] LIKE " & sprParam.ParameterName)
                Else
                    strWhere.Add("[" & sprParam.ParameterName.Trim("@"c) & "] = " & sprParam.ParameterName)
                End If
            Next sprParam
            'determine if no parameters passed
            If strWhere.Count > 0 Then
                'add WHERE clause to SQL, AND'ing the contitions together
                strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If
            'create objects; use SQL connection specified
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                'set command timeout
                scmCommand.CommandTimeout = 15
                'set parameters
                scmCommand.Parameters.AddRange(aspParams)
                'use SQL DataAdapter to fetch records
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    'create&load DataSet
                    dsRet = New clsRalbetoDsCreditReason
                    sdaAdapter.Fill(dsRet, "CreditReason")
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            'do nothing; report no errors
            Throw

        Catch ex As Exception
            'error
            Throw New ApplicationException("clsRalbetoDbCreditReason.GetDataSet: " & _
             "Error retrieving data from table ""CreditReason"": " & ex.Message, ex)

        End Try

        'return value
        Return dsRet

    End Function

    ''' <summary>
    ''' DataSet form of GetDataTableLikeSort; WHERE comes before ORDER BY.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
      ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsCreditReason

        'Purpose:       retrieve rows from table matching parameters given
        'Inputs:        
        '   scConnection=connection to use
        '   strOrderBy=sort order
        '   aspParams() = array of parameters for query
        '       ParameterName = column name without "@" prefix
        '       Value = value to match
        'Outputs:       clsRalbetoDsRalbetoCreditReason = table; 

        'note: all parameters are treated as equality tests, _
        'except string parameters, which use a LIKE comparison.
        'All conditions are AND'ed together.
        'Other comparisons (OR, etc.) must be done outside this function.

        Dim dsRet As clsRalbetoDsCreditReason 'return value
        ' Built in three steps: base SELECT, optional WHERE, then ORDER BY.
        Dim strSql$ 'SQL command
        Dim strWhere As New List(Of String) 'WHERE clause
        Dim sprParam As SqlClient.SqlParameter 'parameter

        Try
            'create SQL
            strSql = "SELECT [CreditReasonID], [CreditReasonDescription], [CreditReasonActive] FROM [CreditReason]"
            'loop thru params
            For Each sprParam In aspParams
                'validate
                If Not sprParam.ParameterName.StartsWith("@") Then Throw New _
                 ApplicationException("Parameter name missing leading '@'. Parameter: " & sprParam.ParameterName)
                'add condition to WHERE clause
                If TypeOf sprParam.Value Is String Then
                    ' Same rule as GetDataTableLike: a String value means a LIKE pattern, with
                    ' wildcards supplied by the caller.
                    strWhere.Add("[" & sprParam.ParameterName.Trim("@"c) & "] LIKE " & sprParam.ParameterName)
                Else
                    strWhere.Add("[" & sprParam.ParameterName.Trim("@"c) & "] = " & sprParam.ParameterName)
                End If
            Next sprParam
            'determine if no parameters passed
            If strWhere.Count > 0 Then
                'add WHERE clause to SQL, AND'ing the contitions together
                strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If
            'add sort order
            strSql = strSql & " ORDER BY " & ValidOrderBy(strOrderBy)
            'create objects; use SQL connection specified
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                'set command timeout
                scmCommand.CommandTimeout = 15
                'set parameters
                scmCommand.Parameters.AddRange(aspParams)
                'use SQL DataAdapter to fetch records
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    'create&load DataSet
                    dsRet = New clsRalbetoDsCreditReason
                    sdaAdapter.Fill(dsRet, "CreditReason")
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            'do nothing; report no errors
            Throw

        Catch ex As Exception
            'error
            Throw New ApplicationException("clsRalbetoDbCreditReason.GetDataSet: " & _
             "Error retrieving data from table ""CreditReason"": " & ex.Message, ex)

        End Try

        'return value
        Return dsRet

    End Function

    ''' <summary>
    ''' DataSet form of the ID lookup; the "CreditReason" table is empty when no row has the ID.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal intCreditReasonID As Integer) As clsRalbetoDsCreditReason

        'Purpose:       retrieve all rows from table matching criteria given
        'Inputs:        scConnection=connection to use
        'Outputs:       clsRalbetoDsRalbetoCreditReason = table; 

        Dim dsRet As clsRalbetoDsCreditReason 'return value
        Const strSql$ = "SELECT [CreditReasonID], [CreditReasonDescription], [CreditReasonActive] FROM [CreditReason] WHERE [CreditReasonID] = @CreditReasonID" 'SQL command

        Try
            'create objects; use SQL connection specified
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                'set command timeout
                scmCommand.CommandTimeout = 15
                'set parameters
                scmCommand.Parameters.AddWithValue("@CreditReasonID", intCreditReasonID)
                'use SQL DataAdapter to fetch records
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    'create&load DataSet
                    dsRet = New clsRalbetoDsCreditReason
                    sdaAdapter.Fill(dsRet, "CreditReason")
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            'do nothing; report no errors
            Throw

        Catch ex As Exception
            'error
            Throw New ApplicationException("clsRalbetoDbCreditReason.GetDataSet: " & _
             "Error retrieving data from table ""CreditReason"": " & ex.Message, ex)

        End Try

        'return value
        Return dsRet

    End Function

    ''' <summary>
    ''' The sort only orders rows that share this one ID.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal intCreditReasonID As Integer) As clsRalbetoDsCreditReason

        'Purpose:       retrieve all rows from table matching criteria given
        'Inputs:        strOrderBy=sort order, scConnection=connection to use
        'Outputs:       clsRalbetoDsRalbetoCreditReason = table; 

        Dim dsRet As clsRalbetoDsCreditReason 'return value
        ' The validated sort text is appended after "ORDER BY " when the command is created.
        Const strSql$ = "SELECT [CreditReasonID], [CreditReasonDescription], [CreditReasonActive] FROM [CreditReason] WHERE [CreditReasonID] = @CreditReasonID ORDER BY " 'SQL command

        Try
            'create objects; use SQL connection specified
            Using scmCommand As New SqlClient.SqlCommand(strSql & ValidOrderBy(strOrderBy), scConnection)
                'set command timeout
                scmCommand.CommandTimeout = 15
                'set parameters
                scmCommand.Parameters.AddWithValue("@CreditReasonID", intCreditReasonID)
                'use SQL DataAdapter to fetch records
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    'create&load DataSet
                    dsRet = New clsRalbetoDsCreditReason
                    sdaAdapter.Fill(dsRet, "CreditReason")
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            'do nothing; report no errors
            Throw

        Catch ex As Exception
            'error
            Throw New ApplicationException("clsRalbetoDbCreditReason.GetDataSet: " & _
             "Error retrieving data from table ""CreditReason"": " & ex.Message, ex)

        End Try

        'return value
        Return dsRet

    End Function

#End Region

    ''' <summary>
    ''' The check limits the text to column names, each with an optional ASC or DESC. It does not
    ''' confirm that the names are real columns, so an unknown column still fails on the server.
    ''' Semicolons, quotes, hyphens and parentheses are refused. Example:
    ''' "[CreditReasonDescription] DESC, CreditReasonID" passes; "CreditReasonID;" throws.
    ''' </summary>
    Private Shared Function ValidOrderBy(ByVal strOrderBy As String) As String

        'Purpose:       make sure the sort order holds only column names, commas and ASC/DESC
        'Inputs:        strOrderBy=sort order
        'Outputs:       sort order unchanged

        If strOrderBy IsNot Nothing AndAlso _
         Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
            ' Every caller runs this inside its own Try block, so the caller sees this exception
            ' wrapped as the InnerException of that method's ApplicationException.
            Throw New ApplicationException("Invalid sort order: " & strOrderBy)
        End If
        ' The text is returned exactly as given, with no brackets or quoting added. An empty
        ' string or Nothing also passes and leaves the rows unsorted.
        Return OrderByTerm(strOrderBy)

    End Function

End Class
