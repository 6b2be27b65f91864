' Reads rows of the ThisOrder table into data sets. Every query selects the same column list, adds
' an optional WHERE built from SqlParameter names and an optional ORDER BY that CheckOrderBy has
' checked. The GetDataSet and GetRecord methods run on the caller's connection and transaction and
' return a new clsRalbetoDsThisOrder. The Fill methods open their own connection and load rows
' into a DataSet the caller supplies. Each filter parameter's name, minus its '@', is used as the
' column to compare, and the Like variants switch String values to LIKE. Failures other than
' thread aborts reach the caller wrapped in an ApplicationException.
Option Explicit On
Option Strict On

Imports System.Data.SqlClient
Imports System.Collections.Generic

Partial Friend NotInheritable Class clsRalbetoDbThisOrder

#Region "Methods"

#Region "GetDataSet"

  ''' <summary>Gets a DataSet of the THISORDER physical table sorted using the field/fields specified in the key strOrderBy</summary>
  ''' <param name="strOrderBy">The string containing the ORDER BY clause; they are field names that are delimited using a comma and optionally followed by "ASC" or "DESC"</param>
  ''' <returns>A clsRalbetoDsThisOrder filled with the rows of the THISORDER table.</returns>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDsThisOrder
    ' Declared outside the Try so the Return below can see it; the Return is reached only after
    ' Fill has assigned it, because every failure path throws.
    Dim dsList As clsRalbetoDsThisOrder
    Try
      Dim strQuery As String
      ' With no filter, the query is the column list plus ORDER BY. CheckOrderBy throws on unknown
      ' columns or extra words before the command exists, so a bad sort string never reaches the
      ' server, and a Nothing sort string still yields valid SQL through its constant fallback.
      strQuery = "SELECT [bfqty], [bfcomment], [bfhalfqty], [bfhalfcomment], [tloinqty], [tloincomment], [tloinhalfqty], [tloinhalfcomment], [dsqty], [dscomment], [dshalfqty], [dshalfcomment], [wqty], [wcomment], [whalfqty], [whalfcomment], [saqty], [sacomment], [sahalfqty], [sahalfcomment], [thfqty], [thfcomment], [thfhalfqty], [thfhalfcomment], [dicedqty], [dicedcomment], [dicedhalfqty], [dicehalfcomment], [birdqty], [birdcomment], [birdhalfqty], [birdhalfcomment], [birdsqty], [birdscomment], [birdshalfqty], [birdshalfcomment], [plucodes] FROM [ThisOrder] ORDER BY " & CheckOrderBy(strOrderBy)
      ' The command is bound to both the caller's connection and transaction. ADO.NET requires
      ' stTransaction to be the transaction pending on scConnection, or Nothing if none is open,
      ' and the read then sees that transaction's own uncommitted changes.
      Using cmdToExecute As SqlCommand = New SqlCommand(strQuery, scConnection, stTransaction)
        ' Fifteen seconds; a slower query raises a timeout SqlException, which the Catch below
        ' wraps like any other error.
        cmdToExecute.CommandTimeout = 15
        Using adpGet As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
          dsList = New clsRalbetoDsThisOrder
          ' Rows go into the data set's table named ThisOrder. If the typed data set already
          ' defines that table, the rows land in its columns; otherwise Fill creates the table
          ' from the result schema.
          adpGet.Fill(dsList, "ThisOrder")
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      ' A thread abort is rethrown as it is, so it is not hidden inside the ApplicationException
      ' wrapper of the next Catch.
      Throw
    Catch ex As Exception
      ' Every other failure, including the ApplicationException thrown by CheckOrderBy, becomes an
      ' ApplicationException that starts with this fixed prefix and keeps the original as
      ' InnerException. All four methods of this region use the same GetDataSet prefix, so the
      ' text alone does not say which overload failed.
      Throw New ApplicationException("clsRalbetoDbThisOrder.GetDataSet: Error retrieving data from table ""ThisOrder"": " & ex.Message, ex)
    End Try
    Return dsList
  End Function

  Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsThisOrder
    Dim dsList As clsRalbetoDsThisOrder
    Try
      Dim strQuery As String
      ' Collects one condition per parameter before they are joined, so the WHERE keyword is added
      ' only when at least one condition exists.
      Dim aList As List(Of String)
      aList = New List(Of String)()
      strQuery = "SELECT [bfqty], [bfcomment], [bfhalfqty], [bfhalfcomment], [tloinqty], [tloincomment], [tloinhalfqty], [tloinhalfcomment], [dsqty], [dscomment], [dshalfqty], [dshalfcomment], [wqty], [wcomment], [whalfqty], [whalfcomment], [saqty], [sacomment], [sahalfqty], [sahalfcomment], [thfqty], [thfcomment], [thfhalfqty], [thfhalfcomment], [dicedqty], [dicedcomment], [dicedhalfqty], [dicehalfcomment], [birdqty], [birdcomment], [birdhalfqty], [birdhalfcomment], [birdsqty], [birdscomment], [birdshalfqty], [birdshalfcomment], [plucodes] FROM [ThisOrder]"
      ' A ParamArray called with no arguments is an empty array, so the loop does not run and no
      ' WHERE is added.
      For Each spParam As SqlParameter In aspParams
        ' Names are checked while the text is built and before any command exists; a name without
        ' '@' is rejected, and that error is also wrapped by the Catch at the end.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' The column is the parameter name with '@' trimmed from both ends, so @dsqty becomes
        ' [dsqty] = @dsqty. The name must therefore match a ThisOrder column, or the server
        ' rejects the query.
        aList.Add("["c & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next
      If aList.Count > 0 Then
        ' Join over the list gives "a AND b AND c". An empty list would give no text after WHERE,
        ' which is why the guard keeps the bare query when there are no conditions.
        strQuery = strQuery & " WHERE " & Join(aList.ToArray, " AND ")
      End If
      Using cmdToExecute As SqlCommand = New SqlCommand(strQuery, scConnection, stTransaction)
        cmdToExecute.CommandTimeout = 15
        ' The caller's SqlParameter objects themselves are attached and supply the values the
        ' placeholders name. ADO.NET refuses a parameter that another command's collection already
        ' holds, so each call needs parameters no other command holds.
        cmdToExecute.Parameters.AddRange(aspParams)
        Using adpGet As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
          dsList = New clsRalbetoDsThisOrder
          adpGet.Fill(dsList, "ThisOrder")
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbThisOrder.GetDataSet: Error retrieving data from table ""ThisOrder"": " & ex.Message, ex)
    End Try
    Return dsList
  End Function

  ''' <summary>
  ''' Combines the equality filter of GetDataSet with the checked sort of the parameterless
  ''' GetDataSetSort. The sort string comes first because the ParamArray has to be the last
  ''' parameter.
  ''' </summary>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsThisOrder
    Dim dsList As clsRalbetoDsThisOrder
    Try
      Dim strQuery As String
      Dim aList As List(Of String)
      aList = New List(Of String)()
      strQuery = "SELECT [bfqty], [bfcomment], [bfhalfqty], [bfhalfcomment], [tloinqty], [tloincomment], [tloinhalfqty], [tloinhalfcomment], [dsqty], [dscomment], [dshalfqty], [dshalfcomment], [wqty], [wcomment], [whalfqty], [whalfcomment], [saqty], [sacomment], [sahalfqty], [sahalfcomment], [thfqty], [thfcomment], [thfhalfqty], [thfhalfcomment], [dicedqty], [dicedcomment], [dicedhalfqty], [dicehalfcomment], [birdqty], [birdcomment], [birdhalfqty], [birdhalfcomment], [birdsqty], [birdscomment], [birdshalfqty], [birdshalfcomment], [plucodes] FROM [ThisOrder]"
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        aList.Add("["c & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next
      If aList.Count > 0 Then
        strQuery = strQuery & " WHERE " & Join(aList.ToArray, " AND ")
      End If
      ' ORDER BY is appended only after the optional WHERE, the order SQL requires; CheckOrderBy
      ' therefore runs after all parameter names have passed their check.
      strQuery = strQuery & " ORDER BY " & CheckOrderBy(strOrderBy)
      Using cmdToExecute As SqlCommand = New SqlCommand(strQuery, scConnection, stTransaction)
        cmdToExecute.CommandTimeout = 15
        cmdToExecute.Parameters.AddRange(aspParams)
        Using adpGet As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
          dsList = New clsRalbetoDsThisOrder
          adpGet.Fill(dsList, "ThisOrder")
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbThisOrder.GetDataSet: Error retrieving data from table ""ThisOrder"": " & ex.Message, ex)
    End Try
    Return dsList
  End Function

  Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsThisOrder
    Dim dsList As clsRalbetoDsThisOrder
    Try
      Dim strQuery As String
      Dim aList As List(Of String)
      aList = New List(Of String)()
      strQuery = "SELECT [bfqty], [bfcomment], [bfhalfqty], [bfhalfcomment], [tloinqty], [tloincomment], [tloinhalfqty], [tloinhalfcomment], [dsqty], [dscomment], [dshalfqty], [dshalfcomment], [wqty], [wcomment], [whalfqty], [whalfcomment], [saqty], [sacomment], [sahalfqty], [sahalfcomment], [thfqty], [thfcomment], [thfhalfqty], [thfhalfcomment], [dicedqty], [dicedcomment], [dicedhalfqty], [dicehalfcomment], [birdqty], [birdcomment], [birdhalfqty], [birdhalfcomment], [birdsqty], [birdscomment], [birdshalfqty], [birdshalfcomment], [plucodes] FROM [ThisOrder]"
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' The choice depends on the runtime type of Value, not on the parameter's SqlDbType, so a
        ' number passed as a string still takes the LIKE branch.
        If TypeOf spParam.Value Is String Then
          aList.Add("["c & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
        Else
          aList.Add("["c & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next
      If aList.Count > 0 Then
        strQuery = strQuery & " WHERE " & Join(aList.ToArray(), " AND ")
      End If
      Using cmdToExecute As SqlCommand = New SqlCommand(strQuery, scConnection, stTransaction)
        cmdToExecute.CommandTimeout = 15
        cmdToExecute.Parameters.AddRange(aspParams)
        Using adpGet As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
          dsList = New clsRalbetoDsThisOrder
          adpGet.Fill(dsList, "ThisOrder")
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbThisOrder.GetDataSet: Error retrieving data from table ""ThisOrder"": " & ex.Message, ex)
    End Try
    Return dsList
  End Function

  ''' <summary>
  ''' The LIKE filter of GetDataSetLike followed by the ORDER BY that CheckOrderBy has checked; the
  ''' notes on those two methods apply unchanged.
  ''' </summary>
  Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsThisOrder
    Dim dsList As clsRalbetoDsThisOrder
    Try
      Dim strQuery As String
      Dim aList As List(Of String)
      aList = New List(Of String)()
      strQuery = "SELECT [bfqty], [bfcomment], [bfhalfqty], [bfhalfcomment], [tloinqty], [tloincomment], [tloinhalfqty], [tloinhalfcomment], [dsqty], [dscomment], [dshalfqty], [dshalfcomment], [wqty], [wcomment], [whalfqty], [whalfcomment], [saqty], [sacomment], [sahalfqty], [sahalfcomment], [thfqty], [thfcomment], [thfhalfqty], [thfhalfcomment], [dicedqty], [dicedcomment], [dicedhalfqty], [dicehalfcomment], [birdqty], [birdcomment], [birdhalfqty], [birdhalfcomment], [birdsqty], [birdscomment], [birdshalfqty], [birdshalfcomment], [plucodes] FROM [ThisOrder]"
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        If TypeOf spParam.Value Is String Then
          aList.Add("["c & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
        Else
          aList.Add("["c & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next
      If aList.Count > 0 Then
        strQuery = strQuery & " WHERE " & Join(aList.ToArray(), " AND ")
      End If
      ' Appended after the WHERE, as in GetDataSetSort; the wildcard rules for string values are
      ' unaffected by the sort.
      strQuery = strQuery & " ORDER BY " & CheckOrderBy(strOrderBy)
      Using cmdToExecute As SqlCommand = New SqlCommand(strQuery, scConnection, stTransaction)
        cmdToExecute.CommandTimeout = 15
        cmdToExecute.Parameters.AddRange(aspParams)
        Using adpGet As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
          dsList = New clsRalbetoDsThisOrder
          adpGet.Fill(dsList, "ThisOrder")
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbThisOrder.GetDataSet: Error retrieving data from table ""ThisOrder"": " & ex.Message, ex)
    End Try
    Return dsList
  End Function

#End Region 'GetDataSet

#Region "GetRecordset"

  ''' <summary>Gets a DataSet of the THISORDER physical table.</summary>
  ''' <returns>A clsRalbetoDsThisOrder filled with the rows of the THISORDER table.</returns>
  Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDsThisOrder
    ' Runs the same query and returns the same rows as GetDataSet called with no parameters: every
    ' ThisOrder row, read on the caller's transaction. Only the error prefix differs.
    Dim dsList As clsRalbetoDsThisOrder
    Try
      Dim strQuery As String
      strQuery = "SELECT [bfqty], [bfcomment], [bfhalfqty], [bfhalfcomment], [tloinqty], [tloincomment], [tloinhalfqty], [tloinhalfcomment], [dsqty], [dscomment], [dshalfqty], [dshalfcomment], [wqty], [wcomment], [whalfqty], [whalfcomment], [saqty], [sacomment], [sahalfqty], [sahalfcomment], [thfqty], [thfcomment], [thfhalfqty], [thfhalfcomment], [dicedqty], [dicedcomment], [dicedhalfqty], [dicehalfcomment], [birdqty], [birdcomment], [birdhalfqty], [birdhalfcomment], [birdsqty], [birdscomment], [birdshalfqty], [birdshalfcomment], [plucodes] FROM [ThisOrder]"
      Using cmdToExecute As SqlCommand = New SqlCommand(strQuery, scConnection, stTransaction)
        cmdToExecute.CommandTimeout = 15
        Using adpGet As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
          dsList = New clsRalbetoDsThisOrder
          adpGet.Fill(dsList, "ThisOrder")
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      ' All three methods of this region share the GetRecord prefix, which tells them apart from
      ' the GetDataSet family but not from each other.
      Throw New ApplicationException("clsRalbetoDbThisOrder.GetRecord: Error retrieving data from table ""ThisOrder"": " & ex.Message, ex)
    End Try
    Return dsList
  End Function

  ''' <summary>Gets a DataSet of the THISORDER physical table filtered by the given parameters.</summary>
  ''' <returns>A clsRalbetoDsThisOrder filled with the matching rows of the THISORDER table.</returns>
  Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsThisOrder
    ' Builds exactly the query GetDataSet builds for the same parameters, with equality only and
    ' AND between conditions; only the error prefix differs.
    Dim dsList As clsRalbetoDsThisOrder
    Try
      Dim strQuery As String
      Dim aList As List(Of String)
      aList = New List(Of String)()
      strQuery = "SELECT [bfqty], [bfcomment], [bfhalfqty], [bfhalfcomment], [tloinqty], [tloincomment], [tloinhalfqty], [tloinhalfcomment], [dsqty], [dscomment], [dshalfqty], [dshalfcomment], [wqty], [wcomment], [whalfqty], [whalfcomment], [saqty], [sacomment], [sahalfqty], [sahalfcomment], [thfqty], [thfcomment], [thfhalfqty], [thfhalfcomment], [dicedqty], [dicedcomment], [dicedhalfqty], [dicehalfcomment], [birdqty], [birdcomment], [birdhalfqty], [birdhalfcomment], [birdsqty], [birdscomment], [birdshalfqty], [birdshalfcomment], [plucodes] FROM [ThisOrder]"
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        aList.Add("["c & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next
      If aList.Count > 0 Then
        strQuery = strQuery & " WHERE " & Join(aList.ToArray, " AND ")
      End If
      Using cmdToExecute As SqlCommand = New SqlCommand(strQuery, scConnection, stTransaction)
        cmdToExecute.CommandTimeout = 15
        cmdToExecute.Parameters.AddRange(aspParams)
        Using adpGet As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
          dsList = New clsRalbetoDsThisOrder
          adpGet.Fill(dsList, "ThisOrder")
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbThisOrder.GetRecord: Error retrieving data from table ""ThisOrder"": " & ex.Message, ex)
    End Try
    Return dsList
  End Function

  ''' <summary>
  ''' Mirrors GetDataSetLike: String values use LIKE and all other values use =, under the GetRecord
  ''' error prefix.
  ''' </summary>
  Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsThisOrder
    Dim dsList As clsRalbetoDsThisOrder
    Try
      Dim strQuery As String
      Dim aList As List(Of String)
      aList = New List(Of String)()
      strQuery = "SELECT [bfqty], [bfcomment], [bfhalfqty], [bfhalfcomment], [tloinqty], [tloincomment], [tloinhalfqty], [tloinhalfcomment], [dsqty], [dscomment], [dshalfqty], [dshalfcomment], [wqty], [wcomment], [whalfqty], [whalfcomment], [saqty], [sacomment], [sahalfqty], [sahalfcomment], [thfqty], [thfcomment], [thfhalfqty], [thfhalfcomment], [dicedqty], [dicedcomment], [dicedhalfqty], [dicehalfcomment], [birdqty], [birdcomment], [birdhalfqty], [birdhalfcomment], [birdsqty], [birdscomment], [birdshalfqty], [birdshalfcomment], [plucodes] FROM [ThisOrder]"
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        If TypeOf spParam.Value Is String Then
          aList.Add("["c & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
        Else
          aList.Add("["c & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next
      If aList.Count > 0 Then
        strQuery = strQuery & " WHERE " & Join(aList.ToArray(), " AND ")
      End If
      Using cmdToExecute As SqlCommand = New SqlCommand(strQuery, scConnection, stTransaction)
        cmdToExecute.CommandTimeout = 15
        cmdToExecute.Parameters.AddRange(aspParams)
        Using adpGet As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
          dsList = New clsRalbetoDsThisOrder
          adpGet.Fill(dsList, "ThisOrder")
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbThisOrder.GetRecord: Error retrieving data from table ""ThisOrder"": " & ex.Message, ex)
    End Try
    Return dsList
  End Function

#End Region 'GetRecordset

#Region "Fill"

  ''' <summary>
  ''' Loads all THISORDER rows into the caller's data set, in the table named ThisOrder, which
  ''' Fill adds if it is not there yet. It opens its own connection from
  ''' modGlobals.Connection.RalbetoConnectionString, so it runs outside any transaction the caller
  ''' holds.
  ''' </summary>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
    Try
      Dim strQuery As String
      strQuery = "SELECT [bfqty], [bfcomment], [bfhalfqty], [bfhalfcomment], [tloinqty], [tloincomment], [tloinhalfqty], [tloinhalfcomment], [dsqty], [dscomment], [dshalfqty], [dshalfcomment], [wqty], [wcomment], [whalfqty], [whalfcomment], [saqty], [sacomment], [sahalfqty], [sahalfcomment], [thfqty], [thfcomment], [thfhalfqty], [thfhalfcomment], [dicedqty], [dicedcomment], [dicedhalfqty], [dicehalfcomment], [birdqty], [birdcomment], [birdhalfqty], [birdhalfcomment], [birdsqty], [birdscomment], [birdshalfqty], [birdshalfcomment], [plucodes] FROM [ThisOrder]"
      ' A new connection is opened for each call and disposed by Using even when the query throws.
      ' Because it is not the caller's connection, the read cannot see a caller transaction's
      ' uncommitted changes and may wait on rows that transaction has locked.
      Using scConn As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        scConn.Open()
        Using cmdToExecute As SqlCommand = New SqlCommand(strQuery, scConn)
          cmdToExecute.CommandTimeout = 15
          Using adpToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
            ' Fill appends to an existing ThisOrder table in the caller's data set. Calling it
            ' twice duplicates the rows unless that table has a primary key, in which case
            ' matching rows are refreshed instead.
            adpToFill.Fill(dsDataSet, "ThisOrder")
          End Using
        End Using
        ' Explicit close on success; on the exception path the Using's dispose closes the
        ' connection instead.
        scConn.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbThisOrder.Fill: Error retrieving data from table ""ThisOrder"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Like Fill, but the rows come back in the order of the checked clause. The clause is checked
  ''' before the connection is opened, so an invalid sort string costs no connection.
  ''' </summary>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, strOrderBy As String)
    Try
      Dim strQuery As String
      strQuery = "SELECT [bfqty], [bfcomment], [bfhalfqty], [bfhalfcomment], [tloinqty], [tloincomment], [tloinhalfqty], [tloinhalfcomment], [dsqty], [dscomment], [dshalfqty], [dshalfcomment], [wqty], [wcomment], [whalfqty], [whalfcomment], [saqty], [sacomment], [sahalfqty], [sahalfcomment], [thfqty], [thfcomment], [thfhalfqty], [thfhalfcomment], [dicedqty], [dicedcomment], [dicedhalfqty], [dicehalfcomment], [birdqty], [birdcomment], [birdhalfqty], [birdhalfcomment], [birdsqty], [birdscomment], [birdshalfqty], [birdshalfcomment], [plucodes] FROM [ThisOrder] ORDER BY " & CheckOrderBy(strOrderBy)
      Using scConn As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        scConn.Open()
        Using cmdToExecute As SqlCommand = New SqlCommand(strQuery, scConn)
          cmdToExecute.CommandTimeout = 15
          Using adpToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
            adpToFill.Fill(dsDataSet, "ThisOrder")
          End Using
        End Using
        scConn.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      ' The Fill prefix is shared by all four Fill methods.
      Throw New ApplicationException("clsRalbetoDbThisOrder.Fill: Error retrieving data from table ""ThisOrder"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Filtered Fill: the WHERE is built exactly as in GetDataSet, but it runs on its own connection
  ''' and loads the caller's data set.
  ''' </summary>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
    Try
      Dim strQuery As String
      Dim aList As List(Of String)
      aList = New List(Of String)()
      strQuery = "SELECT [bfqty], [bfcomment], [bfhalfqty], [bfhalfcomment], [tloinqty], [tloincomment], [tloinhalfqty], [tloinhalfcomment], [dsqty], [dscomment], [dshalfqty], [dshalfcomment], [wqty], [wcomment], [whalfqty], [whalfcomment], [saqty], [sacomment], [sahalfqty], [sahalfcomment], [thfqty], [thfcomment], [thfhalfqty], [thfhalfcomment], [dicedqty], [dicedcomment], [dicedhalfqty], [dicehalfcomment], [birdqty], [birdcomment], [birdhalfqty], [birdhalfcomment], [birdsqty], [birdscomment], [birdshalfqty], [birdshalfcomment], [plucodes] FROM [ThisOrder]"
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        aList.Add("["c & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next
      If aList.Count > 0 Then
        strQuery = strQuery & " WHERE " & Join(aList.ToArray(), " AND ")
      End If
      ' All parameter names have been checked by the time the connection opens, so a missing '@'
      ' fails without a connection.
      Using scConn As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        scConn.Open()
        Using cmdToExecute As SqlCommand = New SqlCommand(strQuery, scConn)
          cmdToExecute.CommandTimeout = 15
          cmdToExecute.Parameters.AddRange(aspParams)
          Using adpToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
            adpToFill.Fill(dsDataSet, "ThisOrder")
          End Using
        End Using
        scConn.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbThisOrder.Fill: Error retrieving data from table ""ThisOrder"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Adds the checked ORDER BY after the WHERE of the filtered Fill. Comparisons here are always =,
  ''' even for String values.
  ''' </summary>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
    Try
      Dim strQuery As String
      Dim aList As List(Of String)
      aList = New List(Of String)()
      strQuery = "SELECT [bfqty], [bfcomment], [bfhalfqty], [bfhalfcomment], [tloinqty], [tloincomment], [tloinhalfqty], [tloinhalfcomment], [dsqty], [dscomment], [dshalfqty], [dshalfcomment], [wqty], [wcomment], [whalfqty], [whalfcomment], [saqty], [sacomment], [sahalfqty], [sahalfcomment], [thfqty], [thfcomment], [thfhalfqty], [thfhalfcomment], [dicedqty], [dicedcomment], [dicedhalfqty], [dicehalfcomment], [birdqty], [birdcomment], [birdhalfqty], [birdhalfcomment], [birdsqty], [birdscomment], [birdshalfqty], [birdshalfcomment], [plucodes] FROM [ThisOrder]"
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        aList.Add("["c & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next
      If aList.Count > 0 Then
        strQuery = strQuery & " WHERE " & Join(aList.ToArray(), " AND ")
      End If
      strQuery = strQuery & " ORDER BY " & CheckOrderBy(strOrderBy)
      Using scConn As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        scConn.Open()
        Using cmdToExecute As SqlCommand = New SqlCommand(strQuery, scConn)
          cmdToExecute.CommandTimeout = 15
          cmdToExecute.Parameters.AddRange(aspParams)
          Using adpToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
            adpToFill.Fill(dsDataSet, "ThisOrder")
          End Using
        End Using
        scConn.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbThisOrder.Fill: Error retrieving data from table ""ThisOrder"": " & ex.Message, ex)
    End Try
  End Sub

#End Region 'Fill

#Region "Helpers"

  ''' <summary>
  ''' Whitelist that CheckOrderBy compares sort columns against. It lists the same columns as every
  ''' SELECT above, so a column added to the queries cannot be sorted on until it is added here too.
  ''' </summary>
  Private Shared ReadOnly astrThisOrderColumns As String() = {"bfqty", "bfcomment", "bfhalfqty", "bfhalfcomment", "tloinqty", "tloincomment", "tloinhalfqty", "tloinhalfcomment", "dsqty", "dscomment", "dshalfqty", "dshalfcomment", "wqty", "wcomment", "whalfqty", "whalfcomment", "saqty", "sacomment", "sahalfqty", "sahalfcomment", "thfqty", "thfcomment", "thfhalfqty", "thfhalfcomment", "dicedqty", "dicedcomment", "dicedhalfqty", "dicehalfcomment", "birdqty", "birdcomment", "birdhalfqty", "birdhalfcomment", "birdsqty", "birdscomment", "birdshalfqty", "birdshalfcomment", "plucodes"}

  ''' <summary>Accepts an ORDER BY clause only if it consists of known THISORDER field names, each optionally followed by "ASC" or "DESC".</summary>
  Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
    ' Nothing leaves the rows unsorted; only a non-null clause goes through the checks below.
    If strOrderBy Is Nothing Then
      ' (SELECT NULL) is a constant expression that SQL Server accepts in ORDER BY, so the query
      ' text stays valid when the caller passes Nothing.
      Return "(SELECT NULL)"
    End If
    ' Each comma-separated part is checked on its own. An empty string or a stray comma, as in
    ' "bfqty,,wqty" or "bfqty,", yields an empty part and is rejected, unlike Nothing.
    For Each strPart As String In strOrderBy.Split(","c)
      ' Only spaces and tabs separate words, and repeats are ignored, so "wqty   DESC" is two
      ' words; a line break is not a separator and makes the word unknown.
      Dim astrWords() As String = strPart.Trim().Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
      ' One word is a bare column and two words are a column and a direction; three or more, such
      ' as "wqty DESC NULLS", fail.
      If astrWords.Length = 0 OrElse astrWords.Length > 2 Then
        Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
      End If
      ' Square brackets are stripped only for the lookup, any number of them: "[bfqty]" is checked
      ' as bfqty.
      Dim strColumn As String = astrWords(0).TrimStart("["c).TrimEnd("]"c)
      ' Ordinal comparison that ignores case, so "BFQTY" passes.
      If Not Array.Exists(astrThisOrderColumns, Function(strKnown As String) String.Equals(strKnown, strColumn, StringComparison.OrdinalIgnoreCase)) Then
        Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
      End If
      ' A direction, if present, must be ASC or DESC in any letter case.
      If astrWords.Length = 2 AndAlso Not (String.Equals(astrWords(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(astrWords(1), "DESC", StringComparison.OrdinalIgnoreCase)) Then
        Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
      End If
    Next
    ' Returns the caller's text unchanged, not a rebuilt clause. Example: "[bfqty] desc, plucodes"
    ' passes both parts and goes into the query as written, sorting by bfqty descending and then
    ' by plucodes ascending, the default direction.
    Return strOrderBy
  End Function

#End Region 'Helpers

#End Region 'Methods

End Class
