' Writes rows into the SQL Server table SystemIssues with parameterized INSERT commands, in
' overloads that differ in where the issue ID comes from and in who owns the connection. Auto-key
' variants leave the ID column out and read the server-assigned identity back with SELECT
' @@Identity on the same connection, while manual-key variants send the ID explicitly. The first
' group opens and disposes its own connection from modGlobals.Connection.PcsConnectionString. The
' later groups run on an open connection the caller supplies, and the last one also on the
' caller's transaction. The Field constants pair each column name with its SqlDbType, and the
' row-based overloads use those names to index clsDrSystemIssues.
Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsDbSystemIssues

    ''' <summary>
    ''' Column names and SQL types of SystemIssues, kept in pairs. Only the names are used in code,
    ''' as indexes into drRow. The SQL text and the parameter types below repeat the same names and
    ''' types as literals, so a renamed or retyped column has to be changed in both places.
    ''' </summary>
    Public Const FieldNamefldSystemIssuesID As String = "fldSystemIssuesID"
    Public Const FieldTypefldSystemIssuesID As SqlDbType = SqlDbType.BigInt
    Public Const FieldNamefldSystemIssuesDate As String = "fldSystemIssuesDate"
    Public Const FieldTypefldSystemIssuesDate As SqlDbType = SqlDbType.DateTime
    Public Const FieldNamefldSystemIssuesRaisedBy As String = "fldSystemIssuesRaisedBy"
    Public Const FieldTypefldSystemIssuesRaisedBy As SqlDbType = SqlDbType.VarChar
    Public Const FieldNamefldSystemIssuesDescription As String = "fldSystemIssuesDescription"
    Public Const FieldTypefldSystemIssuesDescription As SqlDbType = SqlDbType.VarChar
    Public Const FieldNamefldSystemIssuesStateID As String = "fldSystemIssuesStateID"
    Public Const FieldTypefldSystemIssuesStateID As SqlDbType = SqlDbType.BigInt
    Public Const FieldNamefldSystemIssuesComments As String = "fldSystemIssuesComments"
    Public Const FieldTypefldSystemIssuesComments As SqlDbType = SqlDbType.VarChar
    Public Const FieldNamefldSystemIssuesPriority As String = "fldSystemIssuesPriority"
    Public Const FieldTypefldSystemIssuesPriority As SqlDbType = SqlDbType.Int
    ''' <summary>
    ''' A DateTime parameter cannot carry NULL, and Nothing becomes DateTime.MinValue. That value
    ''' lies outside the SQL Server datetime range, so passing it makes the insert fail.
    ''' </summary>
    Public Const FieldNamefldSystemIssuesCompleteDate As String = "fldSystemIssuesCompleteDate"
    Public Const FieldTypefldSystemIssuesCompleteDate As SqlDbType = SqlDbType.DateTime

#Region "Insert"

    Friend Shared Function Insert(ByVal dtfldSystemIssuesDate As DateTime, ByVal strfldSystemIssuesRaisedBy As String, ByVal strfldSystemIssuesDescription As String, ByVal lngfldSystemIssuesStateID As Long, ByVal strfldSystemIssuesComments As String, ByVal intfldSystemIssuesPriority As Integer, ByVal dtfldSystemIssuesCompleteDate As DateTime) As Long
        Try
            ' The ID column is left out of the list so the identity column generates it.
            ' Parameters are bound by name, so the Add calls may come in any order, but each
            ' placeholder must stay in the same position as its column.
            Const cSQL As String = "INSERT INTO [SystemIssues] (" & _
            "[fldSystemIssuesDate], " & _
            "[fldSystemIssuesRaisedBy], " & _
            "[fldSystemIssuesDescription], " & _
            "[fldSystemIssuesStateID], " & _
            "[fldSystemIssuesComments], " & _
            "[fldSystemIssuesPriority], " & _
            "[fldSystemIssuesCompleteDate]" & _
             ") VALUES (" & _
             "@fldSystemIssuesDate, " & _
             "@fldSystemIssuesRaisedBy, " & _
             "@fldSystemIssuesDescription, " & _
             "@fldSystemIssuesStateID, " & _
             "@fldSystemIssuesComments, " & _
             "@fldSystemIssuesPriority, " & _
             "@fldSystemIssuesCompleteDate" & _
             ")"
            Using cnSQL As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnSQL.Open()
                Using cmSQL As New SqlCommand(cSQL, cnSQL)
                    ' Thirty seconds per command; the insert and the identity query each get their
                    ' own limit.
                    cmSQL.CommandTimeout = 30
                    cmSQL.Parameters.Add("@fldSystemIssuesDate", SqlDbType.DateTime).Value = dtfldSystemIssuesDate
                    ' A Nothing string leaves the parameter value null, which SqlClient treats as
                    ' not supplied, so the command fails and surfaces as the ApplicationException
                    ' below.
                    cmSQL.Parameters.Add("@fldSystemIssuesRaisedBy", SqlDbType.VarChar).Value = strfldSystemIssuesRaisedBy
                    cmSQL.Parameters.Add("@fldSystemIssuesDescription", SqlDbType.VarChar).Value = strfldSystemIssuesDescription
                    cmSQL.Parameters.Add("@fldSystemIssuesStateID", SqlDbType.BigInt).Value = lngfldSystemIssuesStateID
                    cmSQL.Parameters.Add("@fldSystemIssuesComments", SqlDbType.VarChar).Value = strfldSystemIssuesComments
                    cmSQL.Parameters.Add("@fldSystemIssuesPriority", SqlDbType.Int).Value = intfldSystemIssuesPriority
                    cmSQL.Parameters.Add("@fldSystemIssuesCompleteDate", SqlDbType.DateTime).Value = dtfldSystemIssuesCompleteDate
                    ' The affected-row count is discarded, so a failed insert shows up only as an
                    ' exception.
                    cmSQL.ExecuteNonQuery()
                End Using
                ' This is a separate command but runs in the same session as the insert, so
                ' @@Identity returns the ID just generated for SystemIssues, unless a later
                ' identity insert in that session, such as one made by a trigger, replaced it.
                Using cmSQL As New SqlCommand("SELECT @@Identity", cnSQL)
                    cmSQL.CommandTimeout = 30
                    ' @@Identity comes back as a decimal, which CType narrows to Long; for
                    ' example, a scalar of 42D returns 42. If no identity was generated, the
                    ' scalar is DBNull and the conversion throws, which the handler below wraps.
                    Insert = CType(cmSQL.ExecuteScalar, Long)
                End Using
                ' Runs only on the success path; when a command throws, disposal at the end of the
                ' Using block closes the connection instead.
                cnSQL.Close()
            End Using
        Catch ex As ThreadAbortException
            ' A thread abort is rethrown unchanged rather than wrapped, so callers watching for an
            ' abort still see its real type.
            Throw
        Catch ex As Exception
            ' Any other failure, from opening the connection to converting the ID, becomes an
            ' ApplicationException carrying the table name and the original message, with the
            ' original kept as InnerException.
            Throw New ApplicationException("clsDbSystemIssues.Insert: Error inserting record to table ""SystemIssues"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Inserts one issue under an ID chosen by the caller, on a connection it opens itself. Nothing
    ''' is returned because the caller already holds the ID.
    ''' </summary>
    Friend Shared Sub Insert(ByVal lngfldSystemIssuesID As Long, ByVal dtfldSystemIssuesDate As DateTime, ByVal strfldSystemIssuesRaisedBy As String, ByVal strfldSystemIssuesDescription As String, ByVal lngfldSystemIssuesStateID As Long, ByVal strfldSystemIssuesComments As String, ByVal intfldSystemIssuesPriority As Integer, ByVal dtfldSystemIssuesCompleteDate As DateTime)
        Try
            ' IDENTITY_INSERT is switched on and off inside one batch, and so in one session,
            ' because the setting belongs to the session and only one table per session may have
            ' it on. Without it the server rejects an explicit value for the identity column.
            Const cSQL As String = "SET IDENTITY_INSERT [SystemIssues] ON; INSERT INTO [SystemIssues] (" & _
            "[fldSystemIssuesID], " & _
            "[fldSystemIssuesDate], " & _
            "[fldSystemIssuesRaisedBy], " & _
            "[fldSystemIssuesDescription], " & _
            "[fldSystemIssuesStateID], " & _
            "[fldSystemIssuesComments], " & _
            "[fldSystemIssuesPriority], " & _
            "[fldSystemIssuesCompleteDate]" & _
             ") VALUES (" & _
             "@fldSystemIssuesID, " & _
             "@fldSystemIssuesDate, " & _
             "@fldSystemIssuesRaisedBy, " & _
             "@fldSystemIssuesDescription, " & _
             "@fldSystemIssuesStateID, " & _
             "@fldSystemIssuesComments, " & _
             "@fldSystemIssuesPriority, " & _
             "@fldSystemIssuesCompleteDate" & _
             "); SET IDENTITY_INSERT [SystemIssues] OFF"
            Using cnSQL As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnSQL.Open()
                Using cmSQL As New SqlCommand(cSQL, cnSQL)
                    cmSQL.CommandTimeout = 30
                    ' The caller's ID is sent as BigInt, and no identity is read back afterwards.
                    cmSQL.Parameters.Add("@fldSystemIssuesID", SqlDbType.BigInt).Value = lngfldSystemIssuesID
                    cmSQL.Parameters.Add("@fldSystemIssuesDate", SqlDbType.DateTime).Value = dtfldSystemIssuesDate
                    cmSQL.Parameters.Add("@fldSystemIssuesRaisedBy", SqlDbType.VarChar).Value = strfldSystemIssuesRaisedBy
                    cmSQL.Parameters.Add("@fldSystemIssuesDescription", SqlDbType.VarChar).Value = strfldSystemIssuesDescription
                    cmSQL.Parameters.Add("@fldSystemIssuesStateID", SqlDbType.BigInt).Value = lngfldSystemIssuesStateID
                    cmSQL.Parameters.Add("@fldSystemIssuesComments", SqlDbType.VarChar).Value = strfldSystemIssuesComments
                    cmSQL.Parameters.Add("@fldSystemIssuesPriority", SqlDbType.Int).Value = intfldSystemIssuesPriority
                    cmSQL.Parameters.Add("@fldSystemIssuesCompleteDate", SqlDbType.DateTime).Value = dtfldSystemIssuesCompleteDate
                    cmSQL.ExecuteNonQuery()
                End Using
                cnSQL.Close()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssues.Insert: Error inserting record to table ""SystemIssues"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based counterpart of the auto-key Insert. Values are taken from drRow by column name,
    ''' and the generated ID is written back into the row instead of being returned, so the caller's
    ''' row object holds its database ID afterwards.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal drRow As clsDrSystemIssues)
        Try
            Const cSQL As String = "INSERT INTO [SystemIssues] (" & _
            "[fldSystemIssuesDate], " & _
            "[fldSystemIssuesRaisedBy], " & _
            "[fldSystemIssuesDescription], " & _
            "[fldSystemIssuesStateID], " & _
            "[fldSystemIssuesComments], " & _
            "[fldSystemIssuesPriority], " & _
            "[fldSystemIssuesCompleteDate]" & _
             ") VALUES (" & _
             "@fldSystemIssuesDate, " & _
             "@fldSystemIssuesRaisedBy, " & _
             "@fldSystemIssuesDescription, " & _
             "@fldSystemIssuesStateID, " & _
             "@fldSystemIssuesComments, " & _
             "@fldSystemIssuesPriority, " & _
             "@fldSystemIssuesCompleteDate" & _
             ")"
            Using cnSQL As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnSQL.Open()
                Using cmSQL As New SqlCommand(cSQL, cnSQL)
                    cmSQL.CommandTimeout = 30
                    ' Each value is passed exactly as the row's indexer returns it, with no
                    ' conversion here; the SqlDbType given decides how SqlClient sends it.
                    cmSQL.Parameters.Add("@fldSystemIssuesDate", SqlDbType.DateTime).Value = drRow(FieldNamefldSystemIssuesDate)
                    cmSQL.Parameters.Add("@fldSystemIssuesRaisedBy", SqlDbType.VarChar).Value = drRow(FieldNamefldSystemIssuesRaisedBy)
                    cmSQL.Parameters.Add("@fldSystemIssuesDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldSystemIssuesDescription)
                    cmSQL.Parameters.Add("@fldSystemIssuesStateID", SqlDbType.BigInt).Value = drRow(FieldNamefldSystemIssuesStateID)
                    cmSQL.Parameters.Add("@fldSystemIssuesComments", SqlDbType.VarChar).Value = drRow(FieldNamefldSystemIssuesComments)
                    cmSQL.Parameters.Add("@fldSystemIssuesPriority", SqlDbType.Int).Value = drRow(FieldNamefldSystemIssuesPriority)
                    cmSQL.Parameters.Add("@fldSystemIssuesCompleteDate", SqlDbType.DateTime).Value = drRow(FieldNamefldSystemIssuesCompleteDate)
                    cmSQL.ExecuteNonQuery()
                End Using
                Using cmSQL As New SqlCommand("SELECT @@Identity", cnSQL)
                    cmSQL.CommandTimeout = 30
                    ' Unlike the scalar overload, the raw @@Identity value, a decimal, is assigned
                    ' without CType, and any conversion is left to the row's indexer.
                    drRow(FieldNamefldSystemIssuesID) = cmSQL.ExecuteScalar
                End Using
                cnSQL.Close()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssues.InsertAutoKeys: Error inserting record to table ""SystemIssues"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based counterpart of the manual-key Insert. The ID is read from drRow too, so the row
    ''' must already hold the value to store, and nothing is written back into it.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsDrSystemIssues)
        Try
            ' Same IDENTITY_INSERT on/off bracket as the scalar manual-key overload, so the
            ' explicit ID taken from the row is accepted.
            Const cSQL As String = "SET IDENTITY_INSERT [SystemIssues] ON; INSERT INTO [SystemIssues] (" & _
            "[fldSystemIssuesID], " & _
            "[fldSystemIssuesDate], " & _
            "[fldSystemIssuesRaisedBy], " & _
            "[fldSystemIssuesDescription], " & _
            "[fldSystemIssuesStateID], " & _
            "[fldSystemIssuesComments], " & _
            "[fldSystemIssuesPriority], " & _
            "[fldSystemIssuesCompleteDate]" & _
             ") VALUES (" & _
             "@fldSystemIssuesID, " & _
             "@fldSystemIssuesDate, " & _
             "@fldSystemIssuesRaisedBy, " & _
             "@fldSystemIssuesDescription, " & _
             "@fldSystemIssuesStateID, " & _
             "@fldSystemIssuesComments, " & _
             "@fldSystemIssuesPriority, " & _
             "@fldSystemIssuesCompleteDate" & _
             "); SET IDENTITY_INSERT [SystemIssues] OFF"
            Using cnSQL As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnSQL.Open()
                Using cmSQL As New SqlCommand(cSQL, cnSQL)
                    cmSQL.CommandTimeout = 30
                    ' The row's existing ID is what gets stored, not a server-generated one.
                    cmSQL.Parameters.Add("@fldSystemIssuesID", SqlDbType.BigInt).Value = drRow(FieldNamefldSystemIssuesID)
                    cmSQL.Parameters.Add("@fldSystemIssuesDate", SqlDbType.DateTime).Value = drRow(FieldNamefldSystemIssuesDate)
                    cmSQL.Parameters.Add("@fldSystemIssuesRaisedBy", SqlDbType.VarChar).Value = drRow(FieldNamefldSystemIssuesRaisedBy)
                    cmSQL.Parameters.Add("@fldSystemIssuesDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldSystemIssuesDescription)
                    cmSQL.Parameters.Add("@fldSystemIssuesStateID", SqlDbType.BigInt).Value = drRow(FieldNamefldSystemIssuesStateID)
                    cmSQL.Parameters.Add("@fldSystemIssuesComments", SqlDbType.VarChar).Value = drRow(FieldNamefldSystemIssuesComments)
                    cmSQL.Parameters.Add("@fldSystemIssuesPriority", SqlDbType.Int).Value = drRow(FieldNamefldSystemIssuesPriority)
                    cmSQL.Parameters.Add("@fldSystemIssuesCompleteDate", SqlDbType.DateTime).Value = drRow(FieldNamefldSystemIssuesCompleteDate)
                    cmSQL.ExecuteNonQuery()
                End Using
                cnSQL.Close()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssues.Insert: Error inserting record to table ""SystemIssues"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "Insert Using Connection"

    ''' <summary>
    ''' Same auto-key insert, but on a connection the caller owns. It must already be open and is
    ''' neither opened, closed nor disposed here, so several calls can share one session.
    ''' </summary>
    Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal dtfldSystemIssuesDate As DateTime, ByVal strfldSystemIssuesRaisedBy As String, ByVal strfldSystemIssuesDescription As String, ByVal lngfldSystemIssuesStateID As Long, ByVal strfldSystemIssuesComments As String, ByVal intfldSystemIssuesPriority As Integer, ByVal dtfldSystemIssuesCompleteDate As DateTime) As Long
        Try
            Const cSQL As String = "INSERT INTO [SystemIssues] (" & _
            "[fldSystemIssuesDate], " & _
            "[fldSystemIssuesRaisedBy], " & _
            "[fldSystemIssuesDescription], " & _
            "[fldSystemIssuesStateID], " & _
            "[fldSystemIssuesComments], " & _
            "[fldSystemIssuesPriority], " & _
            "[fldSystemIssuesCompleteDate]" & _
             ") VALUES (" & _
             "@fldSystemIssuesDate, " & _
             "@fldSystemIssuesRaisedBy, " & _
             "@fldSystemIssuesDescription, " & _
             "@fldSystemIssuesStateID, " & _
             "@fldSystemIssuesComments, " & _
             "@fldSystemIssuesPriority, " & _
             "@fldSystemIssuesCompleteDate" & _
             ")"
            ' No transaction is attached to this command. If the caller has begun one on this
            ' connection, SqlClient rejects the command, and the transaction overload has to be
            ' used instead.
            Using cmSQL As New SqlCommand(cSQL, scConnection)
                cmSQL.CommandTimeout = 30
                cmSQL.Parameters.Add("@fldSystemIssuesDate", SqlDbType.DateTime).Value = dtfldSystemIssuesDate
                cmSQL.Parameters.Add("@fldSystemIssuesRaisedBy", SqlDbType.VarChar).Value = strfldSystemIssuesRaisedBy
                cmSQL.Parameters.Add("@fldSystemIssuesDescription", SqlDbType.VarChar).Value = strfldSystemIssuesDescription
                cmSQL.Parameters.Add("@fldSystemIssuesStateID", SqlDbType.BigInt).Value = lngfldSystemIssuesStateID
                cmSQL.Parameters.Add("@fldSystemIssuesComments", SqlDbType.VarChar).Value = strfldSystemIssuesComments
                cmSQL.Parameters.Add("@fldSystemIssuesPriority", SqlDbType.Int).Value = intfldSystemIssuesPriority
                cmSQL.Parameters.Add("@fldSystemIssuesCompleteDate", SqlDbType.DateTime).Value = dtfldSystemIssuesCompleteDate
                cmSQL.ExecuteNonQuery()
            End Using
            ' Reading @@Identity works here only because the insert above has just run in this
            ' same session on the caller's connection.
            Using cmSQL As New SqlCommand("SELECT @@Identity", scConnection)
                cmSQL.CommandTimeout = 30
                Insert = CType(cmSQL.ExecuteScalar, Long)
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssues.Insert: Error inserting record to table ""SystemIssues"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Manual-key insert on the caller's connection. Unlike the self-connecting overload, this SQL
    ''' issues no SET IDENTITY_INSERT, so the explicit ID is accepted only if the caller has already
    ''' turned identity insert on for SystemIssues in this session.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal lngfldSystemIssuesID As Long, ByVal dtfldSystemIssuesDate As DateTime, ByVal strfldSystemIssuesRaisedBy As String, ByVal strfldSystemIssuesDescription As String, ByVal lngfldSystemIssuesStateID As Long, ByVal strfldSystemIssuesComments As String, ByVal intfldSystemIssuesPriority As Integer, ByVal dtfldSystemIssuesCompleteDate As DateTime)
        Try
            Const cSQL As String = "INSERT INTO [SystemIssues] (" & _
            "[fldSystemIssuesID], " & _
            "[fldSystemIssuesDate], " & _
            "[fldSystemIssuesRaisedBy], " & _
            "[fldSystemIssuesDescription], " & _
            "[fldSystemIssuesStateID], " & _
            "[fldSystemIssuesComments], " & _
            "[fldSystemIssuesPriority], " & _
            "[fldSystemIssuesCompleteDate]" & _
             ") VALUES (" & _
             "@fldSystemIssuesID, " & _
             "@fldSystemIssuesDate, " & _
             "@fldSystemIssuesRaisedBy, " & _
             "@fldSystemIssuesDescription, " & _
             "@fldSystemIssuesStateID, " & _
             "@fldSystemIssuesComments, " & _
             "@fldSystemIssuesPriority, " & _
             "@fldSystemIssuesCompleteDate" & _
             ")"
            Using cmSQL As New SqlCommand(cSQL, scConnection)
                cmSQL.CommandTimeout = 30
                cmSQL.Parameters.Add("@fldSystemIssuesID", SqlDbType.BigInt).Value = lngfldSystemIssuesID
                cmSQL.Parameters.Add("@fldSystemIssuesDate", SqlDbType.DateTime).Value = dtfldSystemIssuesDate
                cmSQL.Parameters.Add("@fldSystemIssuesRaisedBy", SqlDbType.VarChar).Value = strfldSystemIssuesRaisedBy
                cmSQL.Parameters.Add("@fldSystemIssuesDescription", SqlDbType.VarChar).Value = strfldSystemIssuesDescription
                cmSQL.Parameters.Add("@fldSystemIssuesStateID", SqlDbType.BigInt).Value = lngfldSystemIssuesStateID
                cmSQL.Parameters.Add("@fldSystemIssuesComments", SqlDbType.VarChar).Value = strfldSystemIssuesComments
                cmSQL.Parameters.Add("@fldSystemIssuesPriority", SqlDbType.Int).Value = intfldSystemIssuesPriority
                cmSQL.Parameters.Add("@fldSystemIssuesCompleteDate", SqlDbType.DateTime).Value = dtfldSystemIssuesCompleteDate
                cmSQL.ExecuteNonQuery()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssues.Insert: Error inserting record to table ""SystemIssues"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Auto-key row insert on the caller's open connection; the generated ID is written back into
    ''' drRow as in the self-connecting version.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDrSystemIssues)
        Try
            Const cSQL As String = "INSERT INTO [SystemIssues] (" & _
            "[fldSystemIssuesDate], " & _
            "[fldSystemIssuesRaisedBy], " & _
            "[fldSystemIssuesDescription], " & _
            "[fldSystemIssuesStateID], " & _
            "[fldSystemIssuesComments], " & _
            "[fldSystemIssuesPriority], " & _
            "[fldSystemIssuesCompleteDate]" & _
             ") VALUES (" & _
             "@fldSystemIssuesDate, " & _
             "@fldSystemIssuesRaisedBy, " & _
             "@fldSystemIssuesDescription, " & _
             "@fldSystemIssuesStateID, " & _
             "@fldSystemIssuesComments, " & _
             "@fldSystemIssuesPriority, " & _
             "@fldSystemIssuesCompleteDate" & _
             ")"
            Using cmSQL As New SqlCommand(cSQL, scConnection)
                cmSQL.CommandTimeout = 30
                cmSQL.Parameters.Add("@fldSystemIssuesDate", SqlDbType.DateTime).Value = drRow(FieldNamefldSystemIssuesDate)
                cmSQL.Parameters.Add("@fldSystemIssuesRaisedBy", SqlDbType.VarChar).Value = drRow(FieldNamefldSystemIssuesRaisedBy)
                cmSQL.Parameters.Add("@fldSystemIssuesDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldSystemIssuesDescription)
                cmSQL.Parameters.Add("@fldSystemIssuesStateID", SqlDbType.BigInt).Value = drRow(FieldNamefldSystemIssuesStateID)
                cmSQL.Parameters.Add("@fldSystemIssuesComments", SqlDbType.VarChar).Value = drRow(FieldNamefldSystemIssuesComments)
                cmSQL.Parameters.Add("@fldSystemIssuesPriority", SqlDbType.Int).Value = drRow(FieldNamefldSystemIssuesPriority)
                cmSQL.Parameters.Add("@fldSystemIssuesCompleteDate", SqlDbType.DateTime).Value = drRow(FieldNamefldSystemIssuesCompleteDate)
                cmSQL.ExecuteNonQuery()
            End Using
            Using cmSQL As New SqlCommand("SELECT @@Identity", scConnection)
                cmSQL.CommandTimeout = 30
                ' The raw decimal from @@Identity goes into the row, as in the self-connecting row
                ' overload. Any identity insert the caller makes on this session in between would
                ' change the value read here.
                drRow(FieldNamefldSystemIssuesID) = cmSQL.ExecuteScalar
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssues.InsertAutoKeys: Error inserting record to table ""SystemIssues"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Manual-key row insert on the caller's connection. As in the scalar variant that takes a
    ''' connection, identity insert must already be on for SystemIssues in this session, because
    ''' this SQL does not turn it on.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDrSystemIssues)
        Try
            Const cSQL As String = "INSERT INTO [SystemIssues] (" & _
            "[fldSystemIssuesID], " & _
            "[fldSystemIssuesDate], " & _
            "[fldSystemIssuesRaisedBy], " & _
            "[fldSystemIssuesDescription], " & _
            "[fldSystemIssuesStateID], " & _
            "[fldSystemIssuesComments], " & _
            "[fldSystemIssuesPriority], " & _
            "[fldSystemIssuesCompleteDate]" & _
             ") VALUES (" & _
             "@fldSystemIssuesID, " & _
             "@fldSystemIssuesDate, " & _
             "@fldSystemIssuesRaisedBy, " & _
             "@fldSystemIssuesDescription, " & _
             "@fldSystemIssuesStateID, " & _
             "@fldSystemIssuesComments, " & _
             "@fldSystemIssuesPriority, " & _
             "@fldSystemIssuesCompleteDate" & _
             ")"
            Using cmSQL As New SqlCommand(cSQL, scConnection)
                cmSQL.CommandTimeout = 30
                cmSQL.Parameters.Add("@fldSystemIssuesID", SqlDbType.BigInt).Value = drRow(FieldNamefldSystemIssuesID)
                cmSQL.Parameters.Add("@fldSystemIssuesDate", SqlDbType.DateTime).Value = drRow(FieldNamefldSystemIssuesDate)
                cmSQL.Parameters.Add("@fldSystemIssuesRaisedBy", SqlDbType.VarChar).Value = drRow(FieldNamefldSystemIssuesRaisedBy)
                cmSQL.Parameters.Add("@fldSystemIssuesDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldSystemIssuesDescription)
                cmSQL.Parameters.Add("@fldSystemIssuesStateID", SqlDbType.BigInt).Value = drRow(FieldNamefldSystemIssuesStateID)
                cmSQL.Parameters.Add("@fldSystemIssuesComments", SqlDbType.VarChar).Value = drRow(FieldNamefldSystemIssuesComments)
                cmSQL.Parameters.Add("@fldSystemIssuesPriority", SqlDbType.Int).Value = drRow(FieldNamefldSystemIssuesPriority)
                cmSQL.Parameters.Add("@fldSystemIssuesCompleteDate", SqlDbType.DateTime).Value = drRow(FieldNamefldSystemIssuesCompleteDate)
                cmSQL.ExecuteNonQuery()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssues.Insert: Error inserting record to table ""SystemIssues"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "Insert Using Connection and Transaction"

    ''' <summary>
    ''' Auto-key insert enlisted in the caller's transaction, which must belong to scConnection.
    ''' Nothing is committed here: the row becomes permanent only when the caller commits, and a
    ''' rollback removes it even though the returned ID is already in the caller's hands.
    ''' </summary>
    Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal dtfldSystemIssuesDate As DateTime, ByVal strfldSystemIssuesRaisedBy As String, ByVal strfldSystemIssuesDescription As String, ByVal lngfldSystemIssuesStateID As Long, ByVal strfldSystemIssuesComments As String, ByVal intfldSystemIssuesPriority As Integer, ByVal dtfldSystemIssuesCompleteDate As DateTime) As Long
        Try
            Const cSQL As String = "INSERT INTO [SystemIssues] (" & _
            "[fldSystemIssuesDate], " & _
            "[fldSystemIssuesRaisedBy], " & _
            "[fldSystemIssuesDescription], " & _
            "[fldSystemIssuesStateID], " & _
            "[fldSystemIssuesComments], " & _
            "[fldSystemIssuesPriority], " & _
            "[fldSystemIssuesCompleteDate]" & _
             ") VALUES (" & _
             "@fldSystemIssuesDate, " & _
             "@fldSystemIssuesRaisedBy, " & _
             "@fldSystemIssuesDescription, " & _
             "@fldSystemIssuesStateID, " & _
             "@fldSystemIssuesComments, " & _
             "@fldSystemIssuesPriority, " & _
             "@fldSystemIssuesCompleteDate" & _
             ")"
            ' SqlClient refuses to run a command on a connection with a pending local transaction
            ' unless the command carries that transaction, so both commands here receive
            ' stTransaction.
            Using cmSQL As New SqlCommand(cSQL, scConnection, stTransaction)
                cmSQL.CommandTimeout = 30
                cmSQL.Parameters.Add("@fldSystemIssuesDate", SqlDbType.DateTime).Value = dtfldSystemIssuesDate
                cmSQL.Parameters.Add("@fldSystemIssuesRaisedBy", SqlDbType.VarChar).Value = strfldSystemIssuesRaisedBy
                cmSQL.Parameters.Add("@fldSystemIssuesDescription", SqlDbType.VarChar).Value = strfldSystemIssuesDescription
                cmSQL.Parameters.Add("@fldSystemIssuesStateID", SqlDbType.BigInt).Value = lngfldSystemIssuesStateID
                cmSQL.Parameters.Add("@fldSystemIssuesComments", SqlDbType.VarChar).Value = strfldSystemIssuesComments
                cmSQL.Parameters.Add("@fldSystemIssuesPriority", SqlDbType.Int).Value = intfldSystemIssuesPriority
                cmSQL.Parameters.Add("@fldSystemIssuesCompleteDate", SqlDbType.DateTime).Value = dtfldSystemIssuesCompleteDate
                cmSQL.ExecuteNonQuery()
            End Using
            ' The identity query is enlisted as well, both for that rule and so it reads the value
            ' in the same session and transaction as the insert.
            Using cmSQL As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                cmSQL.CommandTimeout = 30
                Insert = CType(cmSQL.ExecuteScalar, Long)
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssues.Insert: Error inserting record to table ""SystemIssues"": " & ex.Message, ex)
        End Try
    End Function

#End Region

End Class
