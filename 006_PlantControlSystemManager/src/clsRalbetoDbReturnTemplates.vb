' Writes rows of the ReturnTemplates table through ADO.NET, either inserting with a
' server-generated or caller-chosen key or updating the text column or a caller-chosen set of
' columns. Every method builds a parameterized SQL string and runs it with a 15-second timeout.
' Where the server generates the key, the INSERT is followed by SELECT @@Identity on the same
' connection, so the new key can be returned or written back into the row object. Any failure
' other than a thread abort reaches the caller as an ApplicationException whose message names the
' class, the procedure and the table, with the original exception kept as InnerException.
Option Strict On
Imports System.Data.SqlClient
Partial Friend NotInheritable Class clsRalbetoDbReturnTemplates
  ''' <summary>
  ''' Shared data access for the ReturnTemplates table. Each operation comes in three forms: one
  ''' opens and closes its own connection from RalbetoConnectionString, one uses a caller's open
  ''' connection, and one also enlists in a caller's transaction. These names are used both in SQL
  ''' text and as row indexers, so they must match the table's column names.
  ''' </summary>
  Public Const FieldNameReturnTemplateID As String = "ReturnTemplateID"
  Public Const FieldTypeReturnTemplateID As SqlDbType = SqlDbType.Int
  ''' <summary>
  ''' The row-based overloads use this constant as the indexer key into the row object, while the
  ''' SQL strings spell the column name out literally, so renaming the column means changing both
  ''' places.
  ''' </summary>
  Public Const FieldNameReturnTemplateText As String = "ReturnTemplateText"
  Public Const FieldTypeReturnTemplateText As SqlDbType = SqlDbType.VarChar


  ''' <summary>
  ''' Inserts one row carrying only the text, lets the server assign ReturnTemplateID, and returns
  ''' that key as an Integer. The connection is private to this call, so the identity read below can
  ''' only see work done by this method.
  ''' </summary>
  Friend Shared Function Insert(strReturnTemplateText As String) As Integer
    ' FileThis and ProcThis serve only as the prefix of the wrapped error message built in the
    ' Catch block.
    Const FileThis As String = "clsRalbetoDbReturnTemplates"
    Const ProcThis As String = "Insert"
    Dim sqlQuery As String

    Try
      ' 2. insert new record
      sqlQuery = "INSERT INTO [ReturnTemplates] " & _
                 "([ReturnTemplateText]) " & _
                 "VALUES " & _
                 "(@ReturnTemplateText)"
      ' The Using block disposes the connection even when a step throws, so the Close call further
      ' down matters only on the success path.
      Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        ' open database connection 
        scConnection.Open()
        ' 2. insert new record
        Using scCommand As New SqlCommand(sqlQuery, scConnection)
          ' CommandTimeout is in seconds. A statement that runs longer raises a SqlException,
          ' which the general Catch below wraps like any other failure.
          scCommand.CommandTimeout = 15
          ' add parameters, set values and execute 
          '
          ' ReturnTemplateText [varchar](250)
          scCommand.Parameters.Add("@ReturnTemplateText", SqlDbType.VarChar).Value = strReturnTemplateText
          scCommand.ExecuteNonQuery()
        End Using
        ' get auto-incremental key value
        Using scGetAutoKeyValue As New SqlCommand("SELECT @@Identity", scConnection)
          scGetAutoKeyValue.CommandTimeout = 15
          ' @@Identity reports the last identity value generated in this session, so the query
          ' must run on the same connection and after the INSERT. It comes back as a decimal, and
          ' CInt narrows it to the Integer the function returns.
          Insert = CInt(scGetAutoKeyValue.ExecuteScalar)
        End Using
        ' close connection
        scConnection.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      ' Thread aborts are rethrown untouched; the runtime would re-raise them at the end of the
      ' catch anyway, and catching them first keeps them out of the wrapping handler below.
      Throw
    Catch ex As Exception
      ' Wrapping keeps the original exception as InnerException and prefixes the class and
      ' procedure names, so a log shows which overload failed and why.
      Throw New System.ApplicationException( _
        FileThis & "." & ProcThis & _
        ": Error inserting record to table ""ReturnTemplates"": " & ex.Message, ex)
    End Try
  End Function
  ''' <summary>
  ''' Inserts a row with a caller-chosen ReturnTemplateID. The server accepts an explicit value for
  ''' an identity column only while IDENTITY_INSERT is ON, so the batch turns it on, inserts, and
  ''' turns it off again, all within one command on this private connection.
  ''' </summary>
  Friend Shared Sub Insert(intReturnTemplateID As Integer, strReturnTemplateText As String)
    Const FileThis As String = "clsRalbetoDbReturnTemplates"
    Const ProcThis As String = "Insert"
    Dim sqlQuery As String

    Try
      ' 2. insert new record
      sqlQuery = "SET IDENTITY_INSERT [ReturnTemplates] ON; INSERT INTO [ReturnTemplates] " & _
                 "([ReturnTemplateID], " & _
                 "[ReturnTemplateText]) " & _
                 "VALUES " & _
                 "(@ReturnTemplateID, " & _
                 "@ReturnTemplateText); SET IDENTITY_INSERT [ReturnTemplates] OFF"
      Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        ' open database connection 
        scConnection.Open()
        ' 2. insert new record
        Using scCommand As New SqlCommand(sqlQuery, scConnection)
          scCommand.CommandTimeout = 15
          ' add parameters, set values and execute 
          '
          ' ReturnTemplateID [int]
          scCommand.Parameters.Add("@ReturnTemplateID", SqlDbType.Int).Value = intReturnTemplateID
          ' ReturnTemplateText [varchar](250)
          scCommand.Parameters.Add("@ReturnTemplateText", SqlDbType.VarChar).Value = strReturnTemplateText

          ' All three statements travel as one batch in this single call, so the IDENTITY_INSERT
          ' setting never outlives the insert on this connection.
          scCommand.ExecuteNonQuery()
        End Using
        ' close connection
        scConnection.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New System.ApplicationException( _
        FileThis & "." & ProcThis & _
        ": Error inserting record to table ""ReturnTemplates"": " & ex.Message, ex)
    End Try
  End Sub
  ''' <summary>
  ''' Works like the text-only Insert, but reads the text from the row and writes the generated key
  ''' back into the row's ReturnTemplateID field instead of returning it. The caller's row object is
  ''' therefore changed in place once the call succeeds.
  ''' </summary>
  Friend Shared Sub InsertAutoKeys(drRow As clsRalbetoDbReturnTemplates.clsRalbetoDrReturnTemplates)
    Const FileThis As String = "clsRalbetoDbReturnTemplates"
    Const ProcThis As String = "InsertAutoKeys"
    Dim sqlQuery As String

    Try
      ' 2. insert new record
      sqlQuery = "INSERT INTO [ReturnTemplates] " & _
                 "([ReturnTemplateText]) " & _
                 "VALUES " & _
                 "(@ReturnTemplateText)"
      Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        ' open database connection 
        scConnection.Open()
        ' 2. insert new record
        Using scCommand As New SqlCommand(sqlQuery, scConnection)
          scCommand.CommandTimeout = 15
          ' add parameters, set values and execute 
          '
          ' ReturnTemplateText [varchar](250)
          scCommand.Parameters.Add("@ReturnTemplateText", SqlDbType.VarChar).Value = drRow(FieldNameReturnTemplateText)
          scCommand.ExecuteNonQuery()
        End Using
        ' get auto-incremental key value
        Using scGetAutoKeyValue As New SqlCommand("SELECT @@Identity", scConnection)
          scGetAutoKeyValue.CommandTimeout = 15
          ' The object from ExecuteScalar is stored without the CInt conversion that the Insert
          ' functions apply, so the field receives the value exactly as SqlClient returns it.
          drRow(FieldNameReturnTemplateID) = scGetAutoKeyValue.ExecuteScalar
        End Using
        ' close connection
        scConnection.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New System.ApplicationException( _
        FileThis & "." & ProcThis & _
        ": Error inserting record to table ""ReturnTemplates"": " & ex.Message, ex)
    End Try
  End Sub
  ''' <summary>
  ''' Row-based counterpart of the explicit-key Insert: both the ID and the text come from the row,
  ''' inside the same IDENTITY_INSERT bracket. The row's ID must already hold the wanted key, and
  ''' the row itself is not modified.
  ''' </summary>
  Friend Shared Sub InsertManualKeys(drRow As clsRalbetoDbReturnTemplates.clsRalbetoDrReturnTemplates)
    Const FileThis As String = "clsRalbetoDbReturnTemplates"
    Const ProcThis As String = "Insert"
    Dim sqlQuery As String

    Try
      ' 2. insert new record
      sqlQuery = "SET IDENTITY_INSERT [ReturnTemplates] ON; INSERT INTO [ReturnTemplates] " & _
                 "([ReturnTemplateID], " & _
                 "[ReturnTemplateText]) " & _
                 "VALUES " & _
                 "(@ReturnTemplateID, " & _
                 "@ReturnTemplateText); SET IDENTITY_INSERT [ReturnTemplates] OFF"
      Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        ' open database connection 
        scConnection.Open()
        ' 2. insert new record
        Using scCommand As New SqlCommand(sqlQuery, scConnection)
          scCommand.CommandTimeout = 15
          ' add parameters, set values and execute 
          '
          ' ReturnTemplateID [int]
          scCommand.Parameters.Add("@ReturnTemplateID", SqlDbType.Int).Value = drRow(FieldNameReturnTemplateID)
          ' ReturnTemplateText [varchar](250)
          scCommand.Parameters.Add("@ReturnTemplateText", SqlDbType.VarChar).Value = drRow(FieldNameReturnTemplateText)

          scCommand.ExecuteNonQuery()
        End Using
        ' close connection
        scConnection.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New System.ApplicationException( _
        FileThis & "." & ProcThis & _
        ": Error inserting record to table ""ReturnTemplates"": " & ex.Message, ex)
    End Try
  End Sub

  Friend Shared Function Insert _
    (scConnection As SqlConnection, strReturnTemplateText As String) _
  As Integer
    Const FileThis As String = "clsRalbetoDbReturnTemplates"
    Const ProcThis As String = "Insert"
    Dim sqlQuery As String

    Try
      ' 2. insert new record
      sqlQuery = "INSERT INTO [ReturnTemplates] " & _
                 "([ReturnTemplateText]) " & _
                 "VALUES " & _
                 "(@ReturnTemplateText)"
      ' 2. insert new record
      Using scCommand As New SqlCommand(sqlQuery, scConnection)
        scCommand.CommandTimeout = 15
        ' add parameters, set values and execute 
        '
        ' ReturnTemplateText [varchar](250)
        scCommand.Parameters.Add("@ReturnTemplateText", SqlDbType.VarChar).Value = strReturnTemplateText
        scCommand.ExecuteNonQuery()
      End Using
      ' get auto-incremental key value
      Using scGetAutoKeyValue As New SqlCommand("SELECT @@Identity", scConnection)
        scGetAutoKeyValue.CommandTimeout = 15
        ' The result is assigned through the function name, and that happens only after both
        ' commands have succeeded; any earlier failure leaves through the Catch instead.
        Insert = CInt(scGetAutoKeyValue.ExecuteScalar)
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New System.ApplicationException( _
        FileThis & "." & ProcThis & _
        ": Error inserting record to table ""ReturnTemplates"": " & ex.Message, ex)
    End Try
  End Function
  ''' <summary>
  ''' Explicit-key insert on the caller's connection. Unlike the self-connecting form, this batch
  ''' contains no IDENTITY_INSERT statements. An explicit value for an identity column is therefore
  ''' accepted only if the caller has already switched IDENTITY_INSERT on for this table in the same
  ''' session.
  ''' </summary>
  Friend Shared Sub Insert _
    (scConnection As SqlConnection, intReturnTemplateID As Integer, strReturnTemplateText As String)
    Const FileThis As String = "clsRalbetoDbReturnTemplates"
    Const ProcThis As String = "Insert"
    Dim sqlQuery As String

    Try
      ' 2. insert new record
      sqlQuery = "INSERT INTO [ReturnTemplates] " & _
                 "([ReturnTemplateID], " & _
                 "[ReturnTemplateText]) " & _
                 "VALUES " & _
                 "(@ReturnTemplateID, " & _
                 "@ReturnTemplateText)"
      ' 2. insert new record
      Using scCommand As New SqlCommand(sqlQuery, scConnection)
        scCommand.CommandTimeout = 15
        ' add parameters, set values and execute 
        '
        ' ReturnTemplateID [int]
        scCommand.Parameters.Add("@ReturnTemplateID", SqlDbType.Int).Value = intReturnTemplateID
        ' ReturnTemplateText [varchar](250)
        scCommand.Parameters.Add("@ReturnTemplateText", SqlDbType.VarChar).Value = strReturnTemplateText
        ' The connection is left open and unchanged for the caller's next command; no Close
        ' follows, by design of this form.
        scCommand.ExecuteNonQuery()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New System.ApplicationException( _
        FileThis & "." & ProcThis & _
        ": Error inserting record to table ""ReturnTemplates"": " & ex.Message, ex)
    End Try
  End Sub
  ''' <summary>
  ''' Generated-key insert that reads the text from the row and writes the new key into the row's ID
  ''' field, using the caller's open connection for both the insert and the identity read.
  ''' </summary>
  Friend Shared Sub InsertAutoKeys _
    (scConnection As SqlConnection, drRow As clsRalbetoDbReturnTemplates.clsRalbetoDrReturnTemplates)
    Const FileThis As String = "clsRalbetoDbReturnTemplates"
    Const ProcThis As String = "InsertAutoKeys"
    Dim sqlQuery As String

    Try
      ' 2. insert new record
      sqlQuery = "INSERT INTO [ReturnTemplates] " & _
                 "([ReturnTemplateText]) " & _
                 "VALUES " & _
                 "(@ReturnTemplateText)"
      ' 2. insert new record
      Using scCommand As New SqlCommand(sqlQuery, scConnection)
        scCommand.CommandTimeout = 15
        ' add parameters, set values and execute 
        '
        ' ReturnTemplateText [varchar](250)
        scCommand.Parameters.Add("@ReturnTemplateText", SqlDbType.VarChar).Value = drRow(FieldNameReturnTemplateText)
        scCommand.ExecuteNonQuery()
      End Using
      ' get auto-incremental key value
      Using scGetAutoKeyValue As New SqlCommand("SELECT @@Identity", scConnection)
        scGetAutoKeyValue.CommandTimeout = 15
        ' If the INSERT throws, this line is never reached, so the row keeps whatever ID it held
        ' before the call.
        drRow(FieldNameReturnTemplateID) = scGetAutoKeyValue.ExecuteScalar
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New System.ApplicationException( _
        FileThis & "." & ProcThis & _
        ": Error inserting record to table ""ReturnTemplates"": " & ex.Message, ex)
    End Try
  End Sub
  ''' <summary>
  ''' Explicit-key insert from a row on the caller's connection. Like the other caller-connection
  ''' explicit-key form, it depends on IDENTITY_INSERT already being on for this table in the
  ''' session whenever the ID column is an identity.
  ''' </summary>
  Friend Shared Sub InsertManualKeys _
    (scConnection As SqlConnection, drRow As clsRalbetoDbReturnTemplates.clsRalbetoDrReturnTemplates)
    Const FileThis As String = "clsRalbetoDbReturnTemplates"
    Const ProcThis As String = "Insert"
    Dim sqlQuery As String

    Try
      ' 2. insert new record
      sqlQuery = "INSERT INTO [ReturnTemplates] " & _
                 "([ReturnTemplateID], " & _
                 "[ReturnTemplateText]) " & _
                 "VALUES " & _
                 "(@ReturnTemplateID, " & _
                 "@ReturnTemplateText)"
      ' 2. insert new record
      Using scCommand As New SqlCommand(sqlQuery, scConnection)
        scCommand.CommandTimeout = 15
        ' add parameters, set values and execute 
        '
        ' ReturnTemplateID [int]
        scCommand.Parameters.Add("@ReturnTemplateID", SqlDbType.Int).Value = drRow(FieldNameReturnTemplateID)
        ' ReturnTemplateText [varchar](250)
        scCommand.Parameters.Add("@ReturnTemplateText", SqlDbType.VarChar).Value = drRow(FieldNameReturnTemplateText)
        scCommand.ExecuteNonQuery()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New System.ApplicationException( _
        FileThis & "." & ProcThis & _
        ": Error inserting record to table ""ReturnTemplates"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Both commands are built with the caller's transaction, because SqlClient refuses to run a
  ''' command on a connection with a pending local transaction unless the command carries it. If the
  ''' caller later rolls back, the row disappears, but the key already returned stays in the
  ''' caller's hands and then names no row.
  ''' </summary>
  Friend Shared Function Insert _
    (scConnection As SqlConnection, stTransaction As SqlTransaction, strReturnTemplateText As String) _
  As Integer
    Const FileThis As String = "clsRalbetoDbReturnTemplates"
    Const ProcThis As String = "Insert"
    Dim sqlQuery As String

    Try
      ' 1. insert new record
      sqlQuery = "INSERT INTO [ReturnTemplates] " & _
                 "([ReturnTemplateText]) " & _
                 "VALUES " & _
                 "(@ReturnTemplateText)"
      Using scCommand As New SqlCommand(sqlQuery, scConnection, stTransaction)
        scCommand.CommandTimeout = 15
        ' add parameters, set values and execute 
        '
        ' ReturnTemplateText [varchar](250)
        scCommand.Parameters.Add("@ReturnTemplateText", SqlDbType.VarChar).Value = strReturnTemplateText
        scCommand.ExecuteNonQuery()
      End Using
      ' get auto-incremental key value
      Using scGetAutoKeyValue As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
        scGetAutoKeyValue.CommandTimeout = 15
        ' The identity read runs inside the same transaction, so it sees the row inserted just
        ' before, even though that row is not yet committed.
        Insert = CInt(scGetAutoKeyValue.ExecuteScalar)
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New System.ApplicationException( _
        FileThis & "." & ProcThis & _
        ": Error inserting record to table ""ReturnTemplates"": " & ex.Message, ex)
    End Try
  End Function
  ''' <summary>
  ''' Explicit-key insert inside the caller's transaction. As with the other caller-connection
  ''' explicit-key forms, it sends no IDENTITY_INSERT statements, so any needed switch must already
  ''' be active in the session.
  ''' </summary>
  Friend Shared Sub Insert _
    (scConnection As SqlConnection, stTransaction As SqlTransaction, intReturnTemplateID As Integer, strReturnTemplateText As String)
    Const FileThis As String = "clsRalbetoDbReturnTemplates"
    Const ProcThis As String = "Insert"
    Dim sqlQuery As String

    Try
      ' 2. insert new record
      sqlQuery = "INSERT INTO [ReturnTemplates] " & _
                 "([ReturnTemplateID], " & _
                 "[ReturnTemplateText]) " & _
                 "VALUES " & _
                 "(@ReturnTemplateID, " & _
                 "@ReturnTemplateText)"
      ' 2. insert new record
      Using scCommand As New SqlCommand(sqlQuery, scConnection, stTransaction)
        scCommand.CommandTimeout = 15
        ' add parameters, set values and execute 
        '
        ' ReturnTemplateID [int]
        scCommand.Parameters.Add("@ReturnTemplateID", SqlDbType.Int).Value = intReturnTemplateID
        ' ReturnTemplateText [varchar](250)
        scCommand.Parameters.Add("@ReturnTemplateText", SqlDbType.VarChar).Value = strReturnTemplateText
        scCommand.ExecuteNonQuery()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New System.ApplicationException( _
        FileThis & "." & ProcThis & _
        ": Error inserting record to table ""ReturnTemplates"": " & ex.Message, ex)
    End Try
  End Sub
  ''' <summary>
  ''' Transactional row-based insert with a generated key. The key is written into the row when the
  ''' commands succeed and stays there even if the caller later rolls the transaction back.
  ''' </summary>
  Friend Shared Sub InsertAutoKeys _
    (scConnection As SqlConnection, stTransaction As SqlTransaction, drRow As clsRalbetoDbReturnTemplates.clsRalbetoDrReturnTemplates)
    Const FileThis As String = "clsRalbetoDbReturnTemplates"
    Const ProcThis As String = "InsertAutoKeys"
    Dim sqlQuery As String

    Try
      ' 2. insert new record
      sqlQuery = "INSERT INTO [ReturnTemplates] " & _
                 "([ReturnTemplateText]) " & _
                 "VALUES " & _
                 "(@ReturnTemplateText)"
      ' 2. insert new record
      Using scCommand As New SqlCommand(sqlQuery, scConnection, stTransaction)
        scCommand.CommandTimeout = 15
        ' add parameters, set values and execute 
        '
        ' ReturnTemplateText [varchar](250)
        scCommand.Parameters.Add("@ReturnTemplateText", SqlDbType.VarChar).Value = drRow(FieldNameReturnTemplateText)
        scCommand.ExecuteNonQuery()
      End Using
      ' get auto-incremental key value
      Using scGetAutoKeyValue As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
        scGetAutoKeyValue.CommandTimeout = 15
        drRow(FieldNameReturnTemplateID) = scGetAutoKeyValue.ExecuteScalar
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New System.ApplicationException( _
        FileThis & "." & ProcThis & _
        ": Error inserting record to table ""ReturnTemplates"": " & ex.Message, ex)
    End Try
  End Sub
  ''' <summary>
  ''' Transactional row-based insert with an explicit key. Both values come from the row, and the
  ''' row is only read, never written.
  ''' </summary>
  Friend Shared Sub InsertManualKeys _
    (scConnection As SqlConnection, stTransaction As SqlTransaction, drRow As clsRalbetoDbReturnTemplates.clsRalbetoDrReturnTemplates)
    Const FileThis As String = "clsRalbetoDbReturnTemplates"
    Const ProcThis As String = "Insert"
    Dim sqlQuery As String

    Try
      ' 2. insert new record
      sqlQuery = "INSERT INTO [ReturnTemplates] " & _
                 "([ReturnTemplateID], " & _
                 "[ReturnTemplateText]) " & _
                 "VALUES " & _
                 "(@ReturnTemplateID, " & _
                 "@ReturnTemplateText)"
      ' 2. insert new record
      Using scCommand As New SqlCommand(sqlQuery, scConnection, stTransaction)
        scCommand.CommandTimeout = 15
        ' add parameters, set values and execute 
        '
        ' ReturnTemplateID [int]
        scCommand.Parameters.Add("@ReturnTemplateID", SqlDbType.Int).Value = drRow(FieldNameReturnTemplateID)
        ' ReturnTemplateText [varchar](250)
        scCommand.Parameters.Add("@ReturnTemplateText", SqlDbType.VarChar).Value = drRow(FieldNameReturnTemplateText)
        scCommand.ExecuteNonQuery()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New System.ApplicationException( _
        FileThis & "." & ProcThis & _
        ": Error inserting record to table ""ReturnTemplates"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Overwrites the text of the row whose ID matches. The affected-row count from ExecuteNonQuery
  ''' is discarded, so an ID with no matching row completes without error and changes nothing.
  ''' </summary>
  Friend Shared Sub Update _
    (intReturnTemplateID As Integer, strReturnTemplateText As String)
    Const FileThis As String = "clsRalbetoDbReturnTemplates"
    Const ProcThis As String = "Update"
    Dim sqlQuery As String

    Try
      ' update record in table
      sqlQuery = "UPDATE [ReturnTemplates] SET " & _
                 "[ReturnTemplateText] = @ReturnTemplateText " & _
                 "WHERE [ReturnTemplateID] = @ReturnTemplateID"
      Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        ' open database connection 
        scConnection.Open()
        ' update record
        Using scCommand As New SqlCommand(sqlQuery, scConnection)
          scCommand.CommandTimeout = 15
          ' add parameters, set values and execute 
          '
          ' ReturnTemplateID [int]
          scCommand.Parameters.Add("@ReturnTemplateID", SqlDbType.Int).Value = intReturnTemplateID
          ' ReturnTemplateText [varchar](250)
          scCommand.Parameters.Add("@ReturnTemplateText", SqlDbType.VarChar).Value = strReturnTemplateText
          ' With the WHERE clause on the key column, at most the rows carrying that ID are
          ' touched; all other columns of those rows keep their values.
          scCommand.ExecuteNonQuery()
        End Using
        ' close connection
        scConnection.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New System.ApplicationException( _
        FileThis & "." & ProcThis & _
        ": Error updating record in table ""ReturnTemplates"": " & ex.Message, ex)
    End Try
  End Sub
  ''' <summary>
  ''' Row-based update: the row's ID selects which row to update, and only the row's text is
  ''' written. The ID column itself is never changed by this statement.
  ''' </summary>
  Friend Shared Sub Update _
    (drRow As clsRalbetoDbReturnTemplates.clsRalbetoDrReturnTemplates)
    Const FileThis As String = "clsRalbetoDbReturnTemplates"
    Const ProcThis As String = "Update"
    Dim sqlQuery As String

    Try
      ' update record in table
      sqlQuery = "UPDATE [ReturnTemplates] SET " & _
                 "[ReturnTemplateText] = @ReturnTemplateText " & _
                 "WHERE [ReturnTemplateID] = @ReturnTemplateID"
      Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        ' open database connection 
        scConnection.Open()
        ' update record
        Using scCommand As New SqlCommand(sqlQuery, scConnection)
          scCommand.CommandTimeout = 15
          ' add parameters, set values and execute 
          '
          ' ReturnTemplateID [int]
          scCommand.Parameters.Add("@ReturnTemplateID", SqlDbType.Int).Value = drRow(FieldNameReturnTemplateID)
          ' ReturnTemplateText [varchar](250)
          scCommand.Parameters.Add("@ReturnTemplateText", SqlDbType.VarChar).Value = drRow(FieldNameReturnTemplateText)
          scCommand.ExecuteNonQuery()
        End Using
        ' close connection
        scConnection.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New System.ApplicationException( _
        FileThis & "." & ProcThis & _
        ": Error updating record in table ""ReturnTemplates"": " & ex.Message, ex)
    End Try
  End Sub
  Friend Shared Sub Update _
    (intReturnTemplateID As Integer, ByVal ParamArray aspParams() As SqlParameter)
    Const FileThis As String = "clsRalbetoDbReturnTemplates"
    Const ProcThis As String = "Update"
    Dim sqlQuery As String
    ' Holds one "[column] = @param" fragment per parameter, in argument order. With no parameters
    ' it stays empty, the SET clause comes out blank, and the server rejects the statement as a
    ' syntax error, which reaches the caller wrapped.
    Dim lst As New List(Of String)

    Try
      ' build dynamic portion of SQL statement
      For Each prm As SqlParameter In aspParams
        ' A name without '@' is rejected before any connection is opened. Because the throw
        ' happens inside the Try, the caller receives it wrapped again with the Update prefix.
        If Not prm.ParameterName.StartsWith("@") Then
          Throw New System.ApplicationException( _
            "Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
        Else
          ' TrimStart removes every leading '@' to form the column name. The bracketed name must
          ' match an existing column, or the server fails the whole statement.
          lst.Add("[" & prm.ParameterName.TrimStart("@"c) & "] = " & prm.ParameterName)
        End If
      Next
      ' update record in table
      sqlQuery = "UPDATE [ReturnTemplates] SET " & String.Join(", ", lst.ToArray) & " " & _
                 "WHERE [ReturnTemplateID] = @ReturnTemplateID"
      ' The SQL string is complete before this point, so the connection is opened only for a
      ' statement that has passed the name check.
      Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        ' open database connection 
        scConnection.Open()
        ' update record
        Using scCommand As New SqlCommand(sqlQuery, scConnection)
          scCommand.CommandTimeout = 15
          ' add parameters, set values and execute 
          '
          ' ReturnTemplateID [int]
          scCommand.Parameters.Add("@ReturnTemplateID", SqlDbType.Int).Value = intReturnTemplateID
          ' dynamic parameters
          scCommand.Parameters.AddRange(aspParams)
          ' The caller's SqlParameter objects were just added to this command's collection, and
          ' SqlClient refuses a parameter that already belongs to another collection. Callers
          ' should therefore pass new parameter objects on each call rather than reuse attached
          ' ones.
          scCommand.ExecuteNonQuery()
        End Using
        ' close connection
        scConnection.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New System.ApplicationException( _
        FileThis & "." & ProcThis & _
        ": Error updating record in table ""ReturnTemplates"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Text update on the caller's open connection, which the method neither opens nor closes. An ID
  ''' with no matching row raises no error.
  ''' </summary>
  Friend Shared Sub Update _
    (scConnection As SqlConnection, intReturnTemplateID As Integer, strReturnTemplateText As String)
    Const FileThis As String = "clsRalbetoDbReturnTemplates"
    Const ProcThis As String = "Update"
    Dim sqlQuery As String

    Try
      ' update record in table
      sqlQuery = "UPDATE [ReturnTemplates] SET " & _
                 "[ReturnTemplateText] = @ReturnTemplateText " & _
                 "WHERE [ReturnTemplateID] = @ReturnTemplateID"
      ' update record
      Using scCommand As New SqlCommand(sqlQuery, scConnection)
        scCommand.CommandTimeout = 15
        ' add parameters, set values and execute 
        '
        ' ReturnTemplateID [int]
        scCommand.Parameters.Add("@ReturnTemplateID", SqlDbType.Int).Value = intReturnTemplateID
        ' ReturnTemplateText [varchar](250)
        scCommand.Parameters.Add("@ReturnTemplateText", SqlDbType.VarChar).Value = strReturnTemplateText
        scCommand.ExecuteNonQuery()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New System.ApplicationException( _
        FileThis & "." & ProcThis & _
        ": Error updating record in table ""ReturnTemplates"": " & ex.Message, ex)
    End Try
  End Sub
  ''' <summary>
  ''' Row-based text update on the caller's connection. The ID and the new text are both read from
  ''' the row at call time, and the row is not modified.
  ''' </summary>
  Friend Shared Sub Update _
    (scConnection As SqlConnection, drRow As clsRalbetoDbReturnTemplates.clsRalbetoDrReturnTemplates)
    Const FileThis As String = "clsRalbetoDbReturnTemplates"
    Const ProcThis As String = "Update"
    Dim sqlQuery As String

    Try
      ' update record in table
      sqlQuery = "UPDATE [ReturnTemplates] SET " & _
                 "[ReturnTemplateText] = @ReturnTemplateText " & _
                 "WHERE [ReturnTemplateID] = @ReturnTemplateID"
      ' update record
      Using scCommand As New SqlCommand(sqlQuery, scConnection)
        scCommand.CommandTimeout = 15
        ' add parameters, set values and execute 
        '
        ' ReturnTemplateID [int]
        scCommand.Parameters.Add("@ReturnTemplateID", SqlDbType.Int).Value = drRow(FieldNameReturnTemplateID)
        ' ReturnTemplateText [varchar](250)
        scCommand.Parameters.Add("@ReturnTemplateText", SqlDbType.VarChar).Value = drRow(FieldNameReturnTemplateText)
        scCommand.ExecuteNonQuery()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New System.ApplicationException( _
        FileThis & "." & ProcThis & _
        ": Error updating record in table ""ReturnTemplates"": " & ex.Message, ex)
    End Try
  End Sub
  ''' <summary>
  ''' Caller-connection form of the dynamic-column update. It builds the same SET clause from the
  ''' parameter names and enforces the same leading-'@' check, including the blank SET clause when
  ''' no parameters are given.
  ''' </summary>
  Friend Shared Sub Update _
    (scConnection As SqlConnection, intReturnTemplateID As Integer, ByVal ParamArray aspParams() As SqlParameter)
    Const FileThis As String = "clsRalbetoDbReturnTemplates"
    Const ProcThis As String = "Update"
    Dim sqlQuery As String
    Dim lst As New List(Of String)

    Try
      ' build dynamic portion of SQL statement
      For Each prm As SqlParameter In aspParams
        If Not prm.ParameterName.StartsWith("@") Then
          Throw New System.ApplicationException( _
            "Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
        Else
          ' Fragments are joined with ", " below, so the order of the caller's parameters decides
          ' the order of the assignments in the SET clause.
          lst.Add("[" & prm.ParameterName.TrimStart("@"c) & "] = " & prm.ParameterName)
        End If
      Next
      ' update record in table
      sqlQuery = "UPDATE [ReturnTemplates] SET " & String.Join(", ", lst.ToArray) & " " & _
                 "WHERE [ReturnTemplateID] = @ReturnTemplateID"
      ' update record
      Using scCommand As New SqlCommand(sqlQuery, scConnection)
        scCommand.CommandTimeout = 15
        ' add parameters, set values and execute 
        '
        ' ReturnTemplateID [int]
        scCommand.Parameters.Add("@ReturnTemplateID", SqlDbType.Int).Value = intReturnTemplateID
        ' dynamic parameters
        scCommand.Parameters.AddRange(aspParams)
        scCommand.ExecuteNonQuery()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New System.ApplicationException( _
        FileThis & "." & ProcThis & _
        ": Error updating record in table ""ReturnTemplates"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Text update inside the caller's transaction. The command must carry the transaction for
  ''' SqlClient to run it on that connection, and the change becomes permanent only when the caller
  ''' commits.
  ''' </summary>
  Friend Shared Sub Update _
    (scConnection As SqlConnection, stTransaction As SqlTransaction, intReturnTemplateID As Integer, strReturnTemplateText As String)
    Const FileThis As String = "clsRalbetoDbReturnTemplates"
    Const ProcThis As String = "Update"
    Dim sqlQuery As String

    Try
      ' update record in table
      sqlQuery = "UPDATE [ReturnTemplates] SET " & _
                 "[ReturnTemplateText] = @ReturnTemplateText " & _
                 "WHERE [ReturnTemplateID] = @ReturnTemplateID"
      ' update record
      Using scCommand As New SqlCommand(sqlQuery, scConnection, stTransaction)
        scCommand.CommandTimeout = 15
        ' add parameters, set values and execute 
        '
        ' ReturnTemplateID [int]
        scCommand.Parameters.Add("@ReturnTemplateID", SqlDbType.Int).Value = intReturnTemplateID
        ' ReturnTemplateText [varchar](250)
        scCommand.Parameters.Add("@ReturnTemplateText", SqlDbType.VarChar).Value = strReturnTemplateText
        ' An ID with no matching row changes nothing and raises nothing, so callers that need to
        ' know whether a row was updated must check on their own.
        scCommand.ExecuteNonQuery()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New System.ApplicationException( _
        FileThis & "." & ProcThis & _
        ": Error updating record in table ""ReturnTemplates"": " & ex.Message, ex)
    End Try
  End Sub

End Class
