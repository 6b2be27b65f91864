Option Strict Off
Option Explicit On

Partial Friend NotInheritable Class clsRalbetoDbPoDDevice
	
	''' <summary>
	''' Fill the specified dataset with all records of the appropriate record based on the primary key.
	''' </summary>
	''' <param name="dsDataSet">The DataSet to be filled</param>
	''' <param name="scConnection">The database connection to use to query the database. Should be open at time of call.</param>
	''' <param name="stTransaction">The database transaction to use to query the database, if any.</param>
	''' <param name="intDeviceID">(System.Int32) Device ID</param>
    ''' <remarks>Connection must be open at time of call.</remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intDeviceID As Int32)
		Try
			
			Const strSQL As String = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] FROM [PoDDevice] WHERE [DeviceID] = @DeviceID"
			
			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddWithValue("@DeviceID", intDeviceID)
				
				Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
					daAdapter.Fill(dsDataSet, "PoDDevice")
				End Using
			End Using
			
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbPoDDevice.Fill: Error retrieving data from table ""PoDDevice"": " & ex.Message, ex)
		End Try
	End Sub
	
	''' <summary>
	''' Delete records from table based on the primary key.
	''' </summary>
	''' <param name="intDeviceID">(System.Int32) Device ID</param>
    ''' <remarks></remarks>
    Friend Shared Sub Delete(ByVal intDeviceID As Int32)
		Try
			
			Const strSQL As String = "DELETE FROM [PoDDevice] WHERE [DeviceID] = @DeviceID"
			
			Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				
				scConnection.Open()
				
				Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
					
					scCommand.CommandTimeout = 15
					scCommand.Parameters.AddWithValue("@DeviceID", intDeviceID)
					
					scCommand.ExecuteNonQuery()
					
				End Using
				
				scConnection.Close()
				
			End Using
			
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbPoDDevice.Delete: Error deleting data from table ""PoDDevice"": " & ex.Message, ex)
		End Try
	End Sub
	
	''' <summary>
	''' Delete records from table based on aspParams parameters.
	''' </summary>
	''' <param name="aspParams">SqlClient.SqlParameter objects containing name and value of fields to use in WHERE clause of SQL DELETE statement.</param>
    ''' <remarks></remarks>
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		
		Try
			
			Dim spParam As SqlClient.SqlParameter
			
			Dim arstrWhere As New List(Of String)
			
			Dim strSQL As String = "DELETE FROM [PoDDevice]"
			
			Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				
				scConnection.Open()


				For Each spParam In aspParams
					If Not spParam.ParameterName.StartsWith("@") Then
						Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
					End If
					
					arstrWhere.Add("[" & spParam.ParameterName.Trim(CType("@", Char)) & "] = " & spParam.ParameterName)
				Next
				
				If arstrWhere.Count > 0 Then
					strSQL = strSQL & " WHERE " & Microsoft.VisualBasic.Join(arstrWhere.ToArray, " AND ")
				End If
				
				Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
					
					scCommand.CommandTimeout = 15
					scCommand.Parameters.AddRange(aspParams)
					
					scCommand.ExecuteNonQuery()
					
				End Using
				
				scConnection.Close()
				
			End Using
			
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbPoDDevice.Delete: Error deleting data from table ""PoDDevice"": " & ex.Message, ex)
		End Try
		
	End Sub
	
	''' <summary>
	''' Delete records from table based on the primary key.
	''' </summary>
	''' <param name="scConnection">The database connection to use to modify the database. Should be open at time of call.</param>
	''' <param name="intDeviceID">(System.Int32) Device ID</param>
    ''' <remarks>Connection must be open at time of call.</remarks>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal intDeviceID As Int32)
		
		Try
			
			Const strSQL As String = "DELETE FROM [PoDDevice] WHERE [DeviceID] = @DeviceID"
			
			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddWithValue("@DeviceID", intDeviceID)
				
				scCommand.ExecuteNonQuery()
				
			End Using
			
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbPoDDevice.Delete: Error deleting data from table ""PoDDevice"": " & ex.Message, ex)
		End Try
	End Sub
	
	''' <summary>
	''' Delete records from table based on aspParams parameters.
	''' </summary>
	''' <param name="scConnection">The database connection to use to modify the database. Should be open at time of call.</param>
	''' <param name="aspParams">SqlClient.SqlParameter objects containing name and value of fields to use in WHERE clause of SQL DELETE statement.</param>
    ''' <remarks>Connection must be open at time of call.</remarks>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		
		Try
			
			Dim spParam As SqlClient.SqlParameter
			
			Dim arstrWhere As New List(Of String)
			
			Dim strSQL As String = "DELETE FROM [PoDDevice]"
			
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				
				arstrWhere.Add("[" & spParam.ParameterName.Trim(CType("@", Char)) & "] = " & spParam.ParameterName)
			Next
			
			If arstrWhere.Count > 0 Then
				strSQL = strSQL & " WHERE " & Microsoft.VisualBasic.Join(arstrWhere.ToArray, " AND ")
			End If
			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)
				
				scCommand.ExecuteNonQuery()
				
			End Using
			
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbPoDDevice.Delete: Error deleting data from table ""PoDDevice"": " & ex.Message, ex)
		End Try
		
	End Sub
	
	''' <summary>
	''' Delete records from table based on the primary key.
	''' </summary>
	''' <param name="scConnection">The database connection to use to modify the database. Should be open at time of call.</param>
	''' <param name="stTransaction">The database transaction to use to modify the database, if any.</param>
	''' <param name="intDeviceID">(System.Int32) Device ID</param>
    ''' <remarks>Connection must be open at time of call.</remarks>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intDeviceID As Int32)

        Try

            Const strSQL As String = "DELETE FROM [PoDDevice] WHERE [DeviceID] = @DeviceID"

            Using csCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                csCommand.CommandTimeout = 15
                csCommand.Parameters.AddWithValue("@DeviceID", intDeviceID)

                csCommand.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPoDDevice.Delete: Error deleting data from table ""PoDDevice"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Delete records from table based on aspParams parameters.
    ''' </summary>
    ''' <param name="scConnection">The database connection to use to modify the database. Should be open at time of call.</param>
    ''' <param name="stTransaction">The database transaction to use to modify the database, if any.</param>
    ''' <param name="aspParams">SqlClient.SqlParameter objects containing name and value of fields to use in WHERE clause of SQL DELETE statement.</param>
    ''' <remarks>Connection must be open at time of call.</remarks>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try

            Dim spParam As SqlClient.SqlParameter

            Dim arstrWhere As New List(Of String)

            Dim strSQL As String = "DELETE FROM [PoDDevice]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                arstrWhere.Add("[" & spParam.ParameterName.Trim(CType("@", Char)) & "] = " & spParam.ParameterName)
            Next

            If arstrWhere.Count > 0 Then
                strSQL = strSQL & " WHERE " & Microsoft.VisualBasic.Join(arstrWhere.ToArray, " AND ")
            End If

            Using csCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                csCommand.CommandTimeout = 15
                csCommand.Parameters.AddRange(aspParams)

                csCommand.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPoDDevice.Delete: Error deleting data from table ""PoDDevice"": " & ex.Message, ex)
        End Try

    End Sub

	''' <summary>
	''' Attempt to find the first record that matches the select criteria of aspParams.
	''' </summary>
	''' <param name="dtTable">The DataTable on which to perform the select</param>
	''' <param name="aspParams">SqlClient.SqlParameter objects containing name and value of fields to use in WHERE clause of DataTable.Select() filter.</param>
    ''' <returns>Row that matches filter criteria, or Nothing.</returns>
    ''' <remarks></remarks>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsRalbetoDtPoDDevice, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDrPoDDevice

        Dim arstrFilter As New List(Of String)

        Try
            Dim spParam As SqlClient.SqlParameter
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    arstrFilter.Add(spParam.ParameterName.Substring(1) & " = '" & CType(spParam.Value, String).Replace("'", "''") & "'")

                ElseIf TypeOf spParam.Value Is Boolean Then
                    arstrFilter.Add(spParam.ParameterName.Substring(1) & " = " & CType(spParam.Value, Boolean))

                ElseIf TypeOf spParam.Value Is System.DateTime Then
                    arstrFilter.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))

                ElseIf IsNumeric(spParam.Value) Then
                    arstrFilter.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))

                ElseIf TypeOf spParam.Value Is System.Guid Then
                    arstrFilter.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString() & "'")

                Else
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType().ToString() & "' on field [" & spParam.ParameterName.Substring(1) & "]")

                End If

            Next

            Dim drResult() As clsRalbetoDrPoDDevice = CType(dtTable.Select(String.Join(" AND ", arstrFilter.ToArray)), clsRalbetoDrPoDDevice())
            If drResult Is Nothing OrElse drResult.Length = 0 Then Return Nothing

            Return drResult(0)
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPoDDevice.LookupDataRowFromTable: Error filtering data in table ""PoDDevice"": " & ex.Message, ex)

        End Try

    End Function

    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsRalbetoDtPoDDevice, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtPoDDevice

        Dim arstrFilter As New List(Of String)

        Try

            Dim spParam As SqlClient.SqlParameter

            Dim dtNewTable As New clsRalbetoDtPoDDevice

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    arstrFilter.Add(spParam.ParameterName.Substring(1) & " = '" & CType(spParam.Value, String).Replace("'", "''") & "'")

                ElseIf TypeOf spParam.Value Is Boolean Then
                    arstrFilter.Add(spParam.ParameterName.Substring(1) & " = " & CType(spParam.Value, Boolean))

                ElseIf TypeOf spParam.Value Is System.DateTime Then
                    arstrFilter.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))

                ElseIf IsNumeric(spParam.Value) Then
                    arstrFilter.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))

                ElseIf TypeOf spParam.Value Is System.Guid Then
                    arstrFilter.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString() & "'")

                Else
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType().ToString() & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If

            Next

            Dim drResult() As clsRalbetoDrPoDDevice = CType(dtTable.Select(String.Join(" AND ", arstrFilter.ToArray)), clsRalbetoDrPoDDevice())
            If Not drResult Is Nothing Then
                For Each drRow As clsRalbetoDrPoDDevice In drResult
                    dtNewTable.ImportRow(drRow)
                Next
            End If

            Return dtNewTable

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPoDDevice.LookupDataTableFromTable: Error filtering data in table ""PoDDevice"": " & ex.Message, ex)

        End Try
    End Function
	
	''' <summary>
	''' Create a SqlClient.SqlParameter for column [DeviceID], allowing param-array style array construction for the base Fill and Delete methods.
	''' </summary>
	''' <param name="intDeviceID">(System.Int32) Device ID</param>
	''' <returns>SqlClient.SqlParameter for field DeviceID</returns>
    ''' <remarks></remarks>
    Friend Shared Function ParamDeviceID(ByVal intDeviceID As Int32) As SqlClient.SqlParameter
		Return New SqlClient.SqlParameter() With {.ParameterName = "@DeviceID", .SqlDbType = SqlDbType.Int, .Value = intDeviceID}
	End Function
	
	''' <summary>
	''' Create a SqlClient.SqlParameter for column [DeviceName], allowing param-array style array construction for the base Fill and Delete methods.
	''' </summary>
	''' <param name="strDeviceName">(System.String) Device Name (max length: 100)</param>
	''' <returns>SqlClient.SqlParameter for field DeviceName</returns>
    ''' <remarks></remarks>
    Friend Shared Function ParamDeviceName(ByVal strDeviceName As String) As SqlClient.SqlParameter
		Return New SqlClient.SqlParameter() With {.ParameterName = "@DeviceName", .SqlDbType = SqlDbType.VarChar, .Value = strDeviceName}
	End Function
	
	''' <summary>
	''' Create a SqlClient.SqlParameter for column [DeviceName] using LIKE comparison, allowing param-array style array construction for the base Fill and Delete methods.
	''' </summary>
	''' <param name="strDeviceName">(System.String) Device Name (max length: 100)</param>
	''' <returns>SqlClient.SqlParameter for field DeviceName</returns>
    ''' <remarks></remarks>
    Friend Shared Function LikeParamDeviceName(ByVal strDeviceName As String) As SqlClient.SqlParameter
		Return New SqlClient.SqlParameter() With {.ParameterName = "@DeviceName", .SqlDbType = SqlDbType.VarChar, .Value = ("%" & EscapeLikeWildcards(strDeviceName) & "%")}
	End Function
	
	''' <summary>
	''' Create a SqlClient.SqlParameter for column [LastTimestampUTC], allowing param-array style array construction for the base Fill and Delete methods.
	''' </summary>
	''' <param name="dtLastTimestampUTC">(System.DateTime) Last Timestamp UTC (Greenwich Mean Time); certain message types will NOT change (including LocationSet, Followed by Temp, and LearnReply) if the Timestamp is earlier than the current one ON THE SERVER.; Updates to LastTimestampUTC are blocked by the database if value is earlier than current value.</param>
	''' <returns>SqlClient.SqlParameter for field LastTimestampUTC</returns>
    ''' <remarks></remarks>
    Friend Shared Function ParamLastTimestampUTC(ByVal dtLastTimestampUTC As System.Nullable(Of DateTime)) As SqlClient.SqlParameter
        Dim spParam As New SqlClient.SqlParameter
        spParam.ParameterName = "@LastTimestampUTC"
        spParam.SqlDbType = SqlDbType.DateTime2
        If dtLastTimestampUTC Is Nothing Then
            spParam.Value = System.DBNull.Value
        Else
            spParam.Value = dtLastTimestampUTC
        End If
        Return spParam
    End Function
	
	''' <summary>
	''' Create a SqlClient.SqlParameter for column [LastLongitude], allowing param-array style array construction for the base Fill and Delete methods.
	''' </summary>
	''' <param name="decLastLongitude">(System.Decimal) Last Longitude</param>
	''' <returns>SqlClient.SqlParameter for field LastLongitude</returns>
    ''' <remarks></remarks>
    Friend Shared Function ParamLastLongitude(ByVal decLastLongitude As System.Nullable(Of Decimal)) As SqlClient.SqlParameter
        Dim spParam As New SqlClient.SqlParameter
        spParam.ParameterName = "@LastLongitude"
        spParam.SqlDbType = SqlDbType.Decimal
        If decLastLongitude Is Nothing Then
            spParam.Value = System.DBNull.Value
        Else
            spParam.Value = decLastLongitude
        End If
        Return spParam
    End Function

    ''' <summary>
    ''' Create a SqlClient.SqlParameter for column [LastLatitude], allowing param-array style array construction for the base Fill and Delete methods.
    ''' </summary>
    ''' <param name="decLastLatitude">(System.Decimal) Last Latitude</param>
    ''' <returns>SqlClient.SqlParameter for field LastLatitude</returns>
    ''' <remarks></remarks>
    Friend Shared Function ParamLastLatitude(ByVal decLastLatitude As System.Nullable(Of Decimal)) As SqlClient.SqlParameter
        Dim spParam As New SqlClient.SqlParameter
        spParam.ParameterName = "@LastLatitude"
        spParam.SqlDbType = SqlDbType.Decimal
        If decLastLatitude Is Nothing Then
            spParam.Value = System.DBNull.Value
        Else
            spParam.Value = decLastLatitude
        End If
        Return spParam
    End Function

    Partial Friend Class clsRalbetoDtPoDDevice

        Inherits TypedTableBase(Of clsRalbetoDrPoDDevice)

        Private m_dcDeviceID As DataColumn
        Private m_dcDeviceName As DataColumn
        Private m_dcLastTimestampUTC As DataColumn
        Private m_dcLastLongitude As DataColumn
        Private m_dcLastLatitude As DataColumn

        Public Sub New()
            MyBase.New()
            MyBase.TableName = "PoDDevice"
            MyBase.BeginInit()
            Me.InitClass()
            MyBase.EndInit()
        End Sub

        Friend Sub New(ByVal table As DataTable)
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString() <> table.DataSet.Locale.ToString()) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        Public ReadOnly Property DeviceIDColumn() As DataColumn
            Get
                Return Me.m_dcDeviceID
            End Get
        End Property

        Public ReadOnly Property DeviceNameColumn() As DataColumn
            Get
                Return Me.m_dcDeviceName
            End Get
        End Property

        Public ReadOnly Property LastTimestampUTCColumn() As DataColumn
            Get
                Return Me.m_dcLastTimestampUTC
            End Get
        End Property

        Public ReadOnly Property LastLongitudeColumn() As DataColumn
            Get
                Return Me.m_dcLastLongitude
            End Get
        End Property

        Public ReadOnly Property LastLatitudeColumn() As DataColumn
            Get
                Return Me.m_dcLastLatitude
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Default Public ReadOnly Property Item(ByVal index As Integer) As clsRalbetoDrPoDDevice
            Get
                Return CType(Me.Rows(index), clsRalbetoDrPoDDevice)
            End Get
        End Property

        Public Event PoDDeviceRowChanging As PoDDeviceRowChangeEventHandler

        Public Event PoDDeviceRowChanged As PoDDeviceRowChangeEventHandler

        Public Event PoDDeviceRowDeleting As PoDDeviceRowChangeEventHandler

        Public Event PoDDeviceRowDeleted As PoDDeviceRowChangeEventHandler

        Public Overloads Sub AddPoDDeviceRow(ByVal row As clsRalbetoDrPoDDevice)
            Me.Rows.Add(row)
        End Sub

        Public Overloads Function AddPoDDeviceRow(ByVal DeviceID As Integer, ByVal DeviceName As String, ByVal LastTimestampUTC As Date, ByVal LastLongitude As Decimal, ByVal LastLatitude As Decimal) As clsRalbetoDrPoDDevice
            Dim rowclsRalbetoDrPoDDevice As clsRalbetoDrPoDDevice = CType(Me.NewRow, clsRalbetoDrPoDDevice)
            Dim columnValuesArray() As Object = New Object() {DeviceID, DeviceName, LastTimestampUTC, LastLongitude, LastLatitude}
            rowclsRalbetoDrPoDDevice.ItemArray = columnValuesArray
            Me.Rows.Add(rowclsRalbetoDrPoDDevice)
            Return rowclsRalbetoDrPoDDevice
        End Function

    End Class

End Class
