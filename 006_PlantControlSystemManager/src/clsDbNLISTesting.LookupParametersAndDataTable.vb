' Builds SQL parameters for the NLISTesting columns and uses them in two ways. Delete turns each
' parameter's name into a "[column] = @name" condition and runs a parameterized DELETE on a given
' connection and transaction. The two Lookup methods instead write each parameter's name and value
' into a DataTable filter expression and search rows already held in memory. Both paths rely on
' the rule that the text after "@" in a parameter name is the column name, and the Param and
' LikeParam builders keep that rule. The nested typed table holds those rows and caches its
' columns by name in InitVars, which must run again after cloning or deserialization.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbNLISTesting

#Region " Shared Methods "

  ''' <summary>
  ''' Delete rows from the database
  ''' </summary>
  ''' <param name="scConnection">SqlConnection to be used for the Delete Operation</param>
  ''' <param name="aspParams">SqlParameters to be used to select rows to delete</param>
  Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

    Try

      ' One condition is collected per parameter and the conditions are later joined with AND.
      Dim slstFilter As New List(Of String)
      Dim strSQLDelete As String = "DELETE FROM [NLISTesting]"

      For Each spParam As SqlParameter In aspParams

        ' The "@" is required because the column name is taken by trimming it off. This check runs
        ' inside the Try, so the caller receives it wrapped in the method's own
        ' ApplicationException.
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        ' Only the name goes into the SQL text, and the value travels as the bound parameter. For
        ' example, "@fldNLISTestingID" gives "[fldNLISTestingID] = @fldNLISTestingID". Trim
        ' removes "@" from both ends of the name.
        slstFilter.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

      Next

      ' With no parameters there is no WHERE clause, so the statement deletes every row of the
      ' table. With several parameters, a row is deleted only if it matches all of them.
      If slstFilter.Count > 0 Then strSQLDelete &= " WHERE " & Join(slstFilter.ToArray, " AND ")

      ' The connection must already be open, because this method never opens or closes it.
      ' stTransaction must be the connection's pending transaction if it has one.
      Using cmdDelete As New SqlCommand(strSQLDelete, scConnection, stTransaction)

        ' The timeout is in seconds. A delete that runs longer fails with an exception that is
        ' wrapped below.
        cmdDelete.CommandTimeout = 30
        ' The caller's SqlParameter objects are attached to this command, so their names must
        ' match the placeholders written into the WHERE clause above.
        cmdDelete.Parameters.AddRange(aspParams)

        ' The affected row count is discarded, so deleting zero rows is not treated as an error.
        cmdDelete.ExecuteNonQuery()

      End Using

    Catch exThreadAbort As Threading.ThreadAbortException

      ' A thread abort is rethrown unchanged rather than wrapped. This Catch must stay before the
      ' general Exception one, or that one would catch it first.
      Throw

    Catch ex As Exception

      ' Any other failure, including the "@" check and SQL errors, becomes an ApplicationException
      ' that keeps the original as its inner exception.
      Throw New ApplicationException("clsDbNLISTesting.Delete: Error deleting data from table ""NLISTesting"": " & ex.Message, ex)

    End Try

  End Sub


  ''' <summary>
  ''' Filter a table and return a row matching the provided parameters, up to 1 row in the DataTable
  ''' </summary>
  ''' <param name="dtTable">The Data Table of <see cref="clsDtNLISTesting">clsDtNLISTesting</see> to be filtered</param>
  ''' <param name="aspParams">SqlParameters to be used to select the row</param>
  ''' <returns>A Data Row of <see cref="clsDtNLISTesting">clsDtNLISTesting</see> containing the result of the filter</returns>
  Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtNLISTesting, ByVal ParamArray aspParams() As SqlParameter) As clsDrNLISTesting

    Dim slstFilter As New List(Of String)

    Try

      ' Unlike Delete, values are written into the filter text itself, because DataTable.Select
      ' takes an expression string rather than parameters. Each branch below formats one data type
      ' as a literal.
      For Each spParam As SqlParameter In aspParams

        ' The column name is taken with Substring(1), which drops exactly the first character, so
        ' that character must be the "@".
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        ' String is tested before IsNumeric, so a numeric string such as "42" is still compared as
        ' quoted text.
        If TypeOf spParam.Value Is String Then

          ' Single quotes are doubled so the value stays one literal; for example, it's becomes
          ' 'it''s'.
          slstFilter.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")

        ElseIf TypeOf spParam.Value Is Boolean Then

          ' Concatenating a Boolean gives True or False, which the expression syntax reads as
          ' Boolean constants. Example: fldNLISTestingCritical = True.
          slstFilter.Add(spParam.ParameterName.Substring(1) & " = " & CBool(spParam.Value))

        ElseIf TypeOf spParam.Value Is DateTime Then

          ' Dates are written between # signs in month/day/year order with seven fractional
          ' digits. The invariant culture keeps the text the same whatever the machine's regional
          ' settings are.
          slstFilter.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))

        ElseIf IsNumeric(spParam.Value) Then

          ' The invariant culture keeps the decimal separator as ".". For example, a Long 42 on
          ' "@fldNLISTestingID" yields fldNLISTestingID = 42.
          slstFilter.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))

        ElseIf TypeOf spParam.Value Is Guid Then

          ' A Guid is written in quotes as its default text form.
          slstFilter.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")

        Else

          ' Any value of another type stops the whole lookup with an error naming the type and the
          ' column.
          Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")

        End If

      Next

      ' The conditions are joined with AND. With no parameters the filter string is empty, and
      ' Select then matches every row of the table.
      Dim rowsResult() As clsDrNLISTesting = DirectCast(dtTable.Select(String.Join(" AND ", slstFilter.ToArray)), clsDrNLISTesting())

      ' No match returns Nothing rather than raising an error, so callers must test the result.
      If rowsResult Is Nothing OrElse rowsResult.Length = 0 Then Return Nothing

      ' When several rows match, only the first one Select returns is given back and the rest are
      ' ignored.
      Return rowsResult(0)

    Catch exThreadAbort As Threading.ThreadAbortException

      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsDbNLISTesting.LookupDataRowFromTable: Error filtering data in table ""NLISTesting"": " & ex.Message, ex)

    End Try

  End Function


  ''' <summary>
  ''' Filter a table and return all found rows
  ''' </summary>
  ''' <param name="dtTable">The Data Table of <see cref="clsDtNLISTesting">clsDtNLISTesting</see> to be filtered</param>
  ''' <param name="aspParams">SqlParameters to be used to select data rows</param>
  ''' <returns>A Data Table of <see cref="clsDtNLISTesting">clsDtNLISTesting</see> containing the result of the filter</returns>
  Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtNLISTesting, ByVal ParamArray aspParams() As SqlParameter) As clsDtNLISTesting

    Dim slstFilter As New List(Of String)
    Dim spParam As SqlParameter
    Dim rowsResult() As clsDrNLISTesting
    Dim rowResult As clsDrNLISTesting
    Dim dtResult As clsDtNLISTesting

    Try

      ' The result is a new table built by the typed constructor, and matching rows are copied
      ' into it. Changes to the returned rows therefore do not reach dtTable.
      dtResult = New clsDtNLISTesting

      For Each spParam In aspParams

        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        ' The filter is built the same way as in LookupDataRowFromTable, so any change to the
        ' formatting rules there must be made here as well.
        If TypeOf spParam.Value Is String Then

          slstFilter.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")

        ElseIf TypeOf spParam.Value Is Boolean Then

          slstFilter.Add(spParam.ParameterName.Substring(1) & " = " & CBool(spParam.Value))

        ElseIf TypeOf spParam.Value Is DateTime Then

          slstFilter.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))

        ElseIf IsNumeric(spParam.Value) Then

          slstFilter.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))

        ElseIf TypeOf spParam.Value Is Guid Then

          slstFilter.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")

        Else

          Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")

        End If

      Next

      ' An empty parameter list again matches every row, so in that case the result is a copy of
      ' the whole table.
      rowsResult = DirectCast(dtTable.Select(String.Join(" AND ", slstFilter.ToArray)), clsDrNLISTesting())
      If rowsResult IsNot Nothing Then

        For Each rowResult In rowsResult
          ' ImportRow copies each row's values and row state into dtResult, matching columns by
          ' name.
          dtResult.ImportRow(rowResult)
        Next

      End If

    Catch exThreadAbort As Threading.ThreadAbortException

      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsDbNLISTesting.LookupDataTableFromTable: Error filtering data in table ""NLISTesting"": " & ex.Message, ex)

    End Try

    ' If nothing matches, an empty table is returned rather than Nothing.
    Return dtResult

  End Function


  ''' <summary>
  ''' Each Param builder names its parameter "@" plus the column name, which Delete and the Lookup
  ''' methods turn back into a column name. This one sets SqlDbType explicitly to BigInt for the
  ''' Long value.
  ''' </summary>
  Friend Shared Function ParamfldNLISTestingID(ByVal lngfldNLISTestingID As Long) As SqlParameter

    Return New SqlParameter With {.ParameterName = "@fldNLISTestingID", _
                                  .SqlDbType = SqlDbType.BigInt, _
                                  .Value = lngfldNLISTestingID}

  End Function

  ''' <summary>
  ''' In the Lookup methods a String value is matched as quoted text. Whether the match is case
  ''' sensitive follows the table's CaseSensitive setting.
  ''' </summary>
  Friend Shared Function ParamfldNLISTestingType(ByVal strfldNLISTestingType As String) As SqlParameter

    Return New SqlParameter With {.ParameterName = "@fldNLISTestingType", _
                                  .SqlDbType = SqlDbType.VarChar, _
                                  .Value = strfldNLISTestingType}

  End Function

  Friend Shared Function LikeParamfldNLISTestingType(ByVal strfldNLISTestingType As String) As SqlParameter

    ' Wraps the value for a contains-match and writes "%", "_" and "[" as "[%]", "[_]" and "[[]"
    ' so they match literally, so "5%" becomes "%5[%]%". The input must not be Nothing. The name
    ' is the same as the equality parameter, so it only acts as a pattern where the SQL uses
    ' LIKE; with "=" the wildcards are compared as plain text.
    Return New SqlParameter With {.ParameterName = "@fldNLISTestingType", _
                                  .SqlDbType = SqlDbType.VarChar, _
                                  .Value = "%" & EscapeLikeWildcards(strfldNLISTestingType) & "%"}

  End Function

  Friend Shared Function ParamfldNLISTestingProgram(ByVal strfldNLISTestingProgram As String) As SqlParameter

    Return New SqlParameter With {.ParameterName = "@fldNLISTestingProgram", _
                                  .SqlDbType = SqlDbType.VarChar, _
                                  .Value = strfldNLISTestingProgram}

  End Function

  Friend Shared Function LikeParamfldNLISTestingProgram(ByVal strfldNLISTestingProgram As String) As SqlParameter

    ' Same contains-match pattern and "[%]", "[_]" and "[[]" escaping as
    ' LikeParamfldNLISTestingType, and the input must not be Nothing.
    Return New SqlParameter With {.ParameterName = "@fldNLISTestingProgram", _
                                  .SqlDbType = SqlDbType.VarChar, _
                                  .Value = "%" & EscapeLikeWildcards(strfldNLISTestingProgram) & "%"}

  End Function

  Friend Shared Function ParamfldNLISTestingstatusCode(ByVal strfldNLISTestingstatusCode As String) As SqlParameter

    Return New SqlParameter With {.ParameterName = "@fldNLISTestingstatusCode", _
                                  .SqlDbType = SqlDbType.VarChar, _
                                  .Value = strfldNLISTestingstatusCode}

  End Function

  ''' <summary>
  ''' This and the later LikeParam builders use the same contains-match pattern, escaping and shared
  ''' parameter name as LikeParamfldNLISTestingType.
  ''' </summary>
  Friend Shared Function LikeParamfldNLISTestingstatusCode(ByVal strfldNLISTestingstatusCode As String) As SqlParameter

    Return New SqlParameter With {.ParameterName = "@fldNLISTestingstatusCode", _
                                  .SqlDbType = SqlDbType.VarChar, _
                                  .Value = "%" & EscapeLikeWildcards(strfldNLISTestingstatusCode) & "%"}

  End Function

  Friend Shared Function ParamfldNLISTestingStateCode(ByVal strfldNLISTestingStateCode As String) As SqlParameter

    Return New SqlParameter With {.ParameterName = "@fldNLISTestingStateCode", _
                                  .SqlDbType = SqlDbType.VarChar, _
                                  .Value = strfldNLISTestingStateCode}

  End Function

  Friend Shared Function LikeParamfldNLISTestingStateCode(ByVal strfldNLISTestingStateCode As String) As SqlParameter

    Return New SqlParameter With {.ParameterName = "@fldNLISTestingStateCode", _
                                  .SqlDbType = SqlDbType.VarChar, _
                                  .Value = "%" & EscapeLikeWildcards(strfldNLISTestingStateCode) & "%"}

  End Function

  Friend Shared Function ParamfldNLISTestingProcessorType(ByVal strfldNLISTestingProcessorType As String) As SqlParameter

    Return New SqlParameter With {.ParameterName = "@fldNLISTestingProcessorType", _
                                  .SqlDbType = SqlDbType.VarChar, _
                                  .Value = strfldNLISTestingProcessorType}

  End Function

  Friend Shared Function LikeParamfldNLISTestingProcessorType(ByVal strfldNLISTestingProcessorType As String) As SqlParameter

    Return New SqlParameter With {.ParameterName = "@fldNLISTestingProcessorType", _
                                  .SqlDbType = SqlDbType.VarChar, _
                                  .Value = "%" & EscapeLikeWildcards(strfldNLISTestingProcessorType) & "%"}

  End Function

  Friend Shared Function ParamfldNLISTestingRegim(ByVal strfldNLISTestingRegim As String) As SqlParameter

    Return New SqlParameter With {.ParameterName = "@fldNLISTestingRegim", _
                                  .SqlDbType = SqlDbType.VarChar, _
                                  .Value = strfldNLISTestingRegim}

  End Function

  Friend Shared Function LikeParamfldNLISTestingRegim(ByVal strfldNLISTestingRegim As String) As SqlParameter

    Return New SqlParameter With {.ParameterName = "@fldNLISTestingRegim", _
                                  .SqlDbType = SqlDbType.VarChar, _
                                  .Value = "%" & EscapeLikeWildcards(strfldNLISTestingRegim) & "%"}

  End Function

  Friend Shared Function ParamfldNLISTestingBasis(ByVal strfldNLISTestingBasis As String) As SqlParameter

    Return New SqlParameter With {.ParameterName = "@fldNLISTestingBasis", _
                                  .SqlDbType = SqlDbType.VarChar, _
                                  .Value = strfldNLISTestingBasis}

  End Function

  Friend Shared Function LikeParamfldNLISTestingBasis(ByVal strfldNLISTestingBasis As String) As SqlParameter

    Return New SqlParameter With {.ParameterName = "@fldNLISTestingBasis", _
                                  .SqlDbType = SqlDbType.VarChar, _
                                  .Value = "%" & EscapeLikeWildcards(strfldNLISTestingBasis) & "%"}

  End Function

  ''' <summary>
  ''' The Boolean builders use SqlDbType.Bit, while the Lookup methods write the same value as True
  ''' or False.
  ''' </summary>
  Friend Shared Function ParamfldNLISTestingReportable(ByVal blnfldNLISTestingReportable As Boolean) As SqlParameter

    Return New SqlParameter With {.ParameterName = "@fldNLISTestingReportable", _
                                  .SqlDbType = SqlDbType.Bit, _
                                  .Value = blnfldNLISTestingReportable}

  End Function

  Friend Shared Function ParamfldNLISTestingCritical(ByVal blnfldNLISTestingCritical As Boolean) As SqlParameter

    Return New SqlParameter With {.ParameterName = "@fldNLISTestingCritical", _
                                  .SqlDbType = SqlDbType.Bit, _
                                  .Value = blnfldNLISTestingCritical}

  End Function

  Friend Shared Function ParamfldNLISTestingResidue(ByVal blnfldNLISTestingResidue As Boolean) As SqlParameter

    Return New SqlParameter With {.ParameterName = "@fldNLISTestingResidue", _
                                  .SqlDbType = SqlDbType.Bit, _
                                  .Value = blnfldNLISTestingResidue}

  End Function

  Friend Shared Function ParamfldNLISTestingAction(ByVal strfldNLISTestingAction As String) As SqlParameter

    Return New SqlParameter With {.ParameterName = "@fldNLISTestingAction", _
                                  .SqlDbType = SqlDbType.VarChar, _
                                  .Value = strfldNLISTestingAction}

  End Function

  Friend Shared Function LikeParamfldNLISTestingAction(ByVal strfldNLISTestingAction As String) As SqlParameter

    Return New SqlParameter With {.ParameterName = "@fldNLISTestingAction", _
                                  .SqlDbType = SqlDbType.VarChar, _
                                  .Value = "%" & EscapeLikeWildcards(strfldNLISTestingAction) & "%"}

  End Function

  Friend Shared Function ParamfldNLISTestingInstructions(ByVal strfldNLISTestingInstructions As String) As SqlParameter

    Return New SqlParameter With {.ParameterName = "@fldNLISTestingInstructions", _
                                  .SqlDbType = SqlDbType.VarChar, _
                                  .Value = strfldNLISTestingInstructions}

  End Function

  Friend Shared Function LikeParamfldNLISTestingInstructions(ByVal strfldNLISTestingInstructions As String) As SqlParameter

    Return New SqlParameter With {.ParameterName = "@fldNLISTestingInstructions", _
                                  .SqlDbType = SqlDbType.VarChar, _
                                  .Value = "%" & EscapeLikeWildcards(strfldNLISTestingInstructions) & "%"}

  End Function

#End Region

  ''' <summary>
  ''' Represents a strongly typed in-memory cache of data.
  ''' </summary>
  Partial Friend Class clsDtNLISTesting
    Inherits TypedTableBase(Of clsDrNLISTesting)

    ''' <summary>
    ''' The table name is set first, and InitClass then runs between BeginInit and EndInit so the
    ''' table's setup is done as one initialization.
    ''' </summary>
    Public Sub New()
      MyBase.New()
      Me.TableName = "NLISTesting"
      Me.BeginInit()
      Me.InitClass()
      Me.EndInit()
    End Sub

    ''' <summary>
    ''' Copies only table-level settings from another table, not its columns or rows. CaseSensitive,
    ''' Locale and Namespace are copied only when the source differs from its DataSet. The source
    ''' table must belong to a DataSet, because its DataSet is read without a check.
    ''' </summary>
    Friend Sub New(ByVal table As DataTable)
      MyBase.New()
      Me.TableName = table.TableName
      If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
        Me.CaseSensitive = table.CaseSensitive
      End If
      If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
        Me.Locale = table.Locale
      End If
      If (table.Namespace <> table.DataSet.Namespace) Then
        Me.Namespace = table.Namespace
      End If
      Me.Prefix = table.Prefix
      Me.MinimumCapacity = table.MinimumCapacity
    End Sub

    ''' <summary>
    ''' Used when the table is deserialized. The base restores the table, and InitVars then finds
    ''' the restored columns by name to fill the cached column fields.
    ''' </summary>
    Protected Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
      Me.InitVars()
    End Sub

    ''' <summary>
    ''' The column properties return the fields that InitVars sets by name, so after Clone they
    ''' refer to the clone's own columns.
    ''' </summary>
    Public ReadOnly Property fldNLISTestingIDColumn() As DataColumn
      Get
        Return Me.m_dcfldNLISTestingID
      End Get
    End Property

    Public ReadOnly Property fldNLISTestingTypeColumn() As DataColumn
      Get
        Return Me.m_dcfldNLISTestingType
      End Get
    End Property

    Public ReadOnly Property fldNLISTestingProgramColumn() As DataColumn
      Get
        Return Me.m_dcfldNLISTestingProgram
      End Get
    End Property

    Public ReadOnly Property fldNLISTestingstatusCodeColumn() As DataColumn
      Get
        Return Me.m_dcfldNLISTestingstatusCode
      End Get
    End Property

    Public ReadOnly Property fldNLISTestingStateCodeColumn() As DataColumn
      Get
        Return Me.m_dcfldNLISTestingStateCode
      End Get
    End Property

    Public ReadOnly Property fldNLISTestingProcessorTypeColumn() As DataColumn
      Get
        Return Me.m_dcfldNLISTestingProcessorType
      End Get
    End Property

    Public ReadOnly Property fldNLISTestingRegimColumn() As DataColumn
      Get
        Return Me.m_dcfldNLISTestingRegim
      End Get
    End Property

    Public ReadOnly Property fldNLISTestingBasisColumn() As DataColumn
      Get
        Return Me.m_dcfldNLISTestingBasis
      End Get
    End Property

    Public ReadOnly Property fldNLISTestingReportableColumn() As DataColumn
      Get
        Return Me.m_dcfldNLISTestingReportable
      End Get
    End Property

    Public ReadOnly Property fldNLISTestingCriticalColumn() As DataColumn
      Get
        Return Me.m_dcfldNLISTestingCritical
      End Get
    End Property

    Public ReadOnly Property fldNLISTestingResidueColumn() As DataColumn
      Get
        Return Me.m_dcfldNLISTestingResidue
      End Get
    End Property

    Public ReadOnly Property fldNLISTestingActionColumn() As DataColumn
      Get
        Return Me.m_dcfldNLISTestingAction
      End Get
    End Property

    Public ReadOnly Property fldNLISTestingInstructionsColumn() As DataColumn
      Get
        Return Me.m_dcfldNLISTestingInstructions
      End Get
    End Property

    ''' <summary>
    ''' Count reads Rows.Count, so it includes rows that are marked deleted but not yet accepted.
    ''' </summary>
    Public ReadOnly Property Count() As Integer
      Get
        Return Me.Rows.Count
      End Get
    End Property

    ''' <summary>
    ''' The default property lets callers index the table directly. An index outside 0 to Count - 1
    ''' throws from the Rows collection.
    ''' </summary>
    Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrNLISTesting
      Get
        Return CType(Me.Rows(index), clsDrNLISTesting)
      End Get
    End Property

    Public Overloads Sub AddNLISTestingRow(ByVal row As clsDrNLISTesting)
      Me.Rows.Add(row)
    End Sub

    ''' <summary>
    ''' Values are assigned through ItemArray by position, so the argument order must match the
    ''' order of the table's columns. The row is added at once and returned to the caller.
    ''' </summary>
    Public Overloads Function AddNLISTestingRow(ByVal fldNLISTestingID As Long, ByVal fldNLISTestingType As String, ByVal fldNLISTestingProgram As String, ByVal fldNLISTestingstatusCode As String, ByVal fldNLISTestingStateCode As String, ByVal fldNLISTestingProcessorType As String, ByVal fldNLISTestingRegim As String, ByVal fldNLISTestingBasis As String, ByVal fldNLISTestingReportable As Boolean, ByVal fldNLISTestingCritical As Boolean, ByVal fldNLISTestingResidue As Boolean, ByVal fldNLISTestingAction As String, ByVal fldNLISTestingInstructions As String) As clsDrNLISTesting
      Dim rowclsDrNLISTesting As clsDrNLISTesting = CType(Me.NewRow, clsDrNLISTesting)
      Dim columnValuesArray() As Object = New Object() {fldNLISTestingID, fldNLISTestingType, fldNLISTestingProgram, fldNLISTestingstatusCode, fldNLISTestingStateCode, fldNLISTestingProcessorType, fldNLISTestingRegim, fldNLISTestingBasis, fldNLISTestingReportable, fldNLISTestingCritical, fldNLISTestingResidue, fldNLISTestingAction, fldNLISTestingInstructions}
      rowclsDrNLISTesting.ItemArray = columnValuesArray
      Me.Rows.Add(rowclsDrNLISTesting)
      Return rowclsDrNLISTesting
    End Function

    ''' <summary>
    ''' The base clone copies the schema into a new instance obtained from CreateInstance. InitVars
    ''' then points the clone's column fields at its own columns.
    ''' </summary>
    Public Overrides Function Clone() As DataTable
      Dim cln As clsDtNLISTesting = CType(MyBase.Clone, clsDtNLISTesting)
      cln.InitVars()
      Return cln
    End Function

    ''' <summary>
    ''' Returning the typed class here is what lets the CType in Clone, and other copies made by
    ''' DataTable, produce a clsDtNLISTesting.
    ''' </summary>
    Protected Overrides Function CreateInstance() As DataTable
      Return New clsDtNLISTesting
    End Function

    ''' <summary>
    ''' Each column is looked up by the name constant defined on clsDbNLISTesting. A name that is
    ''' not present in Columns leaves that field as Nothing instead of raising an error.
    ''' </summary>
    Friend Sub InitVars()
      Me.m_dcfldNLISTestingID = MyBase.Columns(clsDbNLISTesting.FieldNamefldNLISTestingID)
      Me.m_dcfldNLISTestingType = MyBase.Columns(clsDbNLISTesting.FieldNamefldNLISTestingType)
      Me.m_dcfldNLISTestingProgram = MyBase.Columns(clsDbNLISTesting.FieldNamefldNLISTestingProgram)
      Me.m_dcfldNLISTestingstatusCode = MyBase.Columns(clsDbNLISTesting.FieldNamefldNLISTestingstatusCode)
      Me.m_dcfldNLISTestingStateCode = MyBase.Columns(clsDbNLISTesting.FieldNamefldNLISTestingStateCode)
      Me.m_dcfldNLISTestingProcessorType = MyBase.Columns(clsDbNLISTesting.FieldNamefldNLISTestingProcessorType)
      Me.m_dcfldNLISTestingRegim = MyBase.Columns(clsDbNLISTesting.FieldNamefldNLISTestingRegim)
      Me.m_dcfldNLISTestingBasis = MyBase.Columns(clsDbNLISTesting.FieldNamefldNLISTestingBasis)
      Me.m_dcfldNLISTestingReportable = MyBase.Columns(clsDbNLISTesting.FieldNamefldNLISTestingReportable)
      Me.m_dcfldNLISTestingCritical = MyBase.Columns(clsDbNLISTesting.FieldNamefldNLISTestingCritical)
      Me.m_dcfldNLISTestingResidue = MyBase.Columns(clsDbNLISTesting.FieldNamefldNLISTestingResidue)
      Me.m_dcfldNLISTestingAction = MyBase.Columns(clsDbNLISTesting.FieldNamefldNLISTestingAction)
      Me.m_dcfldNLISTestingInstructions = MyBase.Columns(clsDbNLISTesting.FieldNamefldNLISTestingInstructions)
    End Sub

  End Class

End Class
