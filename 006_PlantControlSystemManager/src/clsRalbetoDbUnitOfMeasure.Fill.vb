Option Strict On
Option Explicit On
Imports System.Data.SqlClient
Partial Friend NotInheritable Class clsRalbetoDbUnitOfMeasure

#Region "Fill"

#Region "Fill... Subs that use own connection to fill DataTables from DataSet"

#Region "Fill... Subs that fill DataTables from DataSet"

  ''' <summary>
  ''' Fills the specified DataTable in the specified DataSet.
  ''' </summary>
  ''' <param name="dsDataSet">DataSet to be filled. DataSet must contain a table called "UnitOfMeasure".</param>
  ''' <param name="strOrderBy">Order By column or columns</param>
  ''' <remarks>UnitOfMeasureTableAdapter.FillSort(dsPcsDb.UnitOfMeasure, "UnitOfMeasureDescription, UnitOfMeasureActive")</remarks>
  ''' <history>
  ''' 	06/18/2019	Added Try Catch block
  ''' </history>
  Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)

    ' Every failure here reaches the caller as ApplicationException with the original as
    ' InnerException. This includes an invalid sort list from BuildOrderBy.
    Try

      ' BuildOrderBy runs before the connection opens, so a bad sort list throws without a
      ' database round trip.
      Dim strSelect As String = "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] " & _
                                "FROM [UnitOfMeasure] " & _
                                "ORDER BY " & BuildOrderBy(strOrderBy)


      Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()

        Using cmdCommand As New SqlCommand(strSelect, scConnection)
          ' Fifteen seconds is half the SqlCommand default of 30. A slower query throws and is
          ' wrapped below.
          cmdCommand.CommandTimeout = 15

          Using daDataAdapter As New SqlDataAdapter(cmdCommand)
            ' Fill adds rows to "UnitOfMeasure" without clearing it. If that table has a primary
            ' key, rows with a matching key are refreshed. Otherwise repeated calls append
            ' duplicate rows.
            daDataAdapter.Fill(dsDataSet, "UnitOfMeasure")
          End Using
        End Using

        ' If Fill throws, this line is skipped and End Using disposes the connection, which also
        ' closes it.
        scConnection.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      ' Rethrown as is, so a thread abort keeps its own type instead of being wrapped by the
      ' general handler below.
      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.Fill: Error retrieving data from table ""UnitOfMeasure"": " & ex.Message, ex)

    End Try
  End Sub

  ''' <summary>
  ''' Fills the specified DataTable in the specified DataSet.
  ''' </summary>
  ''' <param name="dsDataSet">DataSet to be filled. DataSet must contain a table called "UnitOfMeasure".</param>
  ''' <param name="aspParams">Array of SqlParameters to be added to SqlCommand's parameter collection.</param>
  ''' <remarks>UnitOfMeasureTableAdapter.Fill(dsPcsDb.UnitOfMeasure, Param1, Param2, ...)</remarks>
  ''' <history>
  ''' 	06/18/2019	Added Try Catch block
  ''' </history>
  Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)

    Try

      Dim astrParams As New List(Of String)()
      Dim prm As SqlParameter

      Dim strSelect As String = "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] " & _
                                "FROM [UnitOfMeasure]"

      ' Each parameter names its own column, so "@UnitOfMeasureActive" gives
      ' "[UnitOfMeasureActive] = @UnitOfMeasureActive". The name is placed in the SQL text, so a
      ' name that is not a column of UnitOfMeasure fails when the query runs.
      For Each prm In aspParams
        ' Checked before any connection opens. Without the leading '@' the name would not match
        ' the parameter marker written into the WHERE text.
        If Not prm.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
        ' Trim removes '@' from both ends of the name, not only the first character.
        astrParams.Add("[" & prm.ParameterName.Trim("@"c) & "] = " & prm.ParameterName)
      Next
      ' With no parameters there is no WHERE clause and every row is read. Several parameters are
      ' always combined with AND, never OR.
      If astrParams.Count > 0 Then strSelect &= " WHERE " & Join(astrParams.ToArray, " AND ")


      Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()

        Using cmdCommand As New SqlCommand(strSelect, scConnection)
          cmdCommand.CommandTimeout = 15
          ' The caller's SqlParameter objects are attached to this command. A SqlParameter can
          ' belong to only one command's collection, so passing the same instances to a second
          ' call throws.
          cmdCommand.Parameters.AddRange(aspParams)

          Using daDataAdapter As New SqlDataAdapter(cmdCommand)
            daDataAdapter.Fill(dsDataSet, "UnitOfMeasure")
          End Using
        End Using

        scConnection.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.Fill: Error retrieving data from table ""UnitOfMeasure"": " & ex.Message, ex)

    End Try
  End Sub

  ''' <summary>
  ''' Fills the specified DataTable in the specified DataSet.
  ''' </summary>
  ''' <param name="dsDataSet">DataSet to be filled. DataSet must contain a table called "UnitOfMeasure".</param>
  ''' <param name="strOrderBy">Order By column or columns</param>
  ''' <param name="aspParams">Array of SqlParameters to be added to SqlCommand's parameter collection.</param>
  ''' <remarks>UnitOfMeasureTableAdapter.FillSort(dsPcsDb.UnitOfMeasure, "UnitOfMeasureDescription, UnitOfMeasureActive", Param1, Param2, ...)</remarks>
  ''' <history>
  ''' 	06/18/2019	Added Try Catch block
  ''' </history>
  Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)

    Try

      Dim astrParams As New List(Of String)()
      Dim prm As SqlParameter
      Dim strSelect As String = "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] " & _
                                "FROM [UnitOfMeasure]"

      For Each prm In aspParams
        If Not prm.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
        astrParams.Add("[" & prm.ParameterName.Trim("@"c) & "] = " & prm.ParameterName)
      Next
      ' A parameter named "@UnitOfMeasureID" gives the same "=" test as the ID overloads, but its
      ' type comes from the parameter the caller built.
      If astrParams.Count > 0 Then strSelect &= " WHERE " & Join(astrParams.ToArray, " AND ")

      ' ORDER BY must come after the WHERE clause, so this append has to stay after the parameter
      ' loop.
      strSelect &= " ORDER BY " & BuildOrderBy(strOrderBy)

      Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()

        Using cmdCommand As New SqlCommand(strSelect, scConnection)
          cmdCommand.CommandTimeout = 15
          cmdCommand.Parameters.AddRange(aspParams)

          Using daDataAdapter As New SqlDataAdapter(cmdCommand)
            daDataAdapter.Fill(dsDataSet, "UnitOfMeasure")
          End Using
        End Using

        scConnection.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.Fill: Error retrieving data from table ""UnitOfMeasure"": " & ex.Message, ex)

    End Try
  End Sub

#End Region

#Region "FillLike... Subs that fill DataTables from DataSet and do accept SqlParameters"

  ''' <summary>
  ''' Fills the specified DataTable in the specified DataSet.
  ''' </summary>
  ''' <param name="dsDataSet">DataSet to be filled. DataSet must contain a table called "UnitOfMeasure".</param>
  ''' <param name="aspParams">Array of SqlParameters to be added to SqlCommand's parameter collection.</param>
  ''' <remarks>UnitOfMeasureTableAdapter.Fill(dsPcsDb.UnitOfMeasure, Param1, Param2, ...)</remarks>
  ''' <history>
  ''' 	06/18/2019	Added Try Catch block
  ''' </history>
  Friend Overloads Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)

    Try

      Dim astrParams As New List(Of String)()
      Dim prm As SqlParameter

      Dim strSelect As String = "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] " & _
                                "FROM [UnitOfMeasure]"

      For Each prm In aspParams
        If Not prm.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
        ' The choice depends on the runtime type of Value. A String uses LIKE, so the caller
        ' supplies any % or _ wildcards, and a string without them matches like an equality test.
        ' Every other type uses =.
        If TypeOf prm.Value Is String Then
          astrParams.Add("[" & prm.ParameterName.Trim("@"c) & "] LIKE " & prm.ParameterName)
        Else
          ' A DBNull value produces "= NULL", which under SQL Server's default ANSI_NULLS setting
          ' matches no row.
          astrParams.Add("[" & prm.ParameterName.Trim("@"c) & "] = " & prm.ParameterName)
        End If
      Next
      If astrParams.Count > 0 Then strSelect &= " WHERE " & Join(astrParams.ToArray, " AND ")


      Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()

        Using cmdCommand As New SqlCommand(strSelect, scConnection)
          cmdCommand.CommandTimeout = 15
          cmdCommand.Parameters.AddRange(aspParams)

          Using daDataAdapter As New SqlDataAdapter(cmdCommand)
            daDataAdapter.Fill(dsDataSet, "UnitOfMeasure")
          End Using
        End Using

        scConnection.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.Fill: Error retrieving data from table ""UnitOfMeasure"": " & ex.Message, ex)

    End Try
  End Sub

  ''' <summary>
  ''' Fills the specified DataTable in the specified DataSet.
  ''' </summary>
  ''' <param name="dsDataSet">DataSet to be filled. DataSet must contain a table called "UnitOfMeasure".</param>
  ''' <param name="strOrderBy">Order By column or columns</param>
  ''' <param name="aspParams">Array of SqlParameters to be added to SqlCommand's parameter collection.</param>
  ''' <remarks>UnitOfMeasureTableAdapter.FillSort(dsPcsDb.UnitOfMeasure, "UnitOfMeasureDescription, UnitOfMeasureActive", Param1, Param2, ...)</remarks>
  ''' <history>
  ''' 	06/18/2019	Added Try Catch block
  ''' </history>
  Friend Overloads Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)

    Try

      Dim astrParams As New List(Of String)()
      Dim prm As SqlParameter


      Dim strSelect As String = "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] " & _
                                "FROM [UnitOfMeasure]"

      For Each prm In aspParams
        If Not prm.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
        ' Same rule as FillLike. Only a String value switches the test to LIKE, whatever the
        ' parameter's SqlDbType says.
        If TypeOf prm.Value Is String Then
          astrParams.Add("[" & prm.ParameterName.Trim("@"c) & "] LIKE " & prm.ParameterName)
        Else
          astrParams.Add("[" & prm.ParameterName.Trim("@"c) & "] = " & prm.ParameterName)
        End If
      Next
      If astrParams.Count > 0 Then strSelect &= " WHERE " & Join(astrParams.ToArray, " AND ")

      ' The sort is appended after the LIKE and = conditions. A string with wildcards can match
      ' many rows, and this decides their order.
      strSelect &= " ORDER BY " & BuildOrderBy(strOrderBy)

      Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()

        Using cmdCommand As New SqlCommand(strSelect, scConnection)
          cmdCommand.CommandTimeout = 15
          cmdCommand.Parameters.AddRange(aspParams)

          Using daDataAdapter As New SqlDataAdapter(cmdCommand)
            daDataAdapter.Fill(dsDataSet, "UnitOfMeasure")
          End Using
        End Using

        scConnection.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.Fill: Error retrieving data from table ""UnitOfMeasure"": " & ex.Message, ex)

    End Try
  End Sub

#End Region

#Region "Fill... Subs that fill DataTables from DataSet by UnitOfMeasureID"

  ''' <summary>
  ''' Fills the specified DataTable in the specified DataSet.
  ''' </summary>
  ''' <param name="dsDataSet">DataSet to be filled. DataSet must contain a table called "UnitOfMeasure".</param>
  ''' <param name="intUnitOfMeasureID">UnitOfMeasureID</param>
  ''' <remarks>UnitOfMeasureTableAdapter.Fill(dsPcsDb.UnitOfMeasure, UnitOfMeasureID)</remarks>
  ''' <history>
  ''' 	06/18/2019	Added Try Catch block
  ''' </history>
  Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal intUnitOfMeasureID As Integer)

    Try

      Dim strSelect As String = "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] " & _
                                "FROM [UnitOfMeasure] " & _
                                "WHERE [UnitOfMeasureID] = @UnitOfMeasureID"

      Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()

        Using cmdCommand As New SqlCommand(strSelect, scConnection)
          cmdCommand.CommandTimeout = 15
          ' AddWithValue infers SqlDbType.Int from the Integer. An ID with no matching row adds no
          ' rows and raises nothing.
          cmdCommand.Parameters.AddWithValue("@UnitOfMeasureID", intUnitOfMeasureID)

          Using daDataAdapter As New SqlDataAdapter(cmdCommand)
            daDataAdapter.Fill(dsDataSet, "UnitOfMeasure")
          End Using
        End Using

        scConnection.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.Fill: Error retrieving data from table ""UnitOfMeasure"": " & ex.Message, ex)

    End Try
  End Sub

  ''' <summary>
  ''' Fills the specified DataTable in the specified DataSet.
  ''' </summary>
  ''' <param name="dsDataSet">DataSet to be filled. DataSet must contain a table called "UnitOfMeasure".</param>
  ''' <param name="strOrderBy">Order By column or columns</param>
  ''' <param name="intUnitOfMeasureID">UnitOfMeasureID</param>
  ''' <remarks>UnitOfMeasureTableAdapter.FillSort(dsPcsDb.UnitOfMeasure, "UnitOfMeasureDescription, UnitOfMeasureActive", UnitOfMeasureID)</remarks>
  ''' <history>
  ''' 	06/18/2019	Added Try Catch block
  ''' </history>
  Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal intUnitOfMeasureID As Integer)

    Try

      ' Even for a single-row result the sort list is still checked by BuildOrderBy, so it must
      ' name valid columns.
      Dim strSelect As String = "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] " & _
                                "FROM [UnitOfMeasure] " & _
                                "WHERE [UnitOfMeasureID] = @UnitOfMeasureID " & _
                                "ORDER BY " & BuildOrderBy(strOrderBy)

      Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()

        Using cmdCommand As New SqlCommand(strSelect, scConnection)
          cmdCommand.CommandTimeout = 15
          cmdCommand.Parameters.AddWithValue("@UnitOfMeasureID", intUnitOfMeasureID)

          Using daDataAdapter As New SqlDataAdapter(cmdCommand)
            daDataAdapter.Fill(dsDataSet, "UnitOfMeasure")
          End Using
        End Using

        scConnection.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.Fill: Error retrieving data from table ""UnitOfMeasure"": " & ex.Message, ex)

    End Try
  End Sub

#End Region

#End Region

#Region "Fill... Subs that use an existing connection to fill DataTables from DataSet"

#Region "Fill... Subs that fill DataTables from DataSet - Using an existing connection"

  ''' <summary>
  ''' Fills the specified DataTable in the specified DataSet.
  ''' </summary>
  ''' <param name="dsDataSet">DataSet to be filled. DataSet must contain a table called "UnitOfMeasure".</param>
  ''' <param name="scConnection">SqlConnection to be used for SELECT command.</param>
  ''' <remarks>UnitOfMeasureTableAdapter.Fill(dsPcsDb.UnitOfMeasure)</remarks>
  ''' <history>
  ''' 	06/18/2019	Added Try Catch block
  ''' </history>
  Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)

    Try

      Dim strSelect As String = "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] " & _
                                "FROM [UnitOfMeasure]"

      ' This connection is neither opened nor closed here. Fill opens a closed connection and
      ' closes it again, and leaves an open one open. No transaction is set, so SqlClient refuses
      ' this command while the connection has a pending local transaction; use the transaction
      ' overloads then.
      Using cmdCommand As New SqlCommand(strSelect, scConnection)
        cmdCommand.CommandTimeout = 15

        Using daDataAdapter As New SqlDataAdapter(cmdCommand)
          daDataAdapter.Fill(dsDataSet, "UnitOfMeasure")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.Fill: Error retrieving data from table ""UnitOfMeasure"": " & ex.Message, ex)

    End Try
  End Sub

  ''' <summary>
  ''' Fills the specified DataTable in the specified DataSet.
  ''' </summary>
  ''' <param name="dsDataSet">DataSet to be filled. DataSet must contain a table called "UnitOfMeasure".</param>
  ''' <param name="strOrderBy">Order By column or columns</param>
  ''' <param name="scConnection">SqlConnection to be used for SELECT command.</param>
  ''' <remarks>UnitOfMeasureTableAdapter.FillSort(dsPcsDb.UnitOfMeasure, "UnitOfMeasureDescription, UnitOfMeasureActive")</remarks>
  ''' <history>
  ''' 	06/18/2019	Added Try Catch block
  ''' </history>
  Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)

    Try

      Dim strSelect As String = "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] " & _
                                "FROM [UnitOfMeasure] " & _
                                "ORDER BY " & BuildOrderBy(strOrderBy)

      ' Same connection rule as above. The sort list is validated before the command is built, so
      ' a closed connection is never opened for a bad sort.
      Using cmdCommand As New SqlCommand(strSelect, scConnection)
        cmdCommand.CommandTimeout = 15

        Using daDataAdapter As New SqlDataAdapter(cmdCommand)
          daDataAdapter.Fill(dsDataSet, "UnitOfMeasure")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.Fill: Error retrieving data from table ""UnitOfMeasure"": " & ex.Message, ex)

    End Try
  End Sub

  ''' <summary>
  ''' Fills the specified DataTable in the specified DataSet.
  ''' </summary>
  ''' <param name="dsDataSet">DataSet to be filled. DataSet must contain a table called "UnitOfMeasure".</param>
  ''' <param name="scConnection">SqlConnection to be used for SELECT command.</param>
  ''' <param name="aspParams">Array of SqlParameters to be added to SqlCommand's parameter collection.</param>
  ''' <remarks>UnitOfMeasureTableAdapter.Fill(dsPcsDb.UnitOfMeasure, Param1, Param2, ...)</remarks>
  ''' <history>
  ''' 	06/18/2019	Added Try Catch block
  ''' </history>
  Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

    Try

      Dim astrParams As New List(Of String)()
      Dim prm As SqlParameter

      Dim strSelect As String = "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] " & _
                                "FROM [UnitOfMeasure]"

      For Each prm In aspParams
        If Not prm.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
        astrParams.Add("[" & prm.ParameterName.Trim("@"c) & "] = " & prm.ParameterName)
      Next
      If astrParams.Count > 0 Then strSelect &= " WHERE " & Join(astrParams.ToArray, " AND ")


      ' The connection is owned by the caller. Only the command and adapter are disposed here.
      Using cmdCommand As New SqlCommand(strSelect, scConnection)
        cmdCommand.CommandTimeout = 15
        ' The one-collection rule for SqlParameter applies here too, even though the connection is
        ' reused.
        cmdCommand.Parameters.AddRange(aspParams)

        Using daDataAdapter As New SqlDataAdapter(cmdCommand)
          daDataAdapter.Fill(dsDataSet, "UnitOfMeasure")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.Fill: Error retrieving data from table ""UnitOfMeasure"": " & ex.Message, ex)

    End Try
  End Sub

  ''' <summary>
  ''' Fills the specified DataTable in the specified DataSet.
  ''' </summary>
  ''' <param name="dsDataSet">DataSet to be filled. DataSet must contain a table called "UnitOfMeasure".</param>
  ''' <param name="strOrderBy">Order By column or columns</param>
  ''' <param name="scConnection">SqlConnection to be used for SELECT command.</param>
  ''' <param name="aspParams">Array of SqlParameters to be added to SqlCommand's parameter collection.</param>
  ''' <remarks>UnitOfMeasureTableAdapter.FillSort(dsPcsDb.UnitOfMeasure, "UnitOfMeasureDescription, UnitOfMeasureActive", Param1, Param2, ...)</remarks>
  ''' <history>
  ''' 	06/18/2019	Added Try Catch block
  ''' </history>
  Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

    Try

      Dim astrParams As New List(Of String)()
      Dim prm As SqlParameter
      Dim strSelect As String = "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] " & _
                                "FROM [UnitOfMeasure]"

      For Each prm In aspParams
        If Not prm.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
        astrParams.Add("[" & prm.ParameterName.Trim("@"c) & "] = " & prm.ParameterName)
      Next
      If astrParams.Count > 0 Then strSelect &= " WHERE " & Join(astrParams.ToArray, " AND ")

      strSelect &= " ORDER BY " & BuildOrderBy(strOrderBy)

      Using cmdCommand As New SqlCommand(strSelect, scConnection)
        cmdCommand.CommandTimeout = 15
        cmdCommand.Parameters.AddRange(aspParams)

        Using daDataAdapter As New SqlDataAdapter(cmdCommand)
          daDataAdapter.Fill(dsDataSet, "UnitOfMeasure")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.Fill: Error retrieving data from table ""UnitOfMeasure"": " & ex.Message, ex)

    End Try
  End Sub

#End Region

#Region "FillLike... Subs that fill DataTables from DataSet and do accept SqlParameters - Using an existing connection"

  ''' <summary>
  ''' Fills the specified DataTable in the specified DataSet.
  ''' </summary>
  ''' <param name="dsDataSet">DataSet to be filled. DataSet must contain a table called "UnitOfMeasure".</param>
  ''' <param name="scConnection">SqlConnection to be used for SELECT command.</param>
  ''' <param name="aspParams">Array of SqlParameters to be added to SqlCommand's parameter collection.</param>
  ''' <remarks>UnitOfMeasureTableAdapter.Fill(dsPcsDb.UnitOfMeasure, Param1, Param2, ...)</remarks>
  ''' <history>
  ''' 	06/18/2019	Added Try Catch block
  ''' </history>
  Friend Overloads Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

    Try

      Dim astrParams As New List(Of String)()
      Dim prm As SqlParameter

      Dim strSelect As String = "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] " & _
                                "FROM [UnitOfMeasure]"

      For Each prm In aspParams
        If Not prm.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
        If TypeOf prm.Value Is String Then
          astrParams.Add("[" & prm.ParameterName.Trim("@"c) & "] LIKE " & prm.ParameterName)
        Else
          astrParams.Add("[" & prm.ParameterName.Trim("@"c) & "] = " & prm.ParameterName)
        End If
      Next
      If astrParams.Count > 0 Then strSelect &= " WHERE " & Join(astrParams.ToArray, " AND ")


      ' The LIKE rule for String values applies unchanged when the caller supplies the connection.
      Using cmdCommand As New SqlCommand(strSelect, scConnection)
        cmdCommand.CommandTimeout = 15
        cmdCommand.Parameters.AddRange(aspParams)

        Using daDataAdapter As New SqlDataAdapter(cmdCommand)
          daDataAdapter.Fill(dsDataSet, "UnitOfMeasure")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.Fill: Error retrieving data from table ""UnitOfMeasure"": " & ex.Message, ex)

    End Try
  End Sub

  ''' <summary>
  ''' Fills the specified DataTable in the specified DataSet.
  ''' </summary>
  ''' <param name="dsDataSet">DataSet to be filled. DataSet must contain a table called "UnitOfMeasure".</param>
  ''' <param name="strOrderBy">Order By column or columns</param>
  ''' <param name="scConnection">SqlConnection to be used for SELECT command.</param>
  ''' <param name="aspParams">Array of SqlParameters to be added to SqlCommand's parameter collection.</param>
  ''' <remarks>UnitOfMeasureTableAdapter.FillSort(dsPcsDb.UnitOfMeasure, "UnitOfMeasureDescription, UnitOfMeasureActive", Param1, Param2, ...)</remarks>
  ''' <history>
  ''' 	06/18/2019	Added Try Catch block
  ''' </history>
  Friend Overloads Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

    Try

      Dim astrParams As New List(Of String)()
      Dim prm As SqlParameter


      Dim strSelect As String = "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] " & _
                                "FROM [UnitOfMeasure]"

      For Each prm In aspParams
        If Not prm.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
        If TypeOf prm.Value Is String Then
          astrParams.Add("[" & prm.ParameterName.Trim("@"c) & "] LIKE " & prm.ParameterName)
        Else
          astrParams.Add("[" & prm.ParameterName.Trim("@"c) & "] = " & prm.ParameterName)
        End If
      Next
      If astrParams.Count > 0 Then strSelect &= " WHERE " & Join(astrParams.ToArray, " AND ")

      strSelect &= " ORDER BY " & BuildOrderBy(strOrderBy)

      Using cmdCommand As New SqlCommand(strSelect, scConnection)
        cmdCommand.CommandTimeout = 15
        cmdCommand.Parameters.AddRange(aspParams)

        Using daDataAdapter As New SqlDataAdapter(cmdCommand)
          daDataAdapter.Fill(dsDataSet, "UnitOfMeasure")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.Fill: Error retrieving data from table ""UnitOfMeasure"": " & ex.Message, ex)

    End Try
  End Sub

#End Region

#Region "Fill... Subs that fill DataTables from DataSet by UnitOfMeasureID - Using an existing connection"

  ''' <summary>
  ''' Fills the specified DataTable in the specified DataSet.
  ''' </summary>
  ''' <param name="dsDataSet">DataSet to be filled. DataSet must contain a table called "UnitOfMeasure".</param>
  ''' <param name="scConnection">SqlConnection to be used for SELECT command.</param>
  ''' <param name="intUnitOfMeasureID">UnitOfMeasureID</param>
  ''' <remarks>UnitOfMeasureTableAdapter.Fill(dsPcsDb.UnitOfMeasure, UnitOfMeasureID)</remarks>
  ''' <history>
  ''' 	06/18/2019	Added Try Catch block
  ''' </history>
  Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal intUnitOfMeasureID As Integer)

    Try

      Dim strSelect As String = "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] " & _
                                "FROM [UnitOfMeasure] " & _
                                "WHERE [UnitOfMeasureID] = @UnitOfMeasureID"

      ' As with the own-connection ID overload, no matching row means nothing is added and no
      ' error is raised.
      Using cmdCommand As New SqlCommand(strSelect, scConnection)
        cmdCommand.CommandTimeout = 15
        cmdCommand.Parameters.AddWithValue("@UnitOfMeasureID", intUnitOfMeasureID)

        Using daDataAdapter As New SqlDataAdapter(cmdCommand)
          daDataAdapter.Fill(dsDataSet, "UnitOfMeasure")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.Fill: Error retrieving data from table ""UnitOfMeasure"": " & ex.Message, ex)

    End Try
  End Sub

  ''' <summary>
  ''' Fills the specified DataTable in the specified DataSet.
  ''' </summary>
  ''' <param name="dsDataSet">DataSet to be filled. DataSet must contain a table called "UnitOfMeasure".</param>
  ''' <param name="strOrderBy">Order By column or columns</param>
  ''' <param name="scConnection">SqlConnection to be used for SELECT command.</param>
  ''' <param name="intUnitOfMeasureID">UnitOfMeasureID</param>
  ''' <remarks>UnitOfMeasureTableAdapter.FillSort(dsPcsDb.UnitOfMeasure, "UnitOfMeasureDescription, UnitOfMeasureActive", UnitOfMeasureID)</remarks>
  ''' <history>
  ''' 	06/18/2019	Added Try Catch block
  ''' </history>
  Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal intUnitOfMeasureID As Integer)

    Try

      Dim strSelect As String = "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] " & _
                                "FROM [UnitOfMeasure] " & _
                                "WHERE [UnitOfMeasureID] = @UnitOfMeasureID " & _
                                "ORDER BY " & BuildOrderBy(strOrderBy)

      Using cmdCommand As New SqlCommand(strSelect, scConnection)
        cmdCommand.CommandTimeout = 15
        cmdCommand.Parameters.AddWithValue("@UnitOfMeasureID", intUnitOfMeasureID)

        Using daDataAdapter As New SqlDataAdapter(cmdCommand)
          daDataAdapter.Fill(dsDataSet, "UnitOfMeasure")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.Fill: Error retrieving data from table ""UnitOfMeasure"": " & ex.Message, ex)

    End Try
  End Sub

#End Region

#End Region

#Region "Fill... Subs - Using an existing transaction"

#Region "Fill... Subs that use existing connection and transaction to fill DataTables from DataSet"

  ''' <summary>
  ''' Fills the specified DataTable in the specified DataSet.
  ''' </summary>
  ''' <param name="dsDataSet">DataSet to be filled. DataSet must contain a table called "UnitOfMeasure".</param>
  ''' <param name="scConnection">SqlConnection to be used for SELECT command.</param>
  ''' <param name="stTransaction">SqlTransaction to be used for SELECT command.</param>
  ''' <remarks>UnitOfMeasureTableAdapter.Fill(dsPcsDb.UnitOfMeasure)</remarks>
  ''' <history>
  ''' 	06/18/2019	Added Try Catch block
  ''' </history>
  Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)

    Try

      Dim strSelect As String = "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] " & _
                                "FROM [UnitOfMeasure]"

      ' stTransaction must belong to scConnection, or SqlClient throws when the command runs. The
      ' read sees changes made earlier in that transaction and not yet committed.
      Using cmdCommand As New SqlCommand(strSelect, scConnection, stTransaction)
        cmdCommand.CommandTimeout = 15

        Using daDataAdapter As New SqlDataAdapter(cmdCommand)
          daDataAdapter.Fill(dsDataSet, "UnitOfMeasure")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.Fill: Error retrieving data from table ""UnitOfMeasure"": " & ex.Message, ex)

    End Try
  End Sub

  ''' <summary>
  ''' Fills the specified DataTable in the specified DataSet.
  ''' </summary>
  ''' <param name="dsDataSet">DataSet to be filled. DataSet must contain a table called "UnitOfMeasure".</param>
  ''' <param name="strOrderBy">Order By column or columns</param>
  ''' <param name="scConnection">SqlConnection to be used for SELECT command.</param>
  ''' <param name="stTransaction">SqlTransaction to be used for SELECT command.</param>
  ''' <remarks>UnitOfMeasureTableAdapter.FillSort(dsPcsDb.UnitOfMeasure, "UnitOfMeasureDescription, UnitOfMeasureActive")</remarks>
  ''' <history>
  ''' 	06/18/2019	Added Try Catch block
  ''' </history>
  Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)

    Try

      Dim strSelect As String = "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] " & _
                                "FROM [UnitOfMeasure] " & _
                                "ORDER BY " & BuildOrderBy(strOrderBy)

      ' The sort list is checked before the command joins the transaction. A bad list throws here
      ' without touching the transaction, though the caller still receives ApplicationException.
      Using cmdCommand As New SqlCommand(strSelect, scConnection, stTransaction)
        cmdCommand.CommandTimeout = 15

        Using daDataAdapter As New SqlDataAdapter(cmdCommand)
          daDataAdapter.Fill(dsDataSet, "UnitOfMeasure")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.Fill: Error retrieving data from table ""UnitOfMeasure"": " & ex.Message, ex)

    End Try
  End Sub

#End Region

#End Region

#End Region

  ''' <summary>
  ''' Returns the Order By list rebuilt from the columns of table "UnitOfMeasure", each with an optional ASC or DESC.
  ''' </summary>
  ''' <param name="strOrderBy">Order By column or columns</param>
  Private Shared Function BuildOrderBy(ByVal strOrderBy As String) As String
    ' Only these three names can reach the ORDER BY clause. Each caller item is matched against
    ' this list and the canonical spelling from the list is written into the SQL, not the caller's
    ' text.
    Dim astrColumns() As String = {"UnitOfMeasureID", "UnitOfMeasureDescription", "UnitOfMeasureActive"}
    Dim astrItems As New List(Of String)()

    ' Empty input never gives an empty clause. "" and a trailing comma each produce an item with
    ' no parts, which throws below. Nothing throws on Split. Callers wrap either error in
    ' ApplicationException.
    For Each strItem As String In strOrderBy.Split(","c)
      ' Any space, tab or line break separates column from direction. An item with more than two
      ' parts, such as "UnitOfMeasureID DESC X", is rejected.
      Dim astrParts() As String = strItem.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
      If astrParts.Length < 1 OrElse astrParts.Length > 2 Then Throw New ArgumentException("Invalid Order By: " & strOrderBy)

      ' Brackets are removed first so that the "UnitOfMeasure." prefix check below also accepts
      ' "[UnitOfMeasure].[UnitOfMeasureID]".
      Dim strColumn As String = astrParts(0).Replace("[", "").Replace("]", "")
      If strColumn.StartsWith("UnitOfMeasure.", StringComparison.OrdinalIgnoreCase) Then strColumn = strColumn.Substring("UnitOfMeasure.".Length)

      Dim strMatch As String = Nothing
      For Each strName As String In astrColumns
        ' Matching ignores case. With three distinct names at most one can match, so finishing the
        ' loop cannot change the result.
        If String.Equals(strName, strColumn, StringComparison.OrdinalIgnoreCase) Then strMatch = strName
      Next
      If strMatch Is Nothing Then Throw New ArgumentException("Invalid Order By column: " & astrParts(0))

      Dim strOrderItem As String = "[" & strMatch & "]"
      If astrParts.Length = 2 Then
        Dim strDirection As String = astrParts(1).ToUpperInvariant()
        ' The direction is accepted in any case but written in upper case. Anything other than ASC
        ' or DESC throws rather than being dropped.
        If strDirection <> "ASC" AndAlso strDirection <> "DESC" Then Throw New ArgumentException("Invalid Order By direction: " & astrParts(1))
        strOrderItem &= " " & strDirection
      End If
      ' A column named twice is kept twice, and SQL Server rejects a repeated ORDER BY column when
      ' the query runs.
      astrItems.Add(strOrderItem)
    Next

    ' For example, "unitofmeasure.[unitofmeasureactive] desc, UnitOfMeasureID" becomes
    ' "[UnitOfMeasureActive] DESC, [UnitOfMeasureID]".
    Return String.Join(", ", astrItems)
  End Function

End Class
