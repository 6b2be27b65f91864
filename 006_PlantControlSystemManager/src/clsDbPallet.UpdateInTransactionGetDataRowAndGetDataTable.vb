' Reads and writes rows of the SQL Server table Pallet through ADO.NET. The Update overloads run
' on the caller's open connection and transaction. They take each column as an argument, a
' clsDrPallet row, or a set of named SqlParameters. The read methods open their own connection
' from Connection.PcsConnectionString and fill a clsDtPallet. They return either its first row or
' the whole table. In the named-parameter overloads, each parameter name without its leading "@"
' is used as a column name, joined with commas in SET or with AND in WHERE. Failures other than
' ThreadAbortException are rethrown as ApplicationException, with the method name in the message
' and the original as InnerException.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbPallet

   ' This file contains the SQL update methods for Table "Pallet".

#Region "Field Name Constants"
#End Region

#Region "Update"

   ''' <summary>
   ''' Update row in table "Pallet" in database.
   ''' Primary Key: fldPalletID.
   ''' </summary>
   Friend Shared Sub Update( _
         ByVal scConnection As SqlConnection, _
         ByVal stTransaction As SqlTransaction, _
         ByVal lngfldPalletID As Long, _
         ByVal decfldPalletQuantity As Decimal, _
         ByVal decfldPalletWeight As Decimal, _
         ByVal blnfldPalletState As Boolean, _
         ByVal dtfldPalletDateTime As Date, _
         ByVal shtfldOperatorCode As Short, _
         ByVal strfldPalletProductCode As String, _
         ByVal strfldPalletBatchNo As String, _
         ByVal dtfldPalletUsedBy As Nullable(Of Date), _
         ByVal strfldPalletBayCode As String, _
         ByVal lngfldPalletLocationID As Nullable(Of Long), _
         ByVal strfldPalletNote As String, _
         ByVal blnfldPalletCompleted As Nullable(Of Boolean), _
         ByVal strfldPalletProductDescription As String, _
         ByVal intPalletTotalQty As Nullable(Of Integer), _
         ByVal decPalletTotalWgt As Nullable(Of Decimal), _
         ByVal guidBrandID As Nullable(Of Guid), _
         ByVal blnPalletIsStocktake As Nullable(Of Boolean))
      ' Writes all seventeen non-key columns of the row whose fldPalletID equals lngfldPalletID,
      ' inside the caller's transaction, so commit or rollback stays with the caller. If no row
      ' has that key, nothing is changed and no error is raised, because the row count returned by
      ' ExecuteNonQuery is not checked.
      Try

         ' Every listed column is always overwritten, so passing Nothing for an optional argument
         ' sets that column to NULL rather than leaving it as it was. To change only some columns,
         ' use the ParamArray overload.
         Dim strSQL As String = "UPDATE [Pallet] SET " & _
                            "[fldPalletQuantity] = @fldPalletQuantity, " & _
                            "[fldPalletWeight] = @fldPalletWeight, " & _
                            "[fldPalletState] = @fldPalletState, " & _
                            "[fldPalletDateTime] = @fldPalletDateTime, " & _
                            "[fldOperatorCode] = @fldOperatorCode, " & _
                            "[fldPalletProductCode] = @fldPalletProductCode, " & _
                            "[fldPalletBatchNo] = @fldPalletBatchNo, " & _
                            "[fldPalletUsedBy] = @fldPalletUsedBy, " & _
                            "[fldPalletBayCode] = @fldPalletBayCode, " & _
                            "[fldPalletLocationID] = @fldPalletLocationID, " & _
                            "[fldPalletNote] = @fldPalletNote, " & _
                            "[fldPalletCompleted] = @fldPalletCompleted, " & _
                            "[fldPalletProductDescription] = @fldPalletProductDescription, " & _
                            "[PalletTotalQty] = @PalletTotalQty, " & _
                            "[PalletTotalWgt] = @PalletTotalWgt, " & _
                            "[BrandID] = @BrandID, " & _
                            "[PalletIsStocktake] = @PalletIsStocktake " & _
                            "WHERE [fldPalletID] = @fldPalletID"

         ' The command joins the caller's transaction, so scConnection must already be open. When
         ' scConnection has a pending transaction, SqlClient requires stTransaction to be that
         ' same transaction and raises an error otherwise.
         Using cmdTemp As New SqlCommand(strSQL, scConnection, stTransaction)
            ' The timeout is in seconds. A statement held up longer, for example while waiting on
            ' locks, fails with a SqlException that the Catch below wraps.
            cmdTemp.CommandTimeout = 30

            ' SqlClient binds parameters by name, so the order of these Add calls need not follow
            ' the order of the SQL text.
            cmdTemp.Parameters.Add("@fldPalletID", SqlDbType.BigInt).Value = lngfldPalletID
            ' Money holds at most four decimal places, so fractional digits of the decimal beyond
            ' that are not kept in the column.
            cmdTemp.Parameters.Add("@fldPalletQuantity", SqlDbType.Money).Value = decfldPalletQuantity
            cmdTemp.Parameters.Add("@fldPalletWeight", SqlDbType.Money).Value = decfldPalletWeight
            cmdTemp.Parameters.Add("@fldPalletState", SqlDbType.Bit).Value = blnfldPalletState
            cmdTemp.Parameters.Add("@fldPalletDateTime", SqlDbType.DateTime).Value = dtfldPalletDateTime
            cmdTemp.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
            ' Nothing must be turned into DBNull.Value here. A parameter whose Value is Nothing is
            ' not sent at all, and the server then reports it as not supplied. The same mapping
            ' repeats for each optional argument below. An empty string is not Nothing, so it is
            ' stored as an empty string rather than NULL.
            If strfldPalletProductCode Is Nothing Then
               cmdTemp.Parameters.Add("@fldPalletProductCode", SqlDbType.VarChar).Value = System.DBNull.Value
            Else
               cmdTemp.Parameters.Add("@fldPalletProductCode", SqlDbType.VarChar).Value = strfldPalletProductCode
            End If
            If strfldPalletBatchNo Is Nothing Then
               cmdTemp.Parameters.Add("@fldPalletBatchNo", SqlDbType.VarChar).Value = System.DBNull.Value
            Else
               cmdTemp.Parameters.Add("@fldPalletBatchNo", SqlDbType.VarChar).Value = strfldPalletBatchNo
            End If
            ' For a Nullable(Of Date), Is Nothing is true when the argument has no value. When a
            ' value is present, boxing it into Value stores the plain Date.
            If dtfldPalletUsedBy Is Nothing Then
               cmdTemp.Parameters.Add("@fldPalletUsedBy", SqlDbType.DateTime).Value = System.DBNull.Value
            Else
               cmdTemp.Parameters.Add("@fldPalletUsedBy", SqlDbType.DateTime).Value = dtfldPalletUsedBy
            End If
            If strfldPalletBayCode Is Nothing Then
               cmdTemp.Parameters.Add("@fldPalletBayCode", SqlDbType.VarChar).Value = System.DBNull.Value
            Else
               cmdTemp.Parameters.Add("@fldPalletBayCode", SqlDbType.VarChar).Value = strfldPalletBayCode
            End If
            If lngfldPalletLocationID Is Nothing Then
               cmdTemp.Parameters.Add("@fldPalletLocationID", SqlDbType.BigInt).Value = System.DBNull.Value
            Else
               cmdTemp.Parameters.Add("@fldPalletLocationID", SqlDbType.BigInt).Value = lngfldPalletLocationID
            End If
            If strfldPalletNote Is Nothing Then
               cmdTemp.Parameters.Add("@fldPalletNote", SqlDbType.VarChar).Value = System.DBNull.Value
            Else
               cmdTemp.Parameters.Add("@fldPalletNote", SqlDbType.VarChar).Value = strfldPalletNote
            End If
            If blnfldPalletCompleted Is Nothing Then
               cmdTemp.Parameters.Add("@fldPalletCompleted", SqlDbType.Bit).Value = System.DBNull.Value
            Else
               cmdTemp.Parameters.Add("@fldPalletCompleted", SqlDbType.Bit).Value = blnfldPalletCompleted
            End If
            If strfldPalletProductDescription Is Nothing Then
               cmdTemp.Parameters.Add("@fldPalletProductDescription", SqlDbType.VarChar).Value = System.DBNull.Value
            Else
               cmdTemp.Parameters.Add("@fldPalletProductDescription", SqlDbType.VarChar).Value = strfldPalletProductDescription
            End If
            If intPalletTotalQty Is Nothing Then
               cmdTemp.Parameters.Add("@PalletTotalQty", SqlDbType.Int).Value = System.DBNull.Value
            Else
               cmdTemp.Parameters.Add("@PalletTotalQty", SqlDbType.Int).Value = intPalletTotalQty
            End If
            If decPalletTotalWgt Is Nothing Then
               cmdTemp.Parameters.Add("@PalletTotalWgt", SqlDbType.Decimal).Value = System.DBNull.Value
            Else
               cmdTemp.Parameters.Add("@PalletTotalWgt", SqlDbType.Decimal).Value = decPalletTotalWgt
            End If
            If guidBrandID Is Nothing Then
               cmdTemp.Parameters.Add("@BrandID", SqlDbType.UniqueIdentifier).Value = System.DBNull.Value
            Else
               cmdTemp.Parameters.Add("@BrandID", SqlDbType.UniqueIdentifier).Value = guidBrandID
            End If
            If blnPalletIsStocktake Is Nothing Then
               cmdTemp.Parameters.Add("@PalletIsStocktake", SqlDbType.Bit).Value = System.DBNull.Value
            Else
               cmdTemp.Parameters.Add("@PalletIsStocktake", SqlDbType.Bit).Value = blnPalletIsStocktake
            End If

            cmdTemp.ExecuteNonQuery()

         End Using

      Catch exThread As System.Threading.ThreadAbortException

         ' A thread abort is rethrown unchanged so that the general handler below does not convert
         ' it into an ApplicationException.
         Throw

      Catch ex As Exception

         ' Other failures are wrapped here, including a closed connection, a transaction that
         ' belongs to a different connection, a constraint violation or a timeout. The original
         ' exception stays reachable through InnerException.
         Throw New ApplicationException( _
                  "clsDbPallet.Update: " & _
                  "Error updating record in table ""Pallet"": " & _
                  ex.Message, ex)

      End Try

   End Sub


   ''' <summary>
   ''' Update row in table "Pallet" using DataRow.
   ''' Primary Key: fldPalletID.
   ''' </summary>
   Friend Shared Sub Update( _
         ByVal scConnection As SqlConnection, _
         ByVal stTransaction As SqlTransaction, _
         ByVal drRow As clsDbPallet.clsDrPallet)
      ' Runs the same statement as the column-by-column overload, but takes every value from drRow
      ' through the FieldName constants. Because the row's values are passed straight through, a
      ' DBNull already in the row becomes SQL NULL without the Nothing checks the other overload
      ' needs.
      Try

         Dim strSQL As String = "UPDATE [Pallet] SET " & _
                            "[fldPalletQuantity] = @fldPalletQuantity, " & _
                            "[fldPalletWeight] = @fldPalletWeight, " & _
                            "[fldPalletState] = @fldPalletState, " & _
                            "[fldPalletDateTime] = @fldPalletDateTime, " & _
                            "[fldOperatorCode] = @fldOperatorCode, " & _
                            "[fldPalletProductCode] = @fldPalletProductCode, " & _
                            "[fldPalletBatchNo] = @fldPalletBatchNo, " & _
                            "[fldPalletUsedBy] = @fldPalletUsedBy, " & _
                            "[fldPalletBayCode] = @fldPalletBayCode, " & _
                            "[fldPalletLocationID] = @fldPalletLocationID, " & _
                            "[fldPalletNote] = @fldPalletNote, " & _
                            "[fldPalletCompleted] = @fldPalletCompleted, " & _
                            "[fldPalletProductDescription] = @fldPalletProductDescription, " & _
                            "[PalletTotalQty] = @PalletTotalQty, " & _
                            "[PalletTotalWgt] = @PalletTotalWgt, " & _
                            "[BrandID] = @BrandID, " & _
                            "[PalletIsStocktake] = @PalletIsStocktake " & _
                            "WHERE [fldPalletID] = @fldPalletID"

         Using cmdTemp As New SqlCommand(strSQL, scConnection, stTransaction)
            cmdTemp.CommandTimeout = 30

            ' The WHERE clause uses the key value drRow holds when this runs, so the row must
            ' carry the fldPalletID of the database row that is to be changed.
            cmdTemp.Parameters.Add("@fldPalletID", SqlDbType.BigInt).Value = drRow(FieldNamefldPalletID)
            cmdTemp.Parameters.Add("@fldPalletQuantity", SqlDbType.Money).Value = drRow(FieldNamefldPalletQuantity)
            cmdTemp.Parameters.Add("@fldPalletWeight", SqlDbType.Money).Value = drRow(FieldNamefldPalletWeight)
            cmdTemp.Parameters.Add("@fldPalletState", SqlDbType.Bit).Value = drRow(FieldNamefldPalletState)
            cmdTemp.Parameters.Add("@fldPalletDateTime", SqlDbType.DateTime).Value = drRow(FieldNamefldPalletDateTime)
            cmdTemp.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
            cmdTemp.Parameters.Add("@fldPalletProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldPalletProductCode)
            cmdTemp.Parameters.Add("@fldPalletBatchNo", SqlDbType.VarChar).Value = drRow(FieldNamefldPalletBatchNo)
            cmdTemp.Parameters.Add("@fldPalletUsedBy", SqlDbType.DateTime).Value = drRow(FieldNamefldPalletUsedBy)
            cmdTemp.Parameters.Add("@fldPalletBayCode", SqlDbType.VarChar).Value = drRow(FieldNamefldPalletBayCode)
            cmdTemp.Parameters.Add("@fldPalletLocationID", SqlDbType.BigInt).Value = drRow(FieldNamefldPalletLocationID)
            cmdTemp.Parameters.Add("@fldPalletNote", SqlDbType.VarChar).Value = drRow(FieldNamefldPalletNote)
            cmdTemp.Parameters.Add("@fldPalletCompleted", SqlDbType.Bit).Value = drRow(FieldNamefldPalletCompleted)
            cmdTemp.Parameters.Add("@fldPalletProductDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldPalletProductDescription)
            cmdTemp.Parameters.Add("@PalletTotalQty", SqlDbType.Int).Value = drRow(FieldNamePalletTotalQty)
            cmdTemp.Parameters.Add("@PalletTotalWgt", SqlDbType.Decimal).Value = drRow(FieldNamePalletTotalWgt)
            cmdTemp.Parameters.Add("@BrandID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameBrandID)
            cmdTemp.Parameters.Add("@PalletIsStocktake", SqlDbType.Bit).Value = drRow(FieldNamePalletIsStocktake)

            cmdTemp.ExecuteNonQuery()

         End Using

      Catch exThread As System.Threading.ThreadAbortException

         Throw

      Catch ex As Exception

         Throw New ApplicationException( _
                  "clsDbPallet.Update: " & _
                  "Error updating record in table ""Pallet"": " & _
                  ex.Message, ex)

      End Try

   End Sub


   ''' <summary>
   ''' Update one or more columns of row(s) in table "Pallet" using named parameters.
   ''' Primary Key: fldPalletID.
   ''' </summary>
   ''' <param name="lngfldPalletID">
   ''' Current Primary Key value.
   ''' </param>
   ''' <param name="aspParams">
   ''' A SqlParameter array containing columns to be updated and values to be used in the update.
   ''' Column names are taken from the parameter names so they must match the database column names.
   ''' </param>
   Friend Shared Sub Update( _
         ByVal scConnection As SqlConnection, _
         ByVal stTransaction As SqlTransaction, _
         ByVal lngfldPalletID As Long, _
         ByVal ParamArray aspParams() As SqlParameter)

      Dim strSQL As String

      ' Collects one "[column] = @column" assignment per parameter, and these become the SET list.
      Dim astrColumns As New List(Of String)


      ' Only the columns named by aspParams change, and all other columns keep their values. This
      ' method adds @fldPalletID itself, so callers pass only the columns to set.
      Try

         For Each spTemp As SqlParameter In aspParams
            ' The leading "@" is required because the column name is derived by stripping it. A
            ' name such as "fldPalletNote" is rejected before any SQL is built.
            If Not spTemp.ParameterName.StartsWith("@") Then
               Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spTemp.ParameterName)
            End If
            ' The parameter name goes into the SQL text between brackets, so without its "@" it
            ' must be an exact column name of Pallet. For example, @fldPalletNote yields
            ' "[fldPalletNote] = @fldPalletNote".
            astrColumns.Add("[" & spTemp.ParameterName.TrimStart("@"c) & "] = " & spTemp.ParameterName)
         Next

         ' With @fldPalletNote and @fldPalletState, the statement is "UPDATE [Pallet] SET
         ' [fldPalletNote] = @fldPalletNote, [fldPalletState] = @fldPalletState WHERE
         ' [fldPalletID] = @fldPalletID". With no parameters the SET list is empty, so the server
         ' rejects the statement and the error surfaces as an ApplicationException.
         strSQL = "UPDATE [Pallet] SET " & _
               String.Join(", ", astrColumns.ToArray()) & _
               " WHERE [fldPalletID] = @fldPalletID"

         Using cmdTemp As New SqlCommand(strSQL, scConnection, stTransaction)
            cmdTemp.CommandTimeout = 30

            cmdTemp.Parameters.Add("@fldPalletID", SqlDbType.BigInt).Value = lngfldPalletID
            ' The caller's SqlParameter objects are attached to this command as they are, keeping
            ' their own types and values. ADO.NET refuses a parameter that already belongs to
            ' another command's collection, so pass new SqlParameter objects on each call.
            cmdTemp.Parameters.AddRange(aspParams)

            cmdTemp.ExecuteNonQuery()

         End Using

      Catch exThread As System.Threading.ThreadAbortException

         Throw

      Catch ex As Exception

         Throw New ApplicationException( _
                  "clsDbPallet.Update: " & _
                  "Error updating record in table ""Pallet"": " & _
                  ex.Message, ex)

      End Try

   End Sub


#End Region

#Region "GetDataRow"

   ''' <summary>
   ''' Retrieve single row from table "Pallet".
   ''' </summary>
   Friend Shared Overloads Function GetDataRow() As clsDbPallet.clsDrPallet

      Dim dr As clsDbPallet.clsDrPallet = Nothing

      ' With no filter, the result is the first row the server sends from the whole table, or
      ' Nothing when the table is empty. Without ORDER BY, which row comes first is not fixed.
      Try

         Dim strSQL As String = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet]"

         ' The read methods open their own connection rather than taking one from the caller, so
         ' they run outside any transaction that the Update methods are part of.
         Using cnTemp As New SqlConnection(Connection.PcsConnectionString)
            cnTemp.Open()

            Using cmdTemp As New SqlCommand(strSQL, cnTemp)
               cmdTemp.CommandTimeout = 30

               ' The adapter reads all matching rows into the table, and only the first is then
               ' kept.
               Using daTemp As New SqlDataAdapter(cmdTemp)

                  Using dt As New clsDbPallet.clsDtPallet

                     daTemp.Fill(dt)

                     ' Nothing is returned for an empty result, so callers must check for it
                     ' before reading columns.
                     If dt.Rows.Count > 0 Then
                        dr = dt.Rows(0)
                     End If

                  End Using

               End Using

            End Using

            ' The Using block also closes the connection when Fill throws.
            cnTemp.Close()

         End Using

      Catch exThread As System.Threading.ThreadAbortException

         Throw

      Catch ex As Exception

         Throw New ApplicationException( _
                  "clsDbPallet.GetDataRow: " & _
                  "Error retrieving data from table ""Pallet"": " & _
                  ex.Message, ex)

      End Try

      ' This line is reached only on success, because both Catch blocks throw.
      GetDataRow = dr

   End Function


   ''' <summary>
   ''' Retrieve single row from table "Pallet" using named parameters.
   ''' </summary>
   ''' <param name="aspParams">
   ''' A SqlParameter array identifying which rows to retrieve.
   ''' Column names are taken from the parameter names so they must match the database column names.
   ''' </param>
   ''' <returns>
   ''' clsDbPallet.clsDrPallet object.
   ''' </returns>
   Friend Shared Overloads Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDbPallet.clsDrPallet

      Dim dr As clsDbPallet.clsDrPallet = Nothing

      ' Each parameter becomes an equality test on the column of the same name, and the tests are
      ' combined with AND. Only the first matching row is returned.
      Try

         Dim strSQL As String
         Dim astrWhere As New List(Of String)

         strSQL = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet]"

         For Each spTemp As SqlParameter In aspParams
            If Not spTemp.ParameterName.StartsWith("@") Then
               Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spTemp.ParameterName)
            End If
            ' Trim removes "@" from both ends of the name. For example, @fldPalletBayCode and
            ' @fldPalletState give "WHERE [fldPalletBayCode] = @fldPalletBayCode AND
            ' [fldPalletState] = @fldPalletState".
            astrWhere.Add("[" & spTemp.ParameterName.Trim("@"c) & "] = " & spTemp.ParameterName)
         Next

         ' With no parameters there is no WHERE clause, and the result is the same as from the
         ' parameterless GetDataRow.
         If astrWhere.Count > 0 Then
            strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
         End If

         Using cnTemp As New SqlConnection(Connection.PcsConnectionString)
            cnTemp.Open()

            Using cmdTemp As New SqlCommand(strSQL, cnTemp)
               cmdTemp.CommandTimeout = 30
               ' A parameter whose Value is DBNull.Value produces "= NULL", which matches no rows
               ' under the default ANSI_NULLS setting. NULL columns therefore cannot be selected
               ' through this filter.
               cmdTemp.Parameters.AddRange(aspParams)

               Using daTemp As New SqlDataAdapter(cmdTemp)

                  Using dt As New clsDbPallet.clsDtPallet

                     daTemp.Fill(dt)

                     If dt.Rows.Count > 0 Then
                        dr = dt.Rows(0)
                     End If

                  End Using

               End Using

            End Using

            ' Fill leaves the connection in the state it found it, which is open, so it is closed
            ' here or by the end of the Using block.
            cnTemp.Close()

         End Using

      Catch exThread As System.Threading.ThreadAbortException

         Throw

      Catch ex As Exception

         Throw New ApplicationException( _
                  "clsDbPallet.GetDataRow: " & _
                  "Error retrieving data from table ""Pallet"": " & _
                  ex.Message, ex)

      End Try

      GetDataRow = dr

   End Function


   ''' <summary>
   ''' Retrieve single row from table "Pallet" using
   ''' named parameters using LIKE comparison for string fields.
   ''' </summary>
   ''' <param name="aspParams">
   ''' A SqlParameter array identifying which rows to retrieve.
   ''' Column names are taken from the parameter names so they must match the database column names.
   ''' If the value of the parameter is a string type then a LIKE comparison is used
   ''' otherwise an equals (=) comparison is used.
   ''' </param>
   ''' <returns>
   ''' clsDbPallet.clsDrPallet object.
   ''' </returns>
   Friend Shared Overloads Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDbPallet.clsDrPallet

      Dim dr As clsDbPallet.clsDrPallet = Nothing

      ' Works like GetDataRow with parameters, except that string values are compared with LIKE,
      ' so the caller writes any % or _ wildcards into the value itself.
      Try

         Dim strSQL As String
         Dim astrWhere As New List(Of String)

         strSQL = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet]"

         For Each spTemp As SqlParameter In aspParams
            If Not spTemp.ParameterName.StartsWith("@") Then
               Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spTemp.ParameterName)
            End If

            ' The choice depends on the runtime type of Value, not on the declared SqlDbType. A
            ' VarChar parameter whose Value is DBNull still gets "=", while a String Value gets
            ' LIKE whatever the column type. For example, @fldPalletProductCode with the value
            ' "AB%" selects a product code starting with AB.
            If TypeOf spTemp.Value Is String Then
               astrWhere.Add("[" & spTemp.ParameterName.Trim("@"c) & "] LIKE " & spTemp.ParameterName)
            Else
               astrWhere.Add("[" & spTemp.ParameterName.Trim("@"c) & "] = " & spTemp.ParameterName)
            End If
         Next

         If astrWhere.Count > 0 Then
            strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
         End If

         Using cnTemp As New SqlConnection(Connection.PcsConnectionString)
            cnTemp.Open()

            Using cmdTemp As New SqlCommand(strSQL, cnTemp)
               cmdTemp.CommandTimeout = 30
               cmdTemp.Parameters.AddRange(aspParams)

               Using daTemp As New SqlDataAdapter(cmdTemp)

                  Using dt As New clsDbPallet.clsDtPallet

                     ' Only the first matching row is kept, so with a broad pattern the row
                     ' returned is whichever one the server sends first.
                     daTemp.Fill(dt)

                     If dt.Rows.Count > 0 Then
                        dr = dt.Rows(0)
                     End If

                  End Using

               End Using

            End Using

            cnTemp.Close()

         End Using

      Catch exThread As System.Threading.ThreadAbortException

         Throw

      Catch ex As Exception

         Throw New ApplicationException( _
                  "clsDbPallet.GetDataRow: " & _
                  "Error retrieving data from table ""Pallet"": " & _
                  ex.Message, ex)

      End Try

      GetDataRowLike = dr

   End Function


   ''' <summary>
   ''' Retrieve row from table "Pallet" based on the Primary Key.
   ''' Primary Key: fldPalletID.
   ''' </summary>
   Friend Shared Overloads Function GetDataRow( _
         ByVal lngfldPalletID As Long) As clsDbPallet.clsDrPallet

      Dim dr As clsDbPallet.clsDrPallet = Nothing

      ' Looks up one row by primary key and returns Nothing when no row has that key.
      Try

         Dim strSQL As String = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet] WHERE [fldPalletID] = @fldPalletID"

         Using cnTemp As New SqlConnection(Connection.PcsConnectionString)
            cnTemp.Open()

            Using cmdTemp As New SqlCommand(strSQL, cnTemp)
               cmdTemp.CommandTimeout = 30
               ' AddWithValue infers BigInt from the Long argument, which matches the BigInt type
               ' the Update methods give the key.
               cmdTemp.Parameters.AddWithValue("@fldPalletID", lngfldPalletID)

               Using daTemp As New SqlDataAdapter(cmdTemp)

                  Using dt As New clsDbPallet.clsDtPallet

                     daTemp.Fill(dt)

                     If dt.Rows.Count > 0 Then
                        dr = dt.Rows(0)
                     End If

                  End Using

               End Using

            End Using

            cnTemp.Close()

         End Using

      Catch exThread As System.Threading.ThreadAbortException

         Throw

      Catch ex As Exception

         Throw New ApplicationException( _
                  "clsDbPallet.GetDataRow: " & _
                  "Error retrieving data from table ""Pallet"": " & _
                  ex.Message, ex)

      End Try

      GetDataRow = dr

   End Function

#End Region

#Region "GetDataTable"


   ''' <summary>
   ''' Retrieve rows from table "Pallet".
   ''' </summary>
   Friend Shared Overloads Function GetDataTable() As clsDbPallet.clsDtPallet

      Dim dt As clsDbPallet.clsDtPallet

      ' Returns every row of Pallet. An empty table gives an empty clsDtPallet rather than
      ' Nothing, because the table is created before Fill.
      Try

         Dim strSQL As String = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet]"

         Using cnTemp As New SqlConnection(Connection.PcsConnectionString)
            cnTemp.Open()

            Using cmdTemp As New SqlCommand(strSQL, cnTemp)
               cmdTemp.CommandTimeout = 30

               Using daTemp As New SqlDataAdapter(cmdTemp)

                  ' dt is assigned only inside the Try. On failure the Catch throws, so the
                  ' function never returns an unassigned table.
                  dt = New clsDbPallet.clsDtPallet

                  daTemp.Fill(dt)

               End Using

            End Using

            cnTemp.Close()

         End Using

      Catch exThread As System.Threading.ThreadAbortException

         Throw

      Catch ex As Exception

         Throw New ApplicationException( _
                  "clsDbPallet.GetDataTable: " & _
                  "Error retrieving data from table ""Pallet"": " & _
                  ex.Message, ex)

      End Try

      GetDataTable = dt

   End Function

   ''' <summary>
   ''' Retrieve rows from table "Pallet" in sorted order.
   ''' </summary>
   Friend Shared Overloads Function GetDataTableSort(strOrderBy As String) As clsDbPallet.clsDtPallet

      Dim dt As clsDbPallet.clsDtPallet

      ' strOrderBy is written into the SQL text rather than passed as a parameter, because column
      ' names in ORDER BY cannot be parameters. The pattern check below therefore runs before any
      ' SQL is built.
      Try

         ' Only column names, optionally followed by ASC or DESC, separated by commas.
         If Not Regex.IsMatch(strOrderBy, "^\s*[\w\[\]\.]+(\s+(ASC|DESC))?(\s*,\s*[\w\[\]\.]+(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
            ' Accepted values include "fldPalletDateTime DESC, [fldPalletID]" and
            ' "Pallet.fldPalletBatchNo asc", since ASC and DESC ignore case. Rejected values
            ' include an empty string, "fldPalletID, 1=1" (the "=" is outside the allowed word,
            ' bracket and dot characters) and "fldPalletID DESC DESC". Names are not checked
            ' against real columns, so an unknown name fails on the server. A Nothing argument
            ' makes IsMatch throw, and the Catch wraps that exception.
            Throw New ApplicationException("Invalid sort order: " & strOrderBy)
         End If

         ' For example, strOrderBy "fldPalletDateTime DESC" appends "ORDER BY fldPalletDateTime
         ' DESC" after the fixed column list.
         Dim strSQL As String = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet] ORDER BY " & strOrderBy

         Using cnTemp As New SqlConnection(Connection.PcsConnectionString)
            cnTemp.Open()

            Using cmdTemp As New SqlCommand(strSQL, cnTemp)
               cmdTemp.CommandTimeout = 30

               Using daTemp As New SqlDataAdapter(cmdTemp)

                  dt = New clsDbPallet.clsDtPallet

                  daTemp.Fill(dt)

               End Using

            End Using

            cnTemp.Close()

         End Using

      Catch exThread As System.Threading.ThreadAbortException

         Throw

      Catch ex As Exception

         Throw New ApplicationException( _
                  "clsDbPallet.GetDataTable: " & _
                  "Error retrieving data from table ""Pallet"": " & _
                  ex.Message, ex)

      End Try

      GetDataTableSort = dt

   End Function
   ''' <summary>
   ''' Retrieve rows from table "Pallet" using named parameters.
   ''' </summary>
   ''' <param name="aspParams">
   ''' A SqlParameter array identifying which rows to retrieve.
   ''' Column names are taken from the parameter names so they must match the database column names.
   ''' </param>
   ''' <returns>
   ''' clsDbPallet.clsDtPallet object.
   ''' </returns>
   Friend Shared Overloads Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDbPallet.clsDtPallet

      Dim dt As clsDbPallet.clsDtPallet

      ' Builds the same equality filter as GetDataRow with parameters, but returns all matching
      ' rows. With no parameters it returns the whole table, and when nothing matches it returns
      ' an empty table.
      Try

         Dim strSQL As String
         Dim astrWhere As New List(Of String)

         strSQL = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet]"

         For Each spTemp As SqlParameter In aspParams
            If Not spTemp.ParameterName.StartsWith("@") Then
               Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spTemp.ParameterName)
            End If
            astrWhere.Add("[" & spTemp.ParameterName.Trim("@"c) & "] = " & spTemp.ParameterName)
         Next

         If astrWhere.Count > 0 Then
            strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
         End If

         Using cnTemp As New SqlConnection(Connection.PcsConnectionString)
            cnTemp.Open()

            Using cmdTemp As New SqlCommand(strSQL, cnTemp)
               cmdTemp.CommandTimeout = 30
               ' The caller's parameter objects are attached to this command, so the rule on
               ' reusing them stated for the ParamArray Update applies here as well.
               cmdTemp.Parameters.AddRange(aspParams)

               Using daTemp As New SqlDataAdapter(cmdTemp)

                  dt = New clsDbPallet.clsDtPallet

                  daTemp.Fill(dt)

               End Using

            End Using

            cnTemp.Close()

         End Using

      Catch exThread As System.Threading.ThreadAbortException

         Throw

      Catch ex As Exception

         Throw New ApplicationException( _
                  "clsDbPallet.GetDataTable: " & _
                  "Error retrieving data from table ""Pallet"": " & _
                  ex.Message, ex)

      End Try

      ' The table is returned to the caller, who reads all of its rows rather than only the first.
      GetDataTable = dt

   End Function

#End Region


End Class
