Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbDryGoods

  Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
    ByVal ParamArray aspParams() As SqlParameter) As clsDsDryGoods

    Try
      Dim strSQL As String
      Dim asWheres As New List(Of String)
      Dim asParams As SqlParameter

      ' This column list is repeated word for word in every query of this class part, so all
      ' methods load the same "DryGoods" table shape.
      strSQL = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel], [fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods]"

      For Each asParams In aspParams
        ' A name without a leading "@" is rejected before any SQL is built, because the name is
        ' reused as the SQL placeholder and the column name is derived only by trimming it. This
        ' exception is caught below and rethrown with the retrieval message prefix.
        If Not asParams.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asParams.ParameterName)
        ' The Continue For is part of the same single-line If, so the LIKE clause is added only
        ' for String values and the equality line below is skipped. Every other value type,
        ' numbers and DBNull included, falls through to "=".
        If TypeOf asParams.Value Is String Then _
          asWheres.Add("[" & asParams.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & asParams.ParameterName) : Continue For
        ' Trim strips '@' from both ends of the name, so "@fldDryGoodActive" gives the bracketed
        ' column fldDryGoodActive. The untrimmed name stays as the placeholder that AddRange binds
        ' below.
        asWheres.Add("[" & asParams.ParameterName.Trim(New Char() {"@"}) & "] = " & asParams.ParameterName)
      Next

      ' Conditions are combined with AND only. For example, two parameters give "WHERE
      ' [fldSupplierCode] = @fldSupplierCode AND [fldDryGoodDescription] LIKE
      ' @fldDryGoodDescription".
      If asWheres.Count > 0 Then strSQL &= " WHERE " & Join(asWheres.ToArray(), " AND ")

      ' Passing stTransaction enlists the command in the caller's transaction, which SqlClient
      ' requires whenever the connection has a pending local transaction. Opening and closing the
      ' connection is left to the caller.
      Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        ' Thirty seconds is the command timeout used by every query in this class part.
        scCommand.CommandTimeout = 30

        ' The caller's SqlParameter objects themselves are attached to this command. AddRange
        ' rejects a parameter that already belongs to another command's collection.
        scCommand.Parameters.AddRange(aspParams)

        Using rdAdapter As New SqlClient.SqlDataAdapter(scCommand)
          ' Assigning to the function name sets the return value, and a new dataset on each call
          ' keeps results from accumulating across calls. The cast selects the Fill(DataSet,
          ' String) overload, which loads the rows into the "DryGoods" table.
          GetDataSetLike = New clsDsDryGoods
          rdAdapter.Fill(CType(GetDataSetLike, DataSet), "DryGoods")
        End Using
      End Using

    Catch exError As System.Threading.ThreadAbortException
      ' Thread aborts are rethrown unchanged, so the general handler below does not wrap them.
      Throw

    Catch exError As Exception
      ' Every other failure is rethrown as an ApplicationException: the '@' check above, SQL
      ' errors and timeouts. Its message carries the table name and the original message, and the
      ' original exception is kept as InnerException.
      Throw New ApplicationException("clsDbDryGoods.GetDataSet: Error retrieving data from table ""DryGoods"": " & exError.Message, exError)

    End Try

  End Function

  ''' <summary>
  ''' Uses the same parameter-driven filter as GetDataSetLike (LIKE for String values, "=" for
  ''' others) and appends an ORDER BY, so rows come back in the order given by
  ''' OrderByTerm(strOrderBy).
  ''' </summary>
  Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
  ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
    ByVal ParamArray aspParams() As SqlParameter) As clsDsDryGoods

    Try
      Dim strSQL As String
      Dim asWheres As New List(Of String)
      Dim asParams As SqlParameter

      strSQL = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel], [fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods]"

      For Each asParams In aspParams
        If Not asParams.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asParams.ParameterName)
        If TypeOf asParams.Value Is String Then _
          asWheres.Add("[" & asParams.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & asParams.ParameterName) : Continue For
        asWheres.Add("[" & asParams.ParameterName.Trim(New Char() {"@"}) & "] = " & asParams.ParameterName)
      Next

      If asWheres.Count > 0 Then strSQL &= " WHERE " & Join(asWheres.ToArray(), " AND ")
      ' ORDER BY is always appended, and after any WHERE clause as SQL requires. The term returned
      ' by OrderByTerm is concatenated into the command text, not bound as a parameter.
      strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

      Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        scCommand.CommandTimeout = 30

        scCommand.Parameters.AddRange(aspParams)

        Using rdAdapter As New SqlClient.SqlDataAdapter(scCommand)
          GetDataSetLikeSort = New clsDsDryGoods
          rdAdapter.Fill(CType(GetDataSetLikeSort, DataSet), "DryGoods")
        End Using
      End Using

    Catch exError As System.Threading.ThreadAbortException
      Throw

    Catch exError As Exception
      Throw New ApplicationException("clsDbDryGoods.GetDataSet: Error retrieving data from table ""DryGoods"": " & exError.Message, exError)

    End Try

  End Function

  ''' <summary>
  ''' Loads the DryGoods rows whose code equals strfldDryGoodCode exactly, within the caller's
  ''' transaction, into a new clsDsDryGoods. A code that matches nothing yields no rows rather than
  ''' an error.
  ''' </summary>
  Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
    ByVal strfldDryGoodCode As String) As clsDsDryGoods

    Try
      Dim strSQL As String

      strSQL = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel], [fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods] WHERE [fldDryGoodCode] = @fldDryGoodCode"

      Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        scCommand.CommandTimeout = 30

        ' AddWithValue infers the SQL type from the .NET String. Because the comparison is "=",
        ' wildcard characters in the code are matched literally.
        scCommand.Parameters.AddWithValue("@fldDryGoodCode", strfldDryGoodCode)

        Using rdAdapter As New SqlClient.SqlDataAdapter(scCommand)
          GetDataSet = New clsDsDryGoods
          rdAdapter.Fill(CType(GetDataSet, DataSet), "DryGoods")
        End Using
      End Using

    Catch exError As System.Threading.ThreadAbortException
      Throw

    Catch exError As Exception
      Throw New ApplicationException("clsDbDryGoods.GetDataSet: Error retrieving data from table ""DryGoods"": " & exError.Message, exError)

    End Try

  End Function

  ''' <summary>
  ''' Runs the same query as GetDataSet for a single code within the caller's transaction. Only the
  ''' method name in the error message differs.
  ''' </summary>
  Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
    ByVal strfldDryGoodCode As String) As clsDsDryGoods

    Try
      Dim strSQL As String

      strSQL = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel], [fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods] WHERE [fldDryGoodCode] = @fldDryGoodCode"

      Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        scCommand.CommandTimeout = 30

        scCommand.Parameters.AddWithValue("@fldDryGoodCode", strfldDryGoodCode)

        Using rdAdapter As New SqlClient.SqlDataAdapter(scCommand)
          GetRecord = New clsDsDryGoods
          rdAdapter.Fill(CType(GetRecord, DataSet), "DryGoods")
        End Using
      End Using

    Catch exError As System.Threading.ThreadAbortException
      Throw

    Catch exError As Exception
      Throw New ApplicationException("clsDbDryGoods.GetRecord: Error retrieving data from table ""DryGoods"": " & exError.Message, exError)

    End Try

  End Function

  ''' <summary>
  ''' Builds an equality-only filter joined by AND. Unlike GetRecordLike, a String value here is
  ''' compared with "=", so "Flour%" matches only text literally containing the percent sign.
  ''' </summary>
  Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
    ByVal ParamArray aspParams() As SqlParameter) As clsDsDryGoods

    Try
      Dim strSQL As String
      Dim asWheres As New List(Of String)
      Dim asParams As SqlParameter

      strSQL = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel], [fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods]"

      For Each asParams In aspParams
        If Not asParams.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asParams.ParameterName)
        asWheres.Add("[" & asParams.ParameterName.Trim(New Char() {"@"}) & "] = " & asParams.ParameterName)
      Next

      ' With no parameters there is no WHERE clause, and every row of the table is returned.
      If asWheres.Count > 0 Then strSQL &= " WHERE " & Join(asWheres.ToArray(), " AND ")

      Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        scCommand.CommandTimeout = 30

        scCommand.Parameters.AddRange(aspParams)

        Using rdAdapter As New SqlClient.SqlDataAdapter(scCommand)
          GetRecord = New clsDsDryGoods
          rdAdapter.Fill(CType(GetRecord, DataSet), "DryGoods")
        End Using
      End Using

    Catch exError As System.Threading.ThreadAbortException
      Throw

    Catch exError As Exception
      Throw New ApplicationException("clsDbDryGoods.GetRecord: Error retrieving data from table ""DryGoods"": " & exError.Message, exError)

    End Try

  End Function

  ''' <summary>
  ''' Builds the same LIKE/equality filter as GetDataSetLike and runs it within the caller's
  ''' transaction, returning a new clsDsDryGoods. String parameters match by pattern, and all others
  ''' by equality.
  ''' </summary>
  Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
    ByVal ParamArray aspParams() As SqlParameter) As clsDsDryGoods

    Try
      Dim strSQL As String
      Dim asWheres As New List(Of String)
      Dim asParams As SqlParameter

      strSQL = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel], [fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods]"

      For Each asParams In aspParams
        If Not asParams.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asParams.ParameterName)
        If TypeOf asParams.Value Is String Then _
          asWheres.Add("[" & asParams.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & asParams.ParameterName) : Continue For
        asWheres.Add("[" & asParams.ParameterName.Trim(New Char() {"@"}) & "] = " & asParams.ParameterName)
      Next

      If asWheres.Count > 0 Then strSQL &= " WHERE " & Join(asWheres.ToArray(), " AND ")

      Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        scCommand.CommandTimeout = 30

        scCommand.Parameters.AddRange(aspParams)

        Using rdAdapter As New SqlClient.SqlDataAdapter(scCommand)
          GetRecordLike = New clsDsDryGoods
          rdAdapter.Fill(CType(GetRecordLike, DataSet), "DryGoods")
        End Using
      End Using

    Catch exError As System.Threading.ThreadAbortException
      Throw

    Catch exError As Exception
      Throw New ApplicationException("clsDbDryGoods.GetRecord: Error retrieving data from table ""DryGoods"": " & exError.Message, exError)

    End Try

  End Function

  ''' <summary>
  ''' Loads every DryGoods row into the caller's dataset, with no transaction. The method opens its
  ''' own connection from Connection.PcsConnectionString.
  ''' </summary>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet)

    Try
      Dim strSQL As String

      strSQL = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel], [fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods]"

      ' The Using block disposes the connection even when Fill throws, so the explicit Close below
      ' runs only on success.
      Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()

        Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
          scCommand.CommandTimeout = 30

          Using rdAdapter As New SqlClient.SqlDataAdapter(scCommand)
            ' Fill adds rows to the caller's "DryGoods" table and creates that table if it is
            ' absent. Rows already present are kept, and if the table defines a primary key, rows
            ' with matching keys are updated instead of duplicated.
            rdAdapter.Fill(dsDataSet, "DryGoods")
          End Using
        End Using

        scConnection.Close()
      End Using

    Catch exError As System.Threading.ThreadAbortException
      Throw

    Catch exError As Exception
      Throw New ApplicationException("clsDbDryGoods.Fill: Error retrieving data from table ""DryGoods"": " & exError.Message, exError)

    End Try

  End Sub

  ''' <summary>
  ''' Loads the whole table like Fill(dsDataSet) over its own connection, ordered by
  ''' OrderByTerm(strOrderBy).
  ''' </summary>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)

    Try
      Dim strSQL As String

      ' Without a WHERE clause, the sort term is appended directly after the table name.
      strSQL = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel], [fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods] ORDER BY " & OrderByTerm(strOrderBy)

      Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()

        Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
          scCommand.CommandTimeout = 30

          Using rdAdapter As New SqlClient.SqlDataAdapter(scCommand)
            rdAdapter.Fill(dsDataSet, "DryGoods")
          End Using
        End Using

        scConnection.Close()
      End Using

    Catch exError As System.Threading.ThreadAbortException
      Throw

    Catch exError As Exception
      Throw New ApplicationException("clsDbDryGoods.Fill: Error retrieving data from table ""DryGoods"": " & exError.Message, exError)

    End Try

  End Sub

  ''' <summary>
  ''' Opens its own connection and turns every parameter into an equality condition joined by AND.
  ''' The resulting rows are added to the caller's dataset.
  ''' </summary>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)

    Try
      Dim strSQL As String
      Dim asWheres As New List(Of String)
      Dim asParams As SqlParameter

      strSQL = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel], [fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods]"

      For Each asParams In aspParams
        If Not asParams.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asParams.ParameterName)
        ' This method has no LIKE branch, so a String value such as "Flour%" is compared with "=".
        asWheres.Add("[" & asParams.ParameterName.Trim(New Char() {"@"}) & "] = " & asParams.ParameterName)
      Next

      ' An empty parameter array leaves the query unfiltered, and the whole table is loaded.
      If asWheres.Count > 0 Then strSQL &= " WHERE " & Join(asWheres.ToArray(), " AND ")

      Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()

        Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
          scCommand.CommandTimeout = 30

          scCommand.Parameters.AddRange(aspParams)

          Using rdAdapter As New SqlClient.SqlDataAdapter(scCommand)
            rdAdapter.Fill(dsDataSet, "DryGoods")
          End Using
        End Using

        scConnection.Close()
      End Using

    Catch exError As System.Threading.ThreadAbortException
      Throw

    Catch exError As Exception
      Throw New ApplicationException("clsDbDryGoods.Fill: Error retrieving data from table ""DryGoods"": " & exError.Message, exError)

    End Try

  End Sub

  ''' <summary>
  ''' Loads with equality parameters over its own connection and adds ordering. Any WHERE clause is
  ''' built first and ORDER BY is appended after it.
  ''' </summary>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)

    Try
      Dim strSQL As String
      Dim asWheres As New List(Of String)
      Dim asParams As SqlParameter

      strSQL = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel], [fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods]"

      For Each asParams In aspParams
        If Not asParams.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asParams.ParameterName)
        asWheres.Add("[" & asParams.ParameterName.Trim(New Char() {"@"}) & "] = " & asParams.ParameterName)
      Next

      If asWheres.Count > 0 Then strSQL &= " WHERE " & Join(asWheres.ToArray(), " AND ")
      ' The ORDER BY is added even when no parameters were given, so it then sorts the whole
      ' table.
      strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

      Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()

        Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
          scCommand.CommandTimeout = 30

          scCommand.Parameters.AddRange(aspParams)

          Using rdAdapter As New SqlClient.SqlDataAdapter(scCommand)
            rdAdapter.Fill(dsDataSet, "DryGoods")
          End Using
        End Using

        scConnection.Close()
      End Using

    Catch exError As System.Threading.ThreadAbortException
      Throw

    Catch exError As Exception
      Throw New ApplicationException("clsDbDryGoods.Fill: Error retrieving data from table ""DryGoods"": " & exError.Message, exError)

    End Try

  End Sub

  ''' <summary>
  ''' Opens its own connection and applies the GetDataSetLike filter: String parameters match with
  ''' LIKE and the rest with "=". The resulting rows are added to the caller's dataset.
  ''' </summary>
  Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)

    Try
      Dim strSQL As String
      Dim asWheres As New List(Of String)
      Dim asParams As SqlParameter

      strSQL = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel], [fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods]"

      For Each asParams In aspParams
        If Not asParams.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asParams.ParameterName)
        ' The caller supplies any wildcards. For example, value "Flour%" for
        ' "@fldDryGoodDescription" gives "[fldDryGoodDescription] LIKE @fldDryGoodDescription",
        ' which matches descriptions starting with Flour. A value with no wildcard, such as
        ' "Flour", behaves like an equality match.
        If TypeOf asParams.Value Is String Then _
          asWheres.Add("[" & asParams.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & asParams.ParameterName) : Continue For
        asWheres.Add("[" & asParams.ParameterName.Trim(New Char() {"@"}) & "] = " & asParams.ParameterName)
      Next

      If asWheres.Count > 0 Then strSQL &= " WHERE " & Join(asWheres.ToArray(), " AND ")

      Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()

        Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
          scCommand.CommandTimeout = 30

          scCommand.Parameters.AddRange(aspParams)

          Using rdAdapter As New SqlClient.SqlDataAdapter(scCommand)
            rdAdapter.Fill(dsDataSet, "DryGoods")
          End Using
        End Using

        scConnection.Close()
      End Using

    Catch exError As System.Threading.ThreadAbortException
      Throw

    Catch exError As Exception
      Throw New ApplicationException("clsDbDryGoods.Fill: Error retrieving data from table ""DryGoods"": " & exError.Message, exError)

    End Try

  End Sub

  ''' <summary>
  ''' Runs the LIKE/equality filter of FillLike over its own connection and adds the ordering from
  ''' OrderByTerm(strOrderBy).
  ''' </summary>
  Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)

    Try
      Dim strSQL As String
      Dim asWheres As New List(Of String)
      Dim asParams As SqlParameter

      strSQL = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel], [fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods]"

      For Each asParams In aspParams
        If Not asParams.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asParams.ParameterName)
        If TypeOf asParams.Value Is String Then _
          asWheres.Add("[" & asParams.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & asParams.ParameterName) : Continue For
        asWheres.Add("[" & asParams.ParameterName.Trim(New Char() {"@"}) & "] = " & asParams.ParameterName)
      Next

      If asWheres.Count > 0 Then strSQL &= " WHERE " & Join(asWheres.ToArray(), " AND ")
      ' ORDER BY follows the WHERE clause when one exists, and otherwise follows the table name.
      strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

      Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()

        Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
          scCommand.CommandTimeout = 30

          scCommand.Parameters.AddRange(aspParams)

          Using rdAdapter As New SqlClient.SqlDataAdapter(scCommand)
            rdAdapter.Fill(dsDataSet, "DryGoods")
          End Using
        End Using

        scConnection.Close()
      End Using

    Catch exError As System.Threading.ThreadAbortException
      Throw

    Catch exError As Exception
      Throw New ApplicationException("clsDbDryGoods.Fill: Error retrieving data from table ""DryGoods"": " & exError.Message, exError)

    End Try

  End Sub

  ''' <summary>
  ''' Loads the rows whose code equals strfldDryGoodCode into the caller's dataset over its own
  ''' connection. Repeated calls with different codes add each code's rows to the same "DryGoods"
  ''' table.
  ''' </summary>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal strfldDryGoodCode As String)

    Try
      Dim strSQL As String

      strSQL = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel], [fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods] WHERE [fldDryGoodCode] = @fldDryGoodCode"

      Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()

        Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
          scCommand.CommandTimeout = 30

          ' The code is bound as a parameter rather than concatenated into the text, and it is
          ' compared exactly.
          scCommand.Parameters.AddWithValue("@fldDryGoodCode", strfldDryGoodCode)

          Using rdAdapter As New SqlClient.SqlDataAdapter(scCommand)
            rdAdapter.Fill(dsDataSet, "DryGoods")
          End Using
        End Using

        scConnection.Close()
      End Using

    Catch exError As System.Threading.ThreadAbortException
      Throw

    Catch exError As Exception
      Throw New ApplicationException("clsDbDryGoods.Fill: Error retrieving data from table ""DryGoods"": " & exError.Message, exError)

    End Try

  End Sub

  ''' <summary>
  ''' Loads a single code over its own connection with an ORDER BY. The sort only affects the order
  ''' among rows that share that code.
  ''' </summary>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal strfldDryGoodCode As String)

    Try
      Dim strSQL As String

      ' The sort term is concatenated after the fixed WHERE clause, and only the code value is
      ' parameterized.
      strSQL = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel], [fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods] WHERE [fldDryGoodCode] = @fldDryGoodCode ORDER BY " & OrderByTerm(strOrderBy)

      Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()

        Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
          scCommand.CommandTimeout = 30

          scCommand.Parameters.AddWithValue("@fldDryGoodCode", strfldDryGoodCode)

          Using rdAdapter As New SqlClient.SqlDataAdapter(scCommand)
            rdAdapter.Fill(dsDataSet, "DryGoods")
          End Using
        End Using

        scConnection.Close()
      End Using

    Catch exError As System.Threading.ThreadAbortException
      Throw

    Catch exError As Exception
      Throw New ApplicationException("clsDbDryGoods.Fill: Error retrieving data from table ""DryGoods"": " & exError.Message, exError)

    End Try

  End Sub

  ''' <summary>
  ''' Loads every DryGoods row through a connection the caller owns. No transaction is passed, so
  ''' the connection must not have a pending local transaction. SqlDataAdapter.Fill opens a closed
  ''' connection itself and closes it afterwards, but leaves an already open connection open.
  ''' </summary>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection)

    Try
      Dim strSQL As String

      strSQL = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel], [fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods]"

      Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
        ' There is no Using block for the connection here, so disposing it remains the caller's
        ' responsibility.
        scCommand.CommandTimeout = 30

        Using rdAdapter As New SqlClient.SqlDataAdapter(scCommand)
          rdAdapter.Fill(dsDataSet, "DryGoods")
        End Using
      End Using

    Catch exError As System.Threading.ThreadAbortException
      Throw

    Catch exError As Exception
      Throw New ApplicationException("clsDbDryGoods.Fill: Error retrieving data from table ""DryGoods"": " & exError.Message, exError)

    End Try

  End Sub
End Class
