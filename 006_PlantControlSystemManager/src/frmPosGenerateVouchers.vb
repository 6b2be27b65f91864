''' <summary>
''' Creates a batch of vouchers in one database transaction and, if the export box is ticked, saves
''' them to a CSV file. The click handler calls GenerateVouchers, which inserts every voucher first,
''' then sets each one's public number from its database ID, then reads the rows back into the table
''' that the handler writes out.
''' </summary>
Public Class frmPosGenerateVouchers
    Private Sub butOK_Click(sender As Object, e As EventArgs) Handles butOK.Click
        Dim dt As clsDbVouchers.clsDtVouchers

        ' The vouchers are committed before the save dialog opens, so cancelling the export still
        ' leaves them in the database.
        dt = GenerateVouchers()
        If chkExport.Checked Then
            Using objExportDialog As New SaveFileDialog
                objExportDialog.Title = "Export Vouchers"
                objExportDialog.Filter = "CSV Files|*.csv|All Files (*.*)|*.*"
                objExportDialog.DefaultExt = ".csv"
                If objExportDialog.ShowDialog() = DialogResult.OK Then
                    ' FileMode.Create replaces any existing file with the same name.
                    Using fileStreamOutput As New System.IO.FileStream(objExportDialog.FileName, IO.FileMode.Create)
                        WriteDataTableToCsv(fileStreamOutput, dt, True)
                    End Using
                End If
            End Using
        End If
    End Sub

    Private Function GenerateVouchers() As clsDbVouchers.clsDtVouchers
        Dim intVoucherID As Int32
        Dim intVoucherIDs As New List(Of Int32)
        Dim i As Int32
        Dim intPublicVoucherNum As Int32
        Dim dtCreated, dtExpires As DateTime
        Dim dt As New clsDbVouchers.clsDtVouchers

        dtCreated = Date.Now
        dtExpires = dtpExpires.Value

        Using SqlConnection1 As New SqlClient.SqlConnection(Connection.PcsConnectionString)
            SqlConnection1.Open()
            Using sqlTrans As SqlClient.SqlTransaction = SqlConnection1.BeginTransaction
                ' Runs nudNumVouchers.Value times; a value of zero inserts nothing and returns an
                ' empty table.
                For i = 0 To nudNumVouchers.Value - 1
                    ' intPublicVoucherNum is still 0 here, because the real number can only be
                    ' computed from the ID this insert returns.
                    intVoucherIDs.Add(clsDbVouchers.Insert(SqlConnection1, sqlTrans, intPublicVoucherNum, dtCreated, Nothing, dtExpires, g_objCurrentUser.OperatorCode, Nothing, Nothing, False, False, False, Nothing, Nothing, False, nudValue.Value, txtNotes.Text))
                Next

                For Each intVoucherID In intVoucherIDs

                    ' Passes the ID's four bytes through a clsSecurity routine and reads the
                    ' result back as an Int32.
                    intPublicVoucherNum = BitConverter.ToInt32(clsSecurity.ObfuscateByteArray(BitConverter.GetBytes(intVoucherID)), 0)

                    clsDbVouchers.Update(SqlConnection1, sqlTrans, intVoucherID, {CreateSqlParameter("@Number", SqlDbType.Int, intPublicVoucherNum)})
                Next

                For Each intVoucherID In intVoucherIDs
                    dt.ImportRow(clsDbVouchers.GetDataRow(SqlConnection1, sqlTrans, intVoucherID))
                Next

                ' If any earlier step throws, the transaction is disposed without being committed,
                ' and the whole batch is rolled back.
                sqlTrans.Commit()
            End Using
            SqlConnection1.Close()
        End Using

        Return dt
    End Function

End Class
