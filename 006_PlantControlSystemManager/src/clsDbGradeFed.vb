' Reads and writes rows of the GradeFed table, which is keyed by fldGradeFedCode. Insert,
' InsertManualKeys and Update each come in three connection styles. One opens and closes its own
' connection from modGlobals.Connection.PcsConnectionString. One runs on an open connection that
' the caller owns. One also enlists in the caller's transaction. Row-based overloads read values
' from a typed clsDrGradeFed through the field-name constants, and GetDataRow returns at most one
' typed row. Every method rethrows ThreadAbortException untouched and wraps any other failure in
' an ApplicationException that keeps the original as InnerException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbGradeFed

#Region " Constants "

  ''' <summary>
  ''' Column names used to index typed rows, each paired with its SqlDbType. The SQL text in the
  ''' methods below spells these names out literally rather than using the constants, so renaming a
  ''' column means changing both the constants and every statement.
  ''' </summary>
  Public Const FieldNamefldGradeFedCode As String = "fldGradeFedCode"
  Public Const FieldTypefldGradeFedCode As SqlDbType = SqlDbType.VarChar
  Public Const FieldNamefldGradeFedDescription As String = "fldGradeFedDescription"
  Public Const FieldTypefldGradeFedDescription As SqlDbType = SqlDbType.VarChar
  Public Const FieldNamefldGradeFedActive As String = "fldGradeFedActive"
  Public Const FieldTypefldGradeFedActive As SqlDbType = SqlDbType.Bit

#End Region

#Region " Insert "

  ''' <summary>
  ''' Inserts one row on a private connection with no explicit transaction, so the statement commits
  ''' on its own as soon as ExecuteNonQuery returns. If the server rejects the row, for example
  ''' because of a constraint, the SqlException comes back wrapped by the handler below.
  ''' </summary>
  Friend Shared Sub Insert(ByVal strfldGradeFedCode As String, ByVal strfldGradeFedDescription As String, ByVal blnfldGradeFedActive As Boolean)
    Try
      Dim strSql As String = "INSERT INTO [GradeFed] ([fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive]) VALUES (@fldGradeFedCode, @fldGradeFedDescription, @fldGradeFedActive)"
      ' The Using block disposes the connection, which closes it even when an exception skips the
      ' Close call further down.
      Using scConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConn.Open()
        Using scCommand As New SqlCommand(strSql, scConn)
          ' Timeout in seconds; a statement that runs longer raises a SqlException, which is
          ' wrapped like any other failure.
          scCommand.CommandTimeout = 30
          ' A Nothing string leaves the parameter with no value, and SQL Server then rejects the
          ' command for a missing parameter. To store NULL, the value has to be DBNull.Value.
          scCommand.Parameters.Add("@fldGradeFedCode", SqlDbType.VarChar).Value = strfldGradeFedCode
          scCommand.Parameters.Add("@fldGradeFedDescription", SqlDbType.VarChar).Value = strfldGradeFedDescription
          scCommand.Parameters.Add("@fldGradeFedActive", SqlDbType.Bit).Value = blnfldGradeFedActive
          scCommand.ExecuteNonQuery()
        End Using
        scConn.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      ' Rethrown unchanged so that a thread abort is not disguised as a data error by the general
      ' handler.
      Throw
    Catch ex As Exception
      ' The outer message adds the method and table name, and the original exception stays
      ' reachable through InnerException.
      Throw New ApplicationException("clsDbGradeFed.Insert: Error inserting record to table ""GradeFed"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Same insert as above, but the three values come from the typed row by column name. A DBNull in
  ''' a row column is sent as SQL NULL. The error text is the same as Insert's, so a logged message
  ''' does not show which overload failed.
  ''' </summary>
  Friend Shared Sub InsertManualKeys(ByVal drRow As clsDbGradeFed.clsDrGradeFed)
    Try
      Dim strSql As String = "INSERT INTO [GradeFed] ([fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive]) VALUES (@fldGradeFedCode, @fldGradeFedDescription, @fldGradeFedActive)"
      Using scConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConn.Open()
        Using scCommand As New SqlCommand(strSql, scConn)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.Add("@fldGradeFedCode", SqlDbType.VarChar).Value = drRow(FieldNamefldGradeFedCode)
          scCommand.Parameters.Add("@fldGradeFedDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldGradeFedDescription)
          scCommand.Parameters.Add("@fldGradeFedActive", SqlDbType.Bit).Value = drRow(FieldNamefldGradeFedActive)
          scCommand.ExecuteNonQuery()
        End Using
        scConn.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbGradeFed.Insert: Error inserting record to table ""GradeFed"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Runs on a connection that the caller has already opened; the method neither opens nor closes
  ''' it. If that connection has a pending local transaction, ADO.NET refuses a command without that
  ''' transaction, so the transaction overload must be used instead.
  ''' </summary>
  Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal strfldGradeFedCode As String, ByVal strfldGradeFedDescription As String, ByVal blnfldGradeFedActive As Boolean)
    Try
      Dim strSql As String = "INSERT INTO [GradeFed] ([fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive]) VALUES (@fldGradeFedCode, @fldGradeFedDescription, @fldGradeFedActive)"
      Using scCommand As New SqlCommand(strSql, scConnection)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.Add("@fldGradeFedCode", SqlDbType.VarChar).Value = strfldGradeFedCode
        scCommand.Parameters.Add("@fldGradeFedDescription", SqlDbType.VarChar).Value = strfldGradeFedDescription
        scCommand.Parameters.Add("@fldGradeFedActive", SqlDbType.Bit).Value = blnfldGradeFedActive
        scCommand.ExecuteNonQuery()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbGradeFed.Insert: Error inserting record to table ""GradeFed"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Row-based insert on the caller's open connection; the connection stays open afterwards for
  ''' further commands.
  ''' </summary>
  Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDbGradeFed.clsDrGradeFed)
    Try
      Dim strSql As String = "INSERT INTO [GradeFed] ([fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive]) VALUES (@fldGradeFedCode, @fldGradeFedDescription, @fldGradeFedActive)"
      Using scCommand As New SqlCommand(strSql, scConnection)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.Add("@fldGradeFedCode", SqlDbType.VarChar).Value = drRow(FieldNamefldGradeFedCode)
        scCommand.Parameters.Add("@fldGradeFedDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldGradeFedDescription)
        scCommand.Parameters.Add("@fldGradeFedActive", SqlDbType.Bit).Value = drRow(FieldNamefldGradeFedActive)
        scCommand.ExecuteNonQuery()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbGradeFed.Insert: Error inserting record to table ""GradeFed"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' The insert joins stTransaction, so it becomes permanent only when the caller commits and is
  ''' undone on rollback. The transaction must belong to scConnection, or the command is rejected.
  ''' </summary>
  Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldGradeFedCode As String, ByVal strfldGradeFedDescription As String, ByVal blnfldGradeFedActive As Boolean)
    Try
      Dim strSql As String = "INSERT INTO [GradeFed] ([fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive]) VALUES (@fldGradeFedCode, @fldGradeFedDescription, @fldGradeFedActive)"
      Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.Add("@fldGradeFedCode", SqlDbType.VarChar).Value = strfldGradeFedCode
        scCommand.Parameters.Add("@fldGradeFedDescription", SqlDbType.VarChar).Value = strfldGradeFedDescription
        scCommand.Parameters.Add("@fldGradeFedActive", SqlDbType.Bit).Value = blnfldGradeFedActive
        scCommand.ExecuteNonQuery()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbGradeFed.Insert: Error inserting record to table ""GradeFed"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Transactional variant of the row-based insert; commit or rollback is left to the caller.
  ''' </summary>
  Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDbGradeFed.clsDrGradeFed)
    Try
      Dim strSql As String = "INSERT INTO [GradeFed] ([fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive]) VALUES (@fldGradeFedCode, @fldGradeFedDescription, @fldGradeFedActive)"
      Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.Add("@fldGradeFedCode", SqlDbType.VarChar).Value = drRow(FieldNamefldGradeFedCode)
        scCommand.Parameters.Add("@fldGradeFedDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldGradeFedDescription)
        scCommand.Parameters.Add("@fldGradeFedActive", SqlDbType.Bit).Value = drRow(FieldNamefldGradeFedActive)
        scCommand.ExecuteNonQuery()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbGradeFed.Insert: Error inserting record to table ""GradeFed"": " & ex.Message, ex)
    End Try
  End Sub

#End Region

#Region " Update "

  ''' <summary>
  ''' Overwrites description and active flag of the row whose code matches; the code itself is never
  ''' changed. When no row matches, zero rows are affected and no error is raised. The affected-row
  ''' count is discarded, so callers cannot tell that case from success.
  ''' </summary>
  Friend Shared Sub Update(ByVal strfldGradeFedCode As String, ByVal strfldGradeFedDescription As String, ByVal blnfldGradeFedActive As Boolean)
    Try
      Dim strSql As String = "UPDATE [GradeFed] SET [fldGradeFedDescription] = @fldGradeFedDescription, [fldGradeFedActive] = @fldGradeFedActive WHERE [fldGradeFedCode] = @fldGradeFedCode"
      Using scConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConn.Open()
        Using scCommand As New SqlCommand(strSql, scConn)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.Add("@fldGradeFedCode", SqlDbType.VarChar).Value = strfldGradeFedCode
          scCommand.Parameters.Add("@fldGradeFedDescription", SqlDbType.VarChar).Value = strfldGradeFedDescription
          scCommand.Parameters.Add("@fldGradeFedActive", SqlDbType.Bit).Value = blnfldGradeFedActive
          scCommand.ExecuteNonQuery()
        End Using
        scConn.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbGradeFed.Update: Error updating record in table ""GradeFed"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Same update with all values taken from the typed row; the row's code column selects which
  ''' database row changes.
  ''' </summary>
  Friend Shared Sub Update(ByVal drRow As clsDbGradeFed.clsDrGradeFed)
    Try
      Dim strSql As String = "UPDATE [GradeFed] SET [fldGradeFedDescription] = @fldGradeFedDescription, [fldGradeFedActive] = @fldGradeFedActive WHERE [fldGradeFedCode] = @fldGradeFedCode"
      Using scConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConn.Open()
        Using scCommand As New SqlCommand(strSql, scConn)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.Add("@fldGradeFedCode", SqlDbType.VarChar).Value = drRow(FieldNamefldGradeFedCode)
          scCommand.Parameters.Add("@fldGradeFedDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldGradeFedDescription)
          scCommand.Parameters.Add("@fldGradeFedActive", SqlDbType.Bit).Value = drRow(FieldNamefldGradeFedActive)
          scCommand.ExecuteNonQuery()
        End Using
        scConn.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbGradeFed.Update: Error updating record in table ""GradeFed"": " & ex.Message, ex)
    End Try
  End Sub

  Friend Shared Sub Update(ByVal strfldGradeFedCode As String, ByVal ParamArray aspParams As SqlParameter())
    Dim strSql As String
    Dim lstFields As New List(Of String)
    Try
      For Each spParam As SqlParameter In aspParams
        ' This check throws inside the Try, so the general handler wraps it again, and the caller
        ' sees the Update prefix followed by this message.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' The text after the '@' becomes a column name inside the SQL, so each parameter name must
        ' match a GradeFed column exactly. A parameter also named "@fldGradeFedCode" would clash
        ' with the key parameter added below.
        lstFields.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
      Next
      strSql = "UPDATE [GradeFed] SET " & String.Join(", ", lstFields.ToArray()) & " WHERE [fldGradeFedCode] = @fldGradeFedCode"
      Using scConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConn.Open()
        Using scCommand As New SqlCommand(strSql, scConn)
          scCommand.CommandTimeout = 30
          ' The key parameter is added first, under the name that the WHERE clause uses.
          scCommand.Parameters.Add("@fldGradeFedCode", SqlDbType.VarChar).Value = strfldGradeFedCode
          ' The caller's own SqlParameter objects are attached to this command. ADO.NET allows a
          ' parameter to belong to only one parameter collection at a time.
          scCommand.Parameters.AddRange(aspParams)
          scCommand.ExecuteNonQuery()
        End Using
        scConn.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbGradeFed.Update: Error updating record in table ""GradeFed"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Full update on the caller's open connection; the connection is left open for the caller.
  ''' </summary>
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal strfldGradeFedCode As String, ByVal strfldGradeFedDescription As String, ByVal blnfldGradeFedActive As Boolean)
    Try
      Dim strSql As String = "UPDATE [GradeFed] SET [fldGradeFedDescription] = @fldGradeFedDescription, [fldGradeFedActive] = @fldGradeFedActive WHERE [fldGradeFedCode] = @fldGradeFedCode"
      Using scCommand As New SqlCommand(strSql, scConnection)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.Add("@fldGradeFedCode", SqlDbType.VarChar).Value = strfldGradeFedCode
        scCommand.Parameters.Add("@fldGradeFedDescription", SqlDbType.VarChar).Value = strfldGradeFedDescription
        scCommand.Parameters.Add("@fldGradeFedActive", SqlDbType.Bit).Value = blnfldGradeFedActive
        scCommand.ExecuteNonQuery()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbGradeFed.Update: Error updating record in table ""GradeFed"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Row-based full update on the caller's open connection.
  ''' </summary>
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal drRow As clsDbGradeFed.clsDrGradeFed)
    Try
      Dim strSql As String = "UPDATE [GradeFed] SET [fldGradeFedDescription] = @fldGradeFedDescription, [fldGradeFedActive] = @fldGradeFedActive WHERE [fldGradeFedCode] = @fldGradeFedCode"
      Using scCommand As New SqlCommand(strSql, scConnection)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.Add("@fldGradeFedCode", SqlDbType.VarChar).Value = drRow(FieldNamefldGradeFedCode)
        scCommand.Parameters.Add("@fldGradeFedDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldGradeFedDescription)
        scCommand.Parameters.Add("@fldGradeFedActive", SqlDbType.Bit).Value = drRow(FieldNamefldGradeFedActive)
        scCommand.ExecuteNonQuery()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbGradeFed.Update: Error updating record in table ""GradeFed"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Partial update on the caller's connection. It builds the same SET list as the
  ''' private-connection version, with the same rules for parameter names.
  ''' </summary>
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal strfldGradeFedCode As String, ByVal ParamArray aspParams As SqlParameter())
    Dim strSql As String
    Dim lstFields As New List(Of String)
    Try
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' For "@fldGradeFedDescription" this adds "[fldGradeFedDescription] =
        ' @fldGradeFedDescription" to the SET list.
        lstFields.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
      Next
      ' Multiple assignments are joined with ", ". For example, two parameters give "SET [a] = @a,
      ' [b] = @b".
      strSql = "UPDATE [GradeFed] SET " & String.Join(", ", lstFields.ToArray()) & " WHERE [fldGradeFedCode] = @fldGradeFedCode"
      Using scCommand As New SqlCommand(strSql, scConnection)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.Add("@fldGradeFedCode", SqlDbType.VarChar).Value = strfldGradeFedCode
        scCommand.Parameters.AddRange(aspParams)
        scCommand.ExecuteNonQuery()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbGradeFed.Update: Error updating record in table ""GradeFed"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Full update inside the caller's transaction; a rollback undoes it.
  ''' </summary>
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldGradeFedCode As String, ByVal strfldGradeFedDescription As String, ByVal blnfldGradeFedActive As Boolean)
    Try
      Dim strSql As String = "UPDATE [GradeFed] SET [fldGradeFedDescription] = @fldGradeFedDescription, [fldGradeFedActive] = @fldGradeFedActive WHERE [fldGradeFedCode] = @fldGradeFedCode"
      Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.Add("@fldGradeFedCode", SqlDbType.VarChar).Value = strfldGradeFedCode
        scCommand.Parameters.Add("@fldGradeFedDescription", SqlDbType.VarChar).Value = strfldGradeFedDescription
        scCommand.Parameters.Add("@fldGradeFedActive", SqlDbType.Bit).Value = blnfldGradeFedActive
        scCommand.ExecuteNonQuery()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbGradeFed.Update: Error updating record in table ""GradeFed"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Row-based full update inside the caller's transaction.
  ''' </summary>
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDbGradeFed.clsDrGradeFed)
    Try
      Dim strSql As String = "UPDATE [GradeFed] SET [fldGradeFedDescription] = @fldGradeFedDescription, [fldGradeFedActive] = @fldGradeFedActive WHERE [fldGradeFedCode] = @fldGradeFedCode"
      Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.Add("@fldGradeFedCode", SqlDbType.VarChar).Value = drRow(FieldNamefldGradeFedCode)
        scCommand.Parameters.Add("@fldGradeFedDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldGradeFedDescription)
        scCommand.Parameters.Add("@fldGradeFedActive", SqlDbType.Bit).Value = drRow(FieldNamefldGradeFedActive)
        scCommand.ExecuteNonQuery()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbGradeFed.Update: Error updating record in table ""GradeFed"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Partial update inside the caller's transaction, combining the dynamic SET list with
  ''' transaction enlistment.
  ''' </summary>
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldGradeFedCode As String, ByVal ParamArray aspParams As SqlParameter())
    Dim strSql As String
    Dim lstFields As New List(Of String)
    Try
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        lstFields.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
      Next
      strSql = "UPDATE [GradeFed] SET " & String.Join(", ", lstFields.ToArray()) & " WHERE [fldGradeFedCode] = @fldGradeFedCode"
      Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.Add("@fldGradeFedCode", SqlDbType.VarChar).Value = strfldGradeFedCode
        scCommand.Parameters.AddRange(aspParams)
        scCommand.ExecuteNonQuery()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbGradeFed.Update: Error updating record in table ""GradeFed"": " & ex.Message, ex)
    End Try
  End Sub

#End Region

#Region " Select "

  ''' <summary>
  ''' Reads the whole table without a filter and returns only the first row, or Nothing when the
  ''' table is empty. Without ORDER BY, SQL Server does not guarantee which row comes first.
  ''' </summary>
  Friend Overloads Shared Function GetDataRow() As clsDbGradeFed.clsDrGradeFed
    Dim drResult As clsDbGradeFed.clsDrGradeFed = Nothing
    Try
      Dim strSql As String = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed]"
      Using scConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConn.Open()
        Using scCommand As New SqlCommand(strSql, scConn)
          scCommand.CommandTimeout = 30
          Using sdaAdapter As New SqlDataAdapter(scCommand)
            Using dtGradeFed As New clsDbGradeFed.clsDtGradeFed()
              ' The connection is already open, so Fill uses it as is, without opening or closing
              ' it.
              sdaAdapter.Fill(dtGradeFed)
              If dtGradeFed.Rows.Count > 0 Then
                ' The cast relies on the typed table producing rows of the typed row type.
                drResult = CType(dtGradeFed.Rows(0), clsDbGradeFed.clsDrGradeFed)
              End If
            End Using
          End Using
        End Using
        scConn.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbGradeFed.GetDataRow: Error retrieving data from table ""GradeFed"": " & ex.Message, ex)
    End Try
    ' Nothing here means no row was read; errors are thrown instead.
    Return drResult
  End Function

  Friend Overloads Shared Function GetDataRow(ByVal ParamArray aspParams As SqlParameter()) As clsDbGradeFed.clsDrGradeFed
    Dim drResult As clsDbGradeFed.clsDrGradeFed = Nothing
    Try
      Dim strSql As String
      Dim spParam As SqlParameter
      Dim lstWhere As New List(Of String)
      strSql = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed]"
      For Each spParam In aspParams
        ' Thrown inside the Try, so the caller receives it wrapped with the GetDataRow prefix.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' Trim strips '@' from both ends of the name, while Update uses TrimStart. A parameter
        ' whose value is DBNull never matches through "=", so it cannot be used to find NULL
        ' columns.
        lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next
      ' With no conditions the statement keeps no WHERE clause and reads the whole table.
      If lstWhere.Count > 0 Then
        strSql = strSql & " WHERE " & Join(lstWhere.ToArray(), " AND ")
      End If
      Using scConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConn.Open()
        Using scCommand As New SqlCommand(strSql, scConn)
          scCommand.CommandTimeout = 30
          ' The caller's parameters supply the values for the placeholders built above, matched by
          ' name.
          scCommand.Parameters.AddRange(aspParams)
          Using sdaAdapter As New SqlDataAdapter(scCommand)
            Using dtGradeFed As New clsDbGradeFed.clsDtGradeFed()
              sdaAdapter.Fill(dtGradeFed)
              If dtGradeFed.Rows.Count > 0 Then
                ' Only the first match is returned; any further matching rows are dropped.
                drResult = CType(dtGradeFed.Rows(0), clsDbGradeFed.clsDrGradeFed)
              End If
            End Using
          End Using
        End Using
        scConn.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbGradeFed.GetDataRow: Error retrieving data from table ""GradeFed"": " & ex.Message, ex)
    End Try
    Return drResult
  End Function

#End Region

End Class
