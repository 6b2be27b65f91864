Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Collections.Generic


Partial Friend NotInheritable Class clsDbCustomerOEM

#Region " Constructor "

    ''' --------------------------------------------------------
    ''' <summary>
    ''' TableName: CustomerOEM
    ''' </summary>
    ''' --------------------------------------------------------
    Public Sub New()
        MyBase.New()
    End Sub

#End Region

#Region " Field Definitions "

    ''' <summary>
    ''' These names are the column keys used to read and write row values. Each type matches the
    ''' SqlDbType given to the matching parameter. The SQL text spells the names out separately, so
    ''' renaming a column needs both places changed.
    ''' </summary>
    Public Const FieldNamefldCustomerOEMID As String = "fldCustomerOEMID"
    Public Const FieldTypefldCustomerOEMID As SqlDbType = SqlDbType.BigInt

    Public Const FieldNamefldCustomerOEMDescription As String = "fldCustomerOEMDescription"
    Public Const FieldTypefldCustomerOEMDescription As SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldCustomerOEMActive As String = "fldCustomerOEMActive"
    Public Const FieldTypefldCustomerOEMActive As SqlDbType = SqlDbType.Bit

#End Region

#Region " Insert (Not In Transaction; With Error Handling; Parameters) "

    ''' --------------------------------------------------------
    ''' <summary>
    '''Insert Method. Inserts a new record into the "CustomerOEM" table using the values in the qualified arguments. Returns the new identity.
    ''' </summary>
    ''' <param name="strfldCustomerOEMDescription">Column: "fldCustomerOEMDescription"; Type: varchar(50)</param>
    ''' <param name="blnfldCustomerOEMActive">Column: "fldCustomerOEMActive"; Type: bit(1)</param>
    ''' <remarks> 
    ''' Table: "CustomerOEM"
    ''' <para>     
    ''' Primary Key: 
    ''' <list>
    ''' <item>[fldCustomerOEMID], System.Int64</item> 
    ''' </list>
    ''' </para>     
    ''' <para>     
    ''' Identity Key: 
    ''' <list>
    ''' <item>[fldCustomerOEMID], System.Int64</item> 
    ''' </list>
    ''' </para>     
    ''' </remarks>
    ''' --------------------------------------------------------
    Friend Shared Function Insert(ByVal strfldCustomerOEMDescription As String, ByVal blnfldCustomerOEMActive As Boolean) As Long
        Try
            Dim strSQL As String = "INSERT INTO [CustomerOEM] ([fldCustomerOEMDescription], [fldCustomerOEMActive]) VALUES (@fldCustomerOEMDescription, @fldCustomerOEMActive)"
            Using cnConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmCommand As SqlCommand = New SqlCommand(strSQL, cnConnection)
                    ' The timeout is 30 seconds. A statement that runs longer fails with a
                    ' SqlException, which is wrapped below.
                    cmCommand.CommandTimeout = 30
                    ' A description of Nothing leaves the parameter unsent, and the server reports
                    ' it missing; to store NULL, DBNull.Value is needed. No size is set, so the
                    ' length follows the value, and text longer than the column is rejected by the
                    ' server.
                    cmCommand.Parameters.Add(New SqlParameter("@fldCustomerOEMDescription", SqlDbType.VarChar)).Value = strfldCustomerOEMDescription
                    cmCommand.Parameters.Add(New SqlParameter("@fldCustomerOEMActive", SqlDbType.Bit)).Value = blnfldCustomerOEMActive
                    cmCommand.ExecuteNonQuery()
                End Using
                ' @@Identity is kept per connection. This query must run on the same open
                ' connection, directly after the insert, to read the ID that insert created.
                Using cmIdentity As SqlCommand = New SqlCommand("SELECT @@Identity", cnConnection)
                    cmIdentity.CommandTimeout = 30
                    ' @@Identity comes back as a decimal, and CLng turns it into a Long. If no
                    ' identity value was produced on this connection, the result is DBNull and
                    ' CLng throws; that error is wrapped below.
                    Insert = CLng(cmIdentity.ExecuteScalar) 'Return New Identity.
                End Using
                ' The Using block still closes the connection when an exception skips this line.
                cnConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' ThreadAbortException is rethrown unwrapped, so callers still see an abort rather
            ' than an ApplicationException. The runtime raises it again at the end of the catch in
            ' any case.
            Throw
        Catch ex As Exception
            ' Every other failure, whether from SQL or from conversion, reaches the caller as an
            ' ApplicationException, with the original kept as InnerException.
            Throw New System.ApplicationException("clsDbCustomerOEM.Insert: Error inserting record to table ""CustomerOEM"": " & ex.Message(), ex)
        End Try
    End Function

#End Region

#Region " Insert (Not In Transaction; With Error Handling; Parameters) "

    ''' --------------------------------------------------------
    ''' <summary>
    '''Insert Method. Inserts a new record into the "CustomerOEM" table using the values in the qualified arguments.
    ''' </summary>
    ''' <param name="lngfldCustomerOEMID">Column: "fldCustomerOEMID"; Type: bigint(8)</param>
    ''' <param name="strfldCustomerOEMDescription">Column: "fldCustomerOEMDescription"; Type: varchar(50)</param>
    ''' <param name="blnfldCustomerOEMActive">Column: "fldCustomerOEMActive"; Type: bit(1)</param>
    ''' <remarks> 
    ''' Table: "CustomerOEM"
    ''' <para>     
    ''' Primary Key: 
    ''' <list>
    ''' <item>[fldCustomerOEMID], System.Int64</item> 
    ''' </list>
    ''' </para>     
    ''' <para>     
    ''' Identity Key: 
    ''' <list>
    ''' <item>[fldCustomerOEMID], System.Int64</item> 
    ''' </list>
    ''' </para>     
    ''' </remarks>
    ''' --------------------------------------------------------
    Friend Shared Sub Insert(ByVal lngfldCustomerOEMID As Long, ByVal strfldCustomerOEMDescription As String, ByVal blnfldCustomerOEMActive As Boolean)
        Try
            ' The caller supplies the ID. If it is the primary key, passing an existing ID makes
            ' the server reject the insert, and that error is wrapped below.
            Dim strSQL As String = "SET IDENTITY_INSERT [CustomerOEM] ON; INSERT INTO [CustomerOEM] ([fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive]) VALUES (@fldCustomerOEMID, @fldCustomerOEMDescription, @fldCustomerOEMActive); SET IDENTITY_INSERT [CustomerOEM] OFF"
            Using cnConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmCommand As SqlCommand = New SqlCommand(strSQL, cnConnection)
                    cmCommand.CommandTimeout = 30
                    cmCommand.Parameters.Add(New SqlParameter("@fldCustomerOEMID", SqlDbType.BigInt)).Value = lngfldCustomerOEMID
                    cmCommand.Parameters.Add(New SqlParameter("@fldCustomerOEMDescription", SqlDbType.VarChar)).Value = strfldCustomerOEMDescription
                    cmCommand.Parameters.Add(New SqlParameter("@fldCustomerOEMActive", SqlDbType.Bit)).Value = blnfldCustomerOEMActive
                    cmCommand.ExecuteNonQuery()
                End Using
                cnConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbCustomerOEM.Insert: Error inserting record to table ""CustomerOEM"": " & ex.Message(), ex)
        End Try
    End Sub

#End Region

#Region " InsertAutoKeys (Not In Transaction; With Error Handling; DataRow) "

    ''' --------------------------------------------------------
    ''' <summary>
    '''Insert Method. Inserts a new record into the "CustomerOEM" table suing the values in the DataRow. Updates the DataRow with the new identity.
    ''' </summary>
    ''' <param name="drRow"></param>
    ''' <remarks> 
    ''' Table: "CustomerOEM"
    ''' <para>     
    ''' Primary Key: 
    ''' <list>
    ''' <item>[fldCustomerOEMID], System.Int64</item> 
    ''' </list>
    ''' </para>     
    ''' <para>     
    ''' Identity Key: 
    ''' <list>
    ''' <item>[fldCustomerOEMID], System.Int64</item> 
    ''' </list>
    ''' </para>     
    ''' </remarks>
    ''' --------------------------------------------------------
    Friend Shared Sub InsertAutoKeys(ByVal drRow As clsDbCustomerOEM.clsDrCustomerOEM)
        Try
            Dim strSQL As String = "INSERT INTO [CustomerOEM] ([fldCustomerOEMDescription], [fldCustomerOEMActive]) VALUES (@fldCustomerOEMDescription, @fldCustomerOEMActive)"
            Using cnConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmCommand As SqlCommand = New SqlCommand(strSQL, cnConnection)
                    cmCommand.CommandTimeout = 30
                    ' Row values are passed exactly as stored. DBNull in the row writes NULL, so
                    ' the column must allow NULL.
                    cmCommand.Parameters.Add(New SqlParameter("@fldCustomerOEMDescription", SqlDbType.VarChar)).Value = drRow.Item(FieldNamefldCustomerOEMDescription)
                    cmCommand.Parameters.Add(New SqlParameter("@fldCustomerOEMActive", SqlDbType.Bit)).Value = drRow.Item(FieldNamefldCustomerOEMActive)
                    cmCommand.ExecuteNonQuery()
                End Using
                ' This must use the same connection as the insert, because @@Identity on any other
                ' connection does not see this insert's value.
                Using cmIdentity As SqlCommand = New SqlCommand("SELECT @@Identity", cnConnection)
                    cmIdentity.CommandTimeout = 30
                    ' The new ID is written into the row only after the insert has succeeded. On
                    ' any failure the row keeps its earlier ID. The decimal from @@Identity is
                    ' stored without CLng, so the row column's own type does the conversion.
                    drRow(FieldNamefldCustomerOEMID) = cmIdentity.ExecuteScalar
                End Using
                cnConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The message names InsertAutoKeys, while the message in the other row-based insert
            ' names Insert, so callers cannot tell those two apart by message text.
            Throw New System.ApplicationException("clsDbCustomerOEM.InsertAutoKeys: Error inserting record to table ""CustomerOEM"": " & ex.Message(), ex)
        End Try
    End Sub

#End Region

#Region " InsertManualKeys (Not In Transaction; With Error Handling; DataRow) "

    ''' --------------------------------------------------------
    ''' <summary>
    '''Insert Method. Inserts a new record into the "CustomerOEM" table suing the values in the DataRow.
    ''' </summary>
    ''' <param name="drRow"></param>
    ''' <remarks> 
    ''' Table: "CustomerOEM"
    ''' <para>     
    ''' Primary Key: 
    ''' <list>
    ''' <item>[fldCustomerOEMID], System.Int64</item> 
    ''' </list>
    ''' </para>     
    ''' <para>     
    ''' Identity Key: 
    ''' <list>
    ''' <item>[fldCustomerOEMID], System.Int64</item> 
    ''' </list>
    ''' </para>     
    ''' </remarks>
    ''' --------------------------------------------------------
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsDbCustomerOEM.clsDrCustomerOEM)
        Try
            Dim strSQL As String = "SET IDENTITY_INSERT [CustomerOEM] ON; INSERT INTO [CustomerOEM] ([fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive]) VALUES (@fldCustomerOEMID, @fldCustomerOEMDescription, @fldCustomerOEMActive); SET IDENTITY_INSERT [CustomerOEM] OFF"
            Using cnConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmCommand As SqlCommand = New SqlCommand(strSQL, cnConnection)
                    cmCommand.CommandTimeout = 30
                    ' The ID is taken from the row as is. DBNull here sends a NULL key, which a
                    ' primary key column rejects.
                    cmCommand.Parameters.Add(New SqlParameter("@fldCustomerOEMID", SqlDbType.BigInt)).Value = drRow.Item(FieldNamefldCustomerOEMID)
                    cmCommand.Parameters.Add(New SqlParameter("@fldCustomerOEMDescription", SqlDbType.VarChar)).Value = drRow.Item(FieldNamefldCustomerOEMDescription)
                    cmCommand.Parameters.Add(New SqlParameter("@fldCustomerOEMActive", SqlDbType.Bit)).Value = drRow.Item(FieldNamefldCustomerOEMActive)
                    cmCommand.ExecuteNonQuery()
                End Using
                cnConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbCustomerOEM.Insert: Error inserting record to table ""CustomerOEM"": " & ex.Message(), ex)
        End Try
    End Sub

#End Region

#Region " Insert (Not In Transaction; No Error Handling; Parameters) "

    ''' --------------------------------------------------------
    ''' <summary>
    '''Insert Method. Inserts a new record into the "CustomerOEM" table using the values in the qualified arguments. Returns the new identity.
    ''' </summary>
    ''' <param name="scConnection">A SqlClient.SqlConnection object.</param>
    ''' <param name="strfldCustomerOEMDescription">Column: "fldCustomerOEMDescription"; Type: varchar(50)</param>
    ''' <param name="blnfldCustomerOEMActive">Column: "fldCustomerOEMActive"; Type: bit(1)</param>
    ''' <remarks> 
    ''' Table: "CustomerOEM"
    ''' <para>     
    ''' Primary Key: 
    ''' <list>
    ''' <item>[fldCustomerOEMID], System.Int64</item> 
    ''' </list>
    ''' </para>     
    ''' <para>     
    ''' Identity Key: 
    ''' <list>
    ''' <item>[fldCustomerOEMID], System.Int64</item> 
    ''' </list>
    ''' </para>     
    ''' </remarks>
    ''' --------------------------------------------------------
    Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal strfldCustomerOEMDescription As String, ByVal blnfldCustomerOEMActive As Boolean) As Long
        ' The caller owns scConnection. It must already be open, and this method leaves it open.
        ' If it has a pending transaction, use the overload that takes the transaction, because
        ' SqlClient refuses commands without one.
        Try
            Dim strSQL As String = "INSERT INTO [CustomerOEM] ([fldCustomerOEMDescription], [fldCustomerOEMActive]) VALUES (@fldCustomerOEMDescription, @fldCustomerOEMActive)"
            Using cmCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.Add(New SqlParameter("@fldCustomerOEMDescription", SqlDbType.VarChar)).Value = strfldCustomerOEMDescription
                cmCommand.Parameters.Add(New SqlParameter("@fldCustomerOEMActive", SqlDbType.Bit)).Value = blnfldCustomerOEMActive
                cmCommand.ExecuteNonQuery()
            End Using
            ' This runs on the caller's connection right after the insert. Another insert on that
            ' connection in between would change the value read here.
            Using cmIdentity As SqlCommand = New SqlCommand("SELECT @@Identity", scConnection)
                cmIdentity.CommandTimeout = 30
                ' DBNull from @@Identity makes CLng throw; the handler below wraps that error like
                ' any other.
                Insert = CLng(cmIdentity.ExecuteScalar) 'Return New Identity.
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbCustomerOEM.Insert: Error inserting record to table ""CustomerOEM"": " & ex.Message(), ex)
        End Try
    End Function

#End Region

#Region " Insert (Not In Transaction; No Error Handling; Parameters) "

    ''' --------------------------------------------------------
    ''' <summary>
    '''Insert Method. Inserts a new record into the "CustomerOEM" table using the values in the qualified arguments.
    ''' </summary>
    ''' <param name="scConnection">A SqlClient.SqlConnection object.</param>
    ''' <param name="lngfldCustomerOEMID">Column: "fldCustomerOEMID"; Type: bigint(8)</param>
    ''' <param name="strfldCustomerOEMDescription">Column: "fldCustomerOEMDescription"; Type: varchar(50)</param>
    ''' <param name="blnfldCustomerOEMActive">Column: "fldCustomerOEMActive"; Type: bit(1)</param>
    ''' <remarks> 
    ''' Table: "CustomerOEM"
    ''' <para>     
    ''' Primary Key: 
    ''' <list>
    ''' <item>[fldCustomerOEMID], System.Int64</item> 
    ''' </list>
    ''' </para>     
    ''' <para>     
    ''' Identity Key: 
    ''' <list>
    ''' <item>[fldCustomerOEMID], System.Int64</item> 
    ''' </list>
    ''' </para>     
    ''' </remarks>
    ''' --------------------------------------------------------
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal lngfldCustomerOEMID As Long, ByVal strfldCustomerOEMDescription As String, ByVal blnfldCustomerOEMActive As Boolean)
        ' The connection must be open and is not closed here. It must have no pending transaction,
        ' or the command is refused.
        Try
            ' If fldCustomerOEMID is an identity column, SQL Server rejects an explicit value
            ' unless IDENTITY_INSERT is ON for this table in the caller's session.
            Dim strSQL As String = "INSERT INTO [CustomerOEM] ([fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive]) VALUES (@fldCustomerOEMID, @fldCustomerOEMDescription, @fldCustomerOEMActive)"
            Using cmCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.Add(New SqlParameter("@fldCustomerOEMID", SqlDbType.BigInt)).Value = lngfldCustomerOEMID
                cmCommand.Parameters.Add(New SqlParameter("@fldCustomerOEMDescription", SqlDbType.VarChar)).Value = strfldCustomerOEMDescription
                cmCommand.Parameters.Add(New SqlParameter("@fldCustomerOEMActive", SqlDbType.Bit)).Value = blnfldCustomerOEMActive
                cmCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbCustomerOEM.Insert: Error inserting record to table ""CustomerOEM"": " & ex.Message(), ex)
        End Try
    End Sub

#End Region

#Region " InsertAutoKeys (Not In Transaction; No Error Handling; DataRow) "

    ''' --------------------------------------------------------
    ''' <summary>
    '''Insert Method. Inserts a new record into the "CustomerOEM" table suing the values in the DataRow. Updates the DataRow with the new identity.
    ''' </summary>
    ''' <param name="scConnection">A SqlClient.SqlConnection object.</param>
    ''' <param name="drRow"></param>
    ''' <remarks> 
    ''' Table: "CustomerOEM"
    ''' <para>     
    ''' Primary Key: 
    ''' <list>
    ''' <item>[fldCustomerOEMID], System.Int64</item> 
    ''' </list>
    ''' </para>     
    ''' <para>     
    ''' Identity Key: 
    ''' <list>
    ''' <item>[fldCustomerOEMID], System.Int64</item> 
    ''' </list>
    ''' </para>     
    ''' </remarks>
    ''' --------------------------------------------------------
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDbCustomerOEM.clsDrCustomerOEM)
        ' The connection must be open, belongs to the caller and stays open.
        Try
            Dim strSQL As String = "INSERT INTO [CustomerOEM] ([fldCustomerOEMDescription], [fldCustomerOEMActive]) VALUES (@fldCustomerOEMDescription, @fldCustomerOEMActive)"
            Using cmCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.Add(New SqlParameter("@fldCustomerOEMDescription", SqlDbType.VarChar)).Value = drRow.Item(FieldNamefldCustomerOEMDescription)
                cmCommand.Parameters.Add(New SqlParameter("@fldCustomerOEMActive", SqlDbType.Bit)).Value = drRow.Item(FieldNamefldCustomerOEMActive)
                cmCommand.ExecuteNonQuery()
            End Using
            ' Same connection and same order as the insert above; the identity read depends on
            ' both.
            Using cmIdentity As SqlCommand = New SqlCommand("SELECT @@Identity", scConnection)
                cmIdentity.CommandTimeout = 30
                ' The row column receives the raw decimal and converts it to its own type. If the
                ' insert failed, this line never runs.
                drRow(FieldNamefldCustomerOEMID) = cmIdentity.ExecuteScalar
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbCustomerOEM.InsertAutoKeys: Error inserting record to table ""CustomerOEM"": " & ex.Message(), ex)
        End Try
    End Sub

#End Region

#Region " InsertManualKeys (Not In Transaction; No Error Handling; DataRow) "

    ''' --------------------------------------------------------
    ''' <summary>
    '''Insert Method. Inserts a new record into the "CustomerOEM" table suing the values in the DataRow.
    ''' </summary>
    ''' <param name="scConnection">A SqlClient.SqlConnection object.</param>
    ''' <param name="drRow"></param>
    ''' <remarks> 
    ''' Table: "CustomerOEM"
    ''' <para>     
    ''' Primary Key: 
    ''' <list>
    ''' <item>[fldCustomerOEMID], System.Int64</item> 
    ''' </list>
    ''' </para>     
    ''' <para>     
    ''' Identity Key: 
    ''' <list>
    ''' <item>[fldCustomerOEMID], System.Int64</item> 
    ''' </list>
    ''' </para>     
    ''' </remarks>
    ''' --------------------------------------------------------
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDbCustomerOEM.clsDrCustomerOEM)
        ' The connection must be open, has no pending transaction, and is left open.
        Try
            ' The explicit ID needs IDENTITY_INSERT ON for this table on scConnection whenever the
            ' column is an identity column.
            Dim strSQL As String = "INSERT INTO [CustomerOEM] ([fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive]) VALUES (@fldCustomerOEMID, @fldCustomerOEMDescription, @fldCustomerOEMActive)"
            Using cmCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.Add(New SqlParameter("@fldCustomerOEMID", SqlDbType.BigInt)).Value = drRow.Item(FieldNamefldCustomerOEMID)
                cmCommand.Parameters.Add(New SqlParameter("@fldCustomerOEMDescription", SqlDbType.VarChar)).Value = drRow.Item(FieldNamefldCustomerOEMDescription)
                cmCommand.Parameters.Add(New SqlParameter("@fldCustomerOEMActive", SqlDbType.Bit)).Value = drRow.Item(FieldNamefldCustomerOEMActive)
                cmCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbCustomerOEM.Insert: Error inserting record to table ""CustomerOEM"": " & ex.Message(), ex)
        End Try
    End Sub

#End Region

#Region " Insert (In Transaction; No Error Handling; Parameters) "

    ''' --------------------------------------------------------
    ''' <summary>
    '''Insert Method. Inserts a new record into the "CustomerOEM" table using the values in the qualified arguments. Returns the new identity.
    ''' </summary>
    ''' <param name="scConnection">A SqlClient.SqlConnection object.</param>
    ''' <param name="stTransaction">A SqlClient.SqlTransaction object.</param>
    ''' <param name="strfldCustomerOEMDescription">Column: "fldCustomerOEMDescription"; Type: varchar(50)</param>
    ''' <param name="blnfldCustomerOEMActive">Column: "fldCustomerOEMActive"; Type: bit(1)</param>
    ''' <remarks> 
    ''' Table: "CustomerOEM"
    ''' <para>     
    ''' Primary Key: 
    ''' <list>
    ''' <item>[fldCustomerOEMID], System.Int64</item> 
    ''' </list>
    ''' </para>     
    ''' <para>     
    ''' Identity Key: 
    ''' <list>
    ''' <item>[fldCustomerOEMID], System.Int64</item> 
    ''' </list>
    ''' </para>     
    ''' </remarks>
    ''' --------------------------------------------------------
    Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldCustomerOEMDescription As String, ByVal blnfldCustomerOEMActive As Boolean) As Long
        ' Nothing here commits or rolls back. On failure the caller decides what happens to
        ' stTransaction; the insert may or may not have run.
        Try
            Dim strSQL As String = "INSERT INTO [CustomerOEM] ([fldCustomerOEMDescription], [fldCustomerOEMActive]) VALUES (@fldCustomerOEMDescription, @fldCustomerOEMActive)"
            ' The transaction must belong to scConnection, and the connection must already be
            ' open; both stay open when this method returns.
            Using cmCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.Add(New SqlParameter("@fldCustomerOEMDescription", SqlDbType.VarChar)).Value = strfldCustomerOEMDescription
                cmCommand.Parameters.Add(New SqlParameter("@fldCustomerOEMActive", SqlDbType.Bit)).Value = blnfldCustomerOEMActive
                cmCommand.ExecuteNonQuery()
            End Using
            ' The identity query must be enlisted in the same transaction as the insert. SqlClient
            ' refuses to run a command without the transaction on a connection with a pending
            ' transaction.
            Using cmIdentity As SqlCommand = New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                cmIdentity.CommandTimeout = 30
                ' The ID is read inside the open transaction. If the caller later rolls back, this
                ' number no longer belongs to any row.
                Insert = CLng(cmIdentity.ExecuteScalar) 'Return New Identity.
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbCustomerOEM.Insert: Error inserting record to table ""CustomerOEM"": " & ex.Message(), ex)
        End Try
    End Function

#End Region

#Region " Insert (In Transaction; No Error Handling; Parameters) "

    ''' --------------------------------------------------------
    ''' <summary>
    '''Insert Method. Inserts a new record into the "CustomerOEM" table using the values in the qualified arguments.
    ''' </summary>
    ''' <param name="scConnection">A SqlClient.SqlConnection object.</param>
    ''' <param name="stTransaction">A SqlClient.SqlTransaction object.</param>
    ''' <param name="lngfldCustomerOEMID">Column: "fldCustomerOEMID"; Type: bigint(8)</param>
    ''' <param name="strfldCustomerOEMDescription">Column: "fldCustomerOEMDescription"; Type: varchar(50)</param>
    ''' <param name="blnfldCustomerOEMActive">Column: "fldCustomerOEMActive"; Type: bit(1)</param>
    ''' <remarks> 
    ''' Table: "CustomerOEM"
    ''' <para>     
    ''' Primary Key: 
    ''' <list>
    ''' <item>[fldCustomerOEMID], System.Int64</item> 
    ''' </list>
    ''' </para>     
    ''' <para>     
    ''' Identity Key: 
    ''' <list>
    ''' <item>[fldCustomerOEMID], System.Int64</item> 
    ''' </list>
    ''' </para>     
    ''' </remarks>
    ''' --------------------------------------------------------
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldCustomerOEMID As Long, ByVal strfldCustomerOEMDescription As String, ByVal blnfldCustomerOEMActive As Boolean)
        ' The caller owns the transaction and its outcome; a failure here leaves commit or
        ' rollback to the caller.
        Try
            ' The explicit ID is inserted as given. An identity column accepts it only while
            ' IDENTITY_INSERT is ON in this session.
            Dim strSQL As String = "INSERT INTO [CustomerOEM] ([fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive]) VALUES (@fldCustomerOEMID, @fldCustomerOEMDescription, @fldCustomerOEMActive)"
            Using cmCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.Add(New SqlParameter("@fldCustomerOEMID", SqlDbType.BigInt)).Value = lngfldCustomerOEMID
                cmCommand.Parameters.Add(New SqlParameter("@fldCustomerOEMDescription", SqlDbType.VarChar)).Value = strfldCustomerOEMDescription
                cmCommand.Parameters.Add(New SqlParameter("@fldCustomerOEMActive", SqlDbType.Bit)).Value = blnfldCustomerOEMActive
                cmCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbCustomerOEM.Insert: Error inserting record to table ""CustomerOEM"": " & ex.Message(), ex)
        End Try
    End Sub

#End Region

#Region " InsertAutoKeys (In Transaction; No Error Handling; DataRow) "

    ''' --------------------------------------------------------
    ''' <summary>
    '''Insert Method. Inserts a new record into the "CustomerOEM" table suing the values in the DataRow. Updates the DataRow with the new identity.
    ''' </summary>
    ''' <param name="scConnection">A SqlClient.SqlConnection object.</param>
    ''' <param name="stTransaction">A SqlClient.SqlTransaction object.</param>
    ''' <param name="drRow"></param>
    ''' <remarks> 
    ''' Table: "CustomerOEM"
    ''' <para>     
    ''' Primary Key: 
    ''' <list>
    ''' <item>[fldCustomerOEMID], System.Int64</item> 
    ''' </list>
    ''' </para>     
    ''' <para>     
    ''' Identity Key: 
    ''' <list>
    ''' <item>[fldCustomerOEMID], System.Int64</item> 
    ''' </list>
    ''' </para>     
    ''' </remarks>
    ''' --------------------------------------------------------
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDbCustomerOEM.clsDrCustomerOEM)
        ' The insert and the identity read share stTransaction; the caller must not commit between
        ' them.
        Try
            Dim strSQL As String = "INSERT INTO [CustomerOEM] ([fldCustomerOEMDescription], [fldCustomerOEMActive]) VALUES (@fldCustomerOEMDescription, @fldCustomerOEMActive)"
            Using cmCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.Add(New SqlParameter("@fldCustomerOEMDescription", SqlDbType.VarChar)).Value = drRow.Item(FieldNamefldCustomerOEMDescription)
                cmCommand.Parameters.Add(New SqlParameter("@fldCustomerOEMActive", SqlDbType.Bit)).Value = drRow.Item(FieldNamefldCustomerOEMActive)
                cmCommand.ExecuteNonQuery()
            End Using
            ' Enlisted in the same transaction for the same reason as the insert; without it this
            ' command is refused.
            Using cmIdentity As SqlCommand = New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                cmIdentity.CommandTimeout = 30
                ' After a rollback by the caller, the row still holds this ID even though no such
                ' record exists.
                drRow(FieldNamefldCustomerOEMID) = cmIdentity.ExecuteScalar
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbCustomerOEM.InsertAutoKeys: Error inserting record to table ""CustomerOEM"": " & ex.Message(), ex)
        End Try
    End Sub

#End Region

#Region " InsertManualKeys (In Transaction; No Error Handling; DataRow) "

    ''' --------------------------------------------------------
    ''' <summary>
    '''Insert Method. Inserts a new record into the "CustomerOEM" table suing the values in the DataRow.
    ''' </summary>
    ''' <param name="scConnection">A SqlClient.SqlConnection object.</param>
    ''' <param name="stTransaction">A SqlClient.SqlTransaction object.</param>
    ''' <param name="drRow"></param>
    ''' <remarks> 
    ''' Table: "CustomerOEM"
    ''' <para>     
    ''' Primary Key: 
    ''' <list>
    ''' <item>[fldCustomerOEMID], System.Int64</item> 
    ''' </list>
    ''' </para>     
    ''' <para>     
    ''' Identity Key: 
    ''' <list>
    ''' <item>[fldCustomerOEMID], System.Int64</item> 
    ''' </list>
    ''' </para>     
    ''' </remarks>
    ''' --------------------------------------------------------
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDbCustomerOEM.clsDrCustomerOEM)
        ' A failed insert leaves the transaction open for the caller to roll back.
        Try
            ' The ID comes from the row. An identity column needs IDENTITY_INSERT ON in the
            ' caller's session for this to succeed.
            Dim strSQL As String = "INSERT INTO [CustomerOEM] ([fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive]) VALUES (@fldCustomerOEMID, @fldCustomerOEMDescription, @fldCustomerOEMActive)"
            Using cmCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.Add(New SqlParameter("@fldCustomerOEMID", SqlDbType.BigInt)).Value = drRow.Item(FieldNamefldCustomerOEMID)
                cmCommand.Parameters.Add(New SqlParameter("@fldCustomerOEMDescription", SqlDbType.VarChar)).Value = drRow.Item(FieldNamefldCustomerOEMDescription)
                cmCommand.Parameters.Add(New SqlParameter("@fldCustomerOEMActive", SqlDbType.Bit)).Value = drRow.Item(FieldNamefldCustomerOEMActive)
                cmCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbCustomerOEM.Insert: Error inserting record to table ""CustomerOEM"": " & ex.Message(), ex)
        End Try
    End Sub

#End Region

#Region " Update (Not In Transaction; With Error Handling; Parameters [Unique Key]) "

    ''' --------------------------------------------------------
    ''' <summary>
    '''Update Method. Updates a record in the "CustomerOEM" table with the values in the qualified arguments.
    ''' </summary>
    ''' <param name="lngfldCustomerOEMID">Column: "fldCustomerOEMID"; Type: bigint(8)</param>
    ''' <param name="strfldCustomerOEMDescription">Column: "fldCustomerOEMDescription"; Type: varchar(50)</param>
    ''' <param name="blnfldCustomerOEMActive">Column: "fldCustomerOEMActive"; Type: bit(1)</param>
    ''' <remarks> 
    ''' Table: "CustomerOEM"
    ''' <para>     
    ''' Primary Key: 
    ''' <list>
    ''' <item>[fldCustomerOEMID], System.Int64</item> 
    ''' </list>
    ''' </para>     
    ''' <para>     
    ''' Identity Key: 
    ''' <list>
    ''' <item>[fldCustomerOEMID], System.Int64</item> 
    ''' </list>
    ''' </para>     
    ''' </remarks>
    ''' --------------------------------------------------------
    Friend Shared Sub Update(ByVal lngfldCustomerOEMID As Long, ByVal strfldCustomerOEMDescription As String, ByVal blnfldCustomerOEMActive As Boolean)
        Try
            ' Both description and active flag are always written. Passing Nothing for the
            ' description fails, because the parameter goes unsent.
            Dim strSQL As String = "UPDATE [CustomerOEM] SET [fldCustomerOEMDescription] = @fldCustomerOEMDescription, [fldCustomerOEMActive] = @fldCustomerOEMActive WHERE [fldCustomerOEMID] = @fldCustomerOEMID"
            Using cnConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmCommand As SqlCommand = New SqlCommand(strSQL, cnConnection)
                    cmCommand.CommandTimeout = 30
                    cmCommand.Parameters.Add(New SqlParameter("@fldCustomerOEMID", SqlDbType.BigInt)).Value = lngfldCustomerOEMID
                    cmCommand.Parameters.Add(New SqlParameter("@fldCustomerOEMDescription", SqlDbType.VarChar)).Value = strfldCustomerOEMDescription
                    cmCommand.Parameters.Add(New SqlParameter("@fldCustomerOEMActive", SqlDbType.Bit)).Value = blnfldCustomerOEMActive
                    ' If no record has this ID, nothing is changed and no error is raised, because
                    ' the affected-row count is not checked.
                    cmCommand.ExecuteNonQuery()
                End Using
                cnConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbCustomerOEM.Update: Error updating record in table ""CustomerOEM"": " & ex.Message(), ex)
        End Try
    End Sub

#End Region

#Region " Update (Not In Transaction; With Error Handling; DataRow [Unique Key]) "

    ''' --------------------------------------------------------
    ''' <summary>
    '''Update Method. Updates a record in the "CustomerOEM" table suing the values in the DataRow.
    ''' </summary>
    ''' <param name="drRow"></param>
    ''' <remarks> 
    ''' Table: "CustomerOEM"
    ''' <para>     
    ''' Primary Key: 
    ''' <list>
    ''' <item>[fldCustomerOEMID], System.Int64</item> 
    ''' </list>
    ''' </para>     
    ''' <para>     
    ''' Identity Key: 
    ''' <list>
    ''' <item>[fldCustomerOEMID], System.Int64</item> 
    ''' </list>
    ''' </para>     
    ''' </remarks>
    ''' --------------------------------------------------------
    Friend Shared Sub Update(ByVal drRow As clsDbCustomerOEM.clsDrCustomerOEM)
        Try
            Dim strSQL As String = "UPDATE [CustomerOEM] SET [fldCustomerOEMDescription] = @fldCustomerOEMDescription, [fldCustomerOEMActive] = @fldCustomerOEMActive WHERE [fldCustomerOEMID] = @fldCustomerOEMID"
            Using cnConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmCommand As SqlCommand = New SqlCommand(strSQL, cnConnection)
                    cmCommand.CommandTimeout = 30
                    ' The row's ID selects the record. If the row's column names differ from these
                    ' constants, the lookup by name throws before any SQL runs.
                    cmCommand.Parameters.Add(New SqlParameter("@fldCustomerOEMID", SqlDbType.BigInt)).Value = drRow.Item(FieldNamefldCustomerOEMID)
                    cmCommand.Parameters.Add(New SqlParameter("@fldCustomerOEMDescription", SqlDbType.VarChar)).Value = drRow.Item(FieldNamefldCustomerOEMDescription)
                    cmCommand.Parameters.Add(New SqlParameter("@fldCustomerOEMActive", SqlDbType.Bit)).Value = drRow.Item(FieldNamefldCustomerOEMActive)
                    ' If the ID in the row matches no record, the call completes without changing
                    ' anything.
                    cmCommand.ExecuteNonQuery()
                End Using
                cnConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbCustomerOEM.Update: Error updating record in table ""CustomerOEM"": " & ex.Message(), ex)
        End Try
    End Sub

#End Region

#Region " Update (Not In Transaction; With Error Handling; Optional Parameters [Unique Key]) "

    ''' --------------------------------------------------------
    ''' <summary>
    '''Update Method. Updates a record in the "CustomerOEM" table using the values in the qualified arguments.
    ''' </summary>
    ''' <param name="lngfldCustomerOEMID">Column: "fldCustomerOEMID"; Type: bigint(8)</param>
    ''' <param name="aspParams"></param>
    ''' <remarks> 
    ''' Table: "CustomerOEM"
    ''' <para>     
    ''' Primary Key: 
    ''' <list>
    ''' <item>[fldCustomerOEMID], System.Int64</item> 
    ''' </list>
    ''' </para>     
    ''' <para>     
    ''' Identity Key: 
    ''' <list>
    ''' <item>[fldCustomerOEMID], System.Int64</item> 
    ''' </list>
    ''' </para>     
    ''' </remarks>
    ''' --------------------------------------------------------
    Friend Shared Sub Update(ByVal lngfldCustomerOEMID As Long, ByVal ParamArray aspParams() As SqlParameter)
        Dim strSQL As String
        Dim aryFields As New List(Of String)
        Try
            For Each spParam As SqlParameter In aspParams
                ' Every name is checked before any connection is opened, so one name without '@'
                ' fails the whole call and nothing is sent to the database. The
                ' ApplicationException raised here is caught by the handler below and wrapped a
                ' second time.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The column name is the parameter name with its leading '@' removed, used exactly
                ' as given, so the caller's parameter names decide which columns change. Example:
                ' a parameter named "@fldCustomerOEMActive" adds "[fldCustomerOEMActive] =
                ' @fldCustomerOEMActive" to the SET list.
                aryFields.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' If no parameters are passed, the SET list is empty and SQL Server rejects the
            ' statement as a syntax error. That error reaches the caller as an
            ' ApplicationException. The row is always selected by @fldCustomerOEMID, which this
            ' method adds itself.
            strSQL = "UPDATE [CustomerOEM] SET " & String.Join(", ", aryFields.ToArray()) & " WHERE [fldCustomerOEMID] = @fldCustomerOEMID"
            Using cnConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmCommand As SqlCommand = New SqlCommand(strSQL, cnConnection)
                    cmCommand.CommandTimeout = 30
                    cmCommand.Parameters.Add(New SqlParameter("@fldCustomerOEMID", SqlDbType.BigInt)).Value = lngfldCustomerOEMID
                    ' A SqlParameter can belong to only one command's collection. Parameters that
                    ' are already attached to another command make this line throw, so each call
                    ' needs new parameter objects.
                    cmCommand.Parameters.AddRange(aspParams)
                    cmCommand.ExecuteNonQuery()
                End Using
                cnConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Only thread aborts pass through unwrapped; a name error from the check above arrives
            ' wrapped twice.
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbCustomerOEM.Update: Error updating record in table ""CustomerOEM"": " & ex.Message(), ex)
        End Try
    End Sub

#End Region

#Region " Update (Not In Transaction; No Error Handling; Parameters [Unique Key]) "

    ''' --------------------------------------------------------
    ''' <summary>
    '''Update Method. Updates a record in the "CustomerOEM" table using the values in the qualified arguments.
    ''' </summary>
    ''' <param name="scConnection">A SqlClient.SqlConnection object.</param>
    ''' <param name="lngfldCustomerOEMID">Column: "fldCustomerOEMID"; Type: bigint(8)</param>
    ''' <param name="strfldCustomerOEMDescription">Column: "fldCustomerOEMDescription"; Type: varchar(50)</param>
    ''' <param name="blnfldCustomerOEMActive">Column: "fldCustomerOEMActive"; Type: bit(1)</param>
    ''' <remarks> 
    ''' Table: "CustomerOEM"
    ''' <para>     
    ''' Primary Key: 
    ''' <list>
    ''' <item>[fldCustomerOEMID], System.Int64</item> 
    ''' </list>
    ''' </para>     
    ''' <para>     
    ''' Identity Key: 
    ''' <list>
    ''' <item>[fldCustomerOEMID], System.Int64</item> 
    ''' </list>
    ''' </para>     
    ''' </remarks>
    ''' --------------------------------------------------------
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal lngfldCustomerOEMID As Long, ByVal strfldCustomerOEMDescription As String, ByVal blnfldCustomerOEMActive As Boolean)
        Try
            ' Both columns are always overwritten. For a partial change, use the ParamArray
            ' overload.
            Dim strSQL As String = "UPDATE [CustomerOEM] SET [fldCustomerOEMDescription] = @fldCustomerOEMDescription, [fldCustomerOEMActive] = @fldCustomerOEMActive WHERE [fldCustomerOEMID] = @fldCustomerOEMID"
            Using cmCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.Add(New SqlParameter("@fldCustomerOEMID", SqlDbType.BigInt)).Value = lngfldCustomerOEMID
                cmCommand.Parameters.Add(New SqlParameter("@fldCustomerOEMDescription", SqlDbType.VarChar)).Value = strfldCustomerOEMDescription
                cmCommand.Parameters.Add(New SqlParameter("@fldCustomerOEMActive", SqlDbType.Bit)).Value = blnfldCustomerOEMActive
                ' If no record has this ID, nothing is updated and no error is raised. The
                ' connection must be open and have no pending transaction.
                cmCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbCustomerOEM.Update: Error updating record in table ""CustomerOEM"": " & ex.Message(), ex)
        End Try
    End Sub

#End Region

End Class
