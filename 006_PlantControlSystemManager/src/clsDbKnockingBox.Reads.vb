Partial Friend NotInheritable Class clsDbKnockingBox

#Region " SELECT Statements "

#Region " Overrides for GetDataRow "

  '''=============================================================
  ''' <summary>
  ''' Selects and returns a single <see cref="clsDrKnockingBox">data row</see> 
  ''' 
  ''' from table "KnockingBox". 
  ''' </summary>
  ''' <returns>A <see cref="clsDrKnockingBox">data row</see>.</returns>
  ''' <remarks>
  ''' <para>SELECT clause:<code>
  ''' SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook]
  ''' FROM [KnockingBox]
  ''' </code></para>
  ''' <para>If more than one data row is found, the first one is returned.</para>
  ''' </remarks>
  '''=============================================================
  Friend Shared Function GetDataRow() As clsDrKnockingBox
    ' With no filter this returns the first row of the whole table. SQL Server guarantees no row
    ' order without ORDER BY, so which row comes back may differ between calls. Returns Nothing
    ' when the table is empty.
    Dim drReturn As clsDrKnockingBox = Nothing

    Try
      Dim sbSql As New System.Text.StringBuilder
      sbSql.Append("SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook]")
      sbSql.Append(" FROM [KnockingBox]")
      Using cnSelect As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        cnSelect.Open()
        Using cmSelect As New SqlClient.SqlCommand(sbSql.ToString, cnSelect)
          ' Thirty seconds is the SqlCommand default, so the value restates it. Every method in
          ' this class uses the same timeout.
          cmSelect.CommandTimeout = 30
          Using daSelect As New SqlClient.SqlDataAdapter(cmSelect)
            Using dtSelect As New clsDtKnockingBox
              daSelect.Fill(dtSelect)
              If dtSelect.Rows.Count > 0 Then
                ' The cast relies on clsDtKnockingBox creating its rows as clsDrKnockingBox, so
                ' that table type and this row type must stay paired.
                drReturn = CType(dtSelect.Rows(0), clsDrKnockingBox)
              End If
            End Using
          End Using
        End Using
        ' Disposal at End Using would also close the connection. If an exception is thrown, this
        ' line is skipped and the Using closes it instead.
        cnSelect.Close()
      End Using
    Catch exThread As System.Threading.ThreadAbortException
      ' A thread abort is rethrown as is so that it is not reported as a data error. The runtime
      ' would raise it again at the end of this catch block anyway.
      Throw
    Catch ex As Exception
      ' Every other failure is wrapped. The method name and table are added to the message, and
      ' the original exception is kept as the inner exception.
      Throw New ApplicationException("clsDbKnockingBox.GetDataRow: Error retrieving data from table ""KnockingBox"": " & ex.Message, ex)
    End Try

    Return drReturn
  End Function

  '''=============================================================
  ''' <summary>
  ''' Selects and returns a single <see cref="clsDrKnockingBox">data row</see> 
  ''' matching each item of the Parameter Array 
  ''' from table "KnockingBox". 
  ''' </summary>
  ''' <returns>A <see cref="clsDrKnockingBox">data row</see>.</returns>
  ''' <remarks>
  ''' <para>SELECT clause:<code>
  ''' SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook]
  ''' FROM [KnockingBox]
  ''' </code></para>
  ''' <para>Uses an array of <see cref="SqlClient.SqlParameter">SqlParameter</see>
  ''' objects to restrict the results.</para>
  ''' <para>If more than one data row is found, the first one is returned.</para>
  ''' </remarks>
  '''=============================================================
  Friend Shared Function GetDataRow( _
                        ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrKnockingBox
    Dim drReturn As clsDrKnockingBox = Nothing

    Try
      Dim sbSql As New System.Text.StringBuilder
      Dim aryWhere As New List(Of String)
      sbSql.Append("SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook]")
      sbSql.Append(" FROM [KnockingBox]")
      ' Each parameter name doubles as the column name it filters. For example,
      ' "@fldKnockingBoxRFID" builds the condition "[fldKnockingBoxRFID] = @fldKnockingBoxRFID",
      ' so names must match columns of KnockingBox exactly.
      For Each spParam As SqlClient.SqlParameter In aspParams
        ' This check sits inside the Try, so the caller receives it wrapped by the catch below,
        ' prefixed with "clsDbKnockingBox.GetDataRow: Error retrieving data".
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' Trim removes '@' from both ends of the name, not only the leading one. The bracketed
        ' column name is spliced into the SQL text, while the value travels only as a parameter.
        aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next spParam
      ' An empty parameter array adds no WHERE clause. The call then behaves like the overload
      ' without arguments and returns the first row of the entire table. Conditions are combined
      ' with AND, so every parameter must match.
      If aryWhere.Count > 0 Then
        sbSql.Append(" WHERE " & Join(aryWhere.ToArray, " AND "))
      End If
      Using cnSelect As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        cnSelect.Open()
        Using cmSelect As New SqlClient.SqlCommand(sbSql.ToString, cnSelect)
          cmSelect.CommandTimeout = 30
          ' ADO.NET lets a SqlParameter belong to only one parameter collection at a time, and the
          ' caller's objects are added here directly. Two parameters with the same name would
          ' declare the same SQL variable twice, which SQL Server rejects. Two conditions on one
          ' column therefore cannot be expressed through this method.
          cmSelect.Parameters.AddRange(aspParams)
          Using daSelect As New SqlClient.SqlDataAdapter(cmSelect)
            Using dtSelect As New clsDtKnockingBox
              daSelect.Fill(dtSelect)
              ' Returns Nothing when no row matches. When several rows match, only the first is
              ' returned, and without ORDER BY which one is first is not defined.
              If dtSelect.Rows.Count > 0 Then
                drReturn = CType(dtSelect.Rows(0), clsDrKnockingBox)
              End If
            End Using
          End Using
        End Using
        cnSelect.Close()
      End Using
    Catch exThread As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbKnockingBox.GetDataRow: Error retrieving data from table ""KnockingBox"": " & ex.Message, ex)
    End Try

    Return drReturn
  End Function

  '''=============================================================
  ''' <summary>
  ''' Selects and returns a single <see cref="clsDrKnockingBox">data row</see> 
  ''' matching each item of the Parameter Array 
  ''' from table "KnockingBox". 
  ''' </summary>
  ''' <returns>A <see cref="clsDrKnockingBox">data row</see>.</returns>
  ''' <remarks>
  ''' <para>SELECT clause:<code>
  ''' SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook]
  ''' FROM [KnockingBox]
  ''' </code></para>
  ''' <para>Uses an array of <see cref="SqlClient.SqlParameter">SqlParameter</see>
  ''' objects to restrict the results.  The array contains the names of fields to compare,
  ''' and the values to which they are compared; fields may be compared to string 
  ''' constants using the SQL LIKE operator if they are given as System.String.</para>
  ''' </remarks>
  '''=============================================================
  Friend Shared Function GetDataRowLike( _
                        ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrKnockingBox
    Dim drReturn As clsDrKnockingBox = Nothing

    Try
      Dim sbSql As New System.Text.StringBuilder
      Dim aryWhere As New List(Of String)
      sbSql.Append("SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook]")
      sbSql.Append(" FROM [KnockingBox]")
      For Each spParam As SqlClient.SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' Only a System.String value switches the comparison to LIKE, so the caller supplies any %
        ' or _ wildcards. For example, "AB%" matches every value starting with "AB", while a
        ' string without wildcards matches like an equality test. Every other value type,
        ' including DBNull, uses "=". Under SQL Server's default ANSI_NULLS setting, a DBNull
        ' compared with "=" matches no row.
        If TypeOf spParam.Value Is String Then
          aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next spParam
      If aryWhere.Count > 0 Then
        sbSql.Append(" WHERE " & Join(aryWhere.ToArray, " AND "))
      End If
      Using cnSelect As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        cnSelect.Open()
        Using cmSelect As New SqlClient.SqlCommand(sbSql.ToString, cnSelect)
          cmSelect.CommandTimeout = 30
          cmSelect.Parameters.AddRange(aspParams)
          Using daSelect As New SqlClient.SqlDataAdapter(cmSelect)
            Using dtSelect As New clsDtKnockingBox
              daSelect.Fill(dtSelect)
              ' As with the equality overload, this returns Nothing when nothing matches and
              ' otherwise the first row found, in no guaranteed order.
              If dtSelect.Rows.Count > 0 Then
                drReturn = CType(dtSelect.Rows(0), clsDrKnockingBox)
              End If
            End Using
          End Using
        End Using
        cnSelect.Close()
      End Using
    Catch exThread As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbKnockingBox.GetDataRow: Error retrieving data from table ""KnockingBox"": " & ex.Message, ex)
    End Try

    Return drReturn
  End Function


#Region " PRIMARY KEY GetDataRow "

  '''=============================================================
  ''' <summary>
  ''' Selects and returns a single <see cref="clsDrKnockingBox">data row</see> 
  ''' using the PRIMARY KEY 
  ''' from table "KnockingBox". 
  ''' </summary>
  ''' <returns>A <see cref="clsDrKnockingBox">data row</see>.</returns>
  ''' <remarks>
  ''' <para>SELECT clause:<code>
  ''' SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook]
  ''' FROM [KnockingBox]
  ''' WHERE [fldKnockingBoxID] = @fldKnockingBoxID
  ''' </code></para>
  ''' </remarks>
  '''=============================================================
  Friend Shared Function GetDataRow( _
                        ByVal lngfldKnockingBoxID As Long) As clsDrKnockingBox
    Dim drReturn As clsDrKnockingBox = Nothing

    Try
      Dim sbSql As New System.Text.StringBuilder
      sbSql.Append("SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook]")
      sbSql.Append(" FROM [KnockingBox]")
      sbSql.Append(" WHERE [fldKnockingBoxID] = @fldKnockingBoxID")
      Using cnSelect As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        cnSelect.Open()
        Using cmSelect As New SqlClient.SqlCommand(sbSql.ToString, cnSelect)
          cmSelect.CommandTimeout = 30
          ' AddWithValue infers the SQL type from the Long argument, so the key is sent as bigint.
          cmSelect.Parameters.AddWithValue("@fldKnockingBoxID", lngfldKnockingBoxID)
          Using daSelect As New SqlClient.SqlDataAdapter(cmSelect)
            Using dtSelect As New clsDtKnockingBox
              daSelect.Fill(dtSelect)
              ' Returns Nothing when no row has this ID.
              If dtSelect.Rows.Count > 0 Then
                drReturn = CType(dtSelect.Rows(0), clsDrKnockingBox)
              End If
            End Using
          End Using
        End Using
        cnSelect.Close()
      End Using
    Catch exThread As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbKnockingBox.GetDataRow: Error retrieving data from table ""KnockingBox"": " & ex.Message, ex)
    End Try

    Return drReturn
  End Function

#End Region  'PRIMARY KEY GetDataRow 

#End Region ' Overrides for GetDataRow

#Region " Overrides for GetDataTable "

#Region " All Records GetDataTable "

  '''=============================================================
  ''' <summary>
  ''' Retrieves all data from table "KnockingBox" and returns the 
  ''' results in a <see cref="clsDtKnockingBox">DataTable</see>.
  ''' </summary>
  ''' <returns>A <see cref="clsDtKnockingBox">data table</see>.</returns>
  ''' <remarks>
  ''' <para>SELECT clause:<code>
  ''' SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook]
  ''' FROM [KnockingBox]
  ''' </code></para>
  ''' </remarks>
  '''=============================================================
  Friend Shared Function GetDataTable() As clsDtKnockingBox
    ' The caller owns the returned table; it is not disposed here. When the table has no rows the
    ' result is an empty table, never Nothing, unlike GetDataRow.
    Dim dtReturn As clsDtKnockingBox

    Try
      Dim sbSql As New System.Text.StringBuilder
      sbSql.Append("SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook]")
      sbSql.Append(" FROM [KnockingBox]")
      Using cnSelect As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        cnSelect.Open()
        Using cmSelect As New SqlClient.SqlCommand(sbSql.ToString, cnSelect)
          cmSelect.CommandTimeout = 30
          Using daSelect As New SqlClient.SqlDataAdapter(cmSelect)
            dtReturn = New clsDtKnockingBox
            daSelect.Fill(dtReturn)
          End Using
        End Using
        cnSelect.Close()
      End Using
    Catch exThread As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbKnockingBox.GetDataTable: Error retrieving data from table ""KnockingBox"": " & ex.Message, ex)
    End Try

    Return dtReturn
  End Function

#End Region ' All Records GetDataTable

#Region " All Records GetDataTable with Sort "

  '''=============================================================
  ''' <summary>
  ''' Retrieves all data from table "KnockingBox", returns the 
  ''' results in a <see cref="clsDtKnockingBox">DataTable</see>
  ''' sorted by the given column(s).
  ''' </summary>
  ''' <param name="strOrderBy">A <see cref="System.String">String</see>
  ''' containing the column(s) to sort by.</param>
  ''' <returns>A <see cref="clsDtKnockingBox">data table</see>.</returns>
  ''' <remarks>
  ''' <para>SELECT clause:<code>
  ''' SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook]
  ''' FROM [KnockingBox]
  ''' ORDER BY {1}
  ''' </code></para>
  ''' </remarks>
  '''=============================================================
  Friend Shared Function GetDataTableSort( _
                          ByVal strOrderBy As String) As clsDtKnockingBox
    Dim dtReturn As clsDtKnockingBox

    Try
      Dim sbSql As New System.Text.StringBuilder
      sbSql.Append("SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook]")
      sbSql.Append(" FROM [KnockingBox]")
      ' SafeOrderBy runs before the connection is opened, so rejected sort text throws without a
      ' database call. That exception is wrapped by the catch below like any data error. The sort
      ' text goes into the SQL as raw text, and the character check in SafeOrderBy is the only
      ' screening it gets.
      sbSql.Append(" ORDER BY " & SafeOrderBy(strOrderBy))
      Using cnSelect As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        cnSelect.Open()
        Using cmSelect As New SqlClient.SqlCommand(sbSql.ToString, cnSelect)
          cmSelect.CommandTimeout = 30
          Using daSelect As New SqlClient.SqlDataAdapter(cmSelect)
            dtReturn = New clsDtKnockingBox
            daSelect.Fill(dtReturn)
          End Using
        End Using
        ' The returned table is filled and no longer depends on the connection once the Using
        ' ends.
        cnSelect.Close()
      End Using
    Catch exThread As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbKnockingBox.GetDataTable: Error retrieving data from table ""KnockingBox"": " & ex.Message, ex)
    End Try

    Return dtReturn
  End Function

  '''=============================================================
  ''' <summary>
  ''' Checks that an ORDER BY clause holds only column names,
  ''' brackets, commas, dots and sort directions.
  ''' </summary>
  '''=============================================================
  Private Shared Function SafeOrderBy(ByVal strOrderBy As String) As String
    ' Only column names, each with an optional ASC or DESC, pass. For example,
    ' "fldKnockingBoxDateTime DESC, [fldKnockingBoxID]" passes, while "LEN(fldKnockingBoxNotes)"
    ' is rejected because of the parentheses. In .NET, \w also accepts non-ASCII letters and
    ' digits.
    If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
      Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
    End If
    ' The text is returned unchanged. Column names are not checked against the table here, so an
    ' unknown column passes this test and fails on SQL Server as a wrapped error.
    Return OrderByTerm(strOrderBy)
  End Function

#End Region ' All Records GetDataTable With Sort

#Region " GetDataTable With Where "

  '''=============================================================
  ''' <summary>
  ''' Selects and returns multiple <see cref="clsDrKnockingBox">data rows
  ''' </see> matching each item of the Parameter Array 
  ''' from table "KnockingBox" 
  ''' in a <see cref="clsDtKnockingBox">DataTable</see>.
  ''' </summary>
  ''' <returns>A <see cref="clsDtKnockingBox">data table</see>.</returns>
  ''' <remarks>
  ''' <para>SELECT clause:<code>
  ''' SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook]
  ''' FROM [KnockingBox]
  ''' </code></para>
  ''' <para>Uses an array of <see cref="SqlClient.SqlParameter">SqlParameter</see>
  ''' objects to restrict the results.  The array contains the names of fields to compare,
  ''' and the values to which they are compared.</para>
  ''' </remarks>
  '''=============================================================
  Friend Shared Function GetDataTable( _
                          ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtKnockingBox
    ' The caller owns the returned table. When nothing matches, it is empty rather than Nothing.
    Dim dtReturn As clsDtKnockingBox

    Try
      Dim sbSql As New System.Text.StringBuilder
      Dim aryWhere As New List(Of String)
      sbSql.Append("SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook]")
      sbSql.Append(" FROM [KnockingBox]")
      For Each spParam As SqlClient.SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' The same name-to-column rule as GetDataRow applies. For example,
        ' "@fldKnockingBoxProcessed" filters "[fldKnockingBoxProcessed]" by equality.
        aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next spParam
      ' With no parameters there is no WHERE, so every row of KnockingBox is returned. Several
      ' parameters are joined with AND, never OR.
      If aryWhere.Count > 0 Then
        sbSql.Append(" WHERE " & Join(aryWhere.ToArray, " AND "))
      End If
      Using cnSelect As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        cnSelect.Open()
        Using cmSelect As New SqlClient.SqlCommand(sbSql.ToString, cnSelect)
          cmSelect.CommandTimeout = 30
          ' The caller's parameter objects are attached to this command. ADO.NET allows one
          ' collection per parameter, and a repeated name would be declared twice and rejected by
          ' SQL Server.
          cmSelect.Parameters.AddRange(aspParams)
          Using daSelect As New SqlClient.SqlDataAdapter(cmSelect)
            dtReturn = New clsDtKnockingBox
            daSelect.Fill(dtReturn)
          End Using
        End Using
        cnSelect.Close()
      End Using
    Catch exThread As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbKnockingBox.GetDataTable: Error retrieving data from table ""KnockingBox"": " & ex.Message, ex)
    End Try

    Return dtReturn
  End Function

  '''=============================================================
  ''' <summary>
  ''' Selects and returns multiple <see cref="clsDrKnockingBox">data rows
  ''' </see> matching each item of the Parameter Array 
  ''' from table "KnockingBox" 
  ''' in a <see cref="clsDtKnockingBox">DataTable</see>,
  ''' sorted by the given column(s).
  ''' </summary>
  ''' <returns>A <see cref="clsDtKnockingBox">data table</see>.</returns>
  ''' <remarks>
  ''' <para>SELECT clause:<code>
  ''' SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook]
  ''' FROM [KnockingBox]
  ''' </code></para>
  ''' <para>Uses an array of <see cref="SqlClient.SqlParameter">SqlParameter</see>
  ''' objects to restrict the results.  The array contains the names of fields to compare,
  ''' and the values to which they are compared.</para>
  ''' </remarks>
  '''=============================================================
  Friend Shared Function GetDataTableSort( _
                          ByVal strOrderBy As String, _
                          ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtKnockingBox
    Dim dtReturn As clsDtKnockingBox

    Try
      Dim sbSql As New System.Text.StringBuilder
      Dim aryWhere As New List(Of String)
      sbSql.Append("SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook]")
      sbSql.Append(" FROM [KnockingBox]")
      For Each spParam As SqlClient.SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next spParam
      If aryWhere.Count > 0 Then
        sbSql.Append(" WHERE " & Join(aryWhere.ToArray, " AND "))
      End If
      ' ORDER BY must come after the WHERE clause in the SQL text, so it is appended only once all
      ' conditions are in place. If SafeOrderBy rejects the text, no query runs.
      sbSql.Append(" ORDER BY " & SafeOrderBy(strOrderBy))
      Using cnSelect As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        cnSelect.Open()
        Using cmSelect As New SqlClient.SqlCommand(sbSql.ToString, cnSelect)
          cmSelect.CommandTimeout = 30
          ' The parameters are added after the SQL text is built; their names must equal the
          ' placeholders written into the WHERE clause above.
          cmSelect.Parameters.AddRange(aspParams)
          Using daSelect As New SqlClient.SqlDataAdapter(cmSelect)
            dtReturn = New clsDtKnockingBox
            daSelect.Fill(dtReturn)
          End Using
        End Using
        cnSelect.Close()
      End Using
    Catch exThread As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbKnockingBox.GetDataTable: Error retrieving data from table ""KnockingBox"": " & ex.Message, ex)
    End Try

    Return dtReturn
  End Function

#End Region ' GetDataTable With Where

#Region " GetDataTableLike "

  '''=============================================================
  ''' <summary>
  ''' Selects and returns multiple <see cref="clsDrKnockingBox">data rows
  ''' </see> matching each item of the Parameter Array 
  ''' from table "KnockingBox" 
  ''' in a <see cref="clsDtKnockingBox">DataTable</see>.
  ''' </summary>
  ''' <returns>A <see cref="clsDtKnockingBox">data table</see>.</returns>
  ''' <remarks>
  ''' <para>SELECT clause:<code>
  ''' SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook]
  ''' FROM [KnockingBox]
  ''' </code></para>
  ''' <para>Uses an array of <see cref="SqlClient.SqlParameter">SqlParameter</see>
  ''' objects to restrict the results.  The array contains the names of fields to compare,
  ''' and the values to which they are compared; fields may be compared to string 
  ''' constants using the SQL LIKE operator if they are given as System.String.</para>
  ''' </remarks>
  '''=============================================================
  Friend Shared Function GetDataTableLike( _
                          ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtKnockingBox
    Dim dtReturn As clsDtKnockingBox

    Try
      Dim sbSql As New System.Text.StringBuilder
      Dim aryWhere As New List(Of String)
      sbSql.Append("SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook]")
      sbSql.Append(" FROM [KnockingBox]")
      For Each spParam As SqlClient.SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' String values are compared with LIKE, so wildcards in them take effect. For example,
        ' "%123" matches any value ending in "123". Values of other types, including DBNull, are
        ' compared with "=", and a DBNull then matches no row under the default ANSI_NULLS
        ' setting.
        If TypeOf spParam.Value Is String Then
          aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next spParam
      ' With an empty array the query has no WHERE and returns the whole table.
      If aryWhere.Count > 0 Then
        sbSql.Append(" WHERE " & Join(aryWhere.ToArray, " AND "))
      End If
      Using cnSelect As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        cnSelect.Open()
        Using cmSelect As New SqlClient.SqlCommand(sbSql.ToString, cnSelect)
          cmSelect.CommandTimeout = 30
          cmSelect.Parameters.AddRange(aspParams)
          Using daSelect As New SqlClient.SqlDataAdapter(cmSelect)
            ' The caller owns the returned table; it is empty when nothing matches.
            dtReturn = New clsDtKnockingBox
            daSelect.Fill(dtReturn)
          End Using
        End Using
        cnSelect.Close()
      End Using
    Catch exThread As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbKnockingBox.GetDataTable: Error retrieving data from table ""KnockingBox"": " & ex.Message, ex)
    End Try

    Return dtReturn
  End Function

  '''=============================================================
  ''' <summary>
  ''' Selects and returns multiple <see cref="clsDrKnockingBox">data rows
  ''' </see> matching each item of the Parameter Array 
  ''' from table "KnockingBox" 
  ''' in a <see cref="clsDtKnockingBox">DataTable</see>,
  ''' sorted by the given column(s).
  ''' </summary>
  ''' <returns>A <see cref="clsDtKnockingBox">data table</see>.</returns>
  ''' <remarks>
  ''' <para>SELECT clause:<code>
  ''' SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook]
  ''' FROM [KnockingBox]
  ''' </code></para>
  ''' <para>Uses an array of <see cref="SqlClient.SqlParameter">SqlParameter</see>
  ''' objects to restrict the results.  The array contains the names of fields to compare,
  ''' and the values to which they are compared; fields may be compared to string 
  ''' constants using the SQL LIKE operator if they are given as System.String.</para>
  ''' </remarks>
  '''=============================================================
  Friend Shared Function GetDataTableLikeSort( _
                          ByVal strOrderBy As String, _
                          ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtKnockingBox
    Dim dtReturn As clsDtKnockingBox

    Try
      Dim sbSql As New System.Text.StringBuilder
      Dim aryWhere As New List(Of String)
      sbSql.Append("SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook]")
      sbSql.Append(" FROM [KnockingBox]")
      For Each spParam As SqlClient.SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' This uses the same LIKE-or-equals choice as GetDataTableLike: only System.String values
        ' get LIKE, and the caller supplies the wildcards.
        If TypeOf spParam.Value Is String Then
          aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next spParam
      If aryWhere.Count > 0 Then
        sbSql.Append(" WHERE " & Join(aryWhere.ToArray, " AND "))
      End If
      ' The sort is appended after the conditions so the SQL clauses stay in the order SQL Server
      ' requires. The sort text is screened by SafeOrderBy before any connection is opened.
      sbSql.Append(" ORDER BY " & SafeOrderBy(strOrderBy))
      Using cnSelect As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        cnSelect.Open()
        Using cmSelect As New SqlClient.SqlCommand(sbSql.ToString, cnSelect)
          cmSelect.CommandTimeout = 30
          ' As in the other filtered methods, each SqlParameter passed in may belong to only one
          ' parameter collection at a time.
          cmSelect.Parameters.AddRange(aspParams)
          Using daSelect As New SqlClient.SqlDataAdapter(cmSelect)
            dtReturn = New clsDtKnockingBox
            daSelect.Fill(dtReturn)
          End Using
        End Using
        cnSelect.Close()
      End Using
    Catch exThread As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbKnockingBox.GetDataTable: Error retrieving data from table ""KnockingBox"": " & ex.Message, ex)
    End Try

    Return dtReturn
  End Function

#End Region ' GetDataTableLike

#Region " PRIMARY KEY GetDataTable "

  '''=============================================================
  ''' <summary>
  ''' Selects and returns a single <see cref="clsDrKnockingBox">data row
  ''' </see> using the PRIMARY KEY
  ''' from table "KnockingBox" 
  ''' in a <see cref="clsDtKnockingBox">DataTable</see>.
  ''' </summary>
  ''' <returns>A <see cref="clsDtKnockingBox">data table</see>.</returns>
  ''' <remarks>
  ''' <para>SELECT clause:<code>
  ''' SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook]
  ''' FROM [KnockingBox]
  ''' WHERE [fldKnockingBoxID] = @fldKnockingBoxID
  ''' </code></para>
  ''' </remarks>
  '''=============================================================
  Friend Shared Function GetDataTable( _
                          ByVal lngfldKnockingBoxID As Long) As clsDtKnockingBox
    Dim dtReturn As clsDtKnockingBox

    Try
      Dim sbSql As New System.Text.StringBuilder
      sbSql.Append("SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook]")
      sbSql.Append(" FROM [KnockingBox]")
      sbSql.Append(" WHERE [fldKnockingBoxID] = @fldKnockingBoxID")
      Using cnSelect As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        cnSelect.Open()
        Using cmSelect As New SqlClient.SqlCommand(sbSql.ToString, cnSelect)
          cmSelect.CommandTimeout = 30
          cmSelect.Parameters.AddWithValue("@fldKnockingBoxID", lngfldKnockingBoxID)
          Using daSelect As New SqlClient.SqlDataAdapter(cmSelect)
            ' Filtering on the primary key yields a table with zero or one row. The table is empty
            ' rather than Nothing when the ID is not found.
            dtReturn = New clsDtKnockingBox
            daSelect.Fill(dtReturn)
          End Using
        End Using
        cnSelect.Close()
      End Using
    Catch exThread As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbKnockingBox.GetDataTable: Error retrieving data from table ""KnockingBox"": " & ex.Message, ex)
    End Try

    Return dtReturn
  End Function

  '''=============================================================
  ''' <summary>
  ''' Selects and returns a single <see cref="clsDrKnockingBox">data row
  ''' </see> using the PRIMARY KEY
  ''' from table "KnockingBox" 
  ''' in a <see cref="clsDtKnockingBox">DataTable</see>,
  ''' sorted by the given column(s).
  ''' </summary>
  ''' <returns>A <see cref="clsDtKnockingBox">data table</see>.</returns>
  ''' <remarks>
  ''' <para>SELECT clause:<code>
  ''' SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook]
  ''' FROM [KnockingBox]
  ''' WHERE [fldKnockingBoxID] = @fldKnockingBoxID
  ''' </code></para>
  ''' </remarks>
  '''=============================================================
  Friend Shared Function GetDataTableSort( _
                          ByVal strOrderBy As String, _
                          ByVal lngfldKnockingBoxID As Long) As clsDtKnockingBox
    Dim dtReturn As clsDtKnockingBox

    Try
      Dim sbSql As New System.Text.StringBuilder
      sbSql.Append("SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook]")
      sbSql.Append(" FROM [KnockingBox]")
      sbSql.Append(" WHERE [fldKnockingBoxID] = @fldKnockingBoxID")
      ' With at most one row, the sort cannot change the result. It is still applied, so a sort
      ' text that SafeOrderBy rejects makes the call throw even though a valid one would change
      ' nothing.
      sbSql.Append(" ORDER BY " & SafeOrderBy(strOrderBy))
      Using cnSelect As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        cnSelect.Open()
        Using cmSelect As New SqlClient.SqlCommand(sbSql.ToString, cnSelect)
          cmSelect.CommandTimeout = 30
          ' The key is sent as bigint, which AddWithValue infers from the Long argument.
          cmSelect.Parameters.AddWithValue("@fldKnockingBoxID", lngfldKnockingBoxID)
          Using daSelect As New SqlClient.SqlDataAdapter(cmSelect)
            dtReturn = New clsDtKnockingBox
            daSelect.Fill(dtReturn)
          End Using
        End Using
        cnSelect.Close()
      End Using
    Catch exThread As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbKnockingBox.GetDataTable: Error retrieving data from table ""KnockingBox"": " & ex.Message, ex)
    End Try

    Return dtReturn
  End Function

#End Region ' PRIMARY KEY GetDataTable

#End Region ' GetDataTable

#Region " GetDataSet "

  '''=============================================================
  ''' <summary>
  ''' Creates a new DataSet filled with all 
  ''' <see cref="clsDrKnockingBox">data rows</see>
  ''' from table "KnockingBox".
  ''' </summary>
  ''' <returns>A <see cref="clsDsKnockingBox">data set</see>
  ''' containing a table named "KnockingBox".</returns>
  ''' <remarks>
  ''' <para>SELECT clause:<code>
  ''' SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook]
  ''' FROM [KnockingBox]
  ''' </code></para>
  ''' </remarks>
  '''=============================================================
  Friend Shared Function GetDataSet() As clsDsKnockingBox
    Dim dsReturn As clsDsKnockingBox

    Try
      Dim sbSql As New System.Text.StringBuilder
      sbSql.Append("SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook]")
      sbSql.Append(" FROM [KnockingBox]")
      Using cnSelect As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        cnSelect.Open()
        Using cmSelect As New SqlClient.SqlCommand(sbSql.ToString, cnSelect)
          cmSelect.CommandTimeout = 30
          Using daSelect As New SqlClient.SqlDataAdapter(cmSelect)
            dsReturn = New clsDsKnockingBox
            ' Rows are loaded into the data set's table named "KnockingBox". Fill creates that
            ' table if the data set has none by that name, and otherwise adds the rows to the
            ' existing table.
            daSelect.Fill(dsReturn, "KnockingBox")
          End Using
        End Using
        cnSelect.Close()
      End Using
    Catch exThread As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbKnockingBox.GetDataSet: Error retrieving data from table ""KnockingBox"": " & ex.Message, ex)
    End Try

    ' The caller owns the returned data set. When the table is empty, the data set still holds a
    ' "KnockingBox" table with no rows.
    Return dsReturn
  End Function

#End Region ' GetDataSet

#End Region ' SELECT Statements

End Class
