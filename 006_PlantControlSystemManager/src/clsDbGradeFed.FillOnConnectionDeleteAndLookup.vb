Option Explicit On
Partial Friend NotInheritable Class clsDbGradeFed

  ' DB Fill method with parameters, LIKE matching and sorting
  Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

    ' Each SqlParameter passed in is added to this command's parameter collection, and a parameter
    ' can belong to only one collection at a time, so callers need fresh parameter objects on
    ' every call.
    Try

      ' Form select statement
      Dim strSelect As String
      Dim aspParam As SqlClient.SqlParameter
      Dim astrConditions As New List(Of String)


      strSelect = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] " & _
                  "FROM [GradeFed]"

      ' Analyse sql parameters
      For Each aspParam In aspParams
        ' The parameter name doubles as the column name, so it must start with "@". One bad name
        ' stops the whole query before anything is sent.
        If Not aspParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
        Else
          ' Only String values get LIKE, so % and _ in the value act as wildcards: "A%" matches
          ' every code that starts with A. Values of any other type are compared with "=".
          If TypeOf (aspParam.Value) Is String Then
            ' Trim strips every leading and trailing "@", so "@fldGradeFedCode" gives
            ' [fldGradeFedCode] LIKE @fldGradeFedCode.
            astrConditions.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
          Else
            astrConditions.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
          End If
        End If
      Next aspParam

      If astrConditions.Count > 0 Then
        ' Conditions are joined with AND. With no parameters there is no WHERE clause, and every
        ' row is loaded.
        strSelect &= " WHERE " & Join(astrConditions.ToArray, " AND ")
      End If
      ' strOrderBy is appended as SQL text without change, so it must be a valid sort list such as
      ' "[fldGradeFedDescription] DESC".
      strSelect &= " ORDER BY " & OrderByTerm(strOrderBy)


      ' Create command object
      Using scmSelect As New SqlClient.SqlCommand(strSelect, scConnection)

        ' Set timeout to 30s
        scmSelect.CommandTimeout = 30

        ' Add the parameters.
        scmSelect.Parameters.AddRange(aspParams)


        ' Create DataAdapater and load dataset
        Using daAdapter As New SqlClient.SqlDataAdapter(scmSelect)
          ' Rows go into the dataset's "GradeFed" table, which Fill creates if it is absent, and
          ' rows already there are not cleared first. Fill opens a closed connection itself and
          ' closes it again afterwards.
          daAdapter.Fill(dsDataSet, "GradeFed")
        End Using
      End Using

    Catch exp As System.Threading.ThreadAbortException
      ' The abort is rethrown as is, so it is not wrapped in the ApplicationException below.
      Throw

    Catch Exception As Exception

      ' Throw Data Access Exception
      Throw New ApplicationException("clsDbGradeFed.Fill: Error retrieving data from " & _
            "table ""GradeFed"": " & Exception.Message, Exception)

    End Try

  End Sub

  ' DB Fill method
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal strfldGradeFedCode As String)

    Try

      ' Form select statement
      Dim strSelect As String

      ' This is an exact match on the code. A code with no row loads nothing and raises no error.
      strSelect = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] " & _
                  "FROM [GradeFed] " & _
                  "WHERE [fldGradeFedCode] = @fldGradeFedCode"

      ' Create command object
      Using scmSelect As New SqlClient.SqlCommand(strSelect, scConnection)

        ' Set timeout to 30s
        scmSelect.CommandTimeout = 30

        ' Add the parameters.
        scmSelect.Parameters.AddWithValue("@fldGradeFedCode", strfldGradeFedCode)


        ' Create DataAdapater and load dataset
        Using daAdapter As New SqlClient.SqlDataAdapter(scmSelect)
          daAdapter.Fill(dsDataSet, "GradeFed")
        End Using
      End Using

    Catch exp As System.Threading.ThreadAbortException
      Throw

    Catch Exception As Exception

      ' Throw Data Access Exception
      Throw New ApplicationException("clsDbGradeFed.Fill: Error retrieving data from " & _
            "table ""GradeFed"": " & Exception.Message, Exception)

    End Try

  End Sub

  ' DB Fill method with sorting
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal strfldGradeFedCode As String)

    Try

      ' Form select statement
      Dim strSelect As String

      ' This is an exact match on the code. strOrderBy is appended as SQL text and must be a valid
      ' sort list.
      strSelect = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] " & _
                  "FROM [GradeFed] " & _
                  "WHERE [fldGradeFedCode] = @fldGradeFedCode " & _
                  "ORDER BY " & OrderByTerm(strOrderBy)

      ' Create command object
      Using scmSelect As New SqlClient.SqlCommand(strSelect, scConnection)

        ' Set timeout to 30s
        scmSelect.CommandTimeout = 30

        ' Add the parameters.
        scmSelect.Parameters.AddWithValue("@fldGradeFedCode", strfldGradeFedCode)


        ' Create DataAdapater and load dataset
        Using daAdapter As New SqlClient.SqlDataAdapter(scmSelect)
          daAdapter.Fill(dsDataSet, "GradeFed")
        End Using
      End Using

    Catch exp As System.Threading.ThreadAbortException
      Throw

    Catch Exception As Exception

      ' Throw Data Access Exception
      Throw New ApplicationException("clsDbGradeFed.Fill: Error retrieving data from " & _
            "table ""GradeFed"": " & Exception.Message, Exception)

    End Try

  End Sub

  ' DB Fill method
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)

    Try

      ' Form select statement
      Dim strSelect As String

      ' There is no WHERE clause, so the whole table is loaded. When the connection has a pending
      ' transaction, the command must carry that same transaction, or SqlCommand refuses to run.
      strSelect = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] " & _
                  "FROM [GradeFed]"

      ' Create command object
      Using scmSelect As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)

        ' Set timeout to 30s
        scmSelect.CommandTimeout = 30

        ' Create DataAdapater and load dataset
        Using daAdapter As New SqlClient.SqlDataAdapter(scmSelect)
          daAdapter.Fill(dsDataSet, "GradeFed")
        End Using
      End Using

    Catch exp As System.Threading.ThreadAbortException
      Throw

    Catch Exception As Exception

      ' Throw Data Access Exception
      Throw New ApplicationException("clsDbGradeFed.Fill: Error retrieving data from " & _
            "table ""GradeFed"": " & Exception.Message, Exception)

    End Try

  End Sub

  ' DB Fill method with sorting
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)

    Try

      ' Form select statement
      Dim strSelect As String

      ' The whole table is loaded, sorted by strOrderBy as given. stTransaction must be the
      ' connection's pending transaction, if it has one.
      strSelect = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] " & _
                  "FROM [GradeFed] " & _
                  "ORDER BY " & OrderByTerm(strOrderBy)

      ' Create command object
      Using scmSelect As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)

        ' Set timeout to 30s
        scmSelect.CommandTimeout = 30

        ' Create DataAdapater and load dataset
        Using daAdapter As New SqlClient.SqlDataAdapter(scmSelect)
          daAdapter.Fill(dsDataSet, "GradeFed")
        End Using
      End Using

    Catch exp As System.Threading.ThreadAbortException
      Throw

    Catch Exception As Exception

      ' Throw Data Access Exception
      Throw New ApplicationException("clsDbGradeFed.Fill: Error retrieving data from " & _
            "table ""GradeFed"": " & Exception.Message, Exception)

    End Try

  End Sub

  ' DB Fill method with parameters
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

    Try

      ' Form select statement
      Dim strSelect As String
      Dim aspParam As SqlClient.SqlParameter
      Dim astrConditions As New List(Of String)


      strSelect = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] " & _
                  "FROM [GradeFed]"

      ' Analyse sql parameters
      For Each aspParam In aspParams
        If Not aspParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
        Else
          ' Every value here is compared with "=", including strings, so a value containing %
          ' matches only that literal text.
          astrConditions.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
        End If
      Next aspParam

      If astrConditions.Count > 0 Then
        ' With no parameters there is no WHERE clause, and the whole table is loaded.
        strSelect &= " WHERE " & Join(astrConditions.ToArray, " AND ")
      End If


      ' Create command object
      Using scmSelect As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)

        ' Set timeout to 30s
        scmSelect.CommandTimeout = 30

        ' Add the parameters.
        scmSelect.Parameters.AddRange(aspParams)


        ' Create DataAdapater and load dataset
        Using daAdapter As New SqlClient.SqlDataAdapter(scmSelect)
          daAdapter.Fill(dsDataSet, "GradeFed")
        End Using
      End Using

    Catch exp As System.Threading.ThreadAbortException
      Throw

    Catch Exception As Exception

      ' Throw Data Access Exception
      Throw New ApplicationException("clsDbGradeFed.Fill: Error retrieving data from " & _
            "table ""GradeFed"": " & Exception.Message, Exception)

    End Try

  End Sub

  ' DB Fill method with parameters and sorting
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

    Try

      ' Form select statement
      Dim strSelect As String
      Dim aspParam As SqlClient.SqlParameter
      Dim astrConditions As New List(Of String)


      strSelect = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] " & _
                  "FROM [GradeFed]"

      ' Analyse sql parameters
      For Each aspParam In aspParams
        If Not aspParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
        Else
          ' Every value is compared with "=". Use FillLikeSort for pattern matching on strings.
          astrConditions.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
        End If
      Next aspParam

      If astrConditions.Count > 0 Then
        strSelect &= " WHERE " & Join(astrConditions.ToArray, " AND ")
      End If
      ' ORDER BY always follows the optional WHERE, so the statement stays valid with or without
      ' conditions.
      strSelect &= " ORDER BY " & OrderByTerm(strOrderBy)

      ' Create command object
      Using scmSelect As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)

        ' Set timeout to 30s
        scmSelect.CommandTimeout = 30

        ' Add the parameters.
        scmSelect.Parameters.AddRange(aspParams)


        ' Create DataAdapater and load dataset
        Using daAdapter As New SqlClient.SqlDataAdapter(scmSelect)
          daAdapter.Fill(dsDataSet, "GradeFed")
        End Using
      End Using

    Catch exp As System.Threading.ThreadAbortException
      Throw

    Catch Exception As Exception

      ' Throw Data Access Exception
      Throw New ApplicationException("clsDbGradeFed.Fill: Error retrieving data from " & _
            "table ""GradeFed"": " & Exception.Message, Exception)

    End Try

  End Sub

  ' DB Fill method with parameters and LIKE matching
  Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

    Try

      ' Form select statement
      Dim strSelect As String
      Dim aspParam As SqlClient.SqlParameter
      Dim astrConditions As New List(Of String)


      strSelect = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] " & _
                  "FROM [GradeFed]"

      ' Analyse sql parameters
      For Each aspParam In aspParams
        If Not aspParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
        Else
          ' String values use LIKE and all other types use "=", the same as in the overload
          ' without a transaction.
          If TypeOf (aspParam.Value) Is String Then
            astrConditions.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
          Else
            astrConditions.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
          End If
        End If
      Next aspParam

      If astrConditions.Count > 0 Then
        strSelect &= " WHERE " & Join(astrConditions.ToArray, " AND ")
      End If


      ' Create command object
      Using scmSelect As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)

        ' Set timeout to 30s
        scmSelect.CommandTimeout = 30

        ' Add the parameters.
        scmSelect.Parameters.AddRange(aspParams)


        ' Create DataAdapater and load dataset
        Using daAdapter As New SqlClient.SqlDataAdapter(scmSelect)
          daAdapter.Fill(dsDataSet, "GradeFed")
        End Using
      End Using

    Catch exp As System.Threading.ThreadAbortException
      Throw

    Catch Exception As Exception

      ' Throw Data Access Exception
      Throw New ApplicationException("clsDbGradeFed.Fill: Error retrieving data from " & _
            "table ""GradeFed"": " & Exception.Message, Exception)

    End Try

  End Sub

  ' DB Fill method with parameters, LIKE matching and sorting
  Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

    Try

      ' Form select statement
      Dim strSelect As String
      Dim aspParam As SqlClient.SqlParameter
      Dim astrConditions As New List(Of String)


      strSelect = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] " & _
                  "FROM [GradeFed]"

      ' Analyse sql parameters
      For Each aspParam In aspParams
        If Not aspParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
        Else
          If TypeOf (aspParam.Value) Is String Then
            astrConditions.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
          Else
            astrConditions.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
          End If
        End If
      Next aspParam

      If astrConditions.Count > 0 Then
        strSelect &= " WHERE " & Join(astrConditions.ToArray, " AND ")
      End If
      strSelect &= " ORDER BY " & OrderByTerm(strOrderBy)

      ' Create command object
      Using scmSelect As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)

        ' Set timeout to 30s
        scmSelect.CommandTimeout = 30

        ' Add the parameters.
        scmSelect.Parameters.AddRange(aspParams)


        ' Create DataAdapater and load dataset
        Using daAdapter As New SqlClient.SqlDataAdapter(scmSelect)
          daAdapter.Fill(dsDataSet, "GradeFed")
        End Using
      End Using

    Catch exp As System.Threading.ThreadAbortException
      Throw

    Catch Exception As Exception

      ' Throw Data Access Exception
      Throw New ApplicationException("clsDbGradeFed.Fill: Error retrieving data from " & _
            "table ""GradeFed"": " & Exception.Message, Exception)

    End Try

  End Sub

  ' DB Fill method
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal strfldGradeFedCode As String)

    Try

      ' Form select statement
      Dim strSelect As String

      ' Exact match on the code, run inside stTransaction so that rows changed but not yet
      ' committed in that transaction are seen.
      strSelect = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] " & _
                  "FROM [GradeFed] " & _
                  "WHERE [fldGradeFedCode] = @fldGradeFedCode"

      ' Create command object
      Using scmSelect As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)

        ' Set timeout to 30s
        scmSelect.CommandTimeout = 30

        ' Add the parameters.
        scmSelect.Parameters.AddWithValue("@fldGradeFedCode", strfldGradeFedCode)


        ' Create DataAdapater and load dataset
        Using daAdapter As New SqlClient.SqlDataAdapter(scmSelect)
          daAdapter.Fill(dsDataSet, "GradeFed")
        End Using
      End Using

    Catch exp As System.Threading.ThreadAbortException
      Throw

    Catch Exception As Exception

      ' Throw Data Access Exception
      Throw New ApplicationException("clsDbGradeFed.Fill: Error retrieving data from " & _
            "table ""GradeFed"": " & Exception.Message, Exception)

    End Try

  End Sub

  ' DB Delete method
  Friend Shared Sub Delete(ByVal strfldGradeFedCode As String)

    Try

      ' Form delete statement
      Dim strDelete As String

      strDelete = "DELETE FROM [GradeFed] " & _
                  "WHERE [fldGradeFedCode] = @fldGradeFedCode"

      ' A new connection is opened and closed here, so this delete commits on its own and is not
      ' part of any transaction the caller holds.
      Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)

        ' Open the database connection
        scConnection.Open()

        ' Create command object
        Using scmDelete As New SqlClient.SqlCommand(strDelete, scConnection)

          ' Set timeout to 30s
          scmDelete.CommandTimeout = 30

          ' Add the parameters.
          scmDelete.Parameters.AddWithValue("@fldGradeFedCode", strfldGradeFedCode)


          ' Finally execute the command
          scmDelete.ExecuteNonQuery()

        End Using

        ' Close the database connection
        scConnection.Close()

      End Using
    Catch exp As System.Threading.ThreadAbortException
      Throw

    Catch Exception As Exception

      ' Throw Data Access Exception
      Throw New ApplicationException("clsDbGradeFed.Delete: Error deleting data from " & _
            "table ""GradeFed"": " & Exception.Message, Exception)

    End Try

  End Sub

  ' DB Delete method
  Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlClient.SqlParameter)

    Try

      ' Form delete statement
      Dim strDelete As String
      Dim aspParam As SqlClient.SqlParameter
      Dim astrConditions As New List(Of String)


      ' With no parameters no WHERE clause is added, and every row in GradeFed is deleted.
      strDelete = "DELETE FROM [GradeFed]"

      Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)

        ' Open the database connection
        scConnection.Open()

        ' Analyse sql parameters
        For Each aspParam In aspParams
          ' A bad name throws after the connection is open. The Using block still closes it.
          If Not aspParam.ParameterName.StartsWith("@") Then
            Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
          Else
            astrConditions.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
          End If
        Next aspParam

        If astrConditions.Count > 0 Then
          ' Conditions are joined with AND, and every value is compared with "=", strings
          ' included.
          strDelete &= " WHERE " & Join(astrConditions.ToArray, " AND ")
        End If


        ' Create command object
        Using scmDelete As New SqlClient.SqlCommand(strDelete, scConnection)

          ' Set timeout to 30s
          scmDelete.CommandTimeout = 30

          ' Add the parameters.
          scmDelete.Parameters.AddRange(aspParams)


          ' Finally execute the command
          scmDelete.ExecuteNonQuery()

        End Using

        ' Close the database connection
        scConnection.Close()

      End Using
    Catch exp As System.Threading.ThreadAbortException
      Throw

    Catch Exception As Exception

      ' Throw Data Access Exception
      Throw New ApplicationException("clsDbGradeFed.Delete: Error deleting data from " & _
            "table ""GradeFed"": " & Exception.Message, Exception)

    End Try

  End Sub

  ' DB Delete method with Connection support
  Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal strfldGradeFedCode As String)

    Try

      ' Form delete statement
      Dim strDelete As String

      ' The caller's connection must already be open, because ExecuteNonQuery does not open it. A
      ' code with no row deletes nothing and raises no error.
      strDelete = "DELETE FROM [GradeFed] " & _
                  "WHERE [fldGradeFedCode] = @fldGradeFedCode"

      ' Create command object
      Using scmDelete As New SqlClient.SqlCommand(strDelete, scConnection)

        ' Set timeout to 30s
        scmDelete.CommandTimeout = 30

        ' Add the parameters.
        scmDelete.Parameters.AddWithValue("@fldGradeFedCode", strfldGradeFedCode)


        ' Finally execute the command
        scmDelete.ExecuteNonQuery()

      End Using

    Catch exp As System.Threading.ThreadAbortException
      Throw

    Catch Exception As Exception

      ' Throw Data Access Exception
      Throw New ApplicationException("clsDbGradeFed.Delete: Error deleting data from " & _
            "table ""GradeFed"": " & Exception.Message, Exception)

    End Try

  End Sub

  ' DB Delete method with Connection support
  Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

    Try

      ' Form delete statement
      Dim strDelete As String
      Dim aspParam As SqlClient.SqlParameter
      Dim astrConditions As New List(Of String)


      ' With no parameters no WHERE clause is added, and every row in GradeFed is deleted. The
      ' connection must already be open.
      strDelete = "DELETE FROM [GradeFed]"

      ' Analyse sql parameters
      For Each aspParam In aspParams
        If Not aspParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
        Else
          astrConditions.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
        End If
      Next aspParam

      If astrConditions.Count > 0 Then
        strDelete &= " WHERE " & Join(astrConditions.ToArray, " AND ")
      End If


      ' Create command object
      Using scmDelete As New SqlClient.SqlCommand(strDelete, scConnection)

        ' Set timeout to 30s
        scmDelete.CommandTimeout = 30

        ' Add the parameters.
        scmDelete.Parameters.AddRange(aspParams)


        ' Finally execute the command
        scmDelete.ExecuteNonQuery()

      End Using

    Catch exp As System.Threading.ThreadAbortException
      Throw

    Catch Exception As Exception

      ' Throw Data Access Exception
      Throw New ApplicationException("clsDbGradeFed.Delete: Error deleting data from " & _
            "table ""GradeFed"": " & Exception.Message, Exception)

    End Try

  End Sub

  ' DB Delete method with Connection and Transaction support
  Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal strfldGradeFedCode As String)

    Try

      ' Form delete statement
      Dim strDelete As String

      ' stTransaction must be the pending transaction of scConnection. The delete stays
      ' uncommitted until the caller commits it.
      strDelete = "DELETE FROM [GradeFed] " & _
                  "WHERE [fldGradeFedCode] = @fldGradeFedCode"

      ' Create command object
      Using scmDelete As New SqlClient.SqlCommand(strDelete, scConnection, stTransaction)

        ' Set timeout to 30s
        scmDelete.CommandTimeout = 30

        ' Add the parameters.
        scmDelete.Parameters.AddWithValue("@fldGradeFedCode", strfldGradeFedCode)


        ' Finally execute the command
        scmDelete.ExecuteNonQuery()

      End Using

    Catch exp As System.Threading.ThreadAbortException
      Throw

    Catch Exception As Exception

      ' Throw Data Access Exception
      Throw New ApplicationException("clsDbGradeFed.Delete: Error deleting data from " & _
            "table ""GradeFed"": " & Exception.Message, Exception)

    End Try

  End Sub

  ' DB Delete method with Connection and Transaction support
  Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

    Try

      ' Form delete statement
      Dim strDelete As String
      Dim aspParam As SqlClient.SqlParameter
      Dim astrConditions As New List(Of String)


      ' With no parameters every row in GradeFed is deleted, inside stTransaction, so a rollback
      ' undoes it.
      strDelete = "DELETE FROM [GradeFed]"

      ' Analyse sql parameters
      For Each aspParam In aspParams
        If Not aspParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
        Else
          astrConditions.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
        End If
      Next aspParam

      If astrConditions.Count > 0 Then
        strDelete &= " WHERE " & Join(astrConditions.ToArray, " AND ")
      End If


      ' Create command object
      Using scmDelete As New SqlClient.SqlCommand(strDelete, scConnection, stTransaction)

        ' Set timeout to 30s
        scmDelete.CommandTimeout = 30

        ' Add the parameters.
        scmDelete.Parameters.AddRange(aspParams)


        ' Finally execute the command
        scmDelete.ExecuteNonQuery()

      End Using

    Catch exp As System.Threading.ThreadAbortException
      Throw

    Catch Exception As Exception

      ' Throw Data Access Exception
      Throw New ApplicationException("clsDbGradeFed.Delete: Error deleting data from " & _
            "table ""GradeFed"": " & Exception.Message, Exception)

    End Try

  End Sub

  ' Method to lookup a record in a datatable
  Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtGradeFed, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrGradeFed

    ' This builds a DataTable.Select filter expression instead of SQL, so values are written into
    ' the text as literals, not sent as parameters.
    Dim astrWhere As New List(Of String)
    Dim drRow As clsDrGradeFed

    Try

      Dim aspParam As SqlClient.SqlParameter
      Dim adrRows() As clsDrGradeFed


      ' Analyse sql parameters
      For Each aspParam In aspParams
        ' The name without its single leading "@" is the column name, so "@fldGradeFedActive"
        ' filters on fldGradeFedActive.
        If Not aspParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
        Else
          ' String is tested before IsNumeric because IsNumeric also accepts numeric strings such
          ' as "12". With the order swapped, that value would be written unquoted and compared as
          ' a number.
          If TypeOf (aspParam.Value) Is String Then
            ' Strings are quoted for the filter syntax, with embedded single quotes doubled: a'b
            ' becomes 'a''b'.
            astrWhere.Add(aspParam.ParameterName.Substring(1) & " = '" & CType(aspParam.Value, String).Replace("'", "''") & "'")
          ElseIf TypeOf (aspParam.Value) Is Boolean Then
            ' CStr gives True or False, which the filter syntax reads as Boolean literals.
            astrWhere.Add(aspParam.ParameterName.Substring(1) & " = " & CStr(CBool(aspParam.Value)))
          ElseIf TypeOf (aspParam.Value) Is DateTime Then
            astrWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, _
                          aspParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", aspParam.Value))
          ElseIf IsNumeric(aspParam.Value) Then
            ' The invariant format always writes "." as the decimal separator, whatever the thread
            ' culture, so 2.5 stays 2.5 and not 2,5.
            astrWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, _
                          aspParam.ParameterName.Substring(1) & " = {0}", aspParam.Value))
          ElseIf TypeOf (aspParam.Value) Is Guid Then
            ' A Guid is written as quoted text in its standard hyphenated form.
            astrWhere.Add(aspParam.ParameterName.Substring(1) & " = '" & aspParam.Value.ToString() & "'")
          Else
            ' Any type not handled above stops the lookup instead of producing a filter it cannot
            ' express.
            Throw New ApplicationException("Cannot select by data type '" & aspParam.Value.GetType.ToString() & "' on field [" & aspParam.ParameterName.Substring(1) & "]")
          End If
        End If
      Next aspParam


      ' With no parameters the joined filter is empty, and Select with an empty filter returns
      ' every row, so the first row of the table comes back.
      adrRows = dtTable.Select(String.Join(" AND ", astrWhere.ToArray()))
      If adrRows Is Nothing OrElse adrRows.Length = 0 Then
        ' No match returns Nothing rather than throwing, so callers must test the result.
        Return Nothing
      Else
        ' Only the first matching row is returned. Any further matches are ignored.
        drRow = adrRows(0)
      End If

    Catch exp As System.Threading.ThreadAbortException
      ' The abort is rethrown as is, so it is not wrapped in the ApplicationException below.
      Throw

    Catch Exception As System.Exception

      ' Error was thrown. Throw an ApplicationException...
      Throw New ApplicationException("clsDbGradeFed.LookupDataRowFromTable: Error filtering data in " & _
                                     "table ""GradeFed"": " & Exception.Message, Exception)

    End Try

    Return drRow

  End Function

End Class
