' Writes single rows into the PosPriceBreak table through six shared overloads that all run the
' same parameterized INSERT. They come in three connection modes: the first pair opens and closes
' its own connection from Connection.PcsConnectionString, the second pair runs on a connection the
' caller has already opened, and the third pair also enlists the command in the caller's
' SqlTransaction. In each mode, Insert takes one typed argument per column and maps missing values
' to DBNull, while InsertManualKeys copies every column from a clsDrPosPriceBreak row indexed by
' the FieldName constants. Each overload rethrows ThreadAbortException unchanged and wraps any
' other failure in an ApplicationException.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPosPriceBreak

    ''' <summary>
    ''' Column names and their SQL Server types for PosPriceBreak, listed in the same order as the
    ''' INSERT column list. The InsertManualKeys overloads use the FieldName constants as keys into
    ''' the row. The FieldType constants match the SqlDbType literals passed to Parameters.Add but
    ''' are not read by them, so changing a type here does not change any command.
    ''' </summary>
    Public Const FieldNamePriceBreakID As String = "PriceBreakID"
    Public Const FieldTypePriceBreakID As SqlDbType = SqlDbType.UniqueIdentifier
    Public Const FieldNameName As String = "Name"
    Public Const FieldTypeName As SqlDbType = SqlDbType.NVarChar
    Public Const FieldNameCategoryID As String = "CategoryID"
    Public Const FieldTypeCategoryID As SqlDbType = SqlDbType.Int
    Public Const FieldNameTypeID As String = "TypeID"
    Public Const FieldTypeTypeID As SqlDbType = SqlDbType.Int
    Public Const FieldNameLocationID As String = "LocationID"
    Public Const FieldTypeLocationID As SqlDbType = SqlDbType.Int
    Public Const FieldNameGrade As String = "Grade"
    Public Const FieldTypeGrade As SqlDbType = SqlDbType.VarChar
    Public Const FieldNamePackage As String = "Package"
    Public Const FieldTypePackage As SqlDbType = SqlDbType.VarChar
    Public Const FieldNameShelfSize As String = "ShelfSize"
    Public Const FieldTypeShelfSize As SqlDbType = SqlDbType.Int
    Public Const FieldNameStartDate As String = "StartDate"
    Public Const FieldTypeStartDate As SqlDbType = SqlDbType.DateTime
    Public Const FieldNameEndDate As String = "EndDate"
    Public Const FieldTypeEndDate As SqlDbType = SqlDbType.DateTime
    Public Const FieldNameAvailableDays As String = "AvailableDays"
    Public Const FieldTypeAvailableDays As SqlDbType = SqlDbType.VarChar
    Public Const FieldNameActive As String = "Active"
    Public Const FieldTypeActive As SqlDbType = SqlDbType.Bit

    ' No constructor.  Class contains Shared methods only.

    Friend Shared Sub Insert(ByVal guidPriceBreakID As Guid, _
        ByVal strName As String, _
        ByVal intCategoryID As Integer?, _
        ByVal intTypeID As Integer?, _
        ByVal intLocationID As Integer?, _
        ByVal strGrade As String, _
        ByVal strPackage As String, _
        ByVal intShelfSize As Integer?, _
        ByVal dtStartDate As Date?, _
        ByVal dtEndDate As Date?, _
        ByVal strAvailableDays As String, _
        ByVal blnActive As Boolean)

        ' Insert a row into the database.

        Try

            Dim strSQL As String
            ' One statement fills all twelve columns, so the caller always supplies the
            ' PriceBreakID key; nothing in this class generates one. The parameter names in this
            ' text must match the names given to Parameters.Add below exactly, or the command
            ' fails when it executes.
            strSQL = "INSERT INTO [PosPriceBreak] ([PriceBreakID], [Name], [CategoryID], [TypeID], " & _
                        "[LocationID], [Grade], [Package], [ShelfSize], [StartDate], [EndDate], " & _
                        "[AvailableDays], [Active]) " & _
                        "VALUES (@PriceBreakID, @Name, @CategoryID, @TypeID, @LocationID, @Grade, " & _
                        "@Package, @ShelfSize, @StartDate, @EndDate, @AvailableDays, @Active)"

            ' The connection lives only for this call. The Using block disposes it, which also
            ' closes it on the error path before the exception reaches the Catch.
            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()

                Using cm As New SqlCommand(strSQL, cn)

                    ' Thirty seconds, the same as the SqlCommand default. An insert that blocks
                    ' longer raises a timeout SqlException, which the general Catch wraps.
                    cm.CommandTimeout = 30

                    cm.Parameters.Add("@PriceBreakID", SqlDbType.UniqueIdentifier).Value = guidPriceBreakID
                    ' Name is assigned as given, with no Nothing-to-DBNull mapping, unlike the
                    ' nullable columns below. An empty string is stored as an empty string.
                    cm.Parameters.Add("@Name", SqlDbType.NVarChar).Value = strName
                    ' A nullable argument without a value is sent as DBNull, so the column is
                    ' written as SQL NULL; with a value, the boxed Integer is sent. For example,
                    ' intCategoryID = Nothing stores NULL in CategoryID, and intCategoryID = 7
                    ' stores 7.
                    If Not intCategoryID.HasValue Then
                        cm.Parameters.Add("@CategoryID", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cm.Parameters.Add("@CategoryID", SqlDbType.Int).Value = intCategoryID
                    End If
                    If Not intTypeID.HasValue Then
                        cm.Parameters.Add("@TypeID", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cm.Parameters.Add("@TypeID", SqlDbType.Int).Value = intTypeID
                    End If
                    If Not intLocationID.HasValue Then
                        cm.Parameters.Add("@LocationID", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cm.Parameters.Add("@LocationID", SqlDbType.Int).Value = intLocationID
                    End If
                    ' Only Nothing becomes NULL for Grade and Package. An empty string "" is
                    ' written as an empty varchar, so callers that mean no value must pass
                    ' Nothing.
                    If strGrade Is Nothing Then
                        cm.Parameters.Add("@Grade", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cm.Parameters.Add("@Grade", SqlDbType.VarChar).Value = strGrade
                    End If
                    If strPackage Is Nothing Then
                        cm.Parameters.Add("@Package", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cm.Parameters.Add("@Package", SqlDbType.VarChar).Value = strPackage
                    End If
                    If Not intShelfSize.HasValue Then
                        cm.Parameters.Add("@ShelfSize", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cm.Parameters.Add("@ShelfSize", SqlDbType.Int).Value = intShelfSize
                    End If
                    ' StartDate and EndDate follow the same Nothing-to-NULL rule. No check is made
                    ' here that StartDate falls before EndDate. Values outside the SQL datetime
                    ' range are rejected by the server and surface as the wrapped exception.
                    If Not dtStartDate.HasValue Then
                        cm.Parameters.Add("@StartDate", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        cm.Parameters.Add("@StartDate", SqlDbType.DateTime).Value = dtStartDate
                    End If
                    If Not dtEndDate.HasValue Then
                        cm.Parameters.Add("@EndDate", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        cm.Parameters.Add("@EndDate", SqlDbType.DateTime).Value = dtEndDate
                    End If
                    ' AvailableDays is sent without any Nothing check. Active is a non-nullable
                    ' Boolean, so it always stores 0 or 1.
                    cm.Parameters.Add("@AvailableDays", SqlDbType.VarChar).Value = strAvailableDays
                    cm.Parameters.Add("@Active", SqlDbType.Bit).Value = blnActive

                    ' The affected-row count returned by ExecuteNonQuery is discarded. Success is
                    ' signalled only by the absence of an exception.
                    cm.ExecuteNonQuery()

                End Using      ' cm

                ' Reached only when the insert succeeds. On failure, the enclosing End Using still
                ' closes the connection.
                cn.Close()

            End Using      ' cn

        Catch ex As System.Threading.ThreadAbortException

            ' A ThreadAbortException is rethrown untouched, so the abort is not disguised as an
            ' ApplicationException. This Catch must stay first, because the general Exception
            ' clause below would otherwise take it.
            Throw

        Catch ex As Exception

            ' Every other failure is rethrown as an ApplicationException, including connection,
            ' timeout and constraint errors. Its message adds the method and table names to the
            ' original text, and the original is kept as InnerException for callers that need the
            ' SqlException details.
            Throw New ApplicationException("clsDbPosPriceBreak.Insert: Error inserting " & _
                "record to table ""PosPriceBreak"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Uses the same statement and own-connection handling as the Insert above, but takes every
    ''' value from the row, indexed by the FieldName constants.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsDrPosPriceBreak)

        ' Insert a row into the database.

        Try

            Dim strSQL As String
            strSQL = "INSERT INTO [PosPriceBreak] ([PriceBreakID], [Name], [CategoryID], [TypeID], " & _
                        "[LocationID], [Grade], [Package], [ShelfSize], [StartDate], [EndDate], " & _
                        "[AvailableDays], [Active]) " & _
                        "VALUES (@PriceBreakID, @Name, @CategoryID, @TypeID, @LocationID, @Grade, " & _
                        "@Package, @ShelfSize, @StartDate, @EndDate, @AvailableDays, @Active)"

            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()

                Using cm As New SqlCommand(strSQL, cn)

                    cm.CommandTimeout = 30

                    ' Values pass through exactly as the row's indexer returns them. No
                    ' Nothing-to-DBNull mapping is done here, so the row is relied on to hold
                    ' values the declared SqlDbType accepts. With Option Strict Off, each indexer
                    ' result is assigned to Value without a cast.
                    cm.Parameters.Add("@PriceBreakID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNamePriceBreakID)
                    cm.Parameters.Add("@Name", SqlDbType.NVarChar).Value = drRow(FieldNameName)
                    cm.Parameters.Add("@CategoryID", SqlDbType.Int).Value = drRow(FieldNameCategoryID)
                    cm.Parameters.Add("@TypeID", SqlDbType.Int).Value = drRow(FieldNameTypeID)
                    cm.Parameters.Add("@LocationID", SqlDbType.Int).Value = drRow(FieldNameLocationID)
                    cm.Parameters.Add("@Grade", SqlDbType.VarChar).Value = drRow(FieldNameGrade)
                    cm.Parameters.Add("@Package", SqlDbType.VarChar).Value = drRow(FieldNamePackage)
                    cm.Parameters.Add("@ShelfSize", SqlDbType.Int).Value = drRow(FieldNameShelfSize)
                    cm.Parameters.Add("@StartDate", SqlDbType.DateTime).Value = drRow(FieldNameStartDate)
                    cm.Parameters.Add("@EndDate", SqlDbType.DateTime).Value = drRow(FieldNameEndDate)
                    cm.Parameters.Add("@AvailableDays", SqlDbType.VarChar).Value = drRow(FieldNameAvailableDays)
                    cm.Parameters.Add("@Active", SqlDbType.Bit).Value = drRow(FieldNameActive)

                    ' As in Insert, the row count is ignored and only an exception signals
                    ' failure.
                    cm.ExecuteNonQuery()

                End Using      ' cm

                ' The explicit Close runs only on success. Disposal at End Using covers the
                ' failure path.
                cn.Close()

            End Using      ' cn

        Catch ex As System.Threading.ThreadAbortException

            ' Let the thread abort propagate unchanged, ahead of the general handler.
            Throw

        Catch ex As Exception

            ' Wrap the failure with the table name while keeping the original as InnerException.
            Throw New ApplicationException("clsDbPosPriceBreak.Insert: Error inserting " & _
                "record to table ""PosPriceBreak"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Runs on a connection the caller owns. It must already be open, since nothing here opens it,
    ''' and it is left open afterwards so the caller can issue several inserts over one connection.
    ''' If that connection has a pending local transaction, SqlClient requires the command to carry
    ''' it, so the transaction overload must be used instead.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, _
        ByVal guidPriceBreakID As Guid, _
        ByVal strName As String, _
        ByVal intCategoryID As Integer?, _
        ByVal intTypeID As Integer?, _
        ByVal intLocationID As Integer?, _
        ByVal strGrade As String, _
        ByVal strPackage As String, _
        ByVal intShelfSize As Integer?, _
        ByVal dtStartDate As Date?, _
        ByVal dtEndDate As Date?, _
        ByVal strAvailableDays As String, _
        ByVal blnActive As Boolean)

        ' Insert a row into the database.

        Try

            Dim strSQL As String
            strSQL = "INSERT INTO [PosPriceBreak] ([PriceBreakID], [Name], [CategoryID], [TypeID], " & _
                        "[LocationID], [Grade], [Package], [ShelfSize], [StartDate], [EndDate], " & _
                        "[AvailableDays], [Active]) " & _
                        "VALUES (@PriceBreakID, @Name, @CategoryID, @TypeID, @LocationID, @Grade, " & _
                        "@Package, @ShelfSize, @StartDate, @EndDate, @AvailableDays, @Active)"

            ' Only the command is disposed. scConnection is neither opened, closed nor disposed
            ' here.
            Using cm As New SqlCommand(strSQL, scConnection)

                cm.CommandTimeout = 30

                ' Binding is identical to the own-connection Insert. Nullable integers and dates
                ' without a value, and Nothing for Grade or Package, become DBNull; Name,
                ' AvailableDays and Active go through as given.
                cm.Parameters.Add("@PriceBreakID", SqlDbType.UniqueIdentifier).Value = guidPriceBreakID
                cm.Parameters.Add("@Name", SqlDbType.NVarChar).Value = strName
                If Not intCategoryID.HasValue Then
                    cm.Parameters.Add("@CategoryID", SqlDbType.Int).Value = DBNull.Value
                Else
                    cm.Parameters.Add("@CategoryID", SqlDbType.Int).Value = intCategoryID
                End If
                If Not intTypeID.HasValue Then
                    cm.Parameters.Add("@TypeID", SqlDbType.Int).Value = DBNull.Value
                Else
                    cm.Parameters.Add("@TypeID", SqlDbType.Int).Value = intTypeID
                End If
                If Not intLocationID.HasValue Then
                    cm.Parameters.Add("@LocationID", SqlDbType.Int).Value = DBNull.Value
                Else
                    cm.Parameters.Add("@LocationID", SqlDbType.Int).Value = intLocationID
                End If
                If strGrade Is Nothing Then
                    cm.Parameters.Add("@Grade", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cm.Parameters.Add("@Grade", SqlDbType.VarChar).Value = strGrade
                End If
                If strPackage Is Nothing Then
                    cm.Parameters.Add("@Package", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cm.Parameters.Add("@Package", SqlDbType.VarChar).Value = strPackage
                End If
                If Not intShelfSize.HasValue Then
                    cm.Parameters.Add("@ShelfSize", SqlDbType.Int).Value = DBNull.Value
                Else
                    cm.Parameters.Add("@ShelfSize", SqlDbType.Int).Value = intShelfSize
                End If
                If Not dtStartDate.HasValue Then
                    cm.Parameters.Add("@StartDate", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cm.Parameters.Add("@StartDate", SqlDbType.DateTime).Value = dtStartDate
                End If
                If Not dtEndDate.HasValue Then
                    cm.Parameters.Add("@EndDate", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cm.Parameters.Add("@EndDate", SqlDbType.DateTime).Value = dtEndDate
                End If
                cm.Parameters.Add("@AvailableDays", SqlDbType.VarChar).Value = strAvailableDays
                cm.Parameters.Add("@Active", SqlDbType.Bit).Value = blnActive

                ' If scConnection is not open, this call throws InvalidOperationException, which
                ' the general Catch wraps like any database error.
                cm.ExecuteNonQuery()

            End Using      ' cm

        Catch ex As System.Threading.ThreadAbortException

            ' Let the thread abort propagate unchanged.
            Throw

        Catch ex As Exception

            ' Wrap any other error; the caller's connection stays open, so the caller can continue
            ' or close it.
            Throw New ApplicationException("clsDbPosPriceBreak.Insert: Error inserting " & _
                "record to table ""PosPriceBreak"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Row-based counterpart of the overload above, with the same ownership rule: the caller opens,
    ''' keeps and closes scConnection.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDrPosPriceBreak)

        ' Insert a row into the database.

        Try

            Dim strSQL As String
            strSQL = "INSERT INTO [PosPriceBreak] ([PriceBreakID], [Name], [CategoryID], [TypeID], " & _
                        "[LocationID], [Grade], [Package], [ShelfSize], [StartDate], [EndDate], " & _
                        "[AvailableDays], [Active]) " & _
                        "VALUES (@PriceBreakID, @Name, @CategoryID, @TypeID, @LocationID, @Grade, " & _
                        "@Package, @ShelfSize, @StartDate, @EndDate, @AvailableDays, @Active)"

            ' Disposing the command here has no effect on scConnection.
            Using cm As New SqlCommand(strSQL, scConnection)

                cm.CommandTimeout = 30

                ' Row values pass through unchanged, as in the own-connection InsertManualKeys.
                cm.Parameters.Add("@PriceBreakID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNamePriceBreakID)
                cm.Parameters.Add("@Name", SqlDbType.NVarChar).Value = drRow(FieldNameName)
                cm.Parameters.Add("@CategoryID", SqlDbType.Int).Value = drRow(FieldNameCategoryID)
                cm.Parameters.Add("@TypeID", SqlDbType.Int).Value = drRow(FieldNameTypeID)
                cm.Parameters.Add("@LocationID", SqlDbType.Int).Value = drRow(FieldNameLocationID)
                cm.Parameters.Add("@Grade", SqlDbType.VarChar).Value = drRow(FieldNameGrade)
                cm.Parameters.Add("@Package", SqlDbType.VarChar).Value = drRow(FieldNamePackage)
                cm.Parameters.Add("@ShelfSize", SqlDbType.Int).Value = drRow(FieldNameShelfSize)
                cm.Parameters.Add("@StartDate", SqlDbType.DateTime).Value = drRow(FieldNameStartDate)
                cm.Parameters.Add("@EndDate", SqlDbType.DateTime).Value = drRow(FieldNameEndDate)
                cm.Parameters.Add("@AvailableDays", SqlDbType.VarChar).Value = drRow(FieldNameAvailableDays)
                cm.Parameters.Add("@Active", SqlDbType.Bit).Value = drRow(FieldNameActive)

                ' Only an exception reports failure; the row count is ignored.
                cm.ExecuteNonQuery()

            End Using      ' cm

        Catch ex As System.Threading.ThreadAbortException

            ' Let the thread abort propagate unchanged.
            Throw

        Catch ex As Exception

            ' Wrap any other error with the original kept as InnerException.
            Throw New ApplicationException("clsDbPosPriceBreak.Insert: Error inserting " & _
                "record to table ""PosPriceBreak"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Binds the command to stTransaction, so the row becomes permanent only when the caller
    ''' commits, and is undone if the caller rolls back. stTransaction must belong to scConnection;
    ''' SqlClient rejects a transaction started on a different connection.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal guidPriceBreakID As Guid, _
        ByVal strName As String, _
        ByVal intCategoryID As Integer?, _
        ByVal intTypeID As Integer?, _
        ByVal intLocationID As Integer?, _
        ByVal strGrade As String, _
        ByVal strPackage As String, _
        ByVal intShelfSize As Integer?, _
        ByVal dtStartDate As Date?, _
        ByVal dtEndDate As Date?, _
        ByVal strAvailableDays As String, _
        ByVal blnActive As Boolean)

        ' Insert a row into the database.

        Try

            Dim strSQL As String
            strSQL = "INSERT INTO [PosPriceBreak] ([PriceBreakID], [Name], [CategoryID], [TypeID], " & _
                        "[LocationID], [Grade], [Package], [ShelfSize], [StartDate], [EndDate], " & _
                        "[AvailableDays], [Active]) " & _
                        "VALUES (@PriceBreakID, @Name, @CategoryID, @TypeID, @LocationID, @Grade, " & _
                        "@Package, @ShelfSize, @StartDate, @EndDate, @AvailableDays, @Active)"

            ' The three-argument constructor sets both Connection and Transaction before any
            ' parameter is added.
            Using cm As New SqlCommand(strSQL, scConnection, stTransaction)

                cm.CommandTimeout = 30

                ' Binding matches the other Insert overloads value for value, including the DBNull
                ' mapping for missing optional values.
                cm.Parameters.Add("@PriceBreakID", SqlDbType.UniqueIdentifier).Value = guidPriceBreakID
                cm.Parameters.Add("@Name", SqlDbType.NVarChar).Value = strName
                If Not intCategoryID.HasValue Then
                    cm.Parameters.Add("@CategoryID", SqlDbType.Int).Value = DBNull.Value
                Else
                    cm.Parameters.Add("@CategoryID", SqlDbType.Int).Value = intCategoryID
                End If
                If Not intTypeID.HasValue Then
                    cm.Parameters.Add("@TypeID", SqlDbType.Int).Value = DBNull.Value
                Else
                    cm.Parameters.Add("@TypeID", SqlDbType.Int).Value = intTypeID
                End If
                If Not intLocationID.HasValue Then
                    cm.Parameters.Add("@LocationID", SqlDbType.Int).Value = DBNull.Value
                Else
                    cm.Parameters.Add("@LocationID", SqlDbType.Int).Value = intLocationID
                End If
                If strGrade Is Nothing Then
                    cm.Parameters.Add("@Grade", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cm.Parameters.Add("@Grade", SqlDbType.VarChar).Value = strGrade
                End If
                If strPackage Is Nothing Then
                    cm.Parameters.Add("@Package", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cm.Parameters.Add("@Package", SqlDbType.VarChar).Value = strPackage
                End If
                If Not intShelfSize.HasValue Then
                    cm.Parameters.Add("@ShelfSize", SqlDbType.Int).Value = DBNull.Value
                Else
                    cm.Parameters.Add("@ShelfSize", SqlDbType.Int).Value = intShelfSize
                End If
                If Not dtStartDate.HasValue Then
                    cm.Parameters.Add("@StartDate", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cm.Parameters.Add("@StartDate", SqlDbType.DateTime).Value = dtStartDate
                End If
                If Not dtEndDate.HasValue Then
                    cm.Parameters.Add("@EndDate", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cm.Parameters.Add("@EndDate", SqlDbType.DateTime).Value = dtEndDate
                End If
                cm.Parameters.Add("@AvailableDays", SqlDbType.VarChar).Value = strAvailableDays
                cm.Parameters.Add("@Active", SqlDbType.Bit).Value = blnActive

                ' This method never calls Commit or Rollback. On failure, the wrapped exception
                ' returns to the caller, who decides whether to roll back stTransaction.
                cm.ExecuteNonQuery()

            End Using      ' cm

        Catch ex As System.Threading.ThreadAbortException

            ' Let the thread abort propagate unchanged, leaving the transaction to the caller.
            Throw

        Catch ex As Exception

            ' Wrap any other error; the transaction's state is left for the caller to resolve.
            Throw New ApplicationException("clsDbPosPriceBreak.Insert: Error inserting " & _
                "record to table ""PosPriceBreak"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Transactional counterpart of InsertManualKeys: the row's values are inserted inside
    ''' stTransaction on scConnection, and nothing is committed or rolled back here.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrPosPriceBreak)

        ' Insert a row into the database.

        Try

            Dim strSQL As String
            strSQL = "INSERT INTO [PosPriceBreak] ([PriceBreakID], [Name], [CategoryID], [TypeID], " & _
                        "[LocationID], [Grade], [Package], [ShelfSize], [StartDate], [EndDate], " & _
                        "[AvailableDays], [Active]) " & _
                        "VALUES (@PriceBreakID, @Name, @CategoryID, @TypeID, @LocationID, @Grade, " & _
                        "@Package, @ShelfSize, @StartDate, @EndDate, @AvailableDays, @Active)"

            ' Both the connection and the transaction come from the caller and outlive this
            ' command.
            Using cm As New SqlCommand(strSQL, scConnection, stTransaction)

                cm.CommandTimeout = 30

                ' Row values pass through unchanged, with no Nothing-to-DBNull mapping, as in the
                ' other InsertManualKeys overloads.
                cm.Parameters.Add("@PriceBreakID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNamePriceBreakID)
                cm.Parameters.Add("@Name", SqlDbType.NVarChar).Value = drRow(FieldNameName)
                cm.Parameters.Add("@CategoryID", SqlDbType.Int).Value = drRow(FieldNameCategoryID)
                cm.Parameters.Add("@TypeID", SqlDbType.Int).Value = drRow(FieldNameTypeID)
                cm.Parameters.Add("@LocationID", SqlDbType.Int).Value = drRow(FieldNameLocationID)
                cm.Parameters.Add("@Grade", SqlDbType.VarChar).Value = drRow(FieldNameGrade)
                cm.Parameters.Add("@Package", SqlDbType.VarChar).Value = drRow(FieldNamePackage)
                cm.Parameters.Add("@ShelfSize", SqlDbType.Int).Value = drRow(FieldNameShelfSize)
                cm.Parameters.Add("@StartDate", SqlDbType.DateTime).Value = drRow(FieldNameStartDate)
                cm.Parameters.Add("@EndDate", SqlDbType.DateTime).Value = drRow(FieldNameEndDate)
                cm.Parameters.Add("@AvailableDays", SqlDbType.VarChar).Value = drRow(FieldNameAvailableDays)
                cm.Parameters.Add("@Active", SqlDbType.Bit).Value = drRow(FieldNameActive)

                ' No Commit or Rollback is called here. A failure leaves the transaction for the
                ' caller to roll back or continue.
                cm.ExecuteNonQuery()

            End Using      ' cm

        Catch ex As System.Threading.ThreadAbortException

            ' Let the thread abort propagate unchanged.
            Throw

        Catch ex As Exception

            ' Wrap any other error with the original kept as InnerException; the caller still owns
            ' the connection and the transaction.
            Throw New ApplicationException("clsDbPosPriceBreak.Insert: Error inserting " & _
                "record to table ""PosPriceBreak"": " & ex.Message, ex)

        End Try

    End Sub

End Class
