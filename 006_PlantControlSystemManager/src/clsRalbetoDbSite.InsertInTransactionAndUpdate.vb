' Writes rows of the SQL Server table Site: three insert routines and a family of Update
' overloads, all with a 15-second command timeout. The overloads differ in where the connection
' comes from. Some open and close their own connection from Connection.RalbetoConnectionString,
' some run on a caller's open connection, and some also enlist the caller's transaction. Values
' arrive either as separate arguments, where a Nothing string becomes SQL NULL, or from a
' clsRalbetoDrSite row read through the class's FieldName members. Each routine lets
' ThreadAbortException through unchanged and wraps any other failure in an ApplicationException
' naming the routine and the table, with the original as InnerException.
Option Strict On
Option Explicit On
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbSite

#Region " Insert "

  ''' <summary>
  ''' Inserts one Site row with a caller-chosen SiteID, inside the caller's transaction, so nothing
  ''' is visible to other connections until the caller commits. A rollback by the caller discards
  ''' it.
  ''' </summary>
  Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intSiteID As Integer, ByVal strName As String, ByVal strSpotlessOrderUploadEndpoint As String, ByVal strSpotlessOrderUploadPassword As String, ByVal strWebOrderUploadEndpoint As String, _
     ByVal strWebOrderUploadPassword As String, ByVal blnEnabled As Boolean)

    Try

      ' CommandTimeout is in seconds, so the insert is abandoned after 15 seconds, and that
      ' failure surfaces through the ApplicationException wrapper below.
      Const ciCommandTimeout As Integer = 15
      Const csSql As String = "INSERT INTO [Site] ([SiteID], [Name], [SpotlessOrderUploadEndpoint], [SpotlessOrderUploadPassword], [WebOrderUploadEndpoint], [WebOrderUploadPassword], " & _
                                 "[Enabled]) VALUES (@SiteID, @Name, @SpotlessOrderUploadEndpoint, @SpotlessOrderUploadPassword, @WebOrderUploadEndpoint, @WebOrderUploadPassword, " & _
                                 "@Enabled)"

      ' The connection must already be open, and SqlClient requires stTransaction to belong to
      ' that same connection. This routine neither opens, commits nor rolls back anything.
      Using scCommand As New SqlCommand(csSql, scConnection, stTransaction)

        With scCommand

          .CommandTimeout = ciCommandTimeout

          .Parameters.Add("@SiteID", SqlDbType.Int).Value = intSiteID
          ' strName is assigned as given, without the Nothing-to-DBNull mapping used for the four
          ' columns that follow.
          .Parameters.Add("@Name", SqlDbType.NVarChar).Value = strName

          ' A parameter whose Value is Nothing is not sent as SQL NULL, so Nothing is mapped to
          ' DBNull.Value. For example, Nothing stores NULL, while an empty string stores an empty
          ' string.
          If strSpotlessOrderUploadEndpoint Is Nothing Then
            .Parameters.Add("@SpotlessOrderUploadEndpoint", SqlDbType.VarChar).Value = DBNull.Value
          Else
            .Parameters.Add("@SpotlessOrderUploadEndpoint", SqlDbType.VarChar).Value = strSpotlessOrderUploadEndpoint
          End If

          If strSpotlessOrderUploadPassword Is Nothing Then
            .Parameters.Add("@SpotlessOrderUploadPassword", SqlDbType.VarChar).Value = DBNull.Value
          Else
            .Parameters.Add("@SpotlessOrderUploadPassword", SqlDbType.VarChar).Value = strSpotlessOrderUploadPassword
          End If

          If strWebOrderUploadEndpoint Is Nothing Then
            .Parameters.Add("@WebOrderUploadEndpoint", SqlDbType.VarChar).Value = DBNull.Value
          Else
            .Parameters.Add("@WebOrderUploadEndpoint", SqlDbType.VarChar).Value = strWebOrderUploadEndpoint
          End If

          If strWebOrderUploadPassword Is Nothing Then
            .Parameters.Add("@WebOrderUploadPassword", SqlDbType.VarChar).Value = DBNull.Value
          Else
            .Parameters.Add("@WebOrderUploadPassword", SqlDbType.VarChar).Value = strWebOrderUploadPassword
          End If

          ' A Boolean goes to the Bit column as True to 1 and False to 0.
          .Parameters.Add("@Enabled", SqlDbType.Bit).Value = blnEnabled

          ' The affected-row count is not checked. A failure such as a key clash comes back as a
          ' SqlException and is wrapped below.
          .ExecuteNonQuery()

        End With

      End Using

    Catch oEx As System.Threading.ThreadAbortException
      ' Thread aborts are rethrown ahead of the general Catch, so they are never wrapped as
      ' ApplicationException.
      Throw
    Catch oEx As Exception
      ' Both the method name and the table go into the message, and the original exception stays
      ' reachable as InnerException for callers that need the SQL error details.
      Throw New ApplicationException("clsRalbetoDbSite.Insert: Error inserting record to table ""Site"": " & oEx.Message, oEx)
    End Try

  End Sub

  ''' <summary>
  ''' Inserts the row's values without a key, then reads the key the server generated back into
  ''' drRow. Both statements run on the caller's connection and transaction, in that order.
  ''' </summary>
  Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsRalbetoDrSite)

    Try

      Const ciCommandTimeout As Integer = 15
      ' SiteID is left out of the column list, so the server supplies it.
      Const csSql As String = "INSERT INTO [Site] ([Name], [SpotlessOrderUploadEndpoint], [SpotlessOrderUploadPassword], [WebOrderUploadEndpoint], [WebOrderUploadPassword], " & _
                                 "[Enabled]) VALUES (@Name, @SpotlessOrderUploadEndpoint, @SpotlessOrderUploadPassword, @WebOrderUploadEndpoint, @WebOrderUploadPassword, @Enabled)"

      Using scCommand As New SqlCommand(csSql, scConnection, stTransaction)

        With scCommand

          .CommandTimeout = ciCommandTimeout

          ' Each value is taken from the row exactly as the row returns it and passed on
          ' unchanged. Whatever the row holds for a field, including DBNull, is what the column
          ' receives.
          .Parameters.Add("@Name", SqlDbType.NVarChar).Value = drRow(FieldNameName)
          .Parameters.Add("@SpotlessOrderUploadEndpoint", SqlDbType.VarChar).Value = drRow(FieldNameSpotlessOrderUploadEndpoint)
          .Parameters.Add("@SpotlessOrderUploadPassword", SqlDbType.VarChar).Value = drRow(FieldNameSpotlessOrderUploadPassword)
          .Parameters.Add("@WebOrderUploadEndpoint", SqlDbType.VarChar).Value = drRow(FieldNameWebOrderUploadEndpoint)
          .Parameters.Add("@WebOrderUploadPassword", SqlDbType.VarChar).Value = drRow(FieldNameWebOrderUploadPassword)
          .Parameters.Add("@Enabled", SqlDbType.Bit).Value = drRow(FieldNameEnabled)

          .ExecuteNonQuery()

        End With

      End Using

      ' This must run immediately after the insert and on the same connection and transaction.
      ' @@Identity reports the last identity value generated on the connection, so another insert
      ' on that connection in between would change the result.
      Using scCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)

        With scCommand

          .CommandTimeout = ciCommandTimeout

          ' @@Identity has a numeric SQL type, so ExecuteScalar returns a Decimal, and that object
          ' is what is stored in the row's SiteID field.
          drRow(FieldNameSiteID) = .ExecuteScalar

        End With

      End Using

    Catch oEx As System.Threading.ThreadAbortException
      Throw
    Catch oEx As Exception
      Throw New ApplicationException("clsRalbetoDbSite.InsertAutoKeys: Error inserting record to table ""Site"": " & oEx.Message, oEx)
    End Try

  End Sub

  ''' <summary>
  ''' Inserts the row using the SiteID already held in drRow, on the caller's connection and
  ''' transaction. Nothing is read back, so the row is left unchanged.
  ''' </summary>
  Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsRalbetoDrSite)

    Try

      Const ciCommandTimeout As Integer = 15
      Const csSql As String = "INSERT INTO [Site] ([SiteID], [Name], [SpotlessOrderUploadEndpoint], [SpotlessOrderUploadPassword], [WebOrderUploadEndpoint], [WebOrderUploadPassword], " & _
                                 "[Enabled]) VALUES (@SiteID, @Name, @SpotlessOrderUploadEndpoint, @SpotlessOrderUploadPassword, @WebOrderUploadEndpoint, @WebOrderUploadPassword, " & _
                                 "@Enabled)"

      Using scCommand As New SqlCommand(csSql, scConnection, stTransaction)

        With scCommand

          .CommandTimeout = ciCommandTimeout

          ' The key comes from the row rather than the server, so the row must hold a SiteID
          ' before this call.
          .Parameters.Add("@SiteID", SqlDbType.Int).Value = drRow(FieldNameSiteID)
          .Parameters.Add("@Name", SqlDbType.NVarChar).Value = drRow(FieldNameName)
          .Parameters.Add("@SpotlessOrderUploadEndpoint", SqlDbType.VarChar).Value = drRow(FieldNameSpotlessOrderUploadEndpoint)
          .Parameters.Add("@SpotlessOrderUploadPassword", SqlDbType.VarChar).Value = drRow(FieldNameSpotlessOrderUploadPassword)
          .Parameters.Add("@WebOrderUploadEndpoint", SqlDbType.VarChar).Value = drRow(FieldNameWebOrderUploadEndpoint)
          .Parameters.Add("@WebOrderUploadPassword", SqlDbType.VarChar).Value = drRow(FieldNameWebOrderUploadPassword)
          .Parameters.Add("@Enabled", SqlDbType.Bit).Value = drRow(FieldNameEnabled)

          .ExecuteNonQuery()

        End With

      End Using

    Catch oEx As System.Threading.ThreadAbortException
      Throw
    Catch oEx As Exception
      ' The message prefix names Insert even though the failure came from InsertManualKeys, so
      ' search for both names when matching this text.
      Throw New ApplicationException("clsRalbetoDbSite.Insert: Error inserting record to table ""Site"": " & oEx.Message, oEx)
    End Try

  End Sub

#End Region

#Region " Update "

  ''' <summary>
  ''' Updates every column of the Site row matching intSiteID on a connection of its own. The change
  ''' therefore commits on its own and takes no part in any transaction the caller has open.
  ''' </summary>
  Friend Shared Sub Update(ByVal intSiteID As Integer, ByVal strName As String, ByVal strSpotlessOrderUploadEndpoint As String, ByVal strSpotlessOrderUploadPassword As String, ByVal strWebOrderUploadEndpoint As String, _
     ByVal strWebOrderUploadPassword As String, ByVal blnEnabled As Boolean)

    Try

      Const ciCommandTimeout As Integer = 15
      ' All six data columns are overwritten, so any column the caller meant to keep must be
      ' passed with its current value.
      Const csSql As String = "UPDATE [Site] SET " & _
                                  "[Name] = @Name, " & _
                                  "[SpotlessOrderUploadEndpoint] = @SpotlessOrderUploadEndpoint, [SpotlessOrderUploadPassword] = @SpotlessOrderUploadPassword, [WebOrderUploadEndpoint] = @WebOrderUploadEndpoint, " & _
                                  "[WebOrderUploadPassword] = @WebOrderUploadPassword, " & _
                                  "[Enabled] = @Enabled " & _
                                "WHERE [SiteID] = @SiteID"

      ' The connection is created, opened and disposed inside this call, so callers need no
      ' connection of their own.
      Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)

        scConnection.Open()

        Using scCommand As New SqlCommand(csSql, scConnection)

          With scCommand

            .CommandTimeout = ciCommandTimeout

            .Parameters.Add("@SiteID", SqlDbType.Int).Value = intSiteID
            .Parameters.Add("@Name", SqlDbType.NVarChar).Value = strName

            ' Same Nothing-to-DBNull rule as Insert: Nothing clears the column to NULL rather than
            ' leaving it unchanged.
            If strSpotlessOrderUploadEndpoint Is Nothing Then
              .Parameters.Add("@SpotlessOrderUploadEndpoint", SqlDbType.VarChar).Value = DBNull.Value
            Else
              .Parameters.Add("@SpotlessOrderUploadEndpoint", SqlDbType.VarChar).Value = strSpotlessOrderUploadEndpoint
            End If

            If strSpotlessOrderUploadPassword Is Nothing Then
              .Parameters.Add("@SpotlessOrderUploadPassword", SqlDbType.VarChar).Value = DBNull.Value
            Else
              .Parameters.Add("@SpotlessOrderUploadPassword", SqlDbType.VarChar).Value = strSpotlessOrderUploadPassword
            End If

            If strWebOrderUploadEndpoint Is Nothing Then
              .Parameters.Add("@WebOrderUploadEndpoint", SqlDbType.VarChar).Value = DBNull.Value
            Else
              .Parameters.Add("@WebOrderUploadEndpoint", SqlDbType.VarChar).Value = strWebOrderUploadEndpoint
            End If

            If strWebOrderUploadPassword Is Nothing Then
              .Parameters.Add("@WebOrderUploadPassword", SqlDbType.VarChar).Value = DBNull.Value
            Else
              .Parameters.Add("@WebOrderUploadPassword", SqlDbType.VarChar).Value = strWebOrderUploadPassword
            End If

            .Parameters.Add("@Enabled", SqlDbType.Bit).Value = blnEnabled

            ' If no row has this SiteID, the UPDATE matches zero rows and no error is raised. The
            ' count is not examined.
            .ExecuteNonQuery()

          End With

        End Using

        ' Closing returns the connection to the pool. If an exception skips this line, the Using's
        ' Dispose still closes it.
        scConnection.Close()

      End Using

    Catch oEx As System.Threading.ThreadAbortException
      Throw
    Catch oEx As Exception
      Throw New ApplicationException("clsRalbetoDbSite.Update: Error updating record in table ""Site"": " & oEx.Message, oEx)
    End Try

  End Sub

  ''' <summary>
  ''' Row-based form of the self-connecting update. SiteID and all six columns are read from drRow
  ''' and passed unchanged.
  ''' </summary>
  Friend Shared Sub Update(ByVal drRow As clsRalbetoDrSite)

    Try

      Const ciCommandTimeout As Integer = 15
      Const csSql As String = "UPDATE [Site] SET " & _
                                  "[Name] = @Name, " & _
                                  "[SpotlessOrderUploadEndpoint] = @SpotlessOrderUploadEndpoint, [SpotlessOrderUploadPassword] = @SpotlessOrderUploadPassword, [WebOrderUploadEndpoint] = @WebOrderUploadEndpoint, " & _
                                  "[WebOrderUploadPassword] = @WebOrderUploadPassword, " & _
                                  "[Enabled] = @Enabled " & _
                                "WHERE [SiteID] = @SiteID"

      Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)

        scConnection.Open()

        Using scCommand As New SqlCommand(csSql, scConnection)

          With scCommand

            .CommandTimeout = ciCommandTimeout

            ' The row's SiteID selects the target, so the row must carry the key of an existing
            ' record.
            .Parameters.Add("@SiteID", SqlDbType.Int).Value = drRow(FieldNameSiteID)
            .Parameters.Add("@Name", SqlDbType.NVarChar).Value = drRow(FieldNameName)
            .Parameters.Add("@SpotlessOrderUploadEndpoint", SqlDbType.VarChar).Value = drRow(FieldNameSpotlessOrderUploadEndpoint)
            .Parameters.Add("@SpotlessOrderUploadPassword", SqlDbType.VarChar).Value = drRow(FieldNameSpotlessOrderUploadPassword)
            .Parameters.Add("@WebOrderUploadEndpoint", SqlDbType.VarChar).Value = drRow(FieldNameWebOrderUploadEndpoint)
            .Parameters.Add("@WebOrderUploadPassword", SqlDbType.VarChar).Value = drRow(FieldNameWebOrderUploadPassword)
            .Parameters.Add("@Enabled", SqlDbType.Bit).Value = drRow(FieldNameEnabled)

            .ExecuteNonQuery()

          End With

        End Using

        scConnection.Close()

      End Using

    Catch oEx As System.Threading.ThreadAbortException
      Throw
    Catch oEx As Exception
      Throw New ApplicationException("clsRalbetoDbSite.Update: Error updating record in table ""Site"": " & oEx.Message, oEx)
    End Try

  End Sub

  ''' <summary>
  ''' Updates only the columns named by the supplied parameters, on a connection of its own. Each
  ''' parameter name, minus its "@", is used directly as the column name.
  ''' </summary>
  Friend Shared Sub Update(ByVal intSiteID As Integer, ByVal ParamArray aspParams() As SqlParameter)

    Dim strSql As String
    Dim lstrParams As New List(Of String)

    Try

      For Each sp As SqlParameter In aspParams
        ' This exception is raised inside the Try, so the Catch below wraps it again, and the
        ' caller sees the "clsRalbetoDbSite.Update" prefix before this message.
        If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)

        ' For example, parameters @Name and @Enabled produce "[Name] = @Name" and "[Enabled] =
        ' @Enabled".
        lstrParams.Add("[" & sp.ParameterName.TrimStart("@"c) & "] = " & sp.ParameterName)
      Next

      ' Continuing that example, the statement is UPDATE [Site] SET [Name] = @Name, [Enabled] =
      ' @Enabled WHERE [SiteID] = @SiteID. With no parameters the SET list is empty, the server
      ' rejects the statement, and the error arrives wrapped.
      strSql = "UPDATE [Site] SET " & String.Join(", ", lstrParams.ToArray) & " WHERE [SiteID] = @SiteID"

      Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)

        scConnection.Open()

        Using scCommand As New SqlCommand(strSql, scConnection)
          With scCommand
            .CommandTimeout = 15
            ' @SiteID is added here, so the caller's parameters must not use that name as well.
            .Parameters.Add("@SiteID", SqlDbType.Int).Value = intSiteID
            ' The caller's own SqlParameter objects are attached to this command's collection.
            ' SqlClient refuses to add a parameter that already belongs to another collection, so
            ' fresh objects are needed for each call.
            .Parameters.AddRange(aspParams)
            .ExecuteNonQuery()
          End With
        End Using

        scConnection.Close()

      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbSite.Update: Error updating record in table ""Site"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Same full-column update, but on the caller's open connection and with no transaction assigned.
  ''' If that connection has a pending local transaction, SqlClient refuses to run the command.
  ''' </summary>
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal intSiteID As Integer, ByVal strName As String, ByVal strSpotlessOrderUploadEndpoint As String, ByVal strSpotlessOrderUploadPassword As String, ByVal strWebOrderUploadEndpoint As String, _
     ByVal strWebOrderUploadPassword As String, ByVal blnEnabled As Boolean)

    Try

      Const ciCommandTimeout As Integer = 15
      Const csSql As String = "UPDATE [Site] SET " & _
                                  "[Name] = @Name, " & _
                                  "[SpotlessOrderUploadEndpoint] = @SpotlessOrderUploadEndpoint, [SpotlessOrderUploadPassword] = @SpotlessOrderUploadPassword, [WebOrderUploadEndpoint] = @WebOrderUploadEndpoint, " & _
                                  "[WebOrderUploadPassword] = @WebOrderUploadPassword, " & _
                                  "[Enabled] = @Enabled " & _
                                "WHERE [SiteID] = @SiteID"

      ' The caller owns the connection, so it is neither opened nor closed here and must already
      ' be open.
      Using scCommand As New SqlCommand(csSql, scConnection)

        With scCommand

          .CommandTimeout = ciCommandTimeout

          .Parameters.Add("@SiteID", SqlDbType.Int).Value = intSiteID
          .Parameters.Add("@Name", SqlDbType.NVarChar).Value = strName

          If strSpotlessOrderUploadEndpoint Is Nothing Then
            .Parameters.Add("@SpotlessOrderUploadEndpoint", SqlDbType.VarChar).Value = DBNull.Value
          Else
            .Parameters.Add("@SpotlessOrderUploadEndpoint", SqlDbType.VarChar).Value = strSpotlessOrderUploadEndpoint
          End If

          If strSpotlessOrderUploadPassword Is Nothing Then
            .Parameters.Add("@SpotlessOrderUploadPassword", SqlDbType.VarChar).Value = DBNull.Value
          Else
            .Parameters.Add("@SpotlessOrderUploadPassword", SqlDbType.VarChar).Value = strSpotlessOrderUploadPassword
          End If

          If strWebOrderUploadEndpoint Is Nothing Then
            .Parameters.Add("@WebOrderUploadEndpoint", SqlDbType.VarChar).Value = DBNull.Value
          Else
            .Parameters.Add("@WebOrderUploadEndpoint", SqlDbType.VarChar).Value = strWebOrderUploadEndpoint
          End If

          If strWebOrderUploadPassword Is Nothing Then
            .Parameters.Add("@WebOrderUploadPassword", SqlDbType.VarChar).Value = DBNull.Value
          Else
            .Parameters.Add("@WebOrderUploadPassword", SqlDbType.VarChar).Value = strWebOrderUploadPassword
          End If

          .Parameters.Add("@Enabled", SqlDbType.Bit).Value = blnEnabled

          ' As with the other overloads, an unmatched SiteID updates nothing and raises no error.
          .ExecuteNonQuery()

        End With

      End Using

    Catch oEx As System.Threading.ThreadAbortException
      Throw
    Catch oEx As Exception
      Throw New ApplicationException("clsRalbetoDbSite.Update: Error updating record in table ""Site"": " & oEx.Message, oEx)
    End Try

  End Sub

  ''' <summary>
  ''' Row-based full update on the caller's open connection, without a transaction. All values come
  ''' straight from drRow.
  ''' </summary>
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal drRow As clsRalbetoDrSite)

    Dim strSql As String

    Try
      ' The statement is the same one the other full-column overloads build, held as a single
      ' literal.
      strSql = "UPDATE [Site] SET [Name] = @Name, [SpotlessOrderUploadEndpoint] = @SpotlessOrderUploadEndpoint, [SpotlessOrderUploadPassword] = @SpotlessOrderUploadPassword, [WebOrderUploadEndpoint] = @WebOrderUploadEndpoint, [WebOrderUploadPassword] = @WebOrderUploadPassword, [Enabled] = @Enabled WHERE [SiteID] = @SiteID"

      Using scCommand As New SqlCommand(strSql, scConnection)
        With scCommand
          .CommandTimeout = 15
          ' The key is read from the row like the other fields, so the row must already hold the
          ' SiteID of an existing record.
          .Parameters.Add("@SiteID", SqlDbType.Int).Value = drRow(FieldNameSiteID)
          .Parameters.Add("@Name", SqlDbType.NVarChar).Value = drRow(FieldNameName)
          .Parameters.Add("@SpotlessOrderUploadEndpoint", SqlDbType.VarChar).Value = drRow(FieldNameSpotlessOrderUploadEndpoint)
          .Parameters.Add("@SpotlessOrderUploadPassword", SqlDbType.VarChar).Value = drRow(FieldNameSpotlessOrderUploadPassword)
          .Parameters.Add("@WebOrderUploadEndpoint", SqlDbType.VarChar).Value = drRow(FieldNameWebOrderUploadEndpoint)
          .Parameters.Add("@WebOrderUploadPassword", SqlDbType.VarChar).Value = drRow(FieldNameWebOrderUploadPassword)
          .Parameters.Add("@Enabled", SqlDbType.Bit).Value = drRow(FieldNameEnabled)

          .ExecuteNonQuery()

        End With
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbSite.Update: Error updating record in table ""Site"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Column-subset update on the caller's open connection, without a transaction. It builds the
  ''' same SET list as the self-connecting ParamArray overload.
  ''' </summary>
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal intSiteID As Integer, ByVal ParamArray aspParams() As SqlParameter)

    Dim strSql As String
    Dim lstrParams As New List(Of String)

    Try

      For Each sp As SqlParameter In aspParams
        ' This exception is raised inside the Try, so the Catch below wraps it again with the
        ' "clsRalbetoDbSite.Update" prefix.
        If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)

        ' The column name is the parameter name with its leading "@" removed, so a parameter named
        ' @Enabled updates [Enabled].
        lstrParams.Add("[" & sp.ParameterName.TrimStart("@"c) & "] = " & sp.ParameterName)
      Next

      ' Passing no parameters leaves the SET list empty, so the server rejects the statement and
      ' the error is wrapped below.
      strSql = "UPDATE [Site] SET " & String.Join(", ", lstrParams.ToArray) & " WHERE [SiteID] = @SiteID"

      Using scCommand As New SqlCommand(strSql, scConnection)

        With scCommand
          .CommandTimeout = 15
          .Parameters.Add("@SiteID", SqlDbType.Int).Value = intSiteID
          ' AddRange attaches the caller's parameter objects to this command, so they cannot be
          ' reused in another command's collection afterwards.
          .Parameters.AddRange(aspParams)
          .ExecuteNonQuery()
        End With
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbSite.Update: Error updating record in table ""Site"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Full-column update enlisted in the caller's transaction. Whether the change persists depends
  ''' on the caller's later commit or rollback.
  ''' </summary>
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intSiteID As Integer, ByVal strName As String, ByVal strSpotlessOrderUploadEndpoint As String, ByVal strSpotlessOrderUploadPassword As String, ByVal strWebOrderUploadEndpoint As String, _
     ByVal strWebOrderUploadPassword As String, ByVal blnEnabled As Boolean)

    Try

      Const ciCommandTimeout As Integer = 15
      Const csSql As String = "UPDATE [Site] SET " & _
                                  "[Name] = @Name, " & _
                                  "[SpotlessOrderUploadEndpoint] = @SpotlessOrderUploadEndpoint, [SpotlessOrderUploadPassword] = @SpotlessOrderUploadPassword, [WebOrderUploadEndpoint] = @WebOrderUploadEndpoint, " & _
                                  "[WebOrderUploadPassword] = @WebOrderUploadPassword, " & _
                                  "[Enabled] = @Enabled " & _
                                "WHERE [SiteID] = @SiteID"

      ' The transaction is assigned to the command, which SqlClient requires whenever the
      ' connection has a pending local transaction. The transaction must belong to scConnection.
      Using scCommand As New SqlCommand(csSql, scConnection, stTransaction)

        With scCommand

          .CommandTimeout = ciCommandTimeout

          .Parameters.Add("@SiteID", SqlDbType.Int).Value = intSiteID
          .Parameters.Add("@Name", SqlDbType.NVarChar).Value = strName

          ' A Nothing argument writes NULL, the same rule as every other argument-based routine
          ' here.
          If strSpotlessOrderUploadEndpoint Is Nothing Then
            .Parameters.Add("@SpotlessOrderUploadEndpoint", SqlDbType.VarChar).Value = DBNull.Value
          Else
            .Parameters.Add("@SpotlessOrderUploadEndpoint", SqlDbType.VarChar).Value = strSpotlessOrderUploadEndpoint
          End If

          If strSpotlessOrderUploadPassword Is Nothing Then
            .Parameters.Add("@SpotlessOrderUploadPassword", SqlDbType.VarChar).Value = DBNull.Value
          Else
            .Parameters.Add("@SpotlessOrderUploadPassword", SqlDbType.VarChar).Value = strSpotlessOrderUploadPassword
          End If

          If strWebOrderUploadEndpoint Is Nothing Then
            .Parameters.Add("@WebOrderUploadEndpoint", SqlDbType.VarChar).Value = DBNull.Value
          Else
            .Parameters.Add("@WebOrderUploadEndpoint", SqlDbType.VarChar).Value = strWebOrderUploadEndpoint
          End If

          If strWebOrderUploadPassword Is Nothing Then
            .Parameters.Add("@WebOrderUploadPassword", SqlDbType.VarChar).Value = DBNull.Value
          Else
            .Parameters.Add("@WebOrderUploadPassword", SqlDbType.VarChar).Value = strWebOrderUploadPassword
          End If

          .Parameters.Add("@Enabled", SqlDbType.Bit).Value = blnEnabled

          ' The row count is ignored, so an unknown SiteID leaves the transaction with no change
          ' and raises no error.
          .ExecuteNonQuery()

        End With

      End Using

    Catch oEx As System.Threading.ThreadAbortException
      Throw
    Catch oEx As Exception
      Throw New ApplicationException("clsRalbetoDbSite.Update: Error updating record in table ""Site"": " & oEx.Message, oEx)
    End Try

  End Sub

#End Region

End Class
