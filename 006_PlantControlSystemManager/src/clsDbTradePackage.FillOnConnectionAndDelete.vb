Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbTradePackage

#Region "Fill Methods"

  ''' <summary>
  ''' Fill a <see cref="System.Data.DataSet"/> with data from table "TradePackage".
  ''' </summary>
  ''' <param name="dsDataSet">DataSet to fill</param>
  ''' <param name="strOrderBy">Name of field to order by</param>
  ''' <param name="scConnection"><see cref="SqlConnection"/> to use</param>
  ''' <remarks>Cannot be traced.</remarks>
  ''' <exclude/>
  Friend Shared Sub FillSort(dsDataSet As DataSet, _
    strOrderBy As String, _
    scConnection As SqlConnection)

    ' Only a ThreadAbortException escapes unwrapped. Every other failure, including the sort-order
    ' check, reaches the caller as an ApplicationException whose message starts
    ' "clsDbTradePackage.Fill:" and whose InnerException holds the original error. Every fill
    ' overload in this region uses that same prefix.
    Try
      'Create SQL statement
      Dim strSQL As String = _
        "SELECT [fldTradePackageCode], [fldTradePackageDescription], " & _
        "[fldTradePackageButtonSet], [fldTradePackageActive] " & _
        "FROM [TradePackage] " & _
        "ORDER BY " & ValidateTradePackageOrderBy(strOrderBy)

      'Create SqlCommand
      Using scCommand As SqlCommand = _
        New SqlCommand(strSQL, scConnection)

        'Set command timeout
        scCommand.CommandTimeout = 30

        'Create SqlDataAdapter to fill DataTable
        Using sdaAdapter As SqlDataAdapter = _
          New SqlDataAdapter(scCommand)

          ' If the connection is closed, Fill opens it and closes it again afterwards. If it is
          ' already open, Fill leaves it open. Rows are added to an existing "TradePackage" table
          ' in the DataSet rather than replacing it, so clear that table before reloading it.
          sdaAdapter.Fill(dsDataSet, "TradePackage")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      'Pass on Thread.Abort exception used by CrystalReportViewer
      Throw

    Catch ex As Exception
      'Pass exception back
      Throw New _
        ApplicationException("clsDbTradePackage.Fill: " & _
        "Error retrieving data from table " & """TradePackage""" _
          & ": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Fill a <see cref="System.Data.DataSet"/> with data from table "TradePackage".
  ''' </summary>
  ''' <param name="dsDataSet">DataSet to fill</param>
  ''' <param name="scConnection"><see cref="SqlConnection"/> to use</param>
  ''' <param name="aspParams">Array of SqlParameters to be matched and added to where clause</param>
  ''' <remarks>Cannot be traced.</remarks>
  ''' <exclude/>
  Friend Shared Sub Fill(dsDataSet As DataSet, _
    scConnection As SqlConnection, _
    ParamArray aspParams() As SqlParameter)

    ' With no parameters this returns every row, because no WHERE clause is added.
    Try
      'Create SQL statement
      Dim strSQL As String = _
        "SELECT [fldTradePackageCode], [fldTradePackageDescription], " & _
        "[fldTradePackageButtonSet], [fldTradePackageActive] " & _
        "FROM [TradePackage]"

      'Create list of 'WHERE' conditions
      Dim asWhere As New List(Of String)
      ' Each parameter's name is also used as the column name, so it must be "@" followed by a
      ' TradePackage column name. A SqlParameter can belong to only one command's collection, so
      ' pass new parameter objects on each call.
      For Each spParam As SqlParameter In aspParams
        'All parameters should begin with "@" symbol
        If Not spParam.ParameterName.StartsWith("@") Then
          ' This throw is caught below and wrapped like any other failure, so the caller sees the
          ' "Fill:" prefix in front of this message.
          Throw New ApplicationException("Parameter name" &
            " missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        'Add condition to list
        asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
          "] = " & spParam.ParameterName)
      Next

      'Add 'WHERE' conditions to SQL statement
      If asWhere.Count > 0 Then
        ' For example, parameters "@fldTradePackageActive" and "@fldTradePackageButtonSet" give "
        ' WHERE [fldTradePackageActive] = @fldTradePackageActive AND [fldTradePackageButtonSet] =
        ' @fldTradePackageButtonSet". Trim removes every leading and trailing "@" to get the
        ' column name.
        strSQL &= " WHERE " & Join(asWhere.ToArray, " AND ")
      End If

      'Create SqlCommand
      Using scCommand As SqlCommand = _
        New SqlCommand(strSQL, scConnection)

        'Set command timeout
        scCommand.CommandTimeout = 30

        'Add parameters to command object
        scCommand.Parameters.AddRange(aspParams)

        'Create SqlDataAdapter to fill DataTable
        Using sdaAdapter As SqlDataAdapter = _
          New SqlDataAdapter(scCommand)

          sdaAdapter.Fill(dsDataSet, "TradePackage")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      'Pass on Thread.Abort exception used by CrystalReportViewer
      Throw

    Catch ex As Exception
      'Pass exception back
      Throw New _
        ApplicationException("clsDbTradePackage.Fill: " & _
        "Error retrieving data from table " & """TradePackage""" _
          & ": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Fill a <see cref="System.Data.DataSet"/> with data from table "TradePackage".
  ''' </summary>
  ''' <param name="dsDataSet">DataSet to fill</param>
  ''' <param name="strOrderBy">Name of field to order by</param>
  ''' <param name="scConnection"><see cref="SqlConnection"/> to use</param>
  ''' <param name="aspParams">Array of SqlParameters to be matched and added to where clause</param>
  ''' <remarks>Cannot be traced.</remarks>
  ''' <exclude/>
  Friend Shared Sub FillSort(dsDataSet As DataSet, _
    strOrderBy As String, _
    scConnection As SqlConnection, _
    ParamArray aspParams() As SqlParameter)

    ' This is the same filter as the parameter Fill, plus a checked ORDER BY.
    Try
      'Create SQL statement
      Dim strSQL As String = _
        "SELECT [fldTradePackageCode], [fldTradePackageDescription], " & _
        "[fldTradePackageButtonSet], [fldTradePackageActive] " & _
        "FROM [TradePackage]"

      'Create list of 'WHERE' conditions
      Dim asWhere As New List(Of String)
      ' The names become both the column and the placeholder, so they must match TradePackage
      ' columns exactly.
      For Each spParam As SqlParameter In aspParams
        'All parameters should begin with "@" symbol
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name" &
            " missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        'Add condition to list
        asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
          "] = " & spParam.ParameterName)
      Next

      'Add 'WHERE' conditions to SQL statement
      If asWhere.Count > 0 Then
        ' The WHERE clause has to be appended before ORDER BY, because the SQL text is built in
        ' clause order.
        strSQL &= " WHERE " & Join(asWhere.ToArray, " AND ")
      End If

      'Add the 'ORDER BY' clause to the SQL statement
      strSQL &= " ORDER BY " & ValidateTradePackageOrderBy(strOrderBy)

      'Create SqlCommand
      Using scCommand As SqlCommand = _
        New SqlCommand(strSQL, scConnection)

        'Set command timeout
        scCommand.CommandTimeout = 30

        'Add parameters to command object
        scCommand.Parameters.AddRange(aspParams)

        'Create SqlDataAdapter to fill DataTable
        Using sdaAdapter As SqlDataAdapter = _
          New SqlDataAdapter(scCommand)

          sdaAdapter.Fill(dsDataSet, "TradePackage")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      'Pass on Thread.Abort exception used by CrystalReportViewer
      Throw

    Catch ex As Exception
      'Pass exception back
      Throw New _
        ApplicationException("clsDbTradePackage.Fill: " & _
        "Error retrieving data from table " & """TradePackage""" _
          & ": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Fill a <see cref="System.Data.DataSet"/> with data from table "TradePackage".
  ''' </summary>
  ''' <param name="dsDataSet">DataSet to fill</param>
  ''' <param name="scConnection"><see cref="SqlConnection"/> to use</param>
  ''' <param name="aspParams">Array of SqlParameters to be matched and added to where clause</param>
  ''' <remarks>Cannot be traced.</remarks>
  ''' <exclude/>
  Friend Shared Sub FillLike(dsDataSet As DataSet, _
    scConnection As SqlConnection, _
    ParamArray aspParams() As SqlParameter)

    ' This is like the parameter Fill, except that string values are compared with LIKE and other
    ' values with "=".
    Try
      'Create SQL statement
      Dim strSQL As String = _
        "SELECT [fldTradePackageCode], [fldTradePackageDescription], " & _
        "[fldTradePackageButtonSet], [fldTradePackageActive] " & _
        "FROM [TradePackage]"

      'Create list of 'WHERE' conditions
      Dim asWhere As New List(Of String)
      ' A value is treated as a pattern only if it is a String. A DBNull value falls through to
      ' "=", and with the default ANSI_NULLS setting it matches no rows.
      For Each spParam As SqlParameter In aspParams
        'All parameters should begin with "@" symbol
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name" &
            " missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        'Add condition to list
        If TypeOf spParam.Value Is String Then
          'If parameter is a string, then use "like" comparison operator
          asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
            "] LIKE " & spParam.ParameterName)
        Else
          'Otherwise use "=" operator
          asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
            "] = " & spParam.ParameterName)
        End If
      Next

      'Add 'WHERE' conditions to SQL statement
      If asWhere.Count > 0 Then
        ' For example, @fldTradePackageDescription = "Elec%" with @fldTradePackageActive = True
        ' gives "[fldTradePackageDescription] LIKE @fldTradePackageDescription AND
        ' [fldTradePackageActive] = @fldTradePackageActive". "%" and "_" in the string act as
        ' wildcards. A string without them matches like equality.
        strSQL &= " WHERE " & Join(asWhere.ToArray, " AND ")
      End If

      'Create SqlCommand
      Using scCommand As SqlCommand = _
        New SqlCommand(strSQL, scConnection)

        'Set command timeout
        scCommand.CommandTimeout = 30

        'Add parameters to command object
        scCommand.Parameters.AddRange(aspParams)

        'Create SqlDataAdapter to fill DataTable
        Using sdaAdapter As SqlDataAdapter = _
          New SqlDataAdapter(scCommand)

          sdaAdapter.Fill(dsDataSet, "TradePackage")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      'Pass on Thread.Abort exception used by CrystalReportViewer
      Throw

    Catch ex As Exception
      'Pass exception back
      Throw New _
        ApplicationException("clsDbTradePackage.Fill: " & _
        "Error retrieving data from table " & """TradePackage""" _
          & ": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Fill a <see cref="System.Data.DataSet"/> with data from table "TradePackage".
  ''' </summary>
  ''' <param name="dsDataSet">DataSet to fill</param>
  ''' <param name="strOrderBy">Name of field to order by</param>
  ''' <param name="scConnection"><see cref="SqlConnection"/> to use</param>
  ''' <param name="aspParams">Array of SqlParameters to be matched and added to where clause</param>
  ''' <remarks>Cannot be traced.</remarks>
  ''' <exclude/>
  Friend Shared Sub FillLikeSort(dsDataSet As DataSet, _
    strOrderBy As String, _
    scConnection As SqlConnection, _
    ParamArray aspParams() As SqlParameter)

    ' This combines the LIKE filter with a checked ORDER BY, and the ORDER BY goes after the WHERE
    ' clause.
    Try
      'Create SQL statement
      Dim strSQL As String = _
        "SELECT [fldTradePackageCode], [fldTradePackageDescription], " & _
        "[fldTradePackageButtonSet], [fldTradePackageActive] " & _
        "FROM [TradePackage]"

      'Create list of 'WHERE' conditions
      Dim asWhere As New List(Of String)
      For Each spParam As SqlParameter In aspParams
        'All parameters should begin with "@" symbol
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name" &
            " missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        'Add condition to list
        If TypeOf spParam.Value Is String Then
          'If parameter is a string, then use "like" comparison operator
          asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
            "] LIKE " & spParam.ParameterName)
        Else
          'Otherwise use "=" operator
          asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
            "] = " & spParam.ParameterName)
        End If
      Next

      'Add 'WHERE' conditions to SQL statement
      If asWhere.Count > 0 Then
        strSQL &= " WHERE " & Join(asWhere.ToArray, " AND ")
      End If

      'Add the 'ORDER BY' clause to the SQL statement
      strSQL &= " ORDER BY " & ValidateTradePackageOrderBy(strOrderBy)

      'Create SqlCommand
      Using scCommand As SqlCommand = _
        New SqlCommand(strSQL, scConnection)

        'Set command timeout
        scCommand.CommandTimeout = 30

        'Add parameters to command object
        scCommand.Parameters.AddRange(aspParams)

        'Create SqlDataAdapter to fill DataTable
        Using sdaAdapter As SqlDataAdapter = _
          New SqlDataAdapter(scCommand)

          sdaAdapter.Fill(dsDataSet, "TradePackage")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      'Pass on Thread.Abort exception used by CrystalReportViewer
      Throw

    Catch ex As Exception
      'Pass exception back
      Throw New _
        ApplicationException("clsDbTradePackage.Fill: " & _
        "Error retrieving data from table " & """TradePackage""" _
          & ": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Fill a <see cref="System.Data.DataSet"/> with data from table "TradePackage".
  ''' </summary>
  ''' <param name="dsDataSet">DataSet to fill</param>
  ''' <param name="scConnection"><see cref="SqlConnection"/> to use</param>
  ''' <param name="strfldTradePackageCode">
  ''' A <see cref="System.String"/> containing data to be used in the WHERE clause. 
  ''' See SQL column "[TradePackage].[fldTradePackageCode]" for more information.
  ''' </param>
  ''' <remarks>Cannot be traced.</remarks>
  ''' <exclude/>
  Friend Shared Sub Fill(dsDataSet As DataSet, _
    scConnection As SqlConnection, _
    strfldTradePackageCode As String)

    ' AddWithValue below takes the code as given. A Nothing code is not turned into DBNull, so
    ' SqlClient reports the parameter as not supplied, and that error is wrapped like any other.
    Try
      'Create SQL statement
      Dim strSQL As String = _
        "SELECT [fldTradePackageCode], [fldTradePackageDescription], " & _
        "[fldTradePackageButtonSet], [fldTradePackageActive] " & _
        "FROM [TradePackage] " & _
        "WHERE [fldTradePackageCode] = @fldTradePackageCode"

      'Create SqlCommand
      Using scCommand As SqlCommand = _
        New SqlCommand(strSQL, scConnection)

        'Set command timeout
        scCommand.CommandTimeout = 30

        'Add parameters to command object
        scCommand.Parameters.AddWithValue( _
          "@fldTradePackageCode", strfldTradePackageCode)

        'Create SqlDataAdapter to fill DataTable
        Using sdaAdapter As SqlDataAdapter = _
          New SqlDataAdapter(scCommand)

          sdaAdapter.Fill(dsDataSet, "TradePackage")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      'Pass on Thread.Abort exception used by CrystalReportViewer
      Throw

    Catch ex As Exception
      'Pass exception back
      Throw New _
        ApplicationException("clsDbTradePackage.Fill: " & _
        "Error retrieving data from table " & """TradePackage""" _
          & ": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Fill a <see cref="System.Data.DataSet"/> with data from table "TradePackage".
  ''' </summary>
  ''' <param name="dsDataSet">DataSet to fill</param>
  ''' <param name="strOrderBy">Name of field to order by</param>
  ''' <param name="scConnection"><see cref="SqlConnection"/> to use</param>
  ''' <param name="strfldTradePackageCode">
  ''' A <see cref="System.String"/> containing data to be used in the WHERE clause. 
  ''' See SQL column "[TradePackage].[fldTradePackageCode]" for more information.
  ''' </param>
  ''' <remarks>Cannot be traced.</remarks>
  ''' <exclude/>
  Friend Shared Sub FillSort(dsDataSet As DataSet, _
    strOrderBy As String, _
    scConnection As SqlConnection, _
    strfldTradePackageCode As String)

    ' The WHERE clause and the ORDER BY are built in one statement. The sort is checked before the
    ' command is created, so a bad sort never reaches the server.
    Try
      'Create SQL statement
      Dim strSQL As String = _
        "SELECT [fldTradePackageCode], [fldTradePackageDescription], " & _
        "[fldTradePackageButtonSet], [fldTradePackageActive] " & _
        "FROM [TradePackage] " & _
        "WHERE [fldTradePackageCode] = @fldTradePackageCode" & _
        " ORDER BY " & ValidateTradePackageOrderBy(strOrderBy)

      'Create SqlCommand
      Using scCommand As SqlCommand = _
        New SqlCommand(strSQL, scConnection)

        'Set command timeout
        scCommand.CommandTimeout = 30

        'Add parameters to command object
        scCommand.Parameters.AddWithValue( _
          "@fldTradePackageCode", strfldTradePackageCode)

        'Create SqlDataAdapter to fill DataTable
        Using sdaAdapter As SqlDataAdapter = _
          New SqlDataAdapter(scCommand)

          sdaAdapter.Fill(dsDataSet, "TradePackage")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      'Pass on Thread.Abort exception used by CrystalReportViewer
      Throw

    Catch ex As Exception
      'Pass exception back
      Throw New _
        ApplicationException("clsDbTradePackage.Fill: " & _
        "Error retrieving data from table " & """TradePackage""" _
          & ": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Fill a <see cref="System.Data.DataSet"/> with data from table "TradePackage".
  ''' </summary>
  ''' <param name="dsDataSet">DataSet to fill</param>
  ''' <param name="scConnection"><see cref="SqlConnection"/> to use</param>
  ''' <param name="stTransaction"><see cref="SqlTransaction"/> to use</param>
  ''' <remarks>Cannot be traced.</remarks>
  ''' <exclude/>
  Friend Shared Sub Fill(dsDataSet As DataSet, _
    scConnection As SqlConnection, _
    stTransaction As SqlTransaction)

    ' The command is enlisted in stTransaction. SqlClient requires this when the connection has a
    ' pending local transaction, and the transaction must belong to scConnection.
    Try
      'Create SQL statement
      Dim strSQL As String = _
        "SELECT [fldTradePackageCode], [fldTradePackageDescription], " & _
        "[fldTradePackageButtonSet], [fldTradePackageActive] " & _
        "FROM [TradePackage]"

      'Create SqlCommand
      Using scCommand As SqlCommand = _
        New SqlCommand(strSQL, scConnection, stTransaction)

        'Set command timeout
        scCommand.CommandTimeout = 30

        'Create SqlDataAdapter to fill DataTable
        Using sdaAdapter As SqlDataAdapter = _
          New SqlDataAdapter(scCommand)

          sdaAdapter.Fill(dsDataSet, "TradePackage")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      'Pass on Thread.Abort exception used by CrystalReportViewer
      Throw

    Catch ex As Exception
      'Pass exception back
      Throw New _
        ApplicationException("clsDbTradePackage.Fill: " & _
        "Error retrieving data from table " & """TradePackage""" _
          & ": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Fill a <see cref="System.Data.DataSet"/> with data from table "TradePackage".
  ''' </summary>
  ''' <param name="dsDataSet">DataSet to fill</param>
  ''' <param name="strOrderBy">Name of field to order by</param>
  ''' <param name="scConnection"><see cref="SqlConnection"/> to use</param>
  ''' <param name="stTransaction"><see cref="SqlTransaction"/> to use</param>
  ''' <remarks>Cannot be traced.</remarks>
  ''' <exclude/>
  Friend Shared Sub FillSort(dsDataSet As DataSet, _
    strOrderBy As String, _
    scConnection As SqlConnection, _
    stTransaction As SqlTransaction)

    ' The sort is checked first, and the command then runs inside stTransaction on scConnection.
    Try
      'Create SQL statement
      Dim strSQL As String = _
        "SELECT [fldTradePackageCode], [fldTradePackageDescription], " & _
        "[fldTradePackageButtonSet], [fldTradePackageActive] " & _
        "FROM [TradePackage] " & _
        "ORDER BY " & ValidateTradePackageOrderBy(strOrderBy)

      'Create SqlCommand
      Using scCommand As SqlCommand = _
        New SqlCommand(strSQL, scConnection, stTransaction)

        'Set command timeout
        scCommand.CommandTimeout = 30

        'Create SqlDataAdapter to fill DataTable
        Using sdaAdapter As SqlDataAdapter = _
          New SqlDataAdapter(scCommand)

          sdaAdapter.Fill(dsDataSet, "TradePackage")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      'Pass on Thread.Abort exception used by CrystalReportViewer
      Throw

    Catch ex As Exception
      'Pass exception back
      Throw New _
        ApplicationException("clsDbTradePackage.Fill: " & _
        "Error retrieving data from table " & """TradePackage""" _
          & ": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Fill a <see cref="System.Data.DataSet"/> with data from table "TradePackage".
  ''' </summary>
  ''' <param name="dsDataSet">DataSet to fill</param>
  ''' <param name="scConnection"><see cref="SqlConnection"/> to use</param>
  ''' <param name="stTransaction"><see cref="SqlTransaction"/> to use</param>
  ''' <param name="aspParams">Array of SqlParameters to be matched and added to where clause</param>
  ''' <remarks>Cannot be traced.</remarks>
  ''' <exclude/>
  Friend Shared Sub Fill(dsDataSet As DataSet, _
    scConnection As SqlConnection, _
    stTransaction As SqlTransaction, _
    ParamArray aspParams() As SqlParameter)

    ' This works like the parameter Fill, but runs inside stTransaction. With no parameters it
    ' returns every row.
    Try
      'Create SQL statement
      Dim strSQL As String = _
        "SELECT [fldTradePackageCode], [fldTradePackageDescription], " & _
        "[fldTradePackageButtonSet], [fldTradePackageActive] " & _
        "FROM [TradePackage]"

      'Create list of 'WHERE' conditions
      Dim asWhere As New List(Of String)
      For Each spParam As SqlParameter In aspParams
        'All parameters should begin with "@" symbol
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name" &
            " missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        'Add condition to list
        asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
          "] = " & spParam.ParameterName)
      Next

      'Add 'WHERE' conditions to SQL statement
      If asWhere.Count > 0 Then
        strSQL &= " WHERE " & Join(asWhere.ToArray, " AND ")
      End If

      'Create SqlCommand
      Using scCommand As SqlCommand = _
        New SqlCommand(strSQL, scConnection, stTransaction)

        'Set command timeout
        scCommand.CommandTimeout = 30

        'Add parameters to command object
        scCommand.Parameters.AddRange(aspParams)

        'Create SqlDataAdapter to fill DataTable
        Using sdaAdapter As SqlDataAdapter = _
          New SqlDataAdapter(scCommand)

          sdaAdapter.Fill(dsDataSet, "TradePackage")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      'Pass on Thread.Abort exception used by CrystalReportViewer
      Throw

    Catch ex As Exception
      'Pass exception back
      Throw New _
        ApplicationException("clsDbTradePackage.Fill: " & _
        "Error retrieving data from table " & """TradePackage""" _
          & ": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Fill a <see cref="System.Data.DataSet"/> with data from table "TradePackage".
  ''' </summary>
  ''' <param name="dsDataSet">DataSet to fill</param>
  ''' <param name="strOrderBy">Name of field to order by</param>
  ''' <param name="scConnection"><see cref="SqlConnection"/> to use</param>
  ''' <param name="stTransaction"><see cref="SqlTransaction"/> to use</param>
  ''' <param name="aspParams">Array of SqlParameters to be matched and added to where clause</param>
  ''' <remarks>Cannot be traced.</remarks>
  ''' <exclude/>
  Friend Shared Sub FillSort(dsDataSet As DataSet, _
    strOrderBy As String, _
    scConnection As SqlConnection, _
    stTransaction As SqlTransaction, _
    ParamArray aspParams() As SqlParameter)

    ' This works like the parameter FillSort, but runs inside stTransaction. WHERE is appended
    ' before ORDER BY.
    Try
      'Create SQL statement
      Dim strSQL As String = _
        "SELECT [fldTradePackageCode], [fldTradePackageDescription], " & _
        "[fldTradePackageButtonSet], [fldTradePackageActive] " & _
        "FROM [TradePackage]"

      'Create list of 'WHERE' conditions
      Dim asWhere As New List(Of String)
      For Each spParam As SqlParameter In aspParams
        'All parameters should begin with "@" symbol
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name" &
            " missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        'Add condition to list
        asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
          "] = " & spParam.ParameterName)
      Next

      'Add 'WHERE' conditions to SQL statement
      If asWhere.Count > 0 Then
        strSQL &= " WHERE " & Join(asWhere.ToArray, " AND ")
      End If

      'Add the 'ORDER BY' clause to the SQL statement
      strSQL &= " ORDER BY " & ValidateTradePackageOrderBy(strOrderBy)

      'Create SqlCommand
      Using scCommand As SqlCommand = _
        New SqlCommand(strSQL, scConnection, stTransaction)

        'Set command timeout
        scCommand.CommandTimeout = 30

        'Add parameters to command object
        scCommand.Parameters.AddRange(aspParams)

        'Create SqlDataAdapter to fill DataTable
        Using sdaAdapter As SqlDataAdapter = _
          New SqlDataAdapter(scCommand)

          sdaAdapter.Fill(dsDataSet, "TradePackage")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      'Pass on Thread.Abort exception used by CrystalReportViewer
      Throw

    Catch ex As Exception
      'Pass exception back
      Throw New _
        ApplicationException("clsDbTradePackage.Fill: " & _
        "Error retrieving data from table " & """TradePackage""" _
          & ": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Fill a <see cref="System.Data.DataSet"/> with data from table "TradePackage".
  ''' </summary>
  ''' <param name="dsDataSet">DataSet to fill</param>
  ''' <param name="scConnection"><see cref="SqlConnection"/> to use</param>
  ''' <param name="stTransaction"><see cref="SqlTransaction"/> to use</param>
  ''' <param name="aspParams">Array of SqlParameters to be matched and added to where clause</param>
  ''' <remarks>Cannot be traced.</remarks>
  ''' <exclude/>
  Friend Shared Sub FillLike(dsDataSet As DataSet, _
    scConnection As SqlConnection, _
    stTransaction As SqlTransaction, _
    ParamArray aspParams() As SqlParameter)

    ' This works like the LIKE filter above, but runs inside stTransaction. Only String values
    ' become LIKE patterns.
    Try
      'Create SQL statement
      Dim strSQL As String = _
        "SELECT [fldTradePackageCode], [fldTradePackageDescription], " & _
        "[fldTradePackageButtonSet], [fldTradePackageActive] " & _
        "FROM [TradePackage]"

      'Create list of 'WHERE' conditions
      Dim asWhere As New List(Of String)
      For Each spParam As SqlParameter In aspParams
        'All parameters should begin with "@" symbol
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name" &
            " missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        'Add condition to list
        If TypeOf spParam.Value Is String Then
          'If parameter is a string, then use "like" comparison operator
          asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
            "] LIKE " & spParam.ParameterName)
        Else
          'Otherwise use "=" operator
          asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
            "] = " & spParam.ParameterName)
        End If
      Next

      'Add 'WHERE' conditions to SQL statement
      If asWhere.Count > 0 Then
        strSQL &= " WHERE " & Join(asWhere.ToArray, " AND ")
      End If

      'Create SqlCommand
      Using scCommand As SqlCommand = _
        New SqlCommand(strSQL, scConnection, stTransaction)

        'Set command timeout
        scCommand.CommandTimeout = 30

        'Add parameters to command object
        scCommand.Parameters.AddRange(aspParams)

        'Create SqlDataAdapter to fill DataTable
        Using sdaAdapter As SqlDataAdapter = _
          New SqlDataAdapter(scCommand)

          sdaAdapter.Fill(dsDataSet, "TradePackage")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      'Pass on Thread.Abort exception used by CrystalReportViewer
      Throw

    Catch ex As Exception
      'Pass exception back
      Throw New _
        ApplicationException("clsDbTradePackage.Fill: " & _
        "Error retrieving data from table " & """TradePackage""" _
          & ": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Fill a <see cref="System.Data.DataSet"/> with data from table "TradePackage".
  ''' </summary>
  ''' <param name="dsDataSet">DataSet to fill</param>
  ''' <param name="strOrderBy">Name of field to order by</param>
  ''' <param name="scConnection"><see cref="SqlConnection"/> to use</param>
  ''' <param name="stTransaction"><see cref="SqlTransaction"/> to use</param>
  ''' <param name="aspParams">Array of SqlParameters to be matched and added to where clause</param>
  ''' <remarks>Cannot be traced.</remarks>
  ''' <exclude/>
  Friend Shared Sub FillLikeSort(dsDataSet As DataSet, _
    strOrderBy As String, _
    scConnection As SqlConnection, _
    stTransaction As SqlTransaction, _
    ParamArray aspParams() As SqlParameter)

    ' This works like the LIKE filter with a sort, but runs inside stTransaction.
    Try
      'Create SQL statement
      Dim strSQL As String = _
        "SELECT [fldTradePackageCode], [fldTradePackageDescription], " & _
        "[fldTradePackageButtonSet], [fldTradePackageActive] " & _
        "FROM [TradePackage]"

      'Create list of 'WHERE' conditions
      Dim asWhere As New List(Of String)
      For Each spParam As SqlParameter In aspParams
        'All parameters should begin with "@" symbol
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name" &
            " missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        'Add condition to list
        If TypeOf spParam.Value Is String Then
          'If parameter is a string, then use "like" comparison operator
          asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
            "] LIKE " & spParam.ParameterName)
        Else
          'Otherwise use "=" operator
          asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
            "] = " & spParam.ParameterName)
        End If
      Next

      'Add 'WHERE' conditions to SQL statement
      If asWhere.Count > 0 Then
        strSQL &= " WHERE " & Join(asWhere.ToArray, " AND ")
      End If

      'Add the 'ORDER BY' clause to the SQL statement
      strSQL &= " ORDER BY " & ValidateTradePackageOrderBy(strOrderBy)

      'Create SqlCommand
      Using scCommand As SqlCommand = _
        New SqlCommand(strSQL, scConnection, stTransaction)

        'Set command timeout
        scCommand.CommandTimeout = 30

        'Add parameters to command object
        scCommand.Parameters.AddRange(aspParams)

        'Create SqlDataAdapter to fill DataTable
        Using sdaAdapter As SqlDataAdapter = _
          New SqlDataAdapter(scCommand)

          sdaAdapter.Fill(dsDataSet, "TradePackage")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      'Pass on Thread.Abort exception used by CrystalReportViewer
      Throw

    Catch ex As Exception
      'Pass exception back
      Throw New _
        ApplicationException("clsDbTradePackage.Fill: " & _
        "Error retrieving data from table " & """TradePackage""" _
          & ": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Fill a <see cref="System.Data.DataSet"/> with data from table "TradePackage".
  ''' </summary>
  ''' <param name="dsDataSet">DataSet to fill</param>
  ''' <param name="scConnection"><see cref="SqlConnection"/> to use</param>
  ''' <param name="stTransaction"><see cref="SqlTransaction"/> to use</param>
  ''' <param name="strfldTradePackageCode">
  ''' A <see cref="System.String"/> containing data to be used in the WHERE clause. 
  ''' See SQL column "[TradePackage].[fldTradePackageCode]" for more information.
  ''' </param>
  ''' <remarks>Cannot be traced.</remarks>
  ''' <exclude/>
  Friend Shared Sub Fill(dsDataSet As DataSet, _
    scConnection As SqlConnection, _
    stTransaction As SqlTransaction, _
    strfldTradePackageCode As String)

    ' This selects by code inside stTransaction. The same Nothing-code rule applies as in the
    ' non-transaction overload.
    Try
      'Create SQL statement
      Dim strSQL As String = _
        "SELECT [fldTradePackageCode], [fldTradePackageDescription], " & _
        "[fldTradePackageButtonSet], [fldTradePackageActive] " & _
        "FROM [TradePackage] " & _
        "WHERE [fldTradePackageCode] = @fldTradePackageCode"

      'Create SqlCommand
      Using scCommand As SqlCommand = _
        New SqlCommand(strSQL, scConnection, stTransaction)

        'Set command timeout
        scCommand.CommandTimeout = 30

        'Add parameters to command object
        scCommand.Parameters.AddWithValue( _
          "@fldTradePackageCode", strfldTradePackageCode)

        'Create SqlDataAdapter to fill DataTable
        Using sdaAdapter As SqlDataAdapter = _
          New SqlDataAdapter(scCommand)

          sdaAdapter.Fill(dsDataSet, "TradePackage")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      'Pass on Thread.Abort exception used by CrystalReportViewer
      Throw

    Catch ex As Exception
      'Pass exception back
      Throw New _
        ApplicationException("clsDbTradePackage.Fill: " & _
        "Error retrieving data from table " & """TradePackage""" _
          & ": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Checks that an 'ORDER BY' clause only names columns of the "TradePackage" table,
  ''' each optionally followed by ASC or DESC.
  ''' </summary>
  ''' <param name="strOrderBy">'ORDER BY' clause to check</param>
  ''' <returns>The unchanged clause</returns>
  ''' <exclude/>
  Private Shared Function ValidateTradePackageOrderBy(strOrderBy As String) As String
    ' Null or empty text gives a term that leaves the rows unsorted.
    If String.IsNullOrEmpty(strOrderBy) Then
      Return "(SELECT NULL)"
    End If

    ' Each comma-separated term is checked on its own. For example, "fldTradePackageCode," splits
    ' into "fldTradePackageCode" and "", and the empty term fails the pattern.
    For Each strTerm As String In strOrderBy.Split(","c)
      ' The ORDER BY text is spliced into the SQL rather than passed as a parameter, so each term
      ' is limited to one of the four TradePackage columns. A term may carry an optional table
      ' prefix, optional brackets and an optional ASC or DESC, matched without regard to case. For
      ' example, "TradePackage.fldTradePackageDescription desc, [fldTradePackageCode]" is
      ' accepted.
      If Not Regex.IsMatch(strTerm, _
        "^\s*(\[?TradePackage\]?\.)?\[?(fldTradePackageCode|fldTradePackageDescription|" & _
        "fldTradePackageButtonSet|fldTradePackageActive)\]?(\s+(ASC|DESC))?\s*$", _
        RegexOptions.IgnoreCase) Then
        ' The whole clause, not just the failing term, is put into the message. Callers wrap this
        ' in their own "Fill:" ApplicationException.
        Throw New ApplicationException("Invalid sort order: " & strOrderBy)
      End If
    Next

    ' The clause is returned as passed, with its spacing and case kept, not rebuilt from the
    ' matched parts.
    Return strOrderBy
  End Function

#End Region

#Region " Delete"

  ''' <summary>
  ''' Delete records from the "TradePackage" table.
  ''' </summary>
  ''' <param name="strfldTradePackageCode">Primary key field [fldTradePackageCode]</param>
  ''' <remarks>Cannot be traced.</remarks>
  ''' <exclude/>
  Friend Shared Sub Delete( _
    strfldTradePackageCode As String)

    ' Only a ThreadAbortException escapes unwrapped. Other failures come back with the
    ' "clsDbTradePackage.Delete:" prefix. Deleting a code that does not exist affects no rows and
    ' raises no error.
    Try
      'Create SQL statement. The 'WHERE' 'clause is KEY
      Dim strSQL As String = _
        "DELETE FROM [TradePackage] " & _
        "WHERE [fldTradePackageCode] = @fldTradePackageCode"

      'Create SqlConenction
      Using scConnection As SqlConnection = _
        New SqlConnection(Connection.PcsConnectionString)

        'Open connection
        scConnection.Open()

        'Create SqlCommand
        Using scCommand As SqlCommand = New _
          SqlCommand(strSQL, scConnection)

          'Set command timeout
          scCommand.CommandTimeout = 30

          'Add parameters to command object
          scCommand.Parameters.AddWithValue( _
            "@fldTradePackageCode", strfldTradePackageCode)

          'Execute query
          scCommand.ExecuteNonQuery()
        End Using

        'Close connection
        scConnection.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      'Pass on Thread.Abort exception used by CrystalReportViewer
      Throw

    Catch ex As Exception
      'Pass exception back
      Throw New _
        ApplicationException("clsDbTradePackage.Delete: " & _
        "Error deleting data from table " & """TradePackage""" _
          & ": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Delete records from the "TradePackage" table.
  ''' </summary>
  ''' <param name="aspParams">Array of SqlParameters to be matched and added to where clause</param>
  ''' <remarks>Cannot be traced.</remarks>
  ''' <exclude/>
  Friend Shared Sub Delete(ParamArray aspParams() As SqlParameter)

    ' This uses its own connection from Connection.PcsConnectionString, so it runs outside any
    ' transaction the caller holds. With no parameters there is no WHERE clause and every row in
    ' the table is deleted.
    Try
      'Create SQL statement
      Dim strSQL As String = _
        "DELETE FROM [TradePackage]"

      'Create list of 'WHERE' conditions
      Dim asWhere As New List(Of String)

      'Create SqlConenction
      Using scConnection As SqlConnection = _
        New SqlConnection(Connection.PcsConnectionString)

        'Open connection
        scConnection.Open()

        ' The parameters are checked after the connection is opened. A bad name throws at that
        ' point, and the Using block still closes the connection.
        For Each spParam As SqlParameter In aspParams
          'All parameters should begin with "@" symbol
          If Not spParam.ParameterName.StartsWith("@") Then
            ' This is wrapped below, so the caller sees "clsDbTradePackage.Delete:" in front of
            ' this message.
            Throw New ApplicationException("Parameter name" &
              " missing leading '@'. Parameter: " & spParam.ParameterName)
          End If

          'Add condition to list
          asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
            "] = " & spParam.ParameterName)
        Next

        'Add 'WHERE' conditions to SQL statement
        If asWhere.Count > 0 Then
          ' The conditions are joined with AND, so a row is deleted only when every given column
          ' matches. For example, "@fldTradePackageActive" = False deletes every inactive trade
          ' package.
          strSQL &= " WHERE " & Join(asWhere.ToArray, " AND ")
        End If

        'Create SqlCommand
        Using scCommand As SqlCommand = New _
          SqlCommand(strSQL, scConnection)

          'Set command timeout
          scCommand.CommandTimeout = 30

          'Add parameters to command object
          scCommand.Parameters.AddRange(aspParams)

          'Execute query
          scCommand.ExecuteNonQuery()
        End Using

        'Close connection
        scConnection.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      'Pass on Thread.Abort exception used by CrystalReportViewer
      Throw

    Catch ex As Exception
      'Pass exception back
      Throw New _
        ApplicationException("clsDbTradePackage.Delete: " & _
        "Error deleting data from table " & """TradePackage""" _
          & ": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Delete records from the "TradePackage" table.
  ''' </summary>
  ''' <param name="scConnection"><see cref="SqlConnection"/> to use</param>
  ''' <param name="strfldTradePackageCode">Primary key field [fldTradePackageCode]</param>
  ''' <remarks>Cannot be traced.</remarks>
  ''' <exclude/>
  Friend Shared Sub Delete( _
    scConnection As SqlConnection, _
    strfldTradePackageCode As String)

    ' Unlike the adapter fills, ExecuteNonQuery does not open the connection, so scConnection must
    ' already be open. There is no transaction argument, so this cannot be used while scConnection
    ' has a pending local transaction.
    Try
      'Create SQL statement. The 'WHERE' 'clause is KEY
      Dim strSQL As String = _
        "DELETE FROM [TradePackage] " & _
        "WHERE [fldTradePackageCode] = @fldTradePackageCode"

      'Create SqlCommand
      Using scCommand As SqlCommand = New _
        SqlCommand(strSQL, scConnection)

        'Set command timeout
        scCommand.CommandTimeout = 30

        'Add parameters to command object
        scCommand.Parameters.AddWithValue( _
          "@fldTradePackageCode", strfldTradePackageCode)

        'Execute query
        scCommand.ExecuteNonQuery()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      'Pass on Thread.Abort exception used by CrystalReportViewer
      Throw

    Catch ex As Exception
      'Pass exception back
      Throw New _
        ApplicationException("clsDbTradePackage.Delete: " & _
        "Error deleting data from table " & """TradePackage""" _
          & ": " & ex.Message, ex)
    End Try

  End Sub

  ''' <summary>
  ''' Delete records from the "TradePackage" table.
  ''' </summary>
  ''' <param name="scConnection"><see cref="SqlConnection"/> to use</param>
  ''' <param name="aspParams">Array of SqlParameters to be matched and added to where clause</param>
  ''' <remarks>Cannot be traced.</remarks>
  ''' <exclude/>
  Friend Shared Sub Delete(scConnection As SqlConnection, ParamArray aspParams() As SqlParameter)

    ' scConnection must already be open, and the caller keeps ownership of it. With no parameters
    ' every row is deleted.
    Try
      'Create SQL statement
      Dim strSQL As String = _
        "DELETE FROM [TradePackage]"

      'Create list of 'WHERE' conditions
      Dim asWhere As New List(Of String)
      ' Each name must be "@" plus a TradePackage column. A SqlParameter already added to another
      ' command cannot be added here again.
      For Each spParam As SqlParameter In aspParams
        'All parameters should begin with "@" symbol
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name" &
            " missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        'Add condition to list
        asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
          "] = " & spParam.ParameterName)
      Next

      'Add 'WHERE' conditions to SQL statement
      If asWhere.Count > 0 Then
        ' For example, "@fldTradePackageButtonSet" gives "DELETE FROM [TradePackage] WHERE
        ' [fldTradePackageButtonSet] = @fldTradePackageButtonSet".
        strSQL &= " WHERE " & Join(asWhere.ToArray, " AND ")
      End If

      'Create SqlCommand
      Using scCommand As SqlCommand = New _
        SqlCommand(strSQL, scConnection)

        'Set command timeout
        scCommand.CommandTimeout = 30

        'Add parameters to command object
        scCommand.Parameters.AddRange(aspParams)

        'Execute query
        scCommand.ExecuteNonQuery()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      'Pass on Thread.Abort exception used by CrystalReportViewer
      Throw

    Catch ex As Exception
      'Pass exception back
      Throw New ApplicationException("clsDbTradePackage.Delete: " & _
        "Error deleting data from table " & """TradePackage""" _
          & ": " & ex.Message, ex)
    End Try
  End Sub

#End Region

End Class
