' Reads rows of the KnockingBox table, always selecting the same fourteen columns, into either the
' typed dataset clsDsKnockingBox or a single typed row clsDrKnockingBox. The dataset readers open
' and close their own connection from Connection.PcsConnectionString, while the GetDataRow readers
' run their command on a connection the caller passes in and keeps owning. Filters come either
' from one Long ID or from SqlParameter objects whose names, minus the '@', are used as column
' names and joined with AND into a WHERE clause; the Like variants compare string values with LIKE
' instead of '='. Sort variants append ORDER BY with the text returned by OrderByTerm. Every
' failure except ThreadAbortException reaches the caller as an ApplicationException that names the
' table and keeps the original as its inner exception.
Option Strict On

Imports System.Data.SqlClient


Partial Friend NotInheritable Class clsDbKnockingBox
#Region "GetDataSet Methods"
  ''' <summary>
  ''' Returns every row of KnockingBox with no filter, ordered by the term built from strOrderBy; an
  ''' empty table gives a dataset whose KnockingBox table has no rows.
  ''' </summary>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsKnockingBox
    Dim dsData As clsDsKnockingBox

    Try
      ' The sort text from OrderByTerm becomes part of the SQL string itself; no SqlParameter is
      ' involved, so whatever OrderByTerm returns is sent to the server as written.
      Dim strSql As String = "SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], " & _
                    "[fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], " & _
                    "[fldKnockingBoxProcessed], [fldNLISException], " & _
                    "[fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook] " & _
                    "FROM [KnockingBox] " & _
                    "ORDER BY " & OrderByTerm(strOrderBy)

      ' A fresh connection is opened for each call, and the Using block disposes it even when Fill
      ' throws; the explicit Close below only runs on the success path.
      Using scConnection As New SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSql, scConnection)
          ' Thirty seconds before the command gives up and Fill throws, which then surfaces
          ' through the generic catch below.
          scCommand.CommandTimeout = 30
          Using sdaAdapter As New SqlDataAdapter(scCommand)
            dsData = New clsDsKnockingBox()
            ' Fill with the source table name "KnockingBox" loads rows into the dataset table of
            ' that name; if no such table existed in clsDsKnockingBox, Fill would add a new
            ' untyped one instead.
            sdaAdapter.Fill(dsData, "KnockingBox")
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch exError As System.Threading.ThreadAbortException
      Throw
    Catch exError As Exception
      ' Every other failure, including the server error for a bad sort term, is wrapped with the
      ' table name and the original message, and the original is kept as InnerException.
      Throw New System.ApplicationException("clsDbKnockingBox.GetDataSet: Error retrieving data from table ""KnockingBox"": " & exError.Message, exError)
    End Try

    ' Only reached when the Try block finished, so dsData has always been assigned here.
    Return dsData
  End Function

  ''' <summary>
  ''' Returns the rows whose columns equal all the given parameter values; each parameter's name,
  ''' without '@', must be a real column of KnockingBox, otherwise the server rejects the query at
  ''' Fill time.
  ''' </summary>
  Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsKnockingBox
    Dim dsData As clsDsKnockingBox

    Try
      Dim spParam As SqlParameter
      Dim lstConditions As New List(Of String)()
      Dim strSql As String

      strSql = "SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], " & _
              "[fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], " & _
              "[fldKnockingBoxProcessed], [fldNLISException], " & _
              "[fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook] " & _
              "FROM [KnockingBox]"

      ' Each parameter contributes exactly one condition, in the order the caller passed them.
      For Each spParam In aspParams
        ' This check sits inside the Try, so a missing '@' reaches the caller wrapped in the outer
        ' ApplicationException rather than as this one directly.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        ' Example: a parameter named "@fldKnockingBoxSex" gives the condition "[fldKnockingBoxSex]
        ' = @fldKnockingBoxSex"; Trim strips '@' from both ends of the name, leaving the bracketed
        ' column name.
        lstConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next

      ' With no parameters the list stays empty, no WHERE is added and the whole table is
      ' returned.
      If lstConditions.Count > 0 Then
        ' Example: parameters @fldKnockingBoxSex and @fldKnockingBoxProcessed give "WHERE
        ' [fldKnockingBoxSex] = @fldKnockingBoxSex AND [fldKnockingBoxProcessed] =
        ' @fldKnockingBoxProcessed".
        strSql &= " WHERE " & Join(lstConditions.ToArray(), " AND ")
      End If

      Using scConnection As New SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30
          ' The caller's own SqlParameter objects are attached to this command and supply the
          ' values for the placeholders written above; ADO.NET refuses a parameter that already
          ' belongs to another command's parameter collection.
          scCommand.Parameters.AddRange(aspParams)
          Using sdaAdapter As New SqlDataAdapter(scCommand)
            dsData = New clsDsKnockingBox()
            sdaAdapter.Fill(dsData, "KnockingBox")
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch exError As System.Threading.ThreadAbortException
      Throw
    Catch exError As Exception
      Throw New System.ApplicationException("clsDbKnockingBox.GetDataSet: Error retrieving data from table ""KnockingBox"": " & exError.Message, exError)
    End Try

    Return dsData
  End Function

  ''' <summary>
  ''' Same equality filtering as GetDataSet with parameters, plus an ORDER BY built from strOrderBy.
  ''' </summary>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                        ByVal ParamArray aspParams() As SqlParameter) As clsDsKnockingBox

    Dim dsData As clsDsKnockingBox

    Try
      Dim spParam As SqlParameter
      Dim lstConditions As New List(Of String)()
      Dim strSql As String

      strSql = "SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], " & _
              "[fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], " & _
              "[fldKnockingBoxProcessed], [fldNLISException], " & _
              "[fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook] " & _
              "FROM [KnockingBox]"

      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        lstConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next

      If lstConditions.Count > 0 Then
        strSql &= " WHERE " & Join(lstConditions.ToArray(), " AND ")
      End If

      ' ORDER BY has to follow the WHERE clause in SQL, so it is appended only after the
      ' conditions have been joined in.
      strSql = strSql & " ORDER BY " & OrderByTerm(strOrderBy)

      Using scConnection As New SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.AddRange(aspParams)
          Using sdaAdapter As New SqlDataAdapter(scCommand)
            dsData = New clsDsKnockingBox()
            sdaAdapter.Fill(dsData, "KnockingBox")
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch exError As System.Threading.ThreadAbortException
      Throw
    Catch exError As Exception
      Throw New System.ApplicationException("clsDbKnockingBox.GetDataSet: Error retrieving data from table ""KnockingBox"": " & exError.Message, exError)
    End Try

    Return dsData
  End Function

  ''' <summary>
  ''' Like GetDataSet with parameters, except that string values are matched with LIKE, so the
  ''' caller can put SQL wildcards inside the value.
  ''' </summary>
  Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsKnockingBox
    Dim dsData As clsDsKnockingBox

    Try
      Dim spParam As SqlParameter
      Dim lstConditions As New List(Of String)()
      Dim strSql As String

      strSql = "SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], " & _
              "[fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], " & _
              "[fldKnockingBoxProcessed], [fldNLISException], " & _
              "[fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook] " & _
              "FROM [KnockingBox]"

      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' The choice depends on the runtime type of Value: for example "@fldKnockingBoxRFID" with
        ' Value "982%" gives "[fldKnockingBoxRFID] LIKE @fldKnockingBoxRFID", while
        ' "@fldKnockingBoxProcessed" with a Boolean value gives "[fldKnockingBoxProcessed] =
        ' @fldKnockingBoxProcessed".
        If TypeOf spParam.Value Is String Then
          lstConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          lstConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next

      If lstConditions.Count > 0 Then
        strSql &= " WHERE " & Join(lstConditions.ToArray(), " AND ")
      End If

      Using scConnection As New SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.AddRange(aspParams)
          Using sdaAdapter As New SqlDataAdapter(scCommand)
            dsData = New clsDsKnockingBox()
            sdaAdapter.Fill(dsData, "KnockingBox")
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch exError As System.Threading.ThreadAbortException
      Throw
    Catch exError As Exception
      Throw New System.ApplicationException("clsDbKnockingBox.GetDataSet: Error retrieving data from table ""KnockingBox"": " & exError.Message, exError)
    End Try

    Return dsData
  End Function

  ''' <summary>
  ''' Combines the LIKE-for-strings filtering of GetDataSetLike with the ORDER BY of the sort
  ''' variants.
  ''' </summary>
  Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
                                            ByVal ParamArray aspParams() As SqlParameter) As clsDsKnockingBox
    Dim dsData As clsDsKnockingBox

    Try
      Dim spParam As SqlParameter
      Dim lstConditions As New List(Of String)()
      Dim strSql As String

      strSql = "SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], " & _
              "[fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], " & _
              "[fldKnockingBoxProcessed], [fldNLISException], " & _
              "[fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook] " & _
              "FROM [KnockingBox]"

      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        If TypeOf spParam.Value Is String Then
          lstConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          lstConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next

      If lstConditions.Count > 0 Then
        strSql &= " WHERE " & Join(lstConditions.ToArray(), " AND ")
      End If

      ' Appended after the optional WHERE so the clause order stays valid; with no parameters the
      ' query is just the full table sorted.
      strSql = strSql & " ORDER BY " & OrderByTerm(strOrderBy)

      Using scConnection As New SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.AddRange(aspParams)
          Using sdaAdapter As New SqlDataAdapter(scCommand)
            dsData = New clsDsKnockingBox()
            sdaAdapter.Fill(dsData, "KnockingBox")
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch exError As System.Threading.ThreadAbortException
      Throw
    Catch exError As Exception
      Throw New System.ApplicationException("clsDbKnockingBox.GetDataSet: Error retrieving data from table ""KnockingBox"": " & exError.Message, exError)
    End Try

    Return dsData
  End Function

  ''' <summary>
  ''' Returns the rows whose fldKnockingBoxID equals the given value, in a dataset whose KnockingBox
  ''' table is empty when nothing matches.
  ''' </summary>
  Friend Shared Function GetDataSet(ByVal lngfldKnockingBoxID As Long) As clsDsKnockingBox
    Dim dsData As clsDsKnockingBox

    Try
      Dim strSql As String = "SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], " & _
              "[fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], " & _
              "[fldKnockingBoxProcessed], [fldNLISException], " & _
              "[fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook] " & _
              "FROM [KnockingBox] " & _
              "WHERE [fldKnockingBoxID] = @fldKnockingBoxID"

      Using scConnection As New SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30
          ' AddWithValue infers the SQL type from the Long argument, so the ID is sent as bigint.
          scCommand.Parameters.AddWithValue("@fldKnockingBoxID", lngfldKnockingBoxID)
          Using sdaAdapter As New SqlDataAdapter(scCommand)
            dsData = New clsDsKnockingBox()
            sdaAdapter.Fill(dsData, "KnockingBox")
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch exError As System.Threading.ThreadAbortException
      Throw
    Catch exError As Exception
      Throw New System.ApplicationException("clsDbKnockingBox.GetDataSet: Error retrieving data from table ""KnockingBox"": " & exError.Message, exError)
    End Try

    Return dsData
  End Function

  ''' <summary>
  ''' Same ID lookup as GetDataSet(Long), with the ORDER BY term appended after the WHERE clause.
  ''' </summary>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                        ByVal lngfldKnockingBoxID As Long) As clsDsKnockingBox
    Dim dsData As clsDsKnockingBox

    Try
      Dim strSql As String = "SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], " & _
              "[fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], " & _
              "[fldKnockingBoxProcessed], [fldNLISException], " & _
              "[fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook] " & _
              "FROM [KnockingBox] " & _
              "WHERE [fldKnockingBoxID] = @fldKnockingBoxID " & _
              "ORDER BY " & OrderByTerm(strOrderBy)

      Using scConnection As New SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.AddWithValue("@fldKnockingBoxID", lngfldKnockingBoxID)
          Using sdaAdapter As New SqlDataAdapter(scCommand)
            dsData = New clsDsKnockingBox()
            sdaAdapter.Fill(dsData, "KnockingBox")
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch exError As System.Threading.ThreadAbortException
      Throw
    Catch exError As Exception
      Throw New System.ApplicationException("clsDbKnockingBox.GetDataSet: Error retrieving data from table ""KnockingBox"": " & exError.Message, exError)
    End Try

    Return dsData
  End Function

  ''' <summary>
  ''' Runs the same ID query as GetDataSet(Long) and returns the same kind of dataset; the two
  ''' differ only in the method name used in the error message.
  ''' </summary>
  Friend Shared Function GetRecord(ByVal lngfldKnockingBoxID As Long) As clsDsKnockingBox
    Dim dsData As clsDsKnockingBox

    Try
      Dim strSql As String = "SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], " & _
              "[fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], " & _
              "[fldKnockingBoxProcessed], [fldNLISException], " & _
              "[fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook] " & _
              "FROM [KnockingBox] " & _
              "WHERE [fldKnockingBoxID] = @fldKnockingBoxID"

      Using scConnection As New SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.AddWithValue("@fldKnockingBoxID", lngfldKnockingBoxID)
          Using sdaAdapter As New SqlDataAdapter(scCommand)
            dsData = New clsDsKnockingBox()
            sdaAdapter.Fill(dsData, "KnockingBox")
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch exError As System.Threading.ThreadAbortException
      Throw
    Catch exError As Exception
      Throw New System.ApplicationException("clsDbKnockingBox.GetRecord: Error retrieving data from table ""KnockingBox"": " & exError.Message, exError)
    End Try

    Return dsData
  End Function

  ''' <summary>
  ''' Builds the same AND-joined equality filter as GetDataSet with parameters; the result is a
  ''' dataset, so several matching rows are all returned, not just one.
  ''' </summary>
  Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsKnockingBox
    Dim dsData As clsDsKnockingBox

    Try
      Dim spParam As SqlParameter
      Dim lstConditions As New List(Of String)()
      Dim strSql As String

      strSql = "SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], " & _
              "[fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], " & _
              "[fldKnockingBoxProcessed], [fldNLISException], " & _
              "[fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook] " & _
              "FROM [KnockingBox]"

      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        lstConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next

      If lstConditions.Count > 0 Then
        strSql &= " WHERE " & Join(lstConditions.ToArray(), " AND ")
      End If

      Using scConnection As New SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.AddRange(aspParams)
          Using sdaAdapter As New SqlDataAdapter(scCommand)
            dsData = New clsDsKnockingBox()
            sdaAdapter.Fill(dsData, "KnockingBox")
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch exError As System.Threading.ThreadAbortException
      Throw
    Catch exError As Exception
      Throw New System.ApplicationException("clsDbKnockingBox.GetRecord: Error retrieving data from table ""KnockingBox"": " & exError.Message, exError)
    End Try

    Return dsData
  End Function

  ''' <summary>
  ''' Same LIKE-for-strings filter as GetDataSetLike, with GetRecord in the error message; all
  ''' matching rows are returned in the dataset.
  ''' </summary>
  Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsKnockingBox
    Dim dsData As clsDsKnockingBox

    Try
      Dim spParam As SqlParameter
      Dim lstConditions As New List(Of String)()
      Dim strSql As String

      strSql = "SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], " & _
              "[fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], " & _
              "[fldKnockingBoxProcessed], [fldNLISException], " & _
              "[fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook] " & _
              "FROM [KnockingBox]"

      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        ' String values get LIKE and every other value type gets '=', so a numeric or date
        ' parameter still needs an exact match.
        If TypeOf spParam.Value Is String Then
          lstConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          lstConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next

      If lstConditions.Count > 0 Then
        strSql &= " WHERE " & Join(lstConditions.ToArray(), " AND ")
      End If

      Using scConnection As New SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.AddRange(aspParams)
          Using sdaAdapter As New SqlDataAdapter(scCommand)
            dsData = New clsDsKnockingBox()
            sdaAdapter.Fill(dsData, "KnockingBox")
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch exError As System.Threading.ThreadAbortException
      Throw
    Catch exError As Exception
      Throw New System.ApplicationException("clsDbKnockingBox.GetRecord: Error retrieving data from table ""KnockingBox"": " & exError.Message, exError)
    End Try

    Return dsData
  End Function
#End Region

#Region "GetDataRow Methods"
  ''' <summary>
  ''' Returns the first row of the whole KnockingBox table as a typed row, or Nothing when the table
  ''' is empty.
  ''' </summary>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDbKnockingBox.clsDrKnockingBox
    Dim drData As clsDrKnockingBox = Nothing

    Try
      Dim strSql As String = "SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], " & _
              "[fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], " & _
              "[fldKnockingBoxProcessed], [fldNLISException], " & _
              "[fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook] " & _
              "FROM [KnockingBox]"

      ' The command runs on the caller's connection, which this method neither opens nor closes,
      ' so the caller controls its lifetime and any transaction it belongs to.
      Using scCommand As New SqlCommand(strSql, scConnection)
        scCommand.CommandTimeout = 30
        Using sdaAdapter As New SqlDataAdapter(scCommand)
          ' A standalone typed table is filled here instead of a dataset, because only one row is
          ' handed back.
          Using dtData As New clsDtKnockingBox()
            sdaAdapter.Fill(dtData)

            ' Only row 0 is kept; with no ORDER BY in the query, which row comes first is left to
            ' the server.
            If (dtData.Rows.Count > 0) Then
              drData = CType(dtData.Rows(0), clsDrKnockingBox)
            End If
          End Using
        End Using
      End Using
    Catch exError As System.Threading.ThreadAbortException
      Throw
    Catch exError As Exception
      Throw New System.ApplicationException("clsDbKnockingBox.GetDataRow: Error retrieving data from table ""KnockingBox"": " & exError.Message, exError)
    End Try

    ' Stays Nothing when no row was read, so callers must test for Nothing before using the
    ' result.
    Return drData
  End Function

  ''' <summary>
  ''' Returns the first row that matches all the parameter values with '=', or Nothing when none
  ''' match, using the caller's connection.
  ''' </summary>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                                    ByVal ParamArray aspParams() As SqlParameter) As clsDbKnockingBox.clsDrKnockingBox
    Dim drData As clsDrKnockingBox = Nothing

    Try
      Dim spParam As SqlParameter
      Dim lstConditions As New List(Of String)()
      Dim strSql As String

      strSql = "SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], " & _
              "[fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], " & _
              "[fldKnockingBoxProcessed], [fldNLISException], " & _
              "[fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook] " & _
              "FROM [KnockingBox]"

      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        ' Same naming rule as the dataset readers: "@fldKnockingBoxEarTag" becomes
        ' "[fldKnockingBoxEarTag] = @fldKnockingBoxEarTag".
        lstConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next

      If lstConditions.Count > 0 Then
        strSql &= " WHERE " & Join(lstConditions.ToArray(), " AND ")
      End If

      ' Uses the caller's connection as given; nothing here opens, closes or disposes it.
      Using scCommand As New SqlCommand(strSql, scConnection)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlDataAdapter(scCommand)
          Using dtData As New clsDtKnockingBox()
            sdaAdapter.Fill(dtData)

            ' When several rows match, all are loaded into dtData but only the first is returned.
            If (dtData.Rows.Count > 0) Then
              drData = CType(dtData.Rows(0), clsDrKnockingBox)
            End If
          End Using
        End Using
      End Using
    Catch exError As System.Threading.ThreadAbortException
      Throw
    Catch exError As Exception
      Throw New System.ApplicationException("clsDbKnockingBox.GetDataRow: Error retrieving data from table ""KnockingBox"": " & exError.Message, exError)
    End Try

    Return drData
  End Function

  ''' <summary>
  ''' Returns the first row matching the filter, where string values are compared with LIKE and all
  ''' others with '=', or Nothing when no row matches.
  ''' </summary>
  Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, _
                                        ByVal ParamArray aspParams() As SqlParameter) As clsDbKnockingBox.clsDrKnockingBox
    Dim drData As clsDrKnockingBox = Nothing

    Try
      Dim spParam As SqlParameter
      Dim lstConditions As New List(Of String)()
      Dim strSql As String

      strSql = "SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], " & _
              "[fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], " & _
              "[fldKnockingBoxProcessed], [fldNLISException], " & _
              "[fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook] " & _
              "FROM [KnockingBox]"

      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        ' A string value such as "%123" on "@fldKnockingBoxEarTag" matches any ear tag ending in
        ' 123, and only the first of those rows is kept below.
        If TypeOf spParam.Value Is String Then
          lstConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          lstConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next

      If lstConditions.Count > 0 Then
        strSql &= " WHERE " & Join(lstConditions.ToArray(), " AND ")
      End If

      Using scCommand As New SqlCommand(strSql, scConnection)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlDataAdapter(scCommand)
          Using dtData As New clsDtKnockingBox()
            sdaAdapter.Fill(dtData)

            If (dtData.Rows.Count > 0) Then
              drData = CType(dtData.Rows(0), clsDrKnockingBox)
            End If
          End Using
        End Using
      End Using
    Catch exError As System.Threading.ThreadAbortException
      Throw
    Catch exError As Exception
      Throw New System.ApplicationException("clsDbKnockingBox.GetDataRow: Error retrieving data from table ""KnockingBox"": " & exError.Message, exError)
    End Try

    ' Nothing when the filter matched no rows; otherwise the first typed row read through the
    ' caller's connection.
    Return drData
  End Function
#End Region

End Class
