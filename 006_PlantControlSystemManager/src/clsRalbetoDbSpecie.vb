' Writes rows of the Specie table through ADO.NET, with insert and update helpers in three forms.
' Some open and close their own connection from Connection.RalbetoConnectionString, some run on an
' open SqlConnection the caller supplies, and some also enlist in the caller's SqlTransaction.
' Inserts either let the server assign SpecieCode, read back with SELECT @@Identity on the same
' connection right after the INSERT, or take an explicit code. Values come as separate arguments,
' as a clsRalbetoDrSpecie row, or, for updates, as caller-built SqlParameters turned into a SET
' list. Every method rethrows ThreadAbortException as is and wraps any other failure in an
' ApplicationException whose InnerException is the original.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbSpecie
    ''' <summary>
    ''' Column names and SQL types of the Specie table, kept in pairs so callers can build
    ''' parameters for the ParamArray Update overloads. For example, New SqlParameter("@" &amp;
    ''' FieldNameSpecieActive, FieldTypeSpecieActive) names the column correctly because those
    ''' overloads take the column name from the parameter name minus its leading @.
    ''' </summary>
    Public Const FieldNameSpecieCode As String = "SpecieCode"
    Public Const FieldTypeSpecieCode As SqlDbType = SqlDbType.SmallInt
    Public Const FieldNameSpecieDescription As String = "SpecieDescription"
    Public Const FieldTypeSpecieDescription As SqlDbType = SqlDbType.VarChar
    Public Const FieldNameSpecieActive As String = "SpecieActive"
    Public Const FieldTypeSpecieActive As SqlDbType = SqlDbType.Bit

#Region " Insert "

    Friend Shared Function Insert( _
        ByVal strSpecieDescription As String, _
        ByVal blnSpecieActive As Boolean) _
        As Short
        Try
            Const strSql As String = "INSERT INTO [Specie] " & _
                "([SpecieDescription], [SpecieActive]) " & _
                "VALUES (@SpecieDescription, @SpecieActive)"

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    ' CommandTimeout is in seconds, so each command here may run for up to 15
                    ' seconds before it fails with a timeout that the catch below wraps.
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.Add("@SpecieDescription", SqlDbType.VarChar).Value = strSpecieDescription
                    scCommand.Parameters.Add("@SpecieActive", SqlDbType.Bit).Value = blnSpecieActive
                    scCommand.ExecuteNonQuery()
                End Using

                ' @@Identity comes back as a decimal, so CShort narrows it. An identity of 42
                ' returns 42S, while a value above 32767 raises OverflowException, which is
                ' wrapped like any other failure even though the row has already been inserted.
                Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
                    scCommand.CommandTimeout = 15
                    Insert = CShort(scCommand.ExecuteScalar())
                End Using

                ' Explicit close on the success path; if any step above throws, the Using block
                ' still disposes the connection.
                scConnection.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            ' ThreadAbortException is passed on unwrapped, so callers that look for it do not find
            ' it hidden inside the ApplicationException built below.
            Throw

        Catch ex As Exception
            ' Any other failure, from opening the connection to a rejected statement, is reported
            ' with this method's prefix and the server or driver message appended, keeping the
            ' original as InnerException.
            Throw New ApplicationException( _
                "clsRalbetoDbSpecie.Insert: Error inserting record to table ""Specie"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Inserts a row with a caller-chosen SpecieCode. IDENTITY_INSERT is switched on before the
    ''' INSERT and off after it within the same batch on this private connection, so the explicit
    ''' code is accepted for this statement only.
    ''' </summary>
    Friend Shared Sub Insert( _
        ByVal shtSpecieCode As Short, _
        ByVal strSpecieDescription As String, _
        ByVal blnSpecieActive As Boolean)
        Try
            Const strSql As String = "SET IDENTITY_INSERT [Specie] ON; INSERT INTO [Specie] " & _
                "([SpecieCode], [SpecieDescription], [SpecieActive]) " & _
                "VALUES (@SpecieCode, @SpecieDescription, @SpecieActive); SET IDENTITY_INSERT [Specie] OFF"

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    ' SmallInt matches the Short argument, so any code from -32768 to 32767 can be
                    ' supplied here.
                    scCommand.Parameters.Add("@SpecieCode", SqlDbType.SmallInt).Value = shtSpecieCode
                    scCommand.Parameters.Add("@SpecieDescription", SqlDbType.VarChar).Value = strSpecieDescription
                    scCommand.Parameters.Add("@SpecieActive", SqlDbType.Bit).Value = blnSpecieActive
                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbSpecie.Insert: Error inserting record to table ""Specie"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Works like the Short-returning Insert, but reads description and active flag from drRow and
    ''' writes the new code back into the row's SpecieCode item instead of returning it. The
    ''' caller's row therefore ends up holding the database key.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys( _
        ByVal drRow As clsRalbetoDrSpecie)
        Try
            Const strSql As String = "INSERT INTO [Specie] " & _
                "([SpecieDescription], [SpecieActive]) " & _
                "VALUES (@SpecieDescription, @SpecieActive)"

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    ' The row's Item values are handed to the parameters as Object with no
                    ' conversion here, so whatever the row holds, DBNull included, is what gets
                    ' sent under the declared VarChar and Bit types.
                    scCommand.Parameters.Add("@SpecieDescription", SqlDbType.VarChar).Value = drRow.Item("SpecieDescription")
                    scCommand.Parameters.Add("@SpecieActive", SqlDbType.Bit).Value = drRow.Item("SpecieActive")
                    scCommand.ExecuteNonQuery()
                End Using

                Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
                    scCommand.CommandTimeout = 15
                    ' Unlike the Short-returning Insert, the raw @@Identity scalar is stored
                    ' without CShort, so any conversion to the column's type is left to the row.
                    drRow.Item("SpecieCode") = scCommand.ExecuteScalar()
                End Using

                scConnection.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbSpecie.InsertAutoKeys: Error inserting record to table ""Specie"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Explicit-key insert from a row: drRow must already carry SpecieCode. IDENTITY_INSERT is
    ''' toggled around the statement as in the explicit-code Insert above.
    ''' </summary>
    Friend Shared Sub InsertManualKeys( _
        ByVal drRow As clsRalbetoDrSpecie)
        Try
            Const strSql As String = "SET IDENTITY_INSERT [Specie] ON; INSERT INTO [Specie] " & _
                "([SpecieCode], [SpecieDescription], [SpecieActive]) " & _
                "VALUES (@SpecieCode, @SpecieDescription, @SpecieActive); SET IDENTITY_INSERT [Specie] OFF"

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.Add("@SpecieCode", SqlDbType.SmallInt).Value = drRow.Item("SpecieCode")
                    scCommand.Parameters.Add("@SpecieDescription", SqlDbType.VarChar).Value = drRow.Item("SpecieDescription")
                    scCommand.Parameters.Add("@SpecieActive", SqlDbType.Bit).Value = drRow.Item("SpecieActive")
                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' This failure is reported under the prefix "clsRalbetoDbSpecie.Insert", the same text
            ' the Insert overloads use.
            Throw New ApplicationException( _
                "clsRalbetoDbSpecie.Insert: Error inserting record to table ""Specie"": " & ex.Message, ex)
        End Try
    End Sub

    Friend Shared Function Insert( _
        ByVal scConnection As SqlConnection, _
        ByVal strSpecieDescription As String, _
        ByVal blnSpecieActive As Boolean) _
        As Short
        Try
            Const strSql As String = "INSERT INTO [Specie] " & _
                "([SpecieDescription], [SpecieActive]) " & _
                "VALUES (@SpecieDescription, @SpecieActive)"

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.Add("@SpecieDescription", SqlDbType.VarChar).Value = strSpecieDescription
                scCommand.Parameters.Add("@SpecieActive", SqlDbType.Bit).Value = blnSpecieActive
                scCommand.ExecuteNonQuery()
            End Using

            Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
                scCommand.CommandTimeout = 15
                ' Same narrowing as in the self-connecting Insert: the decimal identity must fit
                ' in Short, or the call fails with a wrapped OverflowException after the row is
                ' written.
                Insert = CShort(scCommand.ExecuteScalar())
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbSpecie.Insert: Error inserting record to table ""Specie"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Explicit-code insert on the caller's connection. This statement does not touch
    ''' IDENTITY_INSERT, so if SpecieCode is an identity column the caller must already have
    ''' IDENTITY_INSERT ON for [Specie] in this session.
    ''' </summary>
    Friend Shared Sub Insert( _
        ByVal scConnection As SqlConnection, _
        ByVal shtSpecieCode As Short, _
        ByVal strSpecieDescription As String, _
        ByVal blnSpecieActive As Boolean)
        Try
            Const strSql As String = "INSERT INTO [Specie] " & _
                "([SpecieCode], [SpecieDescription], [SpecieActive]) " & _
                "VALUES (@SpecieCode, @SpecieDescription, @SpecieActive)"

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.Add("@SpecieCode", SqlDbType.SmallInt).Value = shtSpecieCode
                scCommand.Parameters.Add("@SpecieDescription", SqlDbType.VarChar).Value = strSpecieDescription
                scCommand.Parameters.Add("@SpecieActive", SqlDbType.Bit).Value = blnSpecieActive
                scCommand.ExecuteNonQuery()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbSpecie.Insert: Error inserting record to table ""Specie"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based auto-key insert on the caller's open connection. The connection is left open
    ''' afterwards for further work by the caller.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys( _
        ByVal scConnection As SqlConnection, _
        ByVal drRow As clsRalbetoDrSpecie)
        Try
            Const strSql As String = "INSERT INTO [Specie] " & _
                "([SpecieDescription], [SpecieActive]) " & _
                "VALUES (@SpecieDescription, @SpecieActive)"

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.Add("@SpecieDescription", SqlDbType.VarChar).Value = drRow.Item("SpecieDescription")
                scCommand.Parameters.Add("@SpecieActive", SqlDbType.Bit).Value = drRow.Item("SpecieActive")
                scCommand.ExecuteNonQuery()
            End Using

            Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
                scCommand.CommandTimeout = 15
                ' The generated code lands in drRow's SpecieCode item as the unconverted scalar,
                ' the same as in the self-connecting InsertAutoKeys.
                drRow.Item("SpecieCode") = scCommand.ExecuteScalar()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbSpecie.InsertAutoKeys: Error inserting record to table ""Specie"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based explicit-key insert on the caller's connection. As with the connection-taking
    ''' Insert above, IDENTITY_INSERT is not set here and is left to the caller.
    ''' </summary>
    Friend Shared Sub InsertManualKeys( _
        ByVal scConnection As SqlConnection, _
        ByVal drRow As clsRalbetoDrSpecie)
        Try
            Const strSql As String = "INSERT INTO [Specie] " & _
                "([SpecieCode], [SpecieDescription], [SpecieActive]) " & _
                "VALUES (@SpecieCode, @SpecieDescription, @SpecieActive)"

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.Add("@SpecieCode", SqlDbType.SmallInt).Value = drRow.Item("SpecieCode")
                scCommand.Parameters.Add("@SpecieDescription", SqlDbType.VarChar).Value = drRow.Item("SpecieDescription")
                scCommand.Parameters.Add("@SpecieActive", SqlDbType.Bit).Value = drRow.Item("SpecieActive")
                scCommand.ExecuteNonQuery()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbSpecie.Insert: Error inserting record to table ""Specie"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Transaction variant: both commands are bound to stTransaction, which ADO.NET requires
    ''' whenever a local transaction is pending on the connection. The inserted row, and so the
    ''' returned code, becomes permanent only if the caller commits.
    ''' </summary>
    Friend Shared Function Insert( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal strSpecieDescription As String, _
        ByVal blnSpecieActive As Boolean) _
        As Short
        Try
            Const strSql As String = "INSERT INTO [Specie] " & _
                "([SpecieDescription], [SpecieActive]) " & _
                "VALUES (@SpecieDescription, @SpecieActive)"

            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.Add("@SpecieDescription", SqlDbType.VarChar).Value = strSpecieDescription
                scCommand.Parameters.Add("@SpecieActive", SqlDbType.Bit).Value = blnSpecieActive
                scCommand.ExecuteNonQuery()
            End Using

            ' Inside the same transaction, @@Identity still sees the value from the INSERT just
            ' above, before any commit.
            Using scCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                Insert = CShort(scCommand.ExecuteScalar())
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbSpecie.Insert: Error inserting record to table ""Specie"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Explicit-code insert inside the caller's transaction. As with the other caller-connection
    ''' variants, the caller has to arrange IDENTITY_INSERT if the table needs it.
    ''' </summary>
    Friend Shared Sub Insert( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal shtSpecieCode As Short, _
        ByVal strSpecieDescription As String, _
        ByVal blnSpecieActive As Boolean)
        Try
            Const strSql As String = "INSERT INTO [Specie] " & _
                "([SpecieCode], [SpecieDescription], [SpecieActive]) " & _
                "VALUES (@SpecieCode, @SpecieDescription, @SpecieActive)"

            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.Add("@SpecieCode", SqlDbType.SmallInt).Value = shtSpecieCode
                scCommand.Parameters.Add("@SpecieDescription", SqlDbType.VarChar).Value = strSpecieDescription
                scCommand.Parameters.Add("@SpecieActive", SqlDbType.Bit).Value = blnSpecieActive
                scCommand.ExecuteNonQuery()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbSpecie.Insert: Error inserting record to table ""Specie"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The generated code is written into drRow before the caller commits. If the transaction is
    ''' later rolled back, the row keeps a code that is no longer in the table.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal drRow As clsRalbetoDrSpecie)
        Try
            Const strSql As String = "INSERT INTO [Specie] " & _
                "([SpecieDescription], [SpecieActive]) " & _
                "VALUES (@SpecieDescription, @SpecieActive)"

            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.Add("@SpecieDescription", SqlDbType.VarChar).Value = drRow.Item("SpecieDescription")
                scCommand.Parameters.Add("@SpecieActive", SqlDbType.Bit).Value = drRow.Item("SpecieActive")
                scCommand.ExecuteNonQuery()
            End Using

            Using scCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                drRow.Item("SpecieCode") = scCommand.ExecuteScalar()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbSpecie.InsertAutoKeys: Error inserting record to table ""Specie"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Explicit-key insert from a row inside the caller's transaction. SpecieCode must already be
    ''' set in drRow, and IDENTITY_INSERT is not touched here.
    ''' </summary>
    Friend Shared Sub InsertManualKeys( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal drRow As clsRalbetoDrSpecie)
        Try
            Const strSql As String = "INSERT INTO [Specie] " & _
                "([SpecieCode], [SpecieDescription], [SpecieActive]) " & _
                "VALUES (@SpecieCode, @SpecieDescription, @SpecieActive)"

            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.Add("@SpecieCode", SqlDbType.SmallInt).Value = drRow.Item("SpecieCode")
                scCommand.Parameters.Add("@SpecieDescription", SqlDbType.VarChar).Value = drRow.Item("SpecieDescription")
                scCommand.Parameters.Add("@SpecieActive", SqlDbType.Bit).Value = drRow.Item("SpecieActive")
                scCommand.ExecuteNonQuery()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbSpecie.Insert: Error inserting record to table ""Specie"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region " Update "

    ''' <summary>
    ''' Overwrites the description and active flag of the record with the given SpecieCode. The row
    ''' count from ExecuteNonQuery is ignored, so a code that matches no record completes silently
    ''' with nothing changed.
    ''' </summary>
    Friend Shared Sub Update( _
        ByVal shtSpecieCode As Short, _
        ByVal strSpecieDescription As String, _
        ByVal blnSpecieActive As Boolean)
        Try
            Const strSql As String = "UPDATE [Specie] SET " & _
                "[SpecieDescription] = @SpecieDescription, " & _
                "[SpecieActive] = @SpecieActive " & _
                "WHERE [SpecieCode] = @SpecieCode"

            ' Own connection, opened and closed around this single statement, as in the
            ' self-connecting inserts.
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.Add("@SpecieCode", SqlDbType.SmallInt).Value = shtSpecieCode
                    scCommand.Parameters.Add("@SpecieDescription", SqlDbType.VarChar).Value = strSpecieDescription
                    scCommand.Parameters.Add("@SpecieActive", SqlDbType.Bit).Value = blnSpecieActive
                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbSpecie.Update: Error updating record in table ""Specie"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based update: drRow's SpecieCode selects the record. It never changes the code, because
    ''' the code appears only in the WHERE clause.
    ''' </summary>
    Friend Shared Sub Update( _
        ByVal drRow As clsRalbetoDrSpecie)
        Try
            Const strSql As String = "UPDATE [Specie] SET " & _
                "[SpecieDescription] = @SpecieDescription, " & _
                "[SpecieActive] = @SpecieActive " & _
                "WHERE [SpecieCode] = @SpecieCode"

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.Add("@SpecieCode", SqlDbType.SmallInt).Value = drRow.Item("SpecieCode")
                    scCommand.Parameters.Add("@SpecieDescription", SqlDbType.VarChar).Value = drRow.Item("SpecieDescription")
                    scCommand.Parameters.Add("@SpecieActive", SqlDbType.Bit).Value = drRow.Item("SpecieActive")
                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbSpecie.Update: Error updating record in table ""Specie"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Partial update that sets only the columns named by aspParams. Each parameter name minus its
    ''' leading @ is used as a column name, and the parameters themselves carry the values.
    ''' </summary>
    Friend Shared Sub Update( _
        ByVal shtSpecieCode As Short, _
        ByVal ParamArray aspParams() As SqlParameter)
        Dim strSql As String
        Dim lstFields As New List(Of String)

        Try
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' This check runs inside the Try block, so the caller gets it wrapped as
                    ' "clsRalbetoDbSpecie.Update: Error updating record in table "Specie": Parameter
                    ' name missing leading '@'. ...".
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' For parameters @SpecieDescription and @SpecieActive this adds
                ' "[SpecieDescription] = @SpecieDescription" and "[SpecieActive] = @SpecieActive".
                ' TrimStart strips every leading @, so "@@X" passes the check above and becomes
                ' column [X].
                lstFields.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next

            ' For that example the text becomes UPDATE [Specie] SET [SpecieDescription] =
            ' @SpecieDescription, [SpecieActive] = @SpecieActive WHERE [SpecieCode] = @SpecieCode.
            ' With no parameters the SET list is empty, the server rejects the statement, and the
            ' error arrives wrapped.
            strSql = "UPDATE [Specie] SET " & String.Join(", ", lstFields.ToArray) & " WHERE [SpecieCode] = @SpecieCode"

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    ' @SpecieCode is added here, so callers pass only the columns to set.
                    scCommand.Parameters.Add("@SpecieCode", SqlDbType.SmallInt).Value = shtSpecieCode
                    ' AddRange attaches the caller's own SqlParameter objects. ADO.NET refuses a
                    ' parameter that is still held by another command's collection, so callers
                    ' should pass parameter objects that no other command holds.
                    scCommand.Parameters.AddRange(aspParams)
                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbSpecie.Update: Error updating record in table ""Specie"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Full update on the caller's open connection, which is neither opened nor closed here. A code
    ''' that matches no record changes nothing and raises no error.
    ''' </summary>
    Friend Shared Sub Update( _
        ByVal scConnection As SqlConnection, _
        ByVal shtSpecieCode As Short, _
        ByVal strSpecieDescription As String, _
        ByVal blnSpecieActive As Boolean)
        Try
            Const strSql As String = "UPDATE [Specie] SET " & _
                "[SpecieDescription] = @SpecieDescription, " & _
                "[SpecieActive] = @SpecieActive " & _
                "WHERE [SpecieCode] = @SpecieCode"

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.Add("@SpecieCode", SqlDbType.SmallInt).Value = shtSpecieCode
                scCommand.Parameters.Add("@SpecieDescription", SqlDbType.VarChar).Value = strSpecieDescription
                scCommand.Parameters.Add("@SpecieActive", SqlDbType.Bit).Value = blnSpecieActive
                scCommand.ExecuteNonQuery()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbSpecie.Update: Error updating record in table ""Specie"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based update on the caller's connection. drRow's SpecieCode selects the record, and the
    ''' other two items overwrite its columns.
    ''' </summary>
    Friend Shared Sub Update( _
        ByVal scConnection As SqlConnection, _
        ByVal drRow As clsRalbetoDrSpecie)
        Try
            Const strSql As String = "UPDATE [Specie] SET " & _
                "[SpecieDescription] = @SpecieDescription, " & _
                "[SpecieActive] = @SpecieActive " & _
                "WHERE [SpecieCode] = @SpecieCode"

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.Add("@SpecieCode", SqlDbType.SmallInt).Value = drRow.Item("SpecieCode")
                scCommand.Parameters.Add("@SpecieDescription", SqlDbType.VarChar).Value = drRow.Item("SpecieDescription")
                scCommand.Parameters.Add("@SpecieActive", SqlDbType.Bit).Value = drRow.Item("SpecieActive")
                scCommand.ExecuteNonQuery()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbSpecie.Update: Error updating record in table ""Specie"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Partial update on the caller's open connection. The SET list is built exactly as in the
    ''' self-connecting ParamArray Update, and the same naming rule applies to every parameter.
    ''' </summary>
    Friend Shared Sub Update( _
        ByVal scConnection As SqlConnection, _
        ByVal shtSpecieCode As Short, _
        ByVal ParamArray aspParams() As SqlParameter)
        Dim strSql As String
        Dim lstFields As New List(Of String)

        Try
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' Raised inside the Try, so it reaches the caller wrapped under the Update
                    ' prefix, as in the self-connecting overload.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstFields.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next

            strSql = "UPDATE [Specie] SET " & String.Join(", ", lstFields.ToArray) & " WHERE [SpecieCode] = @SpecieCode"

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                ' The key parameter is added first and the caller's parameters after it. The
                ' statement matches parameters by name, so this order does not affect the SQL.
                scCommand.Parameters.Add("@SpecieCode", SqlDbType.SmallInt).Value = shtSpecieCode
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbSpecie.Update: Error updating record in table ""Specie"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

End Class
