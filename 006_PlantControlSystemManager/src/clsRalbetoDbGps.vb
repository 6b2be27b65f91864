' Writes rows to the SQL Server [Gps] table, which holds a device name, employee id, UTC
' timestamp, latitude and longitude per row, and updates existing rows by [GpsID]. The methods
' come in three groups. One group opens and closes its own connection from
' Connection.RalbetoConnectionString. One works on a connection the caller supplies, and one also
' enlists in a caller transaction. Each group can let the database assign [GpsID] and read it back
' with SELECT @@Identity, or it can send an explicit [GpsID]. Every method rethrows
' ThreadAbortException unchanged and wraps any other failure in an ApplicationException that keeps
' the original as InnerException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbGps
  Inherits System.Object


  ''' <summary>
  ''' Each FieldName constant pairs with a FieldType constant giving its SqlDbType. The row-based
  ''' methods use the FieldName constants as indexer keys into clsRalbetoDrGps. The parameter types
  ''' below are written as literals rather than read from the FieldType constants, so changing a
  ''' FieldType constant does not change any command here.
  ''' </summary>
  Public Const FieldNameGpsID As String = "GpsID"
  Public Const FieldTypeGpsID As SqlDbType = SqlDbType.Int
  Public Const FieldNameDeviceName As String = "DeviceName"
  Public Const FieldTypeDeviceName As SqlDbType = SqlDbType.VarChar
  Public Const FieldNameEmployeeID As String = "EmployeeID"
  Public Const FieldTypeEmployeeID As SqlDbType = SqlDbType.Int
  Public Const FieldNameTimeStampUTC As String = "TimeStampUTC"
  Public Const FieldTypeTimeStampUTC As SqlDbType = SqlDbType.DateTime
  Public Const FieldNameLatitude As String = "Latitude"
  Public Const FieldTypeLatitude As SqlDbType = SqlDbType.Float
  Public Const FieldNameLongitude As String = "Longitude"
  Public Const FieldTypeLongitude As SqlDbType = SqlDbType.Float
  ''' <summary>
  ''' The SQL text in this class writes [Gps] literally instead of using TableName, so renaming the
  ''' table means changing this constant and every statement string.
  ''' </summary>
  Public Const TableName As String = "Gps"

#Region " Insert methods "
    ''' <summary>
    ''' Insert a record to the [Gps] table
    ''' </summary>
    Friend Shared Function Insert(ByVal strDeviceName As String, ByVal intEmployeeID As Integer, ByVal dtTimeStampUTC As Date, ByVal dblLatitude As Double, ByVal dblLongitude As Double) As Integer
      'Performs an ordinary insert of a record into [Gps]
      Try
        'Build Insert Statement
        Dim strSQL As String = "INSERT INTO [Gps] ([DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude]) VALUES (@DeviceName, @EmployeeID, @TimeStampUTC, @Latitude, @Longitude)"
        ' This overload owns its connection: it opens a fresh one per call and disposes it when
        ' the Using block ends, even if an exception is thrown.
        Using scConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
          scConnection.Open()
          'Insert Data[Gps]
          Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
            ' CommandTimeout is in seconds, so a statement still running after 15 seconds raises a
            ' SqlException, which the Catch below wraps.
            scCommand.CommandTimeout = 15
            Dim prmParameter As SqlParameter
            ' Each parameter type matches its column's FieldType constant: VarChar for the name,
            ' Int for ids, DateTime for the timestamp, Float (a double-precision value, matching
            ' Double) for coordinates. The VarChar parameter has no fixed size, so its length is
            ' taken from the value sent.
            prmParameter = scCommand.Parameters.Add("@DeviceName", SqlDbType.VarChar)
            prmParameter.Value = strDeviceName
            prmParameter = scCommand.Parameters.Add("@EmployeeID", SqlDbType.Int)
            prmParameter.Value = intEmployeeID
            ' SqlDbType.DateTime cannot hold the earliest .NET dates, so an unset Date (year 1)
            ' fails on execution and comes back wrapped in ApplicationException.
            prmParameter = scCommand.Parameters.Add("@TimeStampUTC", SqlDbType.DateTime)
            prmParameter.Value = dtTimeStampUTC
            prmParameter = scCommand.Parameters.Add("@Latitude", SqlDbType.Float)
            prmParameter.Value = dblLatitude
            prmParameter = scCommand.Parameters.Add("@Longitude", SqlDbType.Float)
            prmParameter.Value = dblLongitude
            ' [GpsID] is left out of the column list so the table's identity column assigns it.
            scCommand.ExecuteNonQuery()
          End Using
          'Return Autokey Value
          Using scCommand As SqlCommand = New SqlCommand("SELECT @@Identity", scConnection)
            ' The identity read must run on the same open connection as the INSERT, because
            ' @@Identity reports the last identity generated in the current session; a new
            ' connection would not see it.
            scCommand.CommandTimeout = 15
            ' ExecuteScalar returns the identity as a numeric object, and CType narrows it to
            ' Integer. For example, if the new row got identity 1043, the scalar is the decimal
            ' 1043 and the function returns 1043. If no identity was generated in the session, the
            ' scalar is DBNull, the cast throws, and the caller gets an ApplicationException.
            Insert = CType(scCommand.ExecuteScalar(), Integer)
          End Using
          ' On success the connection is closed here; on failure the Using block's Dispose closes
          ' it instead.
          scConnection.Close()
        End Using
      Catch exp As System.Threading.ThreadAbortException
        ' ThreadAbortException is caught first and rethrown with Throw so it keeps its type and
        ' stack. Otherwise the general handler below would turn it into an ApplicationException.
        Throw
      Catch exp As System.Exception
        ' The message prefixes the method and table name to the driver's message, and the original
        ' exception stays available as InnerException for diagnosis.
        Throw New System.ApplicationException("clsRalbetoDbGps.Insert: Error inserting record to table ""Gps"": " + exp.Message, exp)
      End Try
    End Function

    ''' <summary>
    ''' Insert a record to the [Gps] table
    ''' </summary>
    Friend Shared Sub Insert(ByVal intGpsID As Integer, ByVal strDeviceName As String, ByVal intEmployeeID As Integer, ByVal dtTimeStampUTC As Date, ByVal dblLatitude As Double, ByVal dblLongitude As Double)
      'Performs an ordinary insert of a record into [Gps]
      Try
        'Build Insert Statement
        Dim strSQL As String = "SET IDENTITY_INSERT [Gps] ON; INSERT INTO [Gps] ([GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude]) VALUES (@GpsID, @DeviceName, @EmployeeID, @TimeStampUTC, @Latitude, @Longitude); SET IDENTITY_INSERT [Gps] OFF"
        ' The three statements run as one batch on this connection. IDENTITY_INSERT is switched on
        ' only for the session that inserts the explicit [GpsID] and switched off again before the
        ' connection is closed.
        Using scConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
          scConnection.Open()
          'Insert Data[Gps]
          Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
            scCommand.CommandTimeout = 15
            Dim prmParameter As SqlParameter
            ' The caller chooses the key. A value already present in [GpsID] makes the INSERT
            ' fail, if the column is unique, and the failure is wrapped like any other.
            prmParameter = scCommand.Parameters.Add("@GpsID", SqlDbType.Int)
            prmParameter.Value = intGpsID
            prmParameter = scCommand.Parameters.Add("@DeviceName", SqlDbType.VarChar)
            prmParameter.Value = strDeviceName
            prmParameter = scCommand.Parameters.Add("@EmployeeID", SqlDbType.Int)
            prmParameter.Value = intEmployeeID
            prmParameter = scCommand.Parameters.Add("@TimeStampUTC", SqlDbType.DateTime)
            prmParameter.Value = dtTimeStampUTC
            prmParameter = scCommand.Parameters.Add("@Latitude", SqlDbType.Float)
            prmParameter.Value = dblLatitude
            prmParameter = scCommand.Parameters.Add("@Longitude", SqlDbType.Float)
            prmParameter.Value = dblLongitude
            ' This overload returns nothing, because the key is the intGpsID the caller passed in.
            scCommand.ExecuteNonQuery()
          End Using
          scConnection.Close()
        End Using
      Catch exp As System.Threading.ThreadAbortException
        Throw
      Catch exp As System.Exception
        Throw New System.ApplicationException("clsRalbetoDbGps.Insert: Error inserting record to table ""Gps"": " + exp.Message, exp)
      End Try
    End Sub

    ''' <summary>
    ''' Insert a record to the [Gps] table
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal drRow As clsRalbetoDbGps.clsRalbetoDrGps)
      'Performs an ordinary insert of a record into [Gps] then assigns value to the autokey row member
      Try
        'Build Insert Statement
        Dim strSQL As String = "INSERT INTO [Gps] ([DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude]) VALUES (@DeviceName, @EmployeeID, @TimeStampUTC, @Latitude, @Longitude)"
        ' This variant takes its values from a clsRalbetoDrGps row instead of separate arguments.
        ' After the insert it writes the generated key back into that same row, so the caller's
        ' row object is changed.
        Using scConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
          scConnection.Open()
          'Insert Data [Gps]
          Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
            scCommand.CommandTimeout = 15
            Dim prmParameter As SqlParameter
            prmParameter = scCommand.Parameters.Add("@DeviceName", SqlDbType.VarChar)
            ' Row values are read by column name through the FieldName constants and passed as
            ' they are, with no conversion here. Whatever type the row holds for a column is what
            ' SqlClient must convert to the declared SqlDbType.
            prmParameter.Value = drRow(FieldNameDeviceName)
            prmParameter = scCommand.Parameters.Add("@EmployeeID", SqlDbType.Int)
            prmParameter.Value = drRow(FieldNameEmployeeID)
            prmParameter = scCommand.Parameters.Add("@TimeStampUTC", SqlDbType.DateTime)
            prmParameter.Value = drRow(FieldNameTimeStampUTC)
            prmParameter = scCommand.Parameters.Add("@Latitude", SqlDbType.Float)
            prmParameter.Value = drRow(FieldNameLatitude)
            prmParameter = scCommand.Parameters.Add("@Longitude", SqlDbType.Float)
            prmParameter.Value = drRow(FieldNameLongitude)
            scCommand.ExecuteNonQuery()
          End Using
          'Return Autokey Value
          Using scCommand As SqlCommand = New SqlCommand("SELECT @@Identity", scConnection)
            scCommand.CommandTimeout = 15
            ' The raw ExecuteScalar result is stored in the row's GpsID field without a CType. Any
            ' conversion to the field's type is left to the row's indexer.
            drRow(FieldNameGpsID) = scCommand.ExecuteScalar()
          End Using
          scConnection.Close()
        End Using
      Catch exp As System.Threading.ThreadAbortException
        Throw
      Catch exp As System.Exception
        ' The message names InsertAutoKeys, so failures from the row-based auto-key path can be
        ' told apart from the argument-based Insert overloads by text.
        Throw New System.ApplicationException("clsRalbetoDbGps.InsertAutoKeys: Error inserting record to table ""Gps"": " + exp.Message, exp)
      End Try
    End Sub

    ''' <summary>
    ''' Insert all fields in a row from the [Gps] table
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsRalbetoDbGps.clsRalbetoDrGps)
      'Performs an ordinary insert of a record into [Gps] without updating the autokey row member
      Try
        'Build Insert Statement
        Dim strSQL As String = "SET IDENTITY_INSERT [Gps] ON; INSERT INTO [Gps] ([GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude]) VALUES (@GpsID, @DeviceName, @EmployeeID, @TimeStampUTC, @Latitude, @Longitude); SET IDENTITY_INSERT [Gps] OFF"
        ' This copies every column, [GpsID] included, from the row into the table. It uses the
        ' same IDENTITY_INSERT batch as the explicit-key Insert overload and leaves the row itself
        ' unchanged.
        Using scConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
          scConnection.Open()
          'Insert Data [Gps]
          Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
            scCommand.CommandTimeout = 15
            Dim prmParameter As SqlParameter
            prmParameter = scCommand.Parameters.Add("@GpsID", SqlDbType.Int)
            ' The row's GpsID is sent as the explicit key, so it must already hold the intended id
            ' before this call.
            prmParameter.Value = drRow(FieldNameGpsID)
            prmParameter = scCommand.Parameters.Add("@DeviceName", SqlDbType.VarChar)
            prmParameter.Value = drRow(FieldNameDeviceName)
            prmParameter = scCommand.Parameters.Add("@EmployeeID", SqlDbType.Int)
            prmParameter.Value = drRow(FieldNameEmployeeID)
            prmParameter = scCommand.Parameters.Add("@TimeStampUTC", SqlDbType.DateTime)
            prmParameter.Value = drRow(FieldNameTimeStampUTC)
            prmParameter = scCommand.Parameters.Add("@Latitude", SqlDbType.Float)
            prmParameter.Value = drRow(FieldNameLatitude)
            prmParameter = scCommand.Parameters.Add("@Longitude", SqlDbType.Float)
            prmParameter.Value = drRow(FieldNameLongitude)
            scCommand.ExecuteNonQuery()
          End Using
          scConnection.Close()
        End Using
      Catch exp As System.Threading.ThreadAbortException
        Throw
      Catch exp As System.Exception
        ' The message prefix reads Insert rather than InsertManualKeys, so this failure looks the
        ' same in text as the Insert overloads.
        Throw New System.ApplicationException("clsRalbetoDbGps.Insert: Error inserting record to table ""Gps"": " + exp.Message, exp)
      End Try
    End Sub
    ''' <summary>
    ''' Insert a record to the [Gps] table
    ''' </summary>
    Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal strDeviceName As String, ByVal intEmployeeID As Integer, ByVal dtTimeStampUTC As Date, ByVal dblLatitude As Double, ByVal dblLongitude As Double) As Integer
      'Performs an ordinary insert of a record into [Gps]
      Try
        'Build Insert Statement
        Dim strSQL As String = "INSERT INTO [Gps] ([DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude]) VALUES (@DeviceName, @EmployeeID, @TimeStampUTC, @Latitude, @Longitude)"
        'Insert Data[Gps]
        Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
          ' From here on the caller owns the connection. It must already be open, because nothing
          ' here opens or closes it; a closed connection makes ExecuteNonQuery throw, and that is
          ' wrapped. The caller may go on using the connection afterwards.
          scCommand.CommandTimeout = 15
          Dim prmParameter As SqlParameter
          prmParameter = scCommand.Parameters.Add("@DeviceName", SqlDbType.VarChar)
          prmParameter.Value = strDeviceName
          prmParameter = scCommand.Parameters.Add("@EmployeeID", SqlDbType.Int)
          prmParameter.Value = intEmployeeID
          prmParameter = scCommand.Parameters.Add("@TimeStampUTC", SqlDbType.DateTime)
          prmParameter.Value = dtTimeStampUTC
          prmParameter = scCommand.Parameters.Add("@Latitude", SqlDbType.Float)
          prmParameter.Value = dblLatitude
          prmParameter = scCommand.Parameters.Add("@Longitude", SqlDbType.Float)
          prmParameter.Value = dblLongitude
          scCommand.ExecuteNonQuery()
        End Using
        'Return Autokey Value
        Using scCommand As SqlCommand = New SqlCommand("SELECT @@Identity", scConnection)
          scCommand.CommandTimeout = 15
          ' Works like the self-connecting version: the INSERT and the @@Identity read share the
          ' caller's session, so the number returned is the identity that session generated most
          ' recently.
          Insert = CType(scCommand.ExecuteScalar(), Integer)
        End Using
      Catch exp As System.Threading.ThreadAbortException
        Throw
      Catch exp As System.Exception
        Throw New System.ApplicationException("clsRalbetoDbGps.Insert: Error inserting record to table ""Gps"": " + exp.Message, exp)
      End Try
    End Function

    ''' <summary>
    ''' Insert a record to the [Gps] table
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal intGpsID As Integer, ByVal strDeviceName As String, ByVal intEmployeeID As Integer, ByVal dtTimeStampUTC As Date, ByVal dblLatitude As Double, ByVal dblLongitude As Double)
      'Performs an ordinary insert of a record into [Gps]
      Try
        'Build Insert Statement
        Dim strSQL As String = "INSERT INTO [Gps] ([GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude]) VALUES (@GpsID, @DeviceName, @EmployeeID, @TimeStampUTC, @Latitude, @Longitude)"
        'Insert Data[Gps]
        Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
          ' Unlike the self-connecting explicit-key overload, this statement sends [GpsID] without
          ' switching IDENTITY_INSERT. The caller's session must already allow explicit values in
          ' that column before calling.
          scCommand.CommandTimeout = 15
          Dim prmParameter As SqlParameter
          prmParameter = scCommand.Parameters.Add("@GpsID", SqlDbType.Int)
          prmParameter.Value = intGpsID
          prmParameter = scCommand.Parameters.Add("@DeviceName", SqlDbType.VarChar)
          prmParameter.Value = strDeviceName
          prmParameter = scCommand.Parameters.Add("@EmployeeID", SqlDbType.Int)
          prmParameter.Value = intEmployeeID
          prmParameter = scCommand.Parameters.Add("@TimeStampUTC", SqlDbType.DateTime)
          prmParameter.Value = dtTimeStampUTC
          prmParameter = scCommand.Parameters.Add("@Latitude", SqlDbType.Float)
          prmParameter.Value = dblLatitude
          prmParameter = scCommand.Parameters.Add("@Longitude", SqlDbType.Float)
          prmParameter.Value = dblLongitude
          ' Nothing is read back after this insert, so the caller's connection state is left as
          ' the batch leaves it.
          scCommand.ExecuteNonQuery()
        End Using
      Catch exp As System.Threading.ThreadAbortException
        Throw
      Catch exp As System.Exception
        Throw New System.ApplicationException("clsRalbetoDbGps.Insert: Error inserting record to table ""Gps"": " + exp.Message, exp)
      End Try
    End Sub

    ''' <summary>
    ''' Insert a record to the [Gps] table
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsRalbetoDbGps.clsRalbetoDrGps)
      'Performs an ordinary insert of a record into [Gps] then assigns value to the autokey row member
      Try
        'Build Insert Statement
        Dim strSQL As String = "INSERT INTO [Gps] ([DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude]) VALUES (@DeviceName, @EmployeeID, @TimeStampUTC, @Latitude, @Longitude)"
        'Insert Data [Gps]
        Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
          ' The caller-connection form of the row-based auto-key insert. It fills the row's GpsID
          ' from @@Identity on the same session the INSERT used.
          scCommand.CommandTimeout = 15
          Dim prmParameter As SqlParameter
          prmParameter = scCommand.Parameters.Add("@DeviceName", SqlDbType.VarChar)
          prmParameter.Value = drRow(FieldNameDeviceName)
          prmParameter = scCommand.Parameters.Add("@EmployeeID", SqlDbType.Int)
          prmParameter.Value = drRow(FieldNameEmployeeID)
          prmParameter = scCommand.Parameters.Add("@TimeStampUTC", SqlDbType.DateTime)
          prmParameter.Value = drRow(FieldNameTimeStampUTC)
          prmParameter = scCommand.Parameters.Add("@Latitude", SqlDbType.Float)
          prmParameter.Value = drRow(FieldNameLatitude)
          prmParameter = scCommand.Parameters.Add("@Longitude", SqlDbType.Float)
          prmParameter.Value = drRow(FieldNameLongitude)
          scCommand.ExecuteNonQuery()
        End Using
        'Return Autokey Value
        Using scCommand As SqlCommand = New SqlCommand("SELECT @@Identity", scConnection)
          scCommand.CommandTimeout = 15
          ' The identity is written into drRow before the method returns. If the INSERT succeeded
          ' but this read fails, the row keeps its old GpsID and an exception is raised.
          drRow(FieldNameGpsID) = scCommand.ExecuteScalar()
        End Using
      Catch exp As System.Threading.ThreadAbortException
        Throw
      Catch exp As System.Exception
        Throw New System.ApplicationException("clsRalbetoDbGps.InsertAutoKeys: Error inserting record to table ""Gps"": " + exp.Message, exp)
      End Try
    End Sub

    ''' <summary>
    ''' Insert all fields in a row from the [Gps] table
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsRalbetoDbGps.clsRalbetoDrGps)
      'Performs an ordinary insert of a record into [Gps] without updating the autokey row member
      Try
        'Build Insert Statement
        Dim strSQL As String = "INSERT INTO [Gps] ([GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude]) VALUES (@GpsID, @DeviceName, @EmployeeID, @TimeStampUTC, @Latitude, @Longitude)"
        'Insert Data [Gps]
        Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
          ' Sends the row's GpsID explicitly without an IDENTITY_INSERT toggle, so the same
          ' session precondition as the explicit-key caller-connection Insert applies.
          scCommand.CommandTimeout = 15
          Dim prmParameter As SqlParameter
          prmParameter = scCommand.Parameters.Add("@GpsID", SqlDbType.Int)
          prmParameter.Value = drRow(FieldNameGpsID)
          prmParameter = scCommand.Parameters.Add("@DeviceName", SqlDbType.VarChar)
          prmParameter.Value = drRow(FieldNameDeviceName)
          prmParameter = scCommand.Parameters.Add("@EmployeeID", SqlDbType.Int)
          prmParameter.Value = drRow(FieldNameEmployeeID)
          prmParameter = scCommand.Parameters.Add("@TimeStampUTC", SqlDbType.DateTime)
          prmParameter.Value = drRow(FieldNameTimeStampUTC)
          prmParameter = scCommand.Parameters.Add("@Latitude", SqlDbType.Float)
          prmParameter.Value = drRow(FieldNameLatitude)
          prmParameter = scCommand.Parameters.Add("@Longitude", SqlDbType.Float)
          prmParameter.Value = drRow(FieldNameLongitude)
          scCommand.ExecuteNonQuery()
        End Using
      Catch exp As System.Threading.ThreadAbortException
        Throw
      Catch exp As System.Exception
        Throw New System.ApplicationException("clsRalbetoDbGps.Insert: Error inserting record to table ""Gps"": " + exp.Message, exp)
      End Try
    End Sub
    ''' <summary>
    ''' Insert a record to the [Gps] table
    ''' </summary>
    Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strDeviceName As String, ByVal intEmployeeID As Integer, ByVal dtTimeStampUTC As Date, ByVal dblLatitude As Double, ByVal dblLongitude As Double) As Integer
      'Performs an ordinary insert of a record into [Gps]
      Try
        'Build Insert Statement
        Dim strSQL As String = "INSERT INTO [Gps] ([DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude]) VALUES (@DeviceName, @EmployeeID, @TimeStampUTC, @Latitude, @Longitude)"
        'Insert Data[Gps]
        Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
          ' The transaction is passed to the command because SqlClient rejects commands on a
          ' connection with a pending local transaction unless they are enlisted in it. Whether
          ' the row persists depends on the caller's later Commit or Rollback.
          scCommand.CommandTimeout = 15
          Dim prmParameter As SqlParameter
          prmParameter = scCommand.Parameters.Add("@DeviceName", SqlDbType.VarChar)
          prmParameter.Value = strDeviceName
          prmParameter = scCommand.Parameters.Add("@EmployeeID", SqlDbType.Int)
          prmParameter.Value = intEmployeeID
          prmParameter = scCommand.Parameters.Add("@TimeStampUTC", SqlDbType.DateTime)
          prmParameter.Value = dtTimeStampUTC
          prmParameter = scCommand.Parameters.Add("@Latitude", SqlDbType.Float)
          prmParameter.Value = dblLatitude
          prmParameter = scCommand.Parameters.Add("@Longitude", SqlDbType.Float)
          prmParameter.Value = dblLongitude
          scCommand.ExecuteNonQuery()
        End Using
        'Return Autokey Value
        Using scCommand As SqlCommand = New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
          scCommand.CommandTimeout = 15
          ' The identity read is enlisted in the same transaction and session. The returned id is
          ' therefore valid inside that transaction, but after a rollback no row carries it.
          Insert = CType(scCommand.ExecuteScalar(), Integer)
        End Using
      Catch exp As System.Threading.ThreadAbortException
        Throw
      Catch exp As System.Exception
        Throw New System.ApplicationException("clsRalbetoDbGps.Insert: Error inserting record to table ""Gps"": " + exp.Message, exp)
      End Try
    End Function

    ''' <summary>
    ''' Insert a record to the [Gps] table
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intGpsID As Integer, ByVal strDeviceName As String, ByVal intEmployeeID As Integer, ByVal dtTimeStampUTC As Date, ByVal dblLatitude As Double, ByVal dblLongitude As Double)
      'Performs an ordinary insert of a record into [Gps]
      Try
        'Build Insert Statement
        Dim strSQL As String = "INSERT INTO [Gps] ([GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude]) VALUES (@GpsID, @DeviceName, @EmployeeID, @TimeStampUTC, @Latitude, @Longitude)"
        'Insert Data[Gps]
        Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
          ' Runs inside the caller's transaction and sends [GpsID] without switching
          ' IDENTITY_INSERT, so the session must already permit explicit identity values.
          scCommand.CommandTimeout = 15
          Dim prmParameter As SqlParameter
          prmParameter = scCommand.Parameters.Add("@GpsID", SqlDbType.Int)
          prmParameter.Value = intGpsID
          prmParameter = scCommand.Parameters.Add("@DeviceName", SqlDbType.VarChar)
          prmParameter.Value = strDeviceName
          prmParameter = scCommand.Parameters.Add("@EmployeeID", SqlDbType.Int)
          prmParameter.Value = intEmployeeID
          prmParameter = scCommand.Parameters.Add("@TimeStampUTC", SqlDbType.DateTime)
          prmParameter.Value = dtTimeStampUTC
          prmParameter = scCommand.Parameters.Add("@Latitude", SqlDbType.Float)
          prmParameter.Value = dblLatitude
          prmParameter = scCommand.Parameters.Add("@Longitude", SqlDbType.Float)
          prmParameter.Value = dblLongitude
          scCommand.ExecuteNonQuery()
        End Using
      Catch exp As System.Threading.ThreadAbortException
        Throw
      Catch exp As System.Exception
        Throw New System.ApplicationException("clsRalbetoDbGps.Insert: Error inserting record to table ""Gps"": " + exp.Message, exp)
      End Try
    End Sub

    ''' <summary>
    ''' Insert a record to the [Gps] table
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsRalbetoDbGps.clsRalbetoDrGps)
      'Performs an ordinary insert of a record into [Gps] then assigns value to the autokey row member
      Try
        'Build Insert Statement
        Dim strSQL As String = "INSERT INTO [Gps] ([DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude]) VALUES (@DeviceName, @EmployeeID, @TimeStampUTC, @Latitude, @Longitude)"
        'Insert Data [Gps]
        Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
          ' The transactional row-based auto-key insert. Both commands carry stTransaction, so the
          ' INSERT and the key read-back succeed or roll back together with the caller's other
          ' work.
          scCommand.CommandTimeout = 15
          Dim prmParameter As SqlParameter
          prmParameter = scCommand.Parameters.Add("@DeviceName", SqlDbType.VarChar)
          prmParameter.Value = drRow(FieldNameDeviceName)
          prmParameter = scCommand.Parameters.Add("@EmployeeID", SqlDbType.Int)
          prmParameter.Value = drRow(FieldNameEmployeeID)
          prmParameter = scCommand.Parameters.Add("@TimeStampUTC", SqlDbType.DateTime)
          prmParameter.Value = drRow(FieldNameTimeStampUTC)
          prmParameter = scCommand.Parameters.Add("@Latitude", SqlDbType.Float)
          prmParameter.Value = drRow(FieldNameLatitude)
          prmParameter = scCommand.Parameters.Add("@Longitude", SqlDbType.Float)
          prmParameter.Value = drRow(FieldNameLongitude)
          scCommand.ExecuteNonQuery()
        End Using
        'Return Autokey Value
        Using scCommand As SqlCommand = New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
          scCommand.CommandTimeout = 15
          ' The row is given the new key even though the transaction may later be rolled back. A
          ' caller that rolls back still holds a row with an id that no longer exists.
          drRow(FieldNameGpsID) = scCommand.ExecuteScalar()
        End Using
      Catch exp As System.Threading.ThreadAbortException
        Throw
      Catch exp As System.Exception
        Throw New System.ApplicationException("clsRalbetoDbGps.InsertAutoKeys: Error inserting record to table ""Gps"": " + exp.Message, exp)
      End Try
    End Sub

    ''' <summary>
    ''' Insert all fields in a row from the [Gps] table
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsRalbetoDbGps.clsRalbetoDrGps)
      'Performs an ordinary insert of a record into [Gps] without updating the autokey row member
      Try
        'Build Insert Statement
        Dim strSQL As String = "INSERT INTO [Gps] ([GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude]) VALUES (@GpsID, @DeviceName, @EmployeeID, @TimeStampUTC, @Latitude, @Longitude)"
        'Insert Data [Gps]
        Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
          ' The transactional form of InsertManualKeys. Every column, the key included, comes from
          ' the row, and nothing is written back to it.
          scCommand.CommandTimeout = 15
          Dim prmParameter As SqlParameter
          prmParameter = scCommand.Parameters.Add("@GpsID", SqlDbType.Int)
          prmParameter.Value = drRow(FieldNameGpsID)
          prmParameter = scCommand.Parameters.Add("@DeviceName", SqlDbType.VarChar)
          prmParameter.Value = drRow(FieldNameDeviceName)
          prmParameter = scCommand.Parameters.Add("@EmployeeID", SqlDbType.Int)
          prmParameter.Value = drRow(FieldNameEmployeeID)
          prmParameter = scCommand.Parameters.Add("@TimeStampUTC", SqlDbType.DateTime)
          prmParameter.Value = drRow(FieldNameTimeStampUTC)
          prmParameter = scCommand.Parameters.Add("@Latitude", SqlDbType.Float)
          prmParameter.Value = drRow(FieldNameLatitude)
          prmParameter = scCommand.Parameters.Add("@Longitude", SqlDbType.Float)
          prmParameter.Value = drRow(FieldNameLongitude)
          scCommand.ExecuteNonQuery()
        End Using
      Catch exp As System.Threading.ThreadAbortException
        Throw
      Catch exp As System.Exception
        Throw New System.ApplicationException("clsRalbetoDbGps.Insert: Error inserting record to table ""Gps"": " + exp.Message, exp)
      End Try
    End Sub
#End Region

#Region " Update methods "
    ''' <summary>
    ''' Update a record in the [Gps] table
    ''' </summary>
    Friend Shared Sub Update(ByVal intGpsID As Integer, ByVal strDeviceName As String, ByVal intEmployeeID As Integer, ByVal dtTimeStampUTC As Date, ByVal dblLatitude As Double, ByVal dblLongitude As Double)
      'Updates the given values in the [Gps] table for the given [GpsID]
      Try
        'Build Update Statement
        Dim strSQL As String = "UPDATE [Gps] " & _
                               "SET [DeviceName] = @DeviceName, [EmployeeID] = @EmployeeID, [TimeStampUTC] = @TimeStampUTC, [Latitude] = @Latitude, [Longitude] = @Longitude " & _
                               "WHERE [GpsID] = @GpsID"
        ' Update opens its own connection, like the first Insert overloads, and replaces every
        ' non-key column of the row whose [GpsID] matches.
        Using scConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
          scConnection.Open()
          'Update Data [Gps]
          Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
            scCommand.CommandTimeout = 15
            Dim prmParameter As SqlParameter
            ' @GpsID is used only in the WHERE clause, so the key itself is never changed. All
            ' five other columns are overwritten, even ones whose values are the same.
            prmParameter = scCommand.Parameters.Add("@GpsID", SqlDbType.Int)
            prmParameter.Value = intGpsID
            prmParameter = scCommand.Parameters.Add("@DeviceName", SqlDbType.VarChar)
            prmParameter.Value = strDeviceName
            prmParameter = scCommand.Parameters.Add("@EmployeeID", SqlDbType.Int)
            prmParameter.Value = intEmployeeID
            prmParameter = scCommand.Parameters.Add("@TimeStampUTC", SqlDbType.DateTime)
            prmParameter.Value = dtTimeStampUTC
            prmParameter = scCommand.Parameters.Add("@Latitude", SqlDbType.Float)
            prmParameter.Value = dblLatitude
            prmParameter = scCommand.Parameters.Add("@Longitude", SqlDbType.Float)
            prmParameter.Value = dblLongitude
            ' The affected-row count from ExecuteNonQuery is discarded. An id with no matching row
            ' updates nothing and raises no error, so callers cannot tell a missing row from a
            ' successful update.
            scCommand.ExecuteNonQuery()
          End Using
          scConnection.Close()
        End Using
      Catch exp As System.Threading.ThreadAbortException
        Throw
      Catch exp As System.Exception
        ' Failures, including timeouts and type conversion errors, reach the caller as an
        ' ApplicationException whose message names Update and the [Gps] table.
        Throw New System.ApplicationException("clsRalbetoDbGps.Update: Error updating record in table ""Gps"": " + exp.Message, exp)
      End Try
    End Sub

#End Region

End Class
