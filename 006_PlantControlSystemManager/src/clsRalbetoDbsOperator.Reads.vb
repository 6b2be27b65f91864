Imports System.Threading
Imports System.Data
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbsOperator

  ''' <summary>
  ''' Returns clsRalbetoDrsOperator filled with the data from the first
  ''' row of a datatable containing all rows that match the parameters passed in.
  ''' </summary>
  ''' <param name="aspParams">An array of SqlParameters used to select the data row.</param>
  ''' <returns>clsRalbetoDrsOperator</returns>
  ''' <remarks></remarks>
  Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrsOperator
    ' Stays Nothing when no row matches. An error never gives Nothing; it throws.
    Dim drsOperator As clsRalbetoDrsOperator = Nothing

    Try
      Dim strSelect As String, SelectParam As SqlParameter
      Dim arlWhere As New List(Of String)
      strSelect = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] " & _
          "FROM [sOperator]"

      ' Each parameter name without its "@" is used as the column name, so @EmployeeID becomes
      ' "[EmployeeID] = @EmployeeID". A name that is not a column of sOperator fails on the
      ' server, and that error comes back wrapped below. Passing Nothing instead of an array fails
      ' here and is wrapped the same way.
      For Each SelectParam In aspParams
        '  Make sure all parameter names start with a "@" sign
        If Not SelectParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException( _
          "Parameter name missing leading '@'. " & _
          "Parameter: " & SelectParam.ParameterName)
        End If
        arlWhere.Add("[" & SelectParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & SelectParam.ParameterName)
      Next

      ' With no parameters the WHERE clause is left off and every row is read. Conditions are
      ' joined with AND, so a row must match every parameter.
      If arlWhere.Count > 0 Then
        strSelect &= " WHERE " & Join(arlWhere.ToArray(), " AND ")
      End If

      ' Initialize Connection & Command objects
      Using objConn As New SqlConnection(Connection.RalbetoConnectionString)
        objConn.Open()
        ' The caller's SqlParameter objects are attached to this command. A SqlParameter can
        ' belong to only one parameter collection, so each call needs its own parameter objects.
        Using objCmnd As New SqlCommand(strSelect, objConn)
          ' The query is cancelled after 15 seconds, half the SqlCommand default of 30. The
          ' timeout error is wrapped like any other.
          objCmnd.CommandTimeout = 15
          ' Add parameters
          objCmnd.Parameters.AddRange(aspParams)

          ' Initialize Adapter
          Using objAdpt As New SqlDataAdapter(objCmnd)

            'Initialize DataTable
            Using dtsOperator As New clsRalbetoDtsOperator
              objAdpt.Fill(dtsOperator)
              ' Only the first row is kept and any further matches are dropped. With no ORDER BY,
              ' the server decides which row comes first. The cast relies on clsRalbetoDtsOperator
              ' producing clsRalbetoDrsOperator rows.
              If dtsOperator.Rows.Count > 0 Then _
                drsOperator = DirectCast(dtsOperator.Rows(0), clsRalbetoDrsOperator)
            End Using

          End Using
        End Using
        objConn.Close()
      End Using

    Catch exThread As System.Threading.ThreadAbortException
      ' The abort is rethrown as it is, so callers see a ThreadAbortException rather than the
      ' ApplicationException wrapper used below.
      Throw
    Catch ex As Exception
      ' Every other failure is wrapped with the table name and keeps the original as
      ' InnerException. That includes the "@" check above.
      Throw New ApplicationException( _
          "clsRalbetoDbsOperator.GetDataRow: Error retrieving data from table ""sOperator"": " & _
          ex.Message, ex)
    End Try

    Return drsOperator
  End Function

  ''' <summary>
  ''' Returns clsRalbetoDrsOperator filled with the data from the first
  ''' row of a datatable containing all rows that match the parameters passed in using LIKE and a wildcard (%).
  ''' </summary>
  ''' <param name="aspParams">An array of SqlParameters used to select the data row.</param>
  ''' <returns>clsRalbetoDrsOperator</returns>
  ''' <remarks></remarks>
  Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrsOperator
    ' Stays Nothing when no row matches.
    Dim drsOperator As clsRalbetoDrsOperator = Nothing

    Try
      Dim strSelect As String, SelectParam As SqlParameter
      Dim arlWhere As New List(Of String)
      strSelect = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] " & _
          "FROM [sOperator]"

      For Each SelectParam In aspParams
        '  Make sure all parameter names start with a "@" sign
        If Not SelectParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException( _
          "Parameter name missing leading '@'. " & _
          "Parameter: " & SelectParam.ParameterName)
        End If

        ' Only string values are compared with LIKE, so the caller supplies the % wildcards. For
        ' example, "Sm%" matches values that begin with "Sm", and a string with no wildcard acts
        ' as an exact match. Guid, Boolean and date values fall through to "=".
        If TypeOf SelectParam.Value Is String Then
          arlWhere.Add("[" & SelectParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & SelectParam.ParameterName)
        Else
          arlWhere.Add("[" & SelectParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & SelectParam.ParameterName)
        End If
      Next

      If arlWhere.Count > 0 Then
        strSelect &= " WHERE " & Join(arlWhere.ToArray(), " AND ")
      End If

      ' Initialize Connection & Command objects
      Using objConn As New SqlConnection(Connection.RalbetoConnectionString)
        objConn.Open()
        Using objCmnd As New SqlCommand(strSelect, objConn)
          objCmnd.CommandTimeout = 15
          ' Add parameters
          objCmnd.Parameters.AddRange(aspParams)

          ' Initialize Adapter
          Using objAdpt As New SqlDataAdapter(objCmnd)

            'Initialize DataTable
            Using dtsOperator As New clsRalbetoDtsOperator
              objAdpt.Fill(dtsOperator)
              ' As in GetDataRow, only the first row is kept, and with no ORDER BY the server
              ' decides which row that is.
              If dtsOperator.Rows.Count > 0 Then _
                drsOperator = DirectCast(dtsOperator.Rows(0), clsRalbetoDrsOperator)
            End Using

          End Using
        End Using
        objConn.Close()
      End Using

    Catch exThread As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      ' The message carries the GetDataRow prefix, so a log search for failures of this method has
      ' to use that name.
      Throw New ApplicationException( _
          "clsRalbetoDbsOperator.GetDataRow: Error retrieving data from table ""sOperator"": " & _
          ex.Message, ex)
    End Try

    Return drsOperator
  End Function

  ''' <summary>
  ''' Returns clsRalbetoDrsOperator filled with the data from the first
  ''' row of a datatable from the database based on a primary key.
  ''' </summary>
  ''' <param name="guidOperatorID">A guidOperatorID.</param>
  ''' <returns>clsRalbetoDrsOperator</returns>
  ''' <remarks></remarks>
  Friend Shared Function GetDataRow(ByVal guidOperatorID As Guid) As clsRalbetoDrsOperator
    ' Stays Nothing when no row has this ID.
    Dim drsOperator As clsRalbetoDrsOperator = Nothing

    Try

      ' Initialize SQL
      Dim strSelect As String = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] FROM [sOperator] " & _
          "WHERE [OperatorID] = @OperatorID"

      ' Initialize Connection & Command objects
      Using objConn As New SqlConnection(Connection.RalbetoConnectionString)
        objConn.Open()
        ' The "@OperatorID" parameter is built here on each call. AddWithValue sends a Guid as
        ' uniqueidentifier.
        Using objCmnd As New SqlCommand(strSelect, objConn)
          objCmnd.CommandTimeout = 15

          ' Add parameters
          objCmnd.Parameters.AddWithValue("@OperatorID", guidOperatorID)

          ' Initialize Adapter
          Using objAdpt As New SqlDataAdapter(objCmnd)

            'Initialize DataTable
            Using dtsOperator As New clsRalbetoDtsOperator
              objAdpt.Fill(dtsOperator)
              If dtsOperator.Rows.Count > 0 Then _
                drsOperator = DirectCast(dtsOperator.Rows(0), clsRalbetoDrsOperator)
            End Using

          End Using
        End Using
        objConn.Close()

      End Using

    Catch exThread As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
          "clsRalbetoDbsOperator.GetDataRow: Error retrieving data from table ""sOperator"": " & _
          ex.Message, ex)
    End Try

    Return drsOperator
  End Function

  ''' <summary>
  ''' Returns clsRalbetoDtsOperator filled with all the data from the
  ''' database table.
  ''' </summary>
  ''' <returns>clsRalbetoDtsOperator</returns>
  ''' <remarks></remarks>
  Friend Shared Function GetDataTable() As clsRalbetoDtsOperator
    ' When nothing is read, the result is an empty clsRalbetoDtsOperator, never Nothing. Row order is
    ' whatever the server returns.
    Dim dtsOperator As clsRalbetoDtsOperator

    Try

      ' Initialize SQL
      Dim strSelect As String = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] FROM [sOperator]"

      ' Initialize Connection & Command objects
      Using objConn As New SqlConnection(Connection.RalbetoConnectionString)
        objConn.Open()
        Using objCmnd As New SqlCommand(strSelect, objConn)
          objCmnd.CommandTimeout = 15

          ' Initialize Adapter
          Using objAdpt As New SqlDataAdapter(objCmnd)

            'Initialize DataTable
            dtsOperator = New clsRalbetoDtsOperator
            objAdpt.Fill(dtsOperator)

          End Using
        End Using
        objConn.Close()
      End Using

    Catch exThread As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
          "clsRalbetoDbsOperator.GetDataTable: Error retrieving data from table ""sOperator"": " & _
          ex.Message, ex)
    End Try

    'Return DataTable
    Return dtsOperator
  End Function

    ''' <summary>
    ''' Returns clsRalbetoDtsOperator filled with all the data from the
    ''' database table in strOrderBy order.
    ''' </summary>
    ''' <returns>clsRalbetoDtsOperator</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsRalbetoDtsOperator
        Dim dtsOperator As clsRalbetoDtsOperator

        ' The sort text cannot be sent as a SQL parameter, so CheckOrderBy vets it before it is
        ' joined into the statement. An empty or Nothing strOrderBy fails that check and throws.
        Try

            ' Initialize SQL
            Dim strSelect As String = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] FROM [sOperator] ORDER BY " & CheckOrderBy(strOrderBy)

            ' Initialize Connection & Command objects
            Using objConn As New SqlConnection(Connection.RalbetoConnectionString)
                objConn.Open()
                Using objCmnd As New SqlCommand(strSelect, objConn)
                    objCmnd.CommandTimeout = 15

                    ' Initialize Adapter
                    Using objAdpt As New SqlDataAdapter(objCmnd)

                        'Initialize DataTable
                        dtsOperator = New clsRalbetoDtsOperator
                        objAdpt.Fill(dtsOperator)

                    End Using
                End Using
                objConn.Close()
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The message carries the GetDataTable prefix, as do the other sorted and LIKE
            ' variants below.
            Throw New ApplicationException( _
                "clsRalbetoDbsOperator.GetDataTable: Error retrieving data from table ""sOperator"": " & _
                ex.Message, ex)
        End Try

        'Return DataTable
        Return dtsOperator
    End Function

  ''' <summary>
  ''' Returns clsRalbetoDtsOperator filled with all rows from the
  ''' database table that match the parameters passed in.
  ''' </summary>
  ''' <param name="aspParams">An array of SqlParameters used to select the data row.</param>
  ''' <returns>clsRalbetoDtsOperator</returns>
  ''' <remarks></remarks>
  Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtsOperator
    ' No matching rows gives an empty table, never Nothing.
    Dim dtsOperator As clsRalbetoDtsOperator

    Try

      Dim strSelect As String, SelectParam As SqlParameter
      Dim arlWhere As New List(Of String)
      strSelect = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] " & _
          "FROM [sOperator]"

      ' The WHERE clause is built the same way as in GetDataRow, but here every matching row is
      ' kept.
      For Each SelectParam In aspParams
        '  Make sure all parameter names start with a "@" sign
        If Not SelectParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException( _
          "Parameter name missing leading '@'. " & _
          "Parameter: " & SelectParam.ParameterName)
        End If
        arlWhere.Add("[" & SelectParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & SelectParam.ParameterName)
      Next

      If arlWhere.Count > 0 Then
        strSelect &= " WHERE " & Join(arlWhere.ToArray(), " AND ")
      End If

      ' Initialize Connection & Command objects
      Using objConn As New SqlConnection(Connection.RalbetoConnectionString)
        objConn.Open()
        Using objCmnd As New SqlCommand(strSelect, objConn)
          objCmnd.CommandTimeout = 15
          ' Add parameters
          objCmnd.Parameters.AddRange(aspParams)

          ' Initialize Adapter
          Using objAdpt As New SqlDataAdapter(objCmnd)

            'Initialize DataTable
            dtsOperator = New clsRalbetoDtsOperator
            objAdpt.Fill(dtsOperator)

          End Using
        End Using
        objConn.Close()
      End Using

    Catch exThread As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
          "clsRalbetoDbsOperator.GetDataTable: Error retrieving data from table ""sOperator"": " & _
          ex.Message, ex)
    End Try

    'Return DataTable
    Return dtsOperator
  End Function

    ''' <summary>
    ''' Returns clsRalbetoDtsOperator filled with all rows from the
    ''' database table that match the parameters passed in ordered strOrderBy order.
    ''' </summary>
    ''' <param name="aspParams">An array of SqlParameters used to select the data row.</param>
    ''' <returns>clsRalbetoDtsOperator</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtsOperator
        Dim dtsOperator As clsRalbetoDtsOperator

        Try

            Dim strSelect As String, SelectParam As SqlParameter
            Dim arlWhere As New List(Of String)
            strSelect = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] " & _
                "FROM [sOperator]"

            For Each SelectParam In aspParams
                '  Make sure all parameter names start with a "@" sign
                If Not SelectParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                    "Parameter name missing leading '@'. " & _
                    "Parameter: " & SelectParam.ParameterName)
                End If
                arlWhere.Add("[" & SelectParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & SelectParam.ParameterName)
            Next

            If arlWhere.Count > 0 Then
                strSelect &= " WHERE " & Join(arlWhere.ToArray(), " AND ")
            End If

            ' ORDER BY must follow the WHERE clause. CheckOrderBy runs before the connection is
            ' opened, so a bad sort string never reaches the server.
            strSelect = strSelect & " ORDER BY " & CheckOrderBy(strOrderBy)

            ' Initialize Connection & Command objects
            Using objConn As New SqlConnection(Connection.RalbetoConnectionString)
                objConn.Open()
                Using objCmnd As New SqlCommand(strSelect, objConn)
                    objCmnd.CommandTimeout = 15
                    ' Add parameters
                    objCmnd.Parameters.AddRange(aspParams)

                    ' Initialize Adapter
                    Using objAdpt As New SqlDataAdapter(objCmnd)

                        'Initialize DataTable
                        dtsOperator = New clsRalbetoDtsOperator
                        objAdpt.Fill(dtsOperator)

                    End Using
                End Using
                objConn.Close()
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbsOperator.GetDataTable: Error retrieving data from table ""sOperator"": " & _
                ex.Message, ex)
        End Try

        'Return DataTable
        Return dtsOperator
    End Function

  ''' <summary>
  ''' Returns clsRalbetoDtsOperator filled with all rows from the
  ''' database table that match the parameters passed in using LIKE and a wildcard (%).
  ''' </summary>
  ''' <param name="aspParams">An array of SqlParameters used to select the data row.</param>
  ''' <returns>clsRalbetoDtsOperator</returns>
  ''' <remarks></remarks>
  Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtsOperator
    ' No matching rows gives an empty table, never Nothing.
    Dim dtsOperator As clsRalbetoDtsOperator

    Try
      Dim strSelect As String, SelectParam As SqlParameter
      Dim arlWhere As New List(Of String)
      strSelect = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] " & _
          "FROM [sOperator]"

      For Each SelectParam In aspParams
        '  Make sure all parameter names start with a "@" sign
        If Not SelectParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException( _
          "Parameter name missing leading '@'. " & _
          "Parameter: " & SelectParam.ParameterName)
        End If

        ' As in GetDataRowLike, only string values use LIKE, and the caller puts in the %
        ' wildcards. Other values are compared with "=".
        If TypeOf SelectParam.Value Is String Then
          arlWhere.Add("[" & SelectParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & SelectParam.ParameterName)
        Else
          arlWhere.Add("[" & SelectParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & SelectParam.ParameterName)
        End If
      Next

      If arlWhere.Count > 0 Then
        strSelect &= " WHERE " & Join(arlWhere.ToArray(), " AND ")
      End If

      ' Initialize Connection & Command objects
      Using objConn As New SqlConnection(Connection.RalbetoConnectionString)
        objConn.Open()
        Using objCmnd As New SqlCommand(strSelect, objConn)
          objCmnd.CommandTimeout = 15
          ' Add parameters
          objCmnd.Parameters.AddRange(aspParams)

          ' Initialize Adapter
          Using objAdpt As New SqlDataAdapter(objCmnd)

            'Initialize DataTable
            dtsOperator = New clsRalbetoDtsOperator
            objAdpt.Fill(dtsOperator)

          End Using
        End Using
        objConn.Close()
      End Using

    Catch exThread As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
          "clsRalbetoDbsOperator.GetDataTable: Error retrieving data from table ""sOperator"": " & _
          ex.Message, ex)
    End Try

    'Return DataTable
    Return dtsOperator
  End Function

    ''' <summary>
    ''' Returns clsRalbetoDtsOperator filled with all rows from the
    ''' database table that match the parameters passed in using LIKE and a wildcard (%).
    ''' This Is order by strOrderBy order.
    ''' </summary>
    ''' <param name="aspParams">An array of SqlParameters used to select the data row.</param>
    ''' <returns>clsRalbetoDtsOperator</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtsOperator
        Dim dtsOperator As clsRalbetoDtsOperator

        Try
            Dim strSelect As String, SelectParam As SqlParameter
            Dim arlWhere As New List(Of String)
            strSelect = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] " & _
                "FROM [sOperator]"

            For Each SelectParam In aspParams
                '  Make sure all parameter names start with a "@" sign
                If Not SelectParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                    "Parameter name missing leading '@'. " & _
                    "Parameter: " & SelectParam.ParameterName)
                End If

                If TypeOf SelectParam.Value Is String Then
                    arlWhere.Add("[" & SelectParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & SelectParam.ParameterName)
                Else
                    arlWhere.Add("[" & SelectParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & SelectParam.ParameterName)
                End If
            Next

            If arlWhere.Count > 0 Then
                strSelect &= " WHERE " & Join(arlWhere.ToArray(), " AND ")
            End If

            ' The sort string is checked and appended after the LIKE conditions, so the whole
            ' result is sorted.
            strSelect = strSelect & " ORDER BY " & CheckOrderBy(strOrderBy)

            ' Initialize Connection & Command objects
            Using objConn As New SqlConnection(Connection.RalbetoConnectionString)
                objConn.Open()
                Using objCmnd As New SqlCommand(strSelect, objConn)
                    objCmnd.CommandTimeout = 15
                    ' Add parameters
                    objCmnd.Parameters.AddRange(aspParams)

                    ' Initialize Adapter
                    Using objAdpt As New SqlDataAdapter(objCmnd)

                        'Initialize DataTable
                        dtsOperator = New clsRalbetoDtsOperator
                        objAdpt.Fill(dtsOperator)

                    End Using
                End Using
                objConn.Close()
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbsOperator.GetDataTable: Error retrieving data from table ""sOperator"": " & _
                ex.Message, ex)
        End Try

        'Return DataTable
        Return dtsOperator
    End Function

  ''' <summary>
  ''' Returns clsRalbetoDtsOperator filled with the rows of the
  ''' database table that match the primary key passed in.
  ''' </summary>
  ''' <param name="guidOperatorID">The OperatorID primary key.</param>
  ''' <returns>clsRalbetoDtsOperator</returns>
  ''' <remarks></remarks>
  Friend Shared Function GetDataTable(ByVal guidOperatorID As Guid) As clsRalbetoDtsOperator
    ' When no row has this ID, the result is an empty table rather than Nothing.
    Dim dtsOperator As clsRalbetoDtsOperator

    Try

      ' Initialize SQL
      Dim strSelect As String = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] FROM [sOperator] " & _
          "WHERE [OperatorID] = @OperatorID"

      ' Initialize Connection & Command objects
      Using objConn As New SqlConnection(Connection.RalbetoConnectionString)
        objConn.Open()
        Using objCmnd As New SqlCommand(strSelect, objConn)
          objCmnd.CommandTimeout = 15
          ' Add parameters
          objCmnd.Parameters.AddWithValue("@OperatorID", guidOperatorID)

          ' Initialize Adapter
          Using objAdpt As New SqlDataAdapter(objCmnd)

            'Initialize DataTable
            dtsOperator = New clsRalbetoDtsOperator
            objAdpt.Fill(dtsOperator)

          End Using
        End Using
        objConn.Close()
      End Using

    Catch exThread As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
          "clsRalbetoDbsOperator.GetDataTable: Error retrieving data from table ""sOperator"": " & _
          ex.Message, ex)
    End Try

    'Return DataTable
    Return dtsOperator
  End Function

    ''' <summary>
    ''' Returns clsRalbetoDtsOperator filled with the rows of the
    ''' database table that match the primary key passed in, in strOrderBy order.
    ''' </summary>
    ''' <param name="guidOperatorID">The OperatorID primary key.</param>
    ''' <returns>clsRalbetoDtsOperator</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal guidOperatorID As Guid) As clsRalbetoDtsOperator
        Dim dtsOperator As clsRalbetoDtsOperator

        ' CheckOrderBy is called while the SQL string is built, so a bad sort string throws before
        ' the connection opens.
        Try

            ' Initialize SQL
            Dim strSelect As String = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] FROM [sOperator] " & _
                "WHERE [OperatorID] = @OperatorID ORDER BY " & CheckOrderBy(strOrderBy)

            ' Initialize Connection & Command objects
            Using objConn As New SqlConnection(Connection.RalbetoConnectionString)
                objConn.Open()
                Using objCmnd As New SqlCommand(strSelect, objConn)
                    objCmnd.CommandTimeout = 15
                    ' Add parameters
                    objCmnd.Parameters.AddWithValue("@OperatorID", guidOperatorID)

                    ' Initialize Adapter
                    Using objAdpt As New SqlDataAdapter(objCmnd)

                        'Initialize DataTable
                        dtsOperator = New clsRalbetoDtsOperator
                        objAdpt.Fill(dtsOperator)

                    End Using
                End Using
                objConn.Close()
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbsOperator.GetDataTable: Error retrieving data from table ""sOperator"": " & _
                ex.Message, ex)
        End Try

        'Return DataTable
        Return dtsOperator
    End Function

  ''' <summary>
  ''' Returns clsRalbetoDssOperator filled with all the data from the
  ''' database table.
  ''' </summary>
  ''' <returns>clsRalbetoDssOperator</returns>
  ''' <remarks></remarks>
  Friend Shared Function GetDataSet() As clsRalbetoDssOperator
    ' No rows gives a data set whose "sOperator" table is empty, never Nothing.
    Dim dssOperator As clsRalbetoDssOperator

    Try

      ' Initialize SQL
      Dim strSelect As String = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] FROM [sOperator]"

      ' Initialize Connection & Command objects
      Using objConn As New SqlConnection(Connection.RalbetoConnectionString)
        objConn.Open()
        Using objCmnd As New SqlCommand(strSelect, objConn)
          objCmnd.CommandTimeout = 15

          ' Initialize Adapter
          Using objAdpt As New SqlDataAdapter(objCmnd)

            'Initialize DataSet
            dssOperator = New clsRalbetoDssOperator
            ' The "sOperator" name maps the result to the data set's table of that name. If the
            ' data set has no such table, Fill creates one.
            objAdpt.Fill(dssOperator, "sOperator")

          End Using
        End Using
        objConn.Close()
      End Using

    Catch exThread As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
          "clsRalbetoDbsOperator.GetDataSet: Error retrieving data from table ""sOperator"": " & _
          ex.Message, ex)
    End Try

    'Return DataSet
    Return dssOperator
  End Function

    ''' <summary>
    ''' Returns clsRalbetoDssOperator filled with all the data from the
    ''' database table in strOrderBy Order.
    ''' </summary>
    ''' <returns>clsRalbetoDssOperator</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsRalbetoDssOperator
        Dim dssOperator As clsRalbetoDssOperator

        ' The sort string is checked by CheckOrderBy when the SQL string is built, before the
        ' connection is opened.
        Try

            ' Initialize SQL
            Dim strSelect As String = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] FROM [sOperator] ORDER BY " & CheckOrderBy(strOrderBy)

            ' Initialize Connection & Command objects
            Using objConn As New SqlConnection(Connection.RalbetoConnectionString)
                objConn.Open()
                Using objCmnd As New SqlCommand(strSelect, objConn)
                    objCmnd.CommandTimeout = 15

                    ' Initialize Adapter
                    Using objAdpt As New SqlDataAdapter(objCmnd)

                        'Initialize DataSet
                        dssOperator = New clsRalbetoDssOperator
                        objAdpt.Fill(dssOperator, "sOperator")

                    End Using
                End Using
                objConn.Close()
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbsOperator.GetDataSet: Error retrieving data from table ""sOperator"": " & _
                ex.Message, ex)
        End Try

        'Return DataSet
        Return dssOperator
    End Function

  ''' <summary>
  ''' Returns clsRalbetoDssOperator filled with all rows from the
  ''' database table that match the parameters passed in.
  ''' </summary>
  ''' <param name="aspParams">An array of SqlParameters used to select the data row(s).</param>
  ''' <returns>clsRalbetoDssOperator</returns>
  ''' <remarks></remarks>
  Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDssOperator
    Dim dssOperator As clsRalbetoDssOperator

    Try
      Dim strSelect As String, SelectParam As SqlParameter
      Dim arlWhere As New List(Of String)
      strSelect = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] " & _
          "FROM [sOperator]"

      ' The parameters turn into an exact-match WHERE clause, as in GetDataRow. Each name without
      ' "@" must be a column of sOperator.
      For Each SelectParam In aspParams
        '  Make sure all parameter names start with a "@" sign
        If Not SelectParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException( _
          "Parameter name missing leading '@'. " & _
          "Parameter: " & SelectParam.ParameterName)
        End If
        arlWhere.Add("[" & SelectParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & SelectParam.ParameterName)
      Next

      If arlWhere.Count > 0 Then
        strSelect &= " WHERE " & Join(arlWhere.ToArray(), " AND ")
      End If

      ' Initialize Connection & Command objects
      Using objConn As New SqlConnection(Connection.RalbetoConnectionString)
        objConn.Open()
        Using objCmnd As New SqlCommand(strSelect, objConn)
          objCmnd.CommandTimeout = 15
          ' Add parameters
          objCmnd.Parameters.AddRange(aspParams)

          ' Initialize Adapter
          Using objAdpt As New SqlDataAdapter(objCmnd)

            'Initialize DataSet
            dssOperator = New clsRalbetoDssOperator
            ' The result goes into the data set's "sOperator" table, as in GetDataSet.
            objAdpt.Fill(dssOperator, "sOperator")

          End Using
        End Using
        objConn.Close()
      End Using

    Catch exThread As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
          "clsRalbetoDbsOperator.GetDataSet: Error retrieving data from table ""sOperator"": " & _
          ex.Message, ex)
    End Try

    'Return DataSet
    Return dssOperator
  End Function

    ''' <summary>
    ''' Returns clsRalbetoDssOperator filled with all rows from the
    ''' database table that match the parameters passed in in strOrderBy order.
    ''' </summary>
    ''' <param name="aspParams">An array of SqlParameters used to select the data row(s).</param>
    ''' <returns>clsRalbetoDssOperator</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDssOperator
        Dim dssOperator As clsRalbetoDssOperator

        Try
            Dim strSelect As String, SelectParam As SqlParameter
            Dim arlWhere As New List(Of String)
            strSelect = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] " & _
                "FROM [sOperator]"

            For Each SelectParam In aspParams
                '  Make sure all parameter names start with a "@" sign
                If Not SelectParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                    "Parameter name missing leading '@'. " & _
                    "Parameter: " & SelectParam.ParameterName)
                End If
                arlWhere.Add("[" & SelectParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & SelectParam.ParameterName)
            Next

            If arlWhere.Count > 0 Then
                strSelect &= " WHERE " & Join(arlWhere.ToArray(), " AND ")
            End If

            ' ORDER BY is added after the WHERE clause, and its text has already passed
            ' CheckOrderBy.
            strSelect = strSelect & " ORDER BY " & CheckOrderBy(strOrderBy)

            ' Initialize Connection & Command objects
            Using objConn As New SqlConnection(Connection.RalbetoConnectionString)
                objConn.Open()
                Using objCmnd As New SqlCommand(strSelect, objConn)
                    objCmnd.CommandTimeout = 15
                    ' Add parameters
                    objCmnd.Parameters.AddRange(aspParams)

                    ' Initialize Adapter
                    Using objAdpt As New SqlDataAdapter(objCmnd)

                        'Initialize DataSet
                        dssOperator = New clsRalbetoDssOperator
                        objAdpt.Fill(dssOperator, "sOperator")

                    End Using
                End Using
                objConn.Close()
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbsOperator.GetDataSet: Error retrieving data from table ""sOperator"": " & _
                ex.Message, ex)
        End Try

        'Return DataSet
        Return dssOperator
    End Function

  ''' <summary>
  ''' Makes sure an ORDER BY clause holds only column names, each with an optional sort direction.
  ''' </summary>
  ''' <param name="strOrderBy">The ORDER BY clause without the keywords.</param>
  ''' <returns>The clause unchanged.</returns>
  ''' <remarks></remarks>
  Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
    Dim strItem As String
    ' Split on commas, so "OperatorCreated DESC, EmployeeID" gives two items, each checked alone.
    ' An empty or Nothing strOrderBy gives one empty item, which fails the pattern and throws.
    For Each strItem In Split(strOrderBy, ",")
      ' Each item may have one "prefix." qualifier, then a name of word characters with optional
      ' brackets, then an optional ASC or DESC, with whitespace around it. Case is ignored, so
      ' "sOperator.[EmployeeID] desc" passes. Parentheses, quotes, semicolons or spaces inside a
      ' name do not match.
      If Not Regex.IsMatch(strItem, "^\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?\s*$", RegexOptions.IgnoreCase) Then
        Throw New ApplicationException("Invalid sort order: " & strOrderBy)
      End If
    Next
    ' The text comes back unchanged, so the caller's spacing and case are what reach the SQL.
    Return strOrderBy
  End Function

End Class
