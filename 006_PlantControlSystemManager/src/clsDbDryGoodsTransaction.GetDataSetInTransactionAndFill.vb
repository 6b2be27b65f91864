Imports System
Imports System.Linq
Imports System.Collections.Generic
Imports System.Windows.Forms
Imports System.Data
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbDryGoodsTransaction

#Region "GetDataSet"

  ''' <summary>
  ''' Retrieves data from table and fills a DataSet.
  ''' </summary>
  ''' <param name="scConnection">Connection to the database</param>
  ''' <param name="stTransaction">Transaction</param>
  ''' <param name="aspParams">Parameters to specify which rows in table to retrieve data from</param>
  ''' <returns>A filled clsDsDryGoodsTransaction object</returns>
  ''' <remarks>
  ''' <para>Created by:  PCS Utilities</para>
  ''' <para>Created date: 2010-05-10</para>
  ''' <para>Comparison is done by LIKE</para>
  ''' </remarks>
  Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsDryGoodsTransaction
    ' Returns a new data set holding every row that matches all parameters. No match gives an
    ' empty result, not Nothing, because every failure path throws. The SqlParameter objects are
    ' attached to this call's command and stay attached, so each call needs its own parameter
    ' instances.
    Dim dsRet As clsDsDryGoodsTransaction
    Try
      ' Build select statement
      Dim strSql As String
      ' The caller owns the connection and transaction. If the connection has a pending local
      ' transaction, stTransaction must be that transaction. SqlDataAdapter.Fill opens a closed
      ' connection itself and closes it again afterwards.
      Dim spParam As SqlParameter
      Dim lstParams As New List(Of String)

      ' The table name later given to Fill must stay "DryGoodsTransaction" so the rows land in the
      ' data set table of that name.
      strSql = "SELECT " & _
        "[fldDryGoodTransactionID], " & _
        "[fldDryGoodCode], " & _
        "[fldOperatorCode], " & _
        "[fldDryGoodTransactionDateTime], " & _
        "[fldDryGoodTransactionQty], " & _
        "[fldDryGoodTransactionWeight], " & _
        "[fldDryGoodTransactionInOut], " & _
        "[fldDryGoodsTransactionOrderNo] " & _
        "FROM [DryGoodsTransaction]"

      ' Add parameters to SQL
      For Each spParam In aspParams
        ' The column name is taken from the parameter name, so the leading '@' is required. For
        ' example, "@fldDryGoodCode" becomes "[fldDryGoodCode] LIKE @fldDryGoodCode". This
        ' exception is raised inside the Try, so the caller receives it wrapped in the outer
        ' ApplicationException.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' Only String values are compared with LIKE, so % and _ in them act as wildcards. For
        ' example, "AB%" matches every code starting with AB, and "A_1" matches "AB1". Values of
        ' any other type, DBNull included, are compared with "=".
        If TypeOf spParam.Value Is String Then
          lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
        Else
          lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next
      ' With no parameters no WHERE clause is added and the whole table is returned. Conditions
      ' are joined with AND, so each extra parameter narrows the result.
      If lstParams.Count > 0 Then
        strSql &= " WHERE " & Join(lstParams.ToArray, " AND ")
      End If

      ' Create command object with select statement and parameters
      Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)
        'Set command options
        cmdSelect.CommandTimeout = 30

        'Add parameters to command
        cmdSelect.Parameters.AddRange(aspParams)

        ' Create data adapter with command object
        Using daSelect As New SqlDataAdapter(cmdSelect)
          ' Create DataSet
          dsRet = New clsDsDryGoodsTransaction
          ' Fill DataSet with data
          daSelect.Fill(dsRet, "DryGoodsTransaction")
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      ' Rethrown unchanged so that a thread abort is not reported as a data error by the wrapping
      ' below.
      Throw
    Catch ex As Exception
      ' Every other failure reaches the caller as ApplicationException with the original in
      ' InnerException. This includes an unknown column name, a wrong value type and exceeding the
      ' 30 second timeout. The message names GetDataSet for all three GetDataSet variants.
      Throw New ApplicationException("clsDbDryGoodsTransaction.GetDataSet: Error retrieving data from table ""DryGoodsTransaction"": " & ex.Message, ex)
    End Try
    ' Reached only when the fill completed.
    Return dsRet
  End Function

  ''' <summary>
  ''' Retrieves data from table and fills a DataSet.
  ''' </summary>
  ''' <param name="strOrderBy">Content of the ORDER BY clause</param>
  ''' <param name="scConnection">Connection to the database</param>
  ''' <param name="stTransaction">Transaction</param>
  ''' <param name="aspParams">Parameters to specify which rows in table to retrieve data from</param>
  ''' <returns>A filled clsDsDryGoodsTransaction object</returns>
  ''' <remarks>
  ''' <para>Created by:  PCS Utilities</para>
  ''' <para>Created date: 2010-05-10</para>
  ''' <para>Comparison is done by LIKE</para>
  ''' </remarks>
  Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsDryGoodsTransaction
    ' Works like GetDataSetLike, and additionally appends strOrderBy verbatim as SQL text, for
    ' example "[fldDryGoodTransactionDateTime] DESC".
    Dim dsRet As clsDsDryGoodsTransaction
    Try
      ' Build select statement
      Dim strSql As String
      Dim spParam As SqlParameter
      Dim lstParams As New List(Of String)
      strSql = "SELECT " & _
        "[fldDryGoodTransactionID], " & _
        "[fldDryGoodCode], " & _
        "[fldOperatorCode], " & _
        "[fldDryGoodTransactionDateTime], " & _
        "[fldDryGoodTransactionQty], " & _
        "[fldDryGoodTransactionWeight], " & _
        "[fldDryGoodTransactionInOut], " & _
        "[fldDryGoodsTransactionOrderNo] " & _
        "FROM [DryGoodsTransaction]"

      ' Add parameters to SQL
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        If TypeOf spParam.Value Is String Then
          lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
        Else
          lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next
      ' The WHERE clause has to be complete before ORDER BY is appended, because SQL requires
      ' WHERE to come first.
      If lstParams.Count > 0 Then
        strSql &= " WHERE " & Join(lstParams.ToArray, " AND ")
      End If

      ' Add ORDER BY clause to select statement
      strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

      ' Create command object with select statement and parameters
      Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)
        'Set command options
        cmdSelect.CommandTimeout = 30

        'Add parameters to command
        cmdSelect.Parameters.AddRange(aspParams)

        ' Create data adapter with command object
        Using daSelect As New SqlDataAdapter(cmdSelect)
          ' Create DataSet
          dsRet = New clsDsDryGoodsTransaction
          ' Fill DataSet with data
          daSelect.Fill(dsRet, "DryGoodsTransaction")
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbDryGoodsTransaction.GetDataSet: Error retrieving data from table ""DryGoodsTransaction"": " & ex.Message, ex)
    End Try
    Return dsRet
  End Function

  ''' <summary>
  ''' Retrieves data from table and fills a DataSet.
  ''' </summary>
  ''' <param name="scConnection">Connection to the database</param>
  ''' <param name="stTransaction">Transaction</param>
  ''' <param name="lngfldDryGoodTransactionID"></param>
  ''' <returns>A filled clsDsDryGoodsTransaction object</returns>
  ''' <remarks>
  ''' <para>Created by:  PCS Utilities</para>
  ''' <para>Created date: 2010-05-10</para>
  ''' </remarks>
  Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction,  ByVal lngfldDryGoodTransactionID As Long) As clsDsDryGoodsTransaction
    ' Looks up transactions by id on the caller's connection and transaction. An id with no row
    ' gives an empty table, not an error.
    Dim dsRet As clsDsDryGoodsTransaction
    Try
      ' Build select statement
      Dim strSql As String
      ' The Long id is passed with AddWithValue, so it is sent as a bigint parameter.
      strSql = "SELECT " & _
        "[fldDryGoodTransactionID], " & _
        "[fldDryGoodCode], " & _
        "[fldOperatorCode], " & _
        "[fldDryGoodTransactionDateTime], " & _
        "[fldDryGoodTransactionQty], " & _
        "[fldDryGoodTransactionWeight], " & _
        "[fldDryGoodTransactionInOut], " & _
        "[fldDryGoodsTransactionOrderNo] " & _
        "FROM [DryGoodsTransaction] WHERE [fldDryGoodTransactionID] = @fldDryGoodTransactionID"

      ' Create command object with select statement and parameters
      Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)
        'Set command options
        cmdSelect.CommandTimeout = 30

        'Add parameters to command
        cmdSelect.Parameters.AddWithValue("@fldDryGoodTransactionID", lngfldDryGoodTransactionID)

        ' Create data adapter with command object
        Using daSelect As New SqlDataAdapter(cmdSelect)
          ' Create DataSet
          dsRet = New clsDsDryGoodsTransaction
          ' Fill DataSet with data
          daSelect.Fill(dsRet, "DryGoodsTransaction")
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbDryGoodsTransaction.GetDataSet: Error retrieving data from table ""DryGoodsTransaction"": " & ex.Message, ex)
    End Try
    Return dsRet
  End Function


#End Region

#Region "GetRecord"

  ''' <summary>
  ''' Returns record from table where specified fields matches.
  ''' </summary>
  ''' <param name="scConnection">Connection to the database</param>
  ''' <param name="stTransaction">Transaction</param>
  ''' <param name="lngfldDryGoodTransactionID"></param>
  ''' <returns>A filled clsDsDryGoodsTransaction object with the record</returns>
  ''' <remarks>
  ''' <para>Created by:  PCS Utilities</para>
  ''' <para>Created date: 2010-05-10</para>
  ''' </remarks>
  Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldDryGoodTransactionID As Long) As clsDsDryGoodsTransaction
    ' Runs the same query as GetDataSet(id), and the result is the whole data set rather than a
    ' single row.
    Dim dsRet As clsDsDryGoodsTransaction
    Try
      ' Build select statement
      Dim strSql As String
      strSql = "SELECT " & _
        "[fldDryGoodTransactionID], " & _
        "[fldDryGoodCode], " & _
        "[fldOperatorCode], " & _
        "[fldDryGoodTransactionDateTime], " & _
        "[fldDryGoodTransactionQty], " & _
        "[fldDryGoodTransactionWeight], " & _
        "[fldDryGoodTransactionInOut], " & _
        "[fldDryGoodsTransactionOrderNo] " & _
        "FROM [DryGoodsTransaction] WHERE [fldDryGoodTransactionID] = @fldDryGoodTransactionID"

      ' Create command object with select statement and parameters
      Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)
        'Set command options
        cmdSelect.CommandTimeout = 30

        'Add parameters to command
        cmdSelect.Parameters.AddWithValue("@fldDryGoodTransactionID", lngfldDryGoodTransactionID)

        ' Create data adapter with command object
        Using daSelect As New SqlDataAdapter(cmdSelect)
          ' Create DataSet
          dsRet = New clsDsDryGoodsTransaction
          ' Fill DataSet with data
          daSelect.Fill(dsRet, "DryGoodsTransaction")
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbDryGoodsTransaction.GetRecord: Error retrieving data from table ""DryGoodsTransaction"": " & ex.Message, ex)
    End Try
    Return dsRet
  End Function

  ''' <summary>
  ''' Returns record from table where specified fields matches.
  ''' </summary>
  ''' <param name="scConnection">Connection to the database</param>
  ''' <param name="stTransaction">Transaction</param>
  ''' <param name="aspParams">Parameters to specify which rows in table to retrieve data from</param>
  ''' <returns>A filled clsDsDryGoodsTransaction object with the record</returns>
  ''' <remarks>
  ''' <para>Created by:  PCS Utilities</para>
  ''' <para>Created date: 2010-05-10</para>
  ''' </remarks>
  Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsDryGoodsTransaction
    ' Unlike GetRecordLike, this compares every parameter with "=", strings included, so % and _
    ' in a value are matched literally. Despite the name, all matching rows are returned, not just
    ' one, and an empty parameter list returns the whole table.
    Dim dsRet As clsDsDryGoodsTransaction
    Try
      ' Build select statement
      Dim strSql As String
      Dim spParam As SqlParameter
      Dim lstParams As New List(Of String)

      strSql = "SELECT " & _
        "[fldDryGoodTransactionID], " & _
        "[fldDryGoodCode], " & _
        "[fldOperatorCode], " & _
        "[fldDryGoodTransactionDateTime], " & _
        "[fldDryGoodTransactionQty], " & _
        "[fldDryGoodTransactionWeight], " & _
        "[fldDryGoodTransactionInOut], " & _
        "[fldDryGoodsTransactionOrderNo] " & _
        "FROM [DryGoodsTransaction]"

      ' Add parameters to SQL
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' An equality condition is built from the parameter name, for example "@fldOperatorCode"
        ' becomes "[fldOperatorCode] = @fldOperatorCode".
        lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next
      If lstParams.Count > 0 Then
        strSql &= " WHERE " & Join(lstParams.ToArray, " AND ")
      End If

      ' Create command object with select statement and parameters
      Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)
        'Set command options
        cmdSelect.CommandTimeout = 30

        'Add parameters to command
        cmdSelect.Parameters.AddRange(aspParams)

        ' Create data adapter with command object
        Using daSelect As New SqlDataAdapter(cmdSelect)
          ' Create DataSet
          dsRet = New clsDsDryGoodsTransaction
          ' Fill DataSet with data
          daSelect.Fill(dsRet, "DryGoodsTransaction")
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbDryGoodsTransaction.GetRecord: Error retrieving data from table ""DryGoodsTransaction"": " & ex.Message, ex)
    End Try
    Return dsRet
  End Function

  ''' <summary>
  ''' Returns record from table where specified fields matches.
  ''' </summary>
  ''' <param name="scConnection">Connection to the database</param>
  ''' <param name="stTransaction">Transaction</param>
  ''' <param name="aspParams">Parameters to specify which rows in table to retrieve data from</param>
  ''' <returns>A filled clsDsDryGoodsTransaction object with the record</returns>
  ''' <remarks>
  ''' <para>Created by:  PCS Utilities</para>
  ''' <para>Created date: 2010-05-10</para>
  ''' <para>Comparison is done by LIKE</para>
  ''' </remarks>
  Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsDryGoodsTransaction
    ' Same query as GetDataSetLike. It is not limited to one row, and its error message names
    ' GetRecord.
    Dim dsRet As clsDsDryGoodsTransaction
    Try
      ' Build select statement
      Dim strSql As String
      Dim spParam As SqlParameter
      Dim lstParams As New List(Of String)

      strSql = "SELECT " & _
        "[fldDryGoodTransactionID], " & _
        "[fldDryGoodCode], " & _
        "[fldOperatorCode], " & _
        "[fldDryGoodTransactionDateTime], " & _
        "[fldDryGoodTransactionQty], " & _
        "[fldDryGoodTransactionWeight], " & _
        "[fldDryGoodTransactionInOut], " & _
        "[fldDryGoodsTransactionOrderNo] " & _
        "FROM [DryGoodsTransaction]"

      ' Add parameters to SQL
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        If TypeOf spParam.Value Is String Then
          lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
        Else
          lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next
      If lstParams.Count > 0 Then
        strSql &= " WHERE " & Join(lstParams.ToArray, " AND ")
      End If

      ' Create command object with select statement and parameters
      Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)
        'Set command options
        cmdSelect.CommandTimeout = 30

        'Add parameters to command
        cmdSelect.Parameters.AddRange(aspParams)

        ' Create data adapter with command object
        Using daSelect As New SqlDataAdapter(cmdSelect)
          ' Create DataSet
          dsRet = New clsDsDryGoodsTransaction
          ' Fill DataSet with data
          daSelect.Fill(dsRet, "DryGoodsTransaction")
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbDryGoodsTransaction.GetRecord: Error retrieving data from table ""DryGoodsTransaction"": " & ex.Message, ex)
    End Try
    Return dsRet
  End Function

#End Region

#Region "Fill"

  ''' <summary>
  ''' Retrieves data from table and fills a DataSet.
  ''' </summary>
  ''' <param name="dsDataSet">DataSet to fill with data.</param>
  ''' <remarks>
  ''' <para>Created by:  PCS Utilities</para>
  ''' <para>Created date: 2010-05-10</para>
  ''' </remarks>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
    ' The Fill overloads open their own connection from Connection.PcsConnectionString, so they
    ' never take part in a caller's transaction. Rows are added to the caller's dsDataSet in the
    ' table "DryGoodsTransaction", which Fill creates if it is absent. Existing rows stay. If that
    ' table has a primary key, incoming rows whose key is already present replace the values of
    ' that row instead of being added twice.
    Try
      ' Build select statement
      Dim strSql As String
      ' Without a WHERE clause this loads the entire table, so the row count grows with the table.
      strSql = "SELECT " & _
        "[fldDryGoodTransactionID], " & _
        "[fldDryGoodCode], " & _
        "[fldOperatorCode], " & _
        "[fldDryGoodTransactionDateTime], " & _
        "[fldDryGoodTransactionQty], " & _
        "[fldDryGoodTransactionWeight], " & _
        "[fldDryGoodTransactionInOut], " & _
        "[fldDryGoodsTransactionOrderNo] " & _
        "FROM [DryGoodsTransaction]"

      ' Create connection object
      Using cnConnection As New SqlConnection(Connection.PcsConnectionString)
        ' Open connection
        cnConnection.Open()

        ' Create command object with select statement and parameters
        Using cmdSelect As New SqlCommand(strSql, cnConnection)
          ' Set command options
          cmdSelect.CommandTimeout = 30

          ' Create data adapter with command object
          Using daSelect As New SqlDataAdapter(cmdSelect)
            ' Fill DataSet with data
            daSelect.Fill(dsDataSet, "DryGoodsTransaction")
          End Using
        End Using

        ' Close connection
        cnConnection.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      ' Rethrown unchanged so that a thread abort is not wrapped as a data error.
      Throw
    Catch ex As Exception
      ' Connection, timeout and query errors all reach the caller as ApplicationException with the
      ' original in InnerException. The connection is still disposed by the Using block.
      Throw New ApplicationException("clsDbDryGoodsTransaction.Fill: Error retrieving data from table ""DryGoodsTransaction"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Retrieves data from table and fills a DataSet.
  ''' </summary>
  ''' <param name="dsDataSet">DataSet to fill with data.</param>
  ''' <param name="strOrderBy">Content of the ORDER BY clause</param>
  ''' <remarks>
  ''' <para>Created by:  PCS Utilities</para>
  ''' <para>Created date: 2010-05-10</para>
  ''' </remarks>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
    ' Without a WHERE clause, the whole table is loaded in that order.
    Try
      ' Build select statement
      Dim strSql As String
      strSql = "SELECT " & _
        "[fldDryGoodTransactionID], " & _
        "[fldDryGoodCode], " & _
        "[fldOperatorCode], " & _
        "[fldDryGoodTransactionDateTime], " & _
        "[fldDryGoodTransactionQty], " & _
        "[fldDryGoodTransactionWeight], " & _
        "[fldDryGoodTransactionInOut], " & _
        "[fldDryGoodsTransactionOrderNo] " & _
        "FROM [DryGoodsTransaction] ORDER BY " & OrderByTerm(strOrderBy)

      ' Create connection object
      Using cnConnection As New SqlConnection(Connection.PcsConnectionString)
        ' Open connection
        cnConnection.Open()

        ' Create command object with select statement and parameters
        Using cmdSelect As New SqlCommand(strSql, cnConnection)
          ' Set command options
          cmdSelect.CommandTimeout = 30

          ' Create data adapter with command object
          Using daSelect As New SqlDataAdapter(cmdSelect)
            ' Fill DataSet with data
            daSelect.Fill(dsDataSet, "DryGoodsTransaction")
          End Using
        End Using

        ' Close connection
        cnConnection.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      ' Rethrown unchanged so that a thread abort is not wrapped as a data error.
      Throw
    Catch ex As Exception
      ' All Fill variants report "clsDbDryGoodsTransaction.Fill" in the message, whatever the
      ' overload.
      Throw New ApplicationException("clsDbDryGoodsTransaction.Fill: Error retrieving data from table ""DryGoodsTransaction"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Retrieves data from table and fills a DataSet.
  ''' </summary>
  ''' <param name="dsDataSet">DataSet to fill with data.</param>
  ''' <param name="aspParams">Parameters to specify which rows in table to retrieve data from</param>
  ''' <remarks>
  ''' <para>Created by:  PCS Utilities</para>
  ''' <para>Created date: 2010-05-10</para>
  ''' </remarks>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
    ' Adds rows matching every parameter by "=", strings included. An empty parameter list loads
    ' the whole table. The parameter objects stay attached to this command, so each call needs new
    ' instances.
    Try
      ' Build select statement
      Dim strSql As String
      Dim spParam As SqlParameter
      Dim lstParams As New List(Of String)

      strSql = "SELECT " & _
        "[fldDryGoodTransactionID], " & _
        "[fldDryGoodCode], " & _
        "[fldOperatorCode], " & _
        "[fldDryGoodTransactionDateTime], " & _
        "[fldDryGoodTransactionQty], " & _
        "[fldDryGoodTransactionWeight], " & _
        "[fldDryGoodTransactionInOut], " & _
        "[fldDryGoodsTransactionOrderNo] " & _
        "FROM [DryGoodsTransaction]"

      ' Add parameters to SQL
      For Each spParam In aspParams
        ' The '@' is required because the bracketed column name is the parameter name with the '@'
        ' trimmed off. The exception is wrapped by the outer Catch.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' Equality only: a String value containing % is compared literally here, unlike in
        ' FillLike.
        lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next
      If lstParams.Count > 0 Then
        strSql &= " WHERE " & Join(lstParams.ToArray, " AND ")
      End If

      ' Create connection object
      Using cnConnection As New SqlConnection(Connection.PcsConnectionString)
        ' Open connection
        cnConnection.Open()

        ' Create command object with select statement and parameters
        Using cmdSelect As New SqlCommand(strSql, cnConnection)
          ' Set command options
          cmdSelect.CommandTimeout = 30

          'Add parameters to command
          cmdSelect.Parameters.AddRange(aspParams)

          ' Create data adapter with command object
          Using daSelect As New SqlDataAdapter(cmdSelect)
            ' Fill DataSet with data
            daSelect.Fill(dsDataSet, "DryGoodsTransaction")
          End Using
        End Using

        ' Close connection
        cnConnection.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      ' Rethrown unchanged so that a thread abort is not wrapped as a data error.
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbDryGoodsTransaction.Fill: Error retrieving data from table ""DryGoodsTransaction"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Retrieves data from table and fills a DataSet.
  ''' </summary>
  ''' <param name="dsDataSet">DataSet to fill with data.</param>
  ''' <param name="strOrderBy">Content of the ORDER BY clause</param>
  ''' <param name="aspParams">Parameters to specify which rows in table to retrieve data from</param>
  ''' <remarks>
  ''' <para>Created by:  PCS Utilities</para>
  ''' <para>Created date: 2010-05-10</para>
  ''' </remarks>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
    ' Combines the equality filter of Fill with a verbatim ORDER BY. Because the WHERE clause is
    ' built first, strOrderBy must contain only the column list, without the ORDER BY keyword.
    Try
      ' Build select statement
      Dim strSql As String
      Dim spParam As SqlParameter
      Dim lstParams As New List(Of String)

      strSql = "SELECT " & _
        "[fldDryGoodTransactionID], " & _
        "[fldDryGoodCode], " & _
        "[fldOperatorCode], " & _
        "[fldDryGoodTransactionDateTime], " & _
        "[fldDryGoodTransactionQty], " & _
        "[fldDryGoodTransactionWeight], " & _
        "[fldDryGoodTransactionInOut], " & _
        "[fldDryGoodsTransactionOrderNo] " & _
        "FROM [DryGoodsTransaction]"

      ' Add parameters to SQL
      For Each spParam In aspParams
        ' The '@' is required because the column name is derived from the parameter name. The
        ' exception is wrapped by the outer Catch.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next
      ' No parameters means no WHERE clause, so the whole table is loaded and sorted.
      If lstParams.Count > 0 Then
        strSql &= " WHERE " & Join(lstParams.ToArray, " AND ")
      End If

      ' Add ORDER BY clause to select statement
      strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

      ' Create connection object
      Using cnConnection As New SqlConnection(Connection.PcsConnectionString)
        ' Open connection
        cnConnection.Open()

        ' Create command object with select statement and parameters
        Using cmdSelect As New SqlCommand(strSql, cnConnection)
          ' Set command options
          cmdSelect.CommandTimeout = 30

          'Add parameters to command
          cmdSelect.Parameters.AddRange(aspParams)

          ' Create data adapter with command object
          Using daSelect As New SqlDataAdapter(cmdSelect)
            ' Fill DataSet with data
            daSelect.Fill(dsDataSet, "DryGoodsTransaction")
          End Using
        End Using

        ' Close connection
        cnConnection.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      ' Rethrown unchanged so that a thread abort is not wrapped as a data error.
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbDryGoodsTransaction.Fill: Error retrieving data from table ""DryGoodsTransaction"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Retrieves data from table and fills a DataSet.
  ''' </summary>
  ''' <param name="dsDataSet">DataSet to fill with data.</param>
  ''' <param name="aspParams">Parameters to specify which rows in table to retrieve data from</param>
  ''' <remarks>
  ''' <para>Created by:  PCS Utilities</para>
  ''' <para>Created date: 2010-05-10</para>
  ''' <para>Comparison is done by LIKE</para>
  ''' </remarks>
  Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
    ' Uses LIKE for String values and "=" for all other types, all joined with AND. For example,
    ' "@fldDryGoodCode" = "BOX%" together with "@fldDryGoodTransactionInOut" = 1 adds the matching
    ' rows of that kind for every code starting with BOX.
    Try
      ' Build select statement
      Dim strSql As String
      Dim spParam As SqlParameter
      Dim lstParams As New List(Of String)
      strSql = "SELECT " & _
        "[fldDryGoodTransactionID], " & _
        "[fldDryGoodCode], " & _
        "[fldOperatorCode], " & _
        "[fldDryGoodTransactionDateTime], " & _
        "[fldDryGoodTransactionQty], " & _
        "[fldDryGoodTransactionWeight], " & _
        "[fldDryGoodTransactionInOut], " & _
        "[fldDryGoodsTransactionOrderNo] " & _
        "FROM [DryGoodsTransaction]"

      ' Add parameters to SQL
      For Each spParam In aspParams
        ' The '@' is required because the column name is derived from the parameter name. The
        ' exception is wrapped by the outer Catch.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' The choice depends on the runtime type of Value, not on DbType. A number passed as a
        ' String is therefore compared with LIKE.
        If TypeOf spParam.Value Is String Then
          lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
        Else
          lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next
      If lstParams.Count > 0 Then
        strSql &= " WHERE " & Join(lstParams.ToArray, " AND ")
      End If

      ' Create connection object
      Using cnConnection As New SqlConnection(Connection.PcsConnectionString)
        ' Open connection
        cnConnection.Open()

        ' Create command object with select statement and parameters
        Using cmdSelect As New SqlCommand(strSql, cnConnection)
          ' Set command options
          cmdSelect.CommandTimeout = 30

          'Add parameters to command
          cmdSelect.Parameters.AddRange(aspParams)

          ' Create data adapter with command object
          Using daSelect As New SqlDataAdapter(cmdSelect)
            ' Fill DataSet with data
            daSelect.Fill(dsDataSet, "DryGoodsTransaction")
          End Using
        End Using

        ' Close connection
        cnConnection.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      ' Rethrown unchanged so that a thread abort is not wrapped as a data error.
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbDryGoodsTransaction.Fill: Error retrieving data from table ""DryGoodsTransaction"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Retrieves data from table and fills a DataSet.
  ''' </summary>
  ''' <param name="dsDataSet">DataSet to fill with data.</param>
  ''' <param name="strOrderBy">Content of the ORDER BY clause</param>
  ''' <param name="aspParams">Parameters to specify which rows in table to retrieve data from</param>
  ''' <remarks>
  ''' <para>Created by:  PCS Utilities</para>
  ''' <para>Created date: 2010-05-10</para>
  ''' <para>Comparison is done by LIKE</para>
  ''' </remarks>
  Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
    ' Works like FillLike, then appends strOrderBy verbatim after the WHERE clause. An empty
    ' strOrderBy leaves the rows unsorted.
    Try
      ' Build select statement
      Dim strSql As String
      Dim spParam As SqlParameter
      Dim lstParams As New List(Of String)
      strSql = "SELECT " & _
        "[fldDryGoodTransactionID], " & _
        "[fldDryGoodCode], " & _
        "[fldOperatorCode], " & _
        "[fldDryGoodTransactionDateTime], " & _
        "[fldDryGoodTransactionQty], " & _
        "[fldDryGoodTransactionWeight], " & _
        "[fldDryGoodTransactionInOut], " & _
        "[fldDryGoodsTransactionOrderNo] " & _
        "FROM [DryGoodsTransaction]"

      ' Add parameters to SQL
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' Only String values get LIKE, so wildcards in them are active. Other types use "=".
        If TypeOf spParam.Value Is String Then
          lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
        Else
          lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next
      ' The WHERE clause is completed before the ORDER BY is appended.
      If lstParams.Count > 0 Then
        strSql &= " WHERE " & Join(lstParams.ToArray, " AND ")
      End If

      ' Add ORDER BY clause to select statement
      strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

      ' Create connection object
      Using cnConnection As New SqlConnection(Connection.PcsConnectionString)
        ' Open connection
        cnConnection.Open()

        ' Create command object with select statement and parameters
        Using cmdSelect As New SqlCommand(strSql, cnConnection)
          ' Set command options
          cmdSelect.CommandTimeout = 30

          'Add parameters to command
          cmdSelect.Parameters.AddRange(aspParams)

          ' Create data adapter with command object
          Using daSelect As New SqlDataAdapter(cmdSelect)
            ' Fill DataSet with data
            daSelect.Fill(dsDataSet, "DryGoodsTransaction")
          End Using
        End Using

        ' Close connection
        cnConnection.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      ' Rethrown unchanged so that a thread abort is not wrapped as a data error.
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbDryGoodsTransaction.Fill: Error retrieving data from table ""DryGoodsTransaction"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Retrieves data from table and fills a DataSet.
  ''' </summary>
  ''' <param name="dsDataSet">DataSet to fill with data.</param>
  ''' <param name="lngfldDryGoodTransactionID"></param>
  ''' <remarks>
  ''' <para>Created by:  PCS Utilities</para>
  ''' <para>Created date: 2010-05-10</para>
  ''' </remarks>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet,  ByVal lngfldDryGoodTransactionID As Long)
    ' Adds the rows with the given id to the caller's data set on a separate connection. An id
    ' with no row adds nothing and raises no error. The id is sent as a bigint parameter.
    Try
      ' Build select statement
      Dim strSql As String
      strSql = "SELECT " & _
        "[fldDryGoodTransactionID], " & _
        "[fldDryGoodCode], " & _
        "[fldOperatorCode], " & _
        "[fldDryGoodTransactionDateTime], " & _
        "[fldDryGoodTransactionQty], " & _
        "[fldDryGoodTransactionWeight], " & _
        "[fldDryGoodTransactionInOut], " & _
        "[fldDryGoodsTransactionOrderNo] " & _
        "FROM [DryGoodsTransaction] WHERE [fldDryGoodTransactionID] = @fldDryGoodTransactionID"

      ' Create connection object
      Using cnConnection As New SqlConnection(Connection.PcsConnectionString)
        ' Open connection
        cnConnection.Open()

        ' Create command object with select statement and parameters
        Using cmdSelect As New SqlCommand(strSql, cnConnection)
          ' Set command options
          cmdSelect.CommandTimeout = 30

          'Add parameters to command
          cmdSelect.Parameters.AddWithValue("@fldDryGoodTransactionID", lngfldDryGoodTransactionID)

          ' Create data adapter with command object
          Using daSelect As New SqlDataAdapter(cmdSelect)
            ' Fill DataSet with data
            daSelect.Fill(dsDataSet, "DryGoodsTransaction")
          End Using
        End Using

        ' Close connection
        cnConnection.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      ' Rethrown unchanged so that a thread abort is not wrapped as a data error.
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbDryGoodsTransaction.Fill: Error retrieving data from table ""DryGoodsTransaction"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Retrieves data from table and fills a DataSet.
  ''' </summary>
  ''' <param name="dsDataSet">DataSet to fill with data.</param>
  ''' <param name="strOrderBy">Content of the ORDER BY clause</param>
  ''' <param name="lngfldDryGoodTransactionID"></param>
  ''' <remarks>
  ''' <para>Created by:  PCS Utilities</para>
  ''' <para>Created date: 2010-05-10</para>
  ''' </remarks>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal lngfldDryGoodTransactionID As Long)
    ' The id filter is fixed in the text and strOrderBy follows it verbatim. The sort only changes
    ' the result when more than one row has the id.
    Try
      ' Build select statement
      Dim strSql As String
      strSql = "SELECT " & _
        "[fldDryGoodTransactionID], " & _
        "[fldDryGoodCode], " & _
        "[fldOperatorCode], " & _
        "[fldDryGoodTransactionDateTime], " & _
        "[fldDryGoodTransactionQty], " & _
        "[fldDryGoodTransactionWeight], " & _
        "[fldDryGoodTransactionInOut], " & _
        "[fldDryGoodsTransactionOrderNo] " & _
        "FROM [DryGoodsTransaction] WHERE [fldDryGoodTransactionID] = @fldDryGoodTransactionID ORDER BY " & OrderByTerm(strOrderBy)
      ' Create connection object
      Using cnConnection As New SqlConnection(Connection.PcsConnectionString)
        ' Open connection
        cnConnection.Open()

        ' Create command object with select statement and parameters
        Using cmdSelect As New SqlCommand(strSql, cnConnection)
          ' Set command options
          cmdSelect.CommandTimeout = 30

          'Add parameters to command
          cmdSelect.Parameters.AddWithValue("@fldDryGoodTransactionID", lngfldDryGoodTransactionID)

          ' Create data adapter with command object
          Using daSelect As New SqlDataAdapter(cmdSelect)
            ' Fill DataSet with data
            daSelect.Fill(dsDataSet, "DryGoodsTransaction")
          End Using
        End Using

        ' Close connection
        cnConnection.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      ' Rethrown unchanged so that a thread abort is not wrapped as a data error.
      Throw
    Catch ex As Exception
      ' An invalid strOrderBy fails here at query time and reaches the caller as
      ' ApplicationException.
      Throw New ApplicationException("clsDbDryGoodsTransaction.Fill: Error retrieving data from table ""DryGoodsTransaction"": " & ex.Message, ex)
    End Try
  End Sub

#End Region

End Class
